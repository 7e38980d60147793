Imports System.Text
Imports FillInBlankMaker.Tests.Ui

Public Class WindowTests
    <Fact>
    Public Sub StartShowsTheWindowAndTheLicenceCheckStillRefuses()
        ' Each new Ui gets a fresh temp folder as the current directory and an emptied Errors
        ' list, and pumps messages once after Show so that Load has already run here.
        Using ui As New Ui()
            Assert.True(ui.Form.Visible)
            ' Assert.Single needs exactly one exception caught by the ThreadException handler, and
            ' the method that threw it must be MForm_Load.
            Assert.Equal("MForm_Load", Assert.Single(Errors).TargetSite.Name)
            ' What stands behind the check did not run: no start was counted, no link shown.
            Assert.False(File.Exists(ui.Path("config.ini")))
            Assert.False(ui.Form.showme.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SourceModeSwitchesBetweenFileListAndFolderPanels()
        Using ui As New Ui()
            ' Setting Checked raises the change handlers at once, so the panel visibility can be
            ' read straight after, without pumping messages.
            ui.Form.srcType0.Checked = True
            Assert.True(ui.Form.px0.Visible)
            Assert.False(ui.Form.px1.Visible)
            ui.Form.srcType1.Checked = True
            Assert.False(ui.Form.px0.Visible)
            Assert.True(ui.Form.px1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub FileListTakesDroppedWordFilesOnlyAndClears()
        Using ui As New Ui()
            ui.Form.srcType0.Checked = True
            ui.Form.docFilesBox.Text = "a.docx"
            ' d.txt must be ignored and c.DOC taken, so the extension test ignores case.
            Drop(ui.Form.docFilesBox, "b.docx", "c.DOC", "d.txt")
            ' The dropped names follow the existing line, one per line, and the empty last element
            ' means the text ends with a line break.
            Assert.Equal({"a.docx", "b.docx", "c.DOC", ""}, ui.Form.docFilesBox.Lines)
            ui.Form.clear_btn.PerformClick()
            Assert.Equal("", ui.Form.docFilesBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FolderBoxTakesOneDroppedFolderOnly()
        Using ui As New Ui()
            Dim other = Directory.CreateDirectory(ui.Path("other")).FullName
            File.WriteAllText(ui.Path("f.docx"), "")
            ' Only the final text is checked, so whatever the file drop and the two-folder drop
            ' do, they must leave it as ui.Dir.
            Drop(ui.Form.srcFolder, ui.Dir)
            Drop(ui.Form.srcFolder, ui.Path("f.docx"))
            Drop(ui.Form.srcFolder, ui.Dir, other)
            Assert.Equal(ui.Dir, ui.Form.srcFolder.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsGoToConfigIniAndComeBack()
        Using ui As New Ui()
            With ui.Form
                .charCount.Value = 3
                .fillType.SelectedIndex = 2
                .leftChar.Text = "("
                .fontBold.Checked = True
                .srcType0.Checked = True
                ' The relative path resolves inside ui.Dir because the constructor made that the
                ' current directory.
                .ac.Save(".\config.ini", "system")
                .ac.File = ".\config.ini"
                .ac.SetValue("system", "rc", "4")
                .charCount.Value = 1
                .fillType.SelectedIndex = 0
                .leftChar.Text = ""
                .fontBold.Checked = False
                .srcType1.Checked = True
                .ac.Load(".\config.ini", "system")
                ' NumericUpDown.Value is Decimal, so the literal must be 3D; a plain Integer 3
                ' would not equal it.
                Assert.Equal({3D, 2, "(", True, True}, New Object() { .charCount.Value, .fillType.SelectedIndex, .leftChar.Text, .fontBold.Checked, .srcType0.Checked})
                Assert.Equal(4, .ac.GetValue(Of Int32)("system", "rc", 0))
                Assert.Equal("0,1", .ac.GetValue(Of String)("system", "more", "0,1"))
                ' Closing keeps the options and the ticked save options.
                .moreSet.SetItemChecked(1, True)
                .Close()
            End With
            ' Read after Close, so these lines show what closing wrote, on top of the earlier
            ' Save.
            Dim ini = File.ReadAllLines(ui.Path("config.ini"))
            Assert.Contains("more=1", ini)
            Assert.Contains("charCount.value=3", ini)
        End Using
    End Sub

    <Fact>
    Public Sub FeedbackDialogClosesWithOK()
        Using f As New MeForm()
            f.Show()
            f.OK_Button.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.False(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DetectTextEncodingTellsBomUtf8Utf16CharsetAndAscii()
        ' GetTempFileName creates the file, and each detect call overwrites it with new bytes.
        Dim path = IO.Path.GetTempFileName()
        Dim detect = Function(bytes As Byte()) As Encoding
                         File.WriteAllBytes(path, bytes)
                         Return FileEncoding.DetectTextEncoding(path)
                     End Function
        ' Assert.Same checks identity with the shared Encoding instances, not just an equal code
        ' page.
        Assert.Same(Encoding.Unicode, detect({&HFF, &HFE, 65, 0}))
        Assert.Same(Encoding.UTF8, detect(Encoding.UTF8.GetBytes("答案：光合作用 and more")))
        Assert.Same(Encoding.BigEndianUnicode, detect(Encoding.BigEndianUnicode.GetBytes("plain text here")))
        Assert.Same(Encoding.Unicode, detect(Encoding.Unicode.GetBytes("plain text here")))
        ' Pure ASCII bytes carrying a gb2312 charset declaration must give code page 936.
        Assert.Equal(936, detect(Encoding.ASCII.GetBytes("<meta charset=""gb2312""> text")).CodePage)
        Assert.Same(Encoding.Default, detect(Encoding.ASCII.GetBytes("just ascii text")))
    End Sub
End Class
