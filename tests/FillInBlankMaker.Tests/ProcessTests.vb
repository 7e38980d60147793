Imports System.Diagnostics
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports FillInBlankMaker.Tests.Ui

Public Class ProcessTests
    ''' <summary>
    ''' WordprocessingML markup for bold. The tests splice it into their run markup and replace it
    ''' with other strings to build variants.
    ''' </summary>
    Const B = "<w:b/>"

    <Fact>
    Public Sub FilesModeWritesTheAnswerCopyBesideEachListedWordFile()
        Using ui As New Ui()
            Dim doc = Docx(ui.Path("a.docx"), P(R("1.植物通过"), R("光合作用", B), R("制造养分。")))
            File.WriteAllText(ui.Path("note.txt"), "x")
            With ui.Form
                .srcType0.Checked = True
                .fontBold.Checked = True
                .fillType.SelectedIndex = 0
                .docFilesBox.Text = String.Join(vbCrLf, doc, ui.Path("missing.docx"), ui.Path("note.txt"))
            End With
            Assert.Equal("状态: 停止,共计完成1个文档,成功1个.", ui.Run())
            ' The answer copy gets "+答案" before its extension. It holds the paper with the blank
            ' as spaces, then the answer heading, an empty paragraph, the bold answer and a
            ' trailing empty paragraph. The source file stays unchanged.
            Assert.Equal({"1.植物通过    制造养分。", "答案", "", "光合作用", ""}, Texts(ui.Path("a+答案.docx")))
            Assert.Equal({"1.植物通过光合作用制造养分。"}, Texts(doc))
        End Using
    End Sub

    <Fact>
    Public Sub FolderModeWritesTopLevelWordFilesIntoTheOutputFolderItMakes()
        Using ui As New Ui()
            Directory.CreateDirectory(ui.Path("src/sub"))
            Docx(ui.Path("src/a.docx"), P(R("x"), R("y", B)))
            Docx(ui.Path("src/sub/b.docx"), P(R("x"), R("y", B)))
            File.WriteAllText(ui.Path("src/c.txt"), "x")
            Dim out = IO.Path.Combine(ui.Dir, "out", "new")
            With ui.Form
                .fontBold.Checked = True
                .fillType.SelectedIndex = 2
                .srcFolder.Text = ui.Path("src")
                .docFolder.Text = out
            End With
            Assert.Equal("状态: 停止,共计完成1个文档,成功1个.", ui.Run())
            Assert.Equal({"a+答案.docx"}, Directory.GetFiles(out).Select(AddressOf IO.Path.GetFileName))
            ' Fill type 2 turns the one-character bold run "y" into a single underscore.
            Assert.Equal("x_", Texts(IO.Path.Combine(out, "a+答案.docx"))(0))
        End Using
    End Sub

    <Fact>
    Public Sub RunSaysWhatItCannotProcess()
        Using ui As New Ui()
            With ui.Form
                .srcType0.Checked = True
                .docFilesBox.Text = ui.Path("missing.docx")
                Assert.Equal("没有任何可操作的文档！", ui.Message())
                .srcType1.Checked = True
                .srcFolder.Text = ui.Path("none")
                Assert.Equal("指定的源文档目录不存在！", ui.Message())
                ' A plain file named "file" makes the output path under it impossible to create as
                ' a folder, which triggers the folder-creation error.
                File.WriteAllText(ui.Path("file"), "")
                .srcFolder.Text = ui.Dir
                .docFolder.Text = IO.Path.Combine(ui.Path("file"), "out")
                Assert.Equal("创建保存目录时发生错误！", ui.Message())
            End With
        End Using
    End Sub

    ''' <summary>Runs the document through the window in files mode and gives the saved copy's path.</summary>
    Private Shared Function ProcessDoc(ui As Ui, body As String, Optional numbering As String = Nothing, Optional ext As String = ".docx") As String
        ' The document is always written as q.docx. For .doc it is then converted beside itself,
        ' and the window gets the .doc path.
        Dim doc = Docx(ui.Path("q.docx"), body, numbering)
        If ext = ".doc" Then doc = Soffice(doc, "doc")
        ui.Form.srcType0.Checked = True
        ui.Form.docFilesBox.Text = doc
        ' This assertion guards the returned path, which is built from the name alone and not
        ' found on disk.
        Assert.Contains("成功1个", ui.Run())
        Return ui.Path("q+答案" & ext)
    End Function

    Private Shared Function Soffice(path As String, ext As String) As String
        Dim dir = IO.Path.GetDirectoryName(path)
        ' LibreOffice writes the result into the source's folder under the same base name, so
        ' ChangeExtension gives its path.
        Using p = Process.Start(New ProcessStartInfo("soffice", $"--headless --convert-to {ext} --outdir ""{dir}"" ""{path}""") With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Return IO.Path.ChangeExtension(path, ext)
    End Function

    <Fact>
    Public Sub OnlyRunsWithEveryCheckedStyleBecomeBlanks()
        Dim all = "<w:b/><w:i/><w:strike/><w:color w:val=""FF0000""/><w:u w:val=""single""/>"
        Using ui As New Ui()
            With ui.Form
                .fontBold.Checked = True
                .fontItalic.Checked = True
                .fontStrikeout.Checked = True
                .fontUnderline.Checked = True
                .fontNoBlack.Checked = True
                .fillType.SelectedIndex = 2
            End With
            Dim out = ProcessDoc(ui, P(R("甲", all), R("乙", all.Replace("single", "double")), R("丙", all.Replace("FF0000", "000000")),
                                    R("丁", all.Replace(B, "<w:b w:val=""0""/>")), R("戊", all.Replace("<w:i/>", "")), R("己", all.Replace("<w:strike/>", ""))))
            Assert.Equal({"_乙丙丁戊己", "答案", "", "甲", ""}, Texts(out))
        End Using
    End Sub

    <Fact>
    Public Sub MarkerCharactersBoundTheBlanksWithinAndAcrossRuns()
        Using ui As New Ui()
            With ui.Form
                .lrChar.Checked = True
                ' Checking the marker option enables the marker panel.
                Assert.True(.lrp.Enabled)
                .lChar.Text = "（"
                .rChar.Text = "）"
                .fillType.SelectedIndex = 2
            End With
            Dim out = ProcessDoc(ui, P(R("1.光合作用在（叶绿体）中进行，放出（氧气）。")) & P(R("2.答案是（"), R("水", B), R("）和（二氧化碳）")))
            Assert.Equal({"1.光合作用在（___）中进行，放出（__）。", "2.答案是（_）和（____）", "答案", "", "叶绿体      氧气", "水      二氧化碳", ""}, Texts(out))
        End Using
    End Sub

    <Theory>
    <InlineData(0, "地球是|(    )|。|")>
    <InlineData(1, "地球是|(|    U|)|。|")>
    <InlineData(2, "地球是|(____)|。|")>
    Public Sub FillStylesGiveSpacesUnderlinedSpacesOrUnderscoresWithPlainAdditions(style As Integer, paper As String)
        Using ui As New Ui()
            With ui.Form
                .fontStrikeout.Checked = True
                .fillType.SelectedIndex = style
                .charCount.Value = 2
                .leftChar.Text = "("
                .rightChar.Text = ")"
            End With
            Dim out = ProcessDoc(ui, P(R("地球是"), R("行星", "<w:b/><w:strike/>"), R("。")))
            ' On/off rule of WordprocessingML: a property counts as on when it is present and its
            ' val is absent or true.
            Dim isOn = Function(t As W.OnOffType) t IsNot Nothing AndAlso (t.Val Is Nothing OrElse t.Val.Value)
            ' Each run of the paper as its text, then S, B and U for strikethrough, bold and single underline.
            Assert.Equal(paper, Read(out, Function(m) String.Concat(m.Document.Body.Elements(Of W.Paragraph)().First().Elements(Of W.Run)().Select(
                Function(r) r.InnerText & If(isOn(r.RunProperties?.Strike), "S", "") & If(isOn(r.RunProperties?.Bold), "B", "") &
                            If(r.RunProperties?.Underline?.Val?.Value = W.UnderlineValues.Single, "U", "") & "|"))))
        End Using
    End Sub

    <Fact>
    Public Sub AnswerPageStartsOnANewPageWithNumbersAndBoldHeadings()
        Using ui As New Ui()
            With ui.Form
                .fontBold.Checked = True
                .addXH.Checked = True
                .fillType.SelectedIndex = 0
            End With
            Dim numbering = "<w:abstractNum w:abstractNumId=""0""><w:lvl w:ilvl=""0""><w:start w:val=""1""/><w:numFmt w:val=""decimal""/><w:lvlText w:val=""%1.""/></w:lvl></w:abstractNum><w:num w:numId=""1""><w:abstractNumId w:val=""0""/></w:num>"
            ' The first two questions are list items on numId 1, level 0, whose level text "%1."
            ' with start 1 gives "1." and "2.". Question 3 and "(1)" carry their numbers as typed
            ' text.
            Dim out = ProcessDoc(ui, P(R("一、选择题")) & L(1, 0, R("光合作用在"), R("叶绿体", B), R("进行")) & L(1, 0, R("水由"), R("氢和氧", B), R("组成")) &
                                  P(R("3、水的化学式是"), R("H2O", B)) & P(R("二、填空题")) & P(R("(1)地球绕"), R("太阳", B), R("转")) &
                                  P(R("月球绕着"), R("地球", B), R("转动，不发光")), numbering)
            Dim paras = Read(out, Function(m) m.Document.Body.Elements(Of W.Paragraph)().ToList())
            Dim page = paras.FindIndex(Function(x) x.InnerText = "答案")
            ' With addXH checked, answers keep their question numbers. "地球" has none, because its
            ' paragraph begins without one, and the two paragraphs with no bold run reappear as
            ' headings.
            Assert.Equal({"答案", "", "一、选择题", "1.叶绿体", "2.氢和氧", "3、H2O", "二、填空题", "(1)太阳", "地球", ""}, paras.Skip(page).Select(Function(x) x.InnerText))
            ' The page break comes from section properties on the paragraph just before the answer
            ' heading.
            Assert.NotNull(paras(page - 1).ParagraphProperties.SectionProperties)
            ' Bold marks the answer heading, the empty line after it and the two section headings;
            ' the numbered answers stay plain.
            Assert.Equal({True, True, True, False, False, False, True, False, False}, paras.Skip(page).Take(9).Select(Function(x) x.Descendants(Of W.Bold)().Any(Function(b) b.Val Is Nothing OrElse b.Val.Value)))
        End Using
    End Sub

    <Fact>
    Public Sub ListLabelsFollowLevelsRestartsStartsAndFormats()
        Dim lvl = Function(i As Integer, start As Integer, fmt As String, text As String) $"<w:lvl w:ilvl=""{i}""><w:start w:val=""{start}""/><w:numFmt w:val=""{fmt}""/><w:lvlText w:val=""{text}""/></w:lvl>"
        Dim numbering = "<w:abstractNum w:abstractNumId=""0"">" & lvl(0, 1, "chineseCounting", "%1、") & lvl(1, 1, "decimal", "%2)") & "</w:abstractNum>" &
                        "<w:abstractNum w:abstractNumId=""1"">" & lvl(0, 3, "upperLetter", "%1.") & lvl(1, 4, "lowerRoman", "%1.%2") & "</w:abstractNum>" &
                        "<w:num w:numId=""1""><w:abstractNumId w:val=""0""/></w:num><w:num w:numId=""2""><w:abstractNumId w:val=""1""/></w:num>"
        Using ui As New Ui()
            With ui.Form
                .fontBold.Checked = True
                .addXH.Checked = True
                .fillType.SelectedIndex = 0
            End With
            Dim out = ProcessDoc(ui, L(1, 0, R("选择题")) & L(1, 1, R("甲", B)) & L(1, 1, R("乙", B)) & L(1, 0, R("填空题")) & L(1, 1, R("丙", B)) &
                                  L(2, 0, R("丁", B)) & L(2, 1, R("戊", B)), numbering)
            ' Worked labels: on numId 1, level 0 in chineseCounting gives 一 then 二, and level 1
            ' restarts at 1) after each level-0 item. On numId 2, level 0 starts at 3 in
            ' upperLetter, giving C. Its level 1 "%1.%2" combines that C with iv, from start 4 in
            ' lowerRoman.
            Assert.Equal({"一、选择题", "1)甲", "2)乙", "二、填空题", "1)丙", "C.丁", "C.iv戊", ""}, Texts(out).SkipWhile(Function(t) t <> "答案").Skip(2))
        End Using
    End Sub

    <Fact>
    Public Sub SaveOptionsSetUnderlinedTrailingSpacesAndWordWrap()
        Dim options = Function(out As String) Read(out, Function(m) New Object() {
            m.DocumentSettingsPart?.Settings.Descendants(Of W.UnderlineTrailingSpaces)().Any(),
            m.Document.Body.Elements(Of W.Paragraph)().Where(Function(x) x.InnerText <> "").Select(Function(x) x.ParagraphProperties?.WordWrap?.Val?.Value).ToArray()})
        Using ui As New Ui()
            ui.Form.fontBold.Checked = True
            ui.Form.fillType.SelectedIndex = 0
            ui.Form.moreSet.SetItemChecked(0, True)
            ui.Form.moreSet.SetItemChecked(1, True)
            Assert.Equal(New Object() {True, New Boolean?() {False, Nothing, False}}, options(ProcessDoc(ui, P(R("a"), R("b", B)))))
            ui.Form.moreSet.SetItemChecked(0, False)
            ui.Form.moreSet.SetItemChecked(1, False)
            ' Nothing in the first slot means the copy has no settings part at all, not merely no
            ' flag.
            Assert.Equal(New Object() {Nothing, New Boolean?() {True, Nothing, True}}, options(ProcessDoc(ui, P(R("a"), R("b", B)))))
        End Using
    End Sub

    <Fact>
    Public Sub WordDocGoesThroughLibreOfficeAndStaysDoc()
        Using ui As New Ui()
            ui.Form.fontBold.Checked = True
            ui.Form.fillType.SelectedIndex = 2
            Dim out = ProcessDoc(ui, P(R("1.首都是"), R("北京", B)), ext:=".doc")
            Assert.Equal({"1.首都是__", "答案", "", "北京", ""}, Texts(Soffice(out, "docx")))
        End Using
    End Sub
End Class
