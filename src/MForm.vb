' Adds an answer key to Word documents. For each chosen .doc or .docx it finds answer text: runs
' that match the chosen font traits, or text between a left and a right marker. It blanks that
' text in place with spaces, underlined spaces or underscores, then appends a new page listing the
' removed answers. run_btn_Click gathers the file list and the checked moreSet indices on the UI
' thread, then starts _run on a task. _run reads the fill options and, per document, calls replace
' (which uses getConsecutiveRun, passedRun and splitMatchRun), then writeNewPage, and saves a copy
' named with +答案, reporting progress through Me.Invoke.
Imports Aspose.Words
Imports System.IO
Imports System.Text.RegularExpressions

Public Class MForm

#Region ":: 参数定义"
    ''' <summary>
    ''' [枚举] 为处理后的文档留下一个参数定义
    ''' </summary>
    Private Enum docParameter
        为尾部空格添加下划线
        允许西文在单词中间换行
    End Enum
    ''' <summary>
    ''' [枚举] 匹配状态
    ''' </summary>
    Private Enum matchState
        找左侧
        找右侧
    End Enum

    ''' <summary>
    ''' One line of the answer page: type 0 marks a heading that writeNewPage writes bold, and type
    ''' 1 marks an answer line written plain.
    ''' </summary>
    Private Class textFormat
        Property text As String
        Property type As Integer
    End Class

    ''' <summary>
    ''' Snapshot of the fill options, read from settings in _run so that the worker thread never
    ''' reads the form's controls.
    ''' </summary>
    Private Class data
        ''' <summary>
        ''' Number of spaces or underscores per character of the removed answer: with 2, a
        ''' 3-character answer becomes 6 fill characters.
        ''' </summary>
        Property 文字换算为空格数 As Integer
        ''' <summary>
        ''' 0 writes the left text, spaces and right text in one plain run; 1 writes underlined
        ''' spaces, with the left and right text in separate plain runs; 2 writes underscores
        ''' between the left and right text; any other value skips the rewrite of the first run.
        ''' </summary>
        Property 填写样式 As Integer
        Property 左侧添加 As String
        Property 右侧添加 As String
        ''' <summary>
        ''' Each font flag that is True becomes a required condition in passedRun, and all set flags
        ''' must hold at once.
        ''' </summary>
        Property 字体加粗 As Boolean
        Property 字体倾斜 As Boolean
        Property 字体删除线 As Boolean
        Property 字体下划线 As Boolean
        ''' <summary>
        ''' True rejects runs whose colour has red, green and blue all equal to zero.
        ''' </summary>
        Property 字体非黑色 As Boolean
        Property 答案加序号 As Boolean
        ''' <summary>
        ''' When True, splitMatchRun limits matches to text between 左侧字符 and 右侧字符, splitting runs at
        ''' those markers.
        ''' </summary>
        Property 根据左右字符 As Boolean
        Property 左侧字符 As String
        Property 右侧字符 As String
    End Class
#End Region

    ''' <summary>
    ''' Indices of the checked moreSet items, captured on the UI thread in run_btn_Click. userSet
    ''' compares docParameter values against them, so item 0 turns on trailing-space underlining and
    ''' item 1 lets Western words break mid-word.
    ''' </summary>
    Private morePs As HashSet(Of Int32)

#Region ":: 窗体事件"
    ''' <summary>
    ''' 窗体加载
    ''' </summary>
    Private Sub MForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

#Region ":: 加载Aspose.Words授权证书"
        ' The Aspose.Words licence is stored as a resource and applied from a memory stream before
        ' any Document is opened.
        Dim l As New License()
        Using str As New IO.MemoryStream(My.Resources.License)
            l.SetLicense(str)
        End Using
#End Region

        ' rc is read with default 0 and written back as rc + 1, so the showme link appears once
        ' the stored count exceeds 3, that is, from the fifth launch on.
        Dim rc As Int32 '记录运行次数
        ac.Load(".\config.ini", "system")

#Region ":: 用户设定"
        ac.File = ".\config.ini"
        '记录用户使用软件的次数
        rc = ac.GetValue(Of Int32)("system", "rc", 0)

        '模式2界面的 文档保存选项
        For Each p In ac.GetValue(Of String)("system", "more", "0,1").Split(",")
            ' The stored value is a comma-separated list of checked indices, and its default "0,1"
            ' checks the first two items; each entry must parse as an integer and be a valid item
            ' index.
            Dim i As Int32 = CInt(p)
            moreSet.SetItemChecked(i, True)
        Next

        '记录用户使用软件的次数
        ac.SetValue("system", "rc", CStr(rc + 1))
        showme.Visible = rc > 3
#End Region

    End Sub

    ''' <summary>
    ''' 窗体关闭事件
    ''' </summary>
    Private Sub MForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ac.Save(".\config.ini", "system")

        'options=========================================
        ac.File = ".\config.ini"
        '记录用户的“更多设置”
        Dim options As New List(Of String)
        ' Saves the checked indices in the same comma-separated form that MForm_Load parses; for
        ' example, items 0 and 1 checked give "0,1".
        For i = 0 To moreSet.Items.Count - 1
            If moreSet.GetItemChecked(i) Then options.Add(i.ToString())
        Next
        ac.SetValue("system", "more", String.Join(",", options.ToArray()))
    End Sub
#End Region


#Region ":: 选择文件|目录"
    ''' <summary>
    ''' 弹出文件|目录选择对话框
    ''' </summary>
    Private Sub btnX_Click(sender As Object, e As EventArgs) Handles btn3.Click, btn1.Click
        If fbd.ShowDialog() <> DialogResult.OK Then Return
        ' sender.Name is resolved late-bound, so the shared dialog fills whichever text box
        ' belongs to the clicked button.
        Select Case sender.Name
            Case "btn1" : srcFolder.Text = fbd.DirectoryPath
            Case "btn3" : docFolder.Text = fbd.DirectoryPath
        End Select
    End Sub
#End Region


#Region ":: 弹出文件|目录拖放"
    Private Sub box_DragDrop(sender As Object, e As DragEventArgs) Handles docFilesBox.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim filePath As String() = e.Data.GetData(DataFormats.FileDrop)
            ' Every dropped path goes to addFiles, which keeps only names ending in .doc or .docx.
            addFiles(filePath)
        End If
    End Sub
    Private Sub box_DragEnter(sender As Object, e As DragEventArgs) Handles docFilesBox.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub folder_DragDrop(sender As Object, e As DragEventArgs) Handles docFolder.DragDrop, srcFolder.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim filePath As String() = e.Data.GetData(DataFormats.FileDrop)
            ' Accepts a drop only when exactly one item is dropped and it is an existing
            ' directory; the path then goes into whichever folder text box received it.
            If filePath.Length = 1 AndAlso My.Computer.FileSystem.DirectoryExists(filePath(0)) Then
                CType(sender, TextBox).Text = filePath(0)
            End If
        End If
    End Sub
    Private Sub folder_DragEnter(sender As Object, e As DragEventArgs) Handles docFolder.DragEnter, srcFolder.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim filePath As String() = e.Data.GetData(DataFormats.FileDrop)
            ' Repeats the check in folder_DragDrop so the cursor shows copy only for drops that
            ' will be accepted.
            If filePath.Length = 1 AndAlso My.Computer.FileSystem.DirectoryExists(filePath(0)) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
#End Region

#Region ":: 运行"
    ''' <summary>
    ''' 点击运行按钮
    ''' </summary>
    Private Sub run_btn_Click(sender As Object, e As EventArgs) Handles run_btn.Click
        ac.Save(".\config.ini", "system")
        Dim doclist As New List(Of String)

        ' List mode: each line of docFilesBox is kept only if the file exists and ends in .doc or
        ' .docx, case-insensitively; blank or stale lines are dropped without a message.
        If srcType0.Checked Then
            For Each path In docFilesBox.Lines
                If My.Computer.FileSystem.FileExists(path) AndAlso
                    Regex.IsMatch(path, "\.(doc|docx)$", RegexOptions.IgnoreCase) Then
                    doclist.Add(path)
                End If
            Next
        End If

        ' Folder mode: the source folder must exist, and the target folder is created if missing;
        ' only the top level of the source folder is scanned.
        If srcType1.Checked Then
            If Not My.Computer.FileSystem.DirectoryExists(srcFolder.Text) Then
                MsgBox("指定的源文档目录不存在！", MsgBoxStyle.Exclamation, "错误")
                Return
            End If

            If Not My.Computer.FileSystem.DirectoryExists(docFolder.Text) Then
                Try
                    My.Computer.FileSystem.CreateDirectory(docFolder.Text)
                Catch ex As Exception
                    MsgBox("创建保存目录时发生错误！", MsgBoxStyle.Exclamation, "错误")
                    Return
                End Try
            End If

            For Each file In My.Computer.FileSystem.GetFiles(srcFolder.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.doc", "*.docx")
                doclist.Add(file)
            Next
        End If

        If doclist.Count = 0 Then
            MsgBox("没有任何可操作的文档！", MsgBoxStyle.Information, "提示")
            Return
        End If

        ' morePs is filled here on the UI thread because _run, running on a worker thread, reads
        ' it through userSet.
        morePs = New HashSet(Of Int32)
        For i = 0 To moreSet.Items.Count - 1
            If moreSet.GetItemChecked(i) Then morePs.Add(i)
        Next

        ' These controls stay disabled until _run re-enables them through Me.Invoke after the last
        ' document.
        run_btn.Enabled = False
        px.Enabled = False
        sbox.Text = "状态: 正在准备中..."

        ' doclist is passed as the task's state object, and _run casts it back.
        Task.Factory.StartNew(AddressOf _run, doclist)
    End Sub

    ''' <summary>
    ''' Tests whether the moreSet item whose index equals the enum value was checked when the run
    ''' started.
    ''' </summary>
    Private Function userSet(ByVal p As docParameter) As Boolean
        Return morePs.Contains(CInt(p))
    End Function
#End Region


    'EventHandlers'=========================================================================
#Region ":: 显示信息与反馈"
    ''' <summary>
    ''' 信息与反馈事件处理
    ''' </summary>
    Private Sub showme_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles showme.LinkClicked
        Using tme As New MeForm
            tme.ShowDialog()
        End Using
    End Sub
#End Region

#Region ":: 文档来源类型选择框"
    ''' <summary>
    ''' Shows only the input panel that belongs to the selected source type.
    ''' </summary>
    Private Sub srcTypeX_CheckedChanged(sender As Object, e As EventArgs) Handles srcType1.CheckedChanged, srcType0.CheckedChanged
        px0.Visible = srcType0.Checked
        px1.Visible = srcType1.Checked
    End Sub
#End Region

#Region ":: 追加文件到文本框"
    Private Sub addFiles(ByVal fs() As String)
        Dim sb As New Text.StringBuilder
        For Each f In fs
            If Regex.IsMatch(f, "\.(doc|docx)$", RegexOptions.IgnoreCase) Then sb.AppendLine(f)
        Next
        ' If the box already holds text that does not end in a line feed, a newline is added first
        ' so the first new path does not join the last line.
        If docFilesBox.TextLength > 0 AndAlso docFilesBox.Text.Last <> ControlChars.Lf Then
            docFilesBox.AppendText(vbNewLine)
        End If
        docFilesBox.AppendText(sb.ToString())
    End Sub

    Private Sub add_btn_Click(sender As Object, e As EventArgs) Handles add_btn.Click
        If ofd.ShowDialog() <> DialogResult.OK Then Return
        addFiles(ofd.FileNames)
    End Sub
    Private Sub clear_btn_Click(sender As Object, e As EventArgs) Handles clear_btn.Click
        docFilesBox.Clear()
    End Sub

#End Region

#Region ":: 只在处理字符之间的文本,指定左右字符"
    ''' <summary>
    ''' 用户过去指定字符之间的字符串,则锁定界面
    ''' </summary>
    Private Sub lrChar_CheckedChanged(sender As Object, e As EventArgs) Handles lrChar.CheckedChanged
        ' The left and right marker inputs can be edited only while lrChar is checked.
        lrp.Enabled = lrChar.Checked
    End Sub
#End Region

    'MyMethods'=============================================================================

#Region ":: [线程]处理文档"
    ''' <summary>
    ''' Settings are read back with ac.GetValue, using keys named after a control and its property;
    ''' for example, "charCount.value" defaults to 2.
    ''' </summary>
    Private Sub _run(ByVal obj As Object)
        ac.File = ".\config.ini"
        Dim doclist As List(Of String) = obj
        '加载用户输入的选项
        Dim docFolder As String = ac.GetValue(Of String)("system", "docFolder.text", "")
        Dim srcType0 As Boolean = ac.GetValue(Of Boolean)("system", "srcType0.checked", False)
        Dim srcType1 As Boolean = ac.GetValue(Of Boolean)("system", "srcType1.checked", False)
        Dim dx As New data With {
            .文字换算为空格数 = ac.GetValue(Of Int32)("system", "charCount.value", 2),
            .填写样式 = ac.GetValue(Of Int32)("system", "fillType.selectedindex", 0),
            .左侧添加 = ac.GetValue(Of String)("system", "leftChar.text", ""),
            .右侧添加 = ac.GetValue(Of String)("system", "rightChar.text", ""),
            .字体加粗 = ac.GetValue(Of Boolean)("system", "fontBold.checked", False),
            .字体倾斜 = ac.GetValue(Of Boolean)("system", "fontItalic.checked", False),
            .字体删除线 = ac.GetValue(Of Boolean)("system", "fontStrikeout.checked", False),
            .字体下划线 = ac.GetValue(Of Boolean)("system", "fontUnderline.checked", False),
            .字体非黑色 = ac.GetValue(Of Boolean)("system", "fontNoBlack.checked", False),
            .答案加序号 = ac.GetValue(Of Boolean)("system", "addXH.checked", False),
            .根据左右字符 = ac.GetValue(Of Boolean)("system", "lrChar.checked", False),
            .左侧字符 = ac.GetValue(Of String)("system", "lChar.text", ""),
            .右侧字符 = ac.GetValue(Of String)("system", "rChar.text", "")
        }
        Dim tailLine As Boolean = userSet(docParameter.为尾部空格添加下划线)
        Dim canABC As Boolean = userSet(docParameter.允许西文在单词中间换行)
        ' end_doc counts every attempted document, failures included, because it is incremented in
        ' Finally; end_suc counts only documents that were processed and saved.
        Dim end_doc As Int32 = 0, end_suc As Int32 = 0
        For Each fullname In doclist
            Try
                Dim doc As New Document(fullname)
                Dim fname As String = Path.GetFileNameWithoutExtension(fullname)
                Dim ext As String = Path.GetExtension(fullname)

                '响应用户选择
                '=========================================================================
                '更新自动编号
                doc.UpdateListLabels()

                '处理文档
                Dim res As List(Of textFormat) = replace(doc, dx, canABC)
                ' replace returns Nothing when it failed, and such a document is neither saved nor
                ' counted as a success. UpdateListLabels above must run first so that get_auto_xh
                ' reads current list labels.
                If res IsNot Nothing Then
                    writeNewPage(doc, res, canABC)

                    If tailLine Then
                        ' UlTrailSpace is the Word compatibility option that underlines trailing
                        ' spaces, which the underlined-space fill relies on.
                        doc.CompatibilityOptions.UlTrailSpace = tailLine
                    End If
                    ' Each save flag is checked on its own, so both targets are written when both
                    ' flags are set.
                    If srcType0 Then
                        '来自两个不同位置的通行处理方案 [1.doc + 2.docx => 1+答案.doc + 1+答案.docx]
                        Dim parentDir As String = My.Computer.FileSystem.GetParentPath(fullname)
                        ' For example, a\1.docx is saved as a\1+答案.docx; keeping the extension
                        ' keeps the file format.
                        doc.Save($"{parentDir}\{fname}+答案{ext}")
                    End If
                    If srcType1 Then
                        '处理到一个文件夹的方案 a/*.doc + b/*.docx => c/*+答案.doc + c/*+答案.docx
                        doc.Save($"{docFolder}\{fname}+答案{ext}")
                    End If
                    end_suc += 1
                End If
            Catch ex As Exception
                ' A failing document is skipped, and Finally still counts it in end_doc.
                Continue For
            Finally
                end_doc += 1
            End Try
            ' The worker thread must not touch controls directly, so each status update is
            ' marshalled to the UI thread with Invoke.
            Me.Invoke(New Action(Sub() sbox.Text = $"状态: 正在设置中...已完成{end_doc}个文档,成功{end_suc}个."))
        Next
        Me.Invoke(New Action(
            Sub()
                px.Enabled = True
                run_btn.Enabled = True
                sbox.Text = $"状态: 停止,共计完成{end_doc}个文档,成功{end_suc}个."
            End Sub))
    End Sub
#End Region

#Region ":: 写新页面"
    Private Sub writeNewPage(ByVal doc As Document, ByVal t As List(Of textFormat), ByVal abcNewline As Boolean)
        ' Appends a new section on a new page with a centred, bold, 18-point title and a blank
        ' line, then writes each entry as its own paragraph.
        Dim b As New DocumentBuilder(doc)
        b.MoveToDocumentEnd()
        b.InsertBreak(BreakType.SectionBreakNewPage)
        With b.Font
            .Size = 18
            .Bold = True
            .Color = Drawing.Color.Black
            .Name = "宋体"
        End With
        With b
            .ParagraphFormat.Alignment = ParagraphAlignment.Center
            .Writeln("答案")
            .Writeln()
        End With

        For i = 0 To t.Count - 1
            Dim o As textFormat = t(i)
            ' The builder keeps its font between writes, so every entry resets size, colour and
            ' face and turns bold on only for type 0 headings.
            With b.Font
                .Size = 16
                .Bold = (o.type = 0)
                .Color = Drawing.Color.Black
                .Name = "宋体"
            End With
            With b
                .ParagraphFormat.Alignment = ParagraphAlignment.Left
                ' WordWrap False lets Western words break at any character; this uses the same
                ' value that replace sets on edited paragraphs.
                .ParagraphFormat.WordWrap = Not abcNewline
                .Writeln(o.text)
            End With
        Next
    End Sub
#End Region

#Region ":: incode 判断节点是否在表格内"
    ''' <summary>
    ''' Walks up ParentNode from n until it reaches a Table node (True) or runs out of parents
    ''' (False); n itself also counts.
    ''' </summary>
    Private Function inTable(ByVal n As Node) As Boolean
        If n Is Nothing Then Return False
        If n.NodeType = NodeType.Table Then Return True
        Return inTable(n.ParentNode)
    End Function
#End Region

#Region ":: procress 匹配+|改段落+|获取待处理的连续的run块.process()"
    ''' <summary>
    ''' Visits every body paragraph of every section in order and blanks each answer group in place.
    ''' It builds the list: a pending heading (type 0), then one line (type 1) per paragraph that
    ''' has answers. Any exception discards the list and returns Nothing.
    ''' </summary>
    Private Function replace(ByVal doc As Document, ByVal dx As data, ByVal abcNewline As Boolean) As List(Of textFormat)
        Try
            Dim result As New List(Of textFormat)
            Dim xh As String = String.Empty
            For sc = 0 To doc.Sections.Count - 1
                For pi = 0 To doc.Sections(sc).Body.Paragraphs.Count - 1
                    Dim p As Paragraph = doc.Sections(sc).Body.Paragraphs(pi)
                    If Not p.HasChildNodes Then Continue For

                    If dx.答案加序号 Then
                        '记录可能的序号
                        Dim xh_t As String = ""
                        ' get_xh returns the number prefix and, through xh_t, the full text. When
                        ' the prefix starts with a Chinese numeral such as 一、, the whole text is
                        ' held as a heading until a later paragraph with answers emits it; a newer
                        ' heading replaces one not yet emitted.
                        If Regex.IsMatch(get_xh(p, xh_t), "^[一二三四五六七八九十]+") Then xh = xh_t
                    End If

                    '获取所有可匹配的连续的run块
                    Dim gs As List(Of Run()) = getConsecutiveRun(p, dx)
                    Dim ws As New List(Of String)
                    Dim xhs As String = String.Empty
                    ' Paragraphs without matching groups are left untouched, but a heading
                    ' recorded above is kept.
                    If gs.Count = 0 Then Continue For

                    '段落仅有1个时需要手动指定属性
                    p.ParagraphFormat.WordWrap = Not abcNewline

                    '处理
                    If dx.答案加序号 Then
                        ' xhs is the paragraph's own number prefix, for example "3." for "3.
                        ' 首都是…", and it starts that paragraph's answer line.
                        xhs = get_xh(p, Nothing)
                    End If
                    For groupIndex = 0 To gs.Count - 1
                        Dim g As Run() = gs(groupIndex)
                        ' t is the joined text of all runs in the group, and its length sets the
                        ' fill width.
                        Dim t As String = getText(g)  '记录第一个run的原始内容
                        ws.Add(t)
                        g(0).Font.Color = Drawing.Color.Black    '设置颜色为黑色
                        g(0).Font.Bold = False
                        g(0).Font.StrikeThrough = False
                        Select Case dx.填写样式
                            ' For example, with 文字换算为空格数 2, 左侧添加 "(" and 右侧添加 ")", the answer "北京"
                            ' becomes "(    )".
                            Case 0 : g(0).Text = dx.左侧添加 & New String(Chr(32), dx.文字换算为空格数 * t.Length) & dx.右侧添加 : g(0).Font.Underline = Underline.None
                            Case 1 : g(0).Text = New String(Chr(32), dx.文字换算为空格数 * t.Length) : g(0).Font.Underline = Underline.Single
                                If Not String.IsNullOrEmpty(dx.左侧添加) Then
                                    ' The added runs are clones of g(0) taken after the resets
                                    ' above, so they are plain. Underline is turned off so only
                                    ' the spaces are underlined.
                                    Dim l As Run = addRun(g(0), True)
                                    l.Text = dx.左侧添加 : l.Font.Underline = Underline.None : l.Font.Color = Drawing.Color.Black
                                End If
                                If Not String.IsNullOrEmpty(dx.右侧添加) Then
                                    Dim l As Run = addRun(g(0), False)
                                    l.Text = dx.右侧添加 : l.Font.Underline = Underline.None : l.Font.Color = Drawing.Color.Black
                                End If
                            ' The same width rule applies with underscores: "北京" with multiplier 2
                            ' becomes "____" between the added texts.
                            Case 2 : g(0).Text = dx.左侧添加 & New String("_"c, dx.文字换算为空格数 * t.Length) & dx.右侧添加 : g(0).Font.Underline = Underline.None
                        End Select
                        '摧毁第一个以外的run
                        For i = 1 To g.Length - 1
                            ' Only the first run carries the new text; the other runs stay in the
                            ' tree with empty text, so the group's original wording disappears.
                            g(i).Text = ""
                        Next
                    Next
                    If Not String.IsNullOrEmpty(xh) Then
                        result.Add(New textFormat With {.text = xh, .type = 0})
                        xh = String.Empty
                    End If
                    ' Answers from one paragraph share a line separated by six spaces; for
                    ' example, xhs "3." with answers A and B gives "3.A      B".
                    Dim sstr As String = xhs & String.Join(New String(Chr(32), 6), ws.ToArray())
                    result.Add(New textFormat With {.text = sstr, .type = 1})
                Next
            Next
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    '''<summary>复制一个run添加到node</summary>
    Private Function addRun(ByVal r As Run, ByVal front As Boolean) As Run
        ' The deep clone keeps the run's formatting; it is inserted as a sibling directly before
        ' or after r, and the inserted node is returned.
        Dim _r As Run = r.Clone(True)
        If front Then
            Return CType(r.ParentNode.InsertBefore(_r, r), Run)
        End If
        Return CType(r.ParentNode.InsertAfter(_r, r), Run)
    End Function
    ''' <summary>段落获取序号</summary>
    Private Function get_xh(par As Paragraph, ByRef parText As String) As String
        Dim xh As String = get_auto_xh(par)
        ' Control characters (\p{C}) are removed before the text is matched or compared with the
        ' label.
        Dim selfText As String = Regex.Replace(par.ToString(SaveFormat.Text), "\p{C}+", "")
        parText = selfText
        ' A list label, when present, is the number; parText gets the label prepended unless the
        ' text already begins with it.
        If Not String.IsNullOrEmpty(xh) Then
            If Not selfText.StartsWith(xh) Then
                parText = xh & selfText
            End If
            Return xh
        Else
            ' Without a list label, the number is up to six leading characters, taken lazily,
            ' ending at the first delimiter such as ., 、, ：, ) or a space. For example, "一、填空"
            ' yields "一、", and no match yields an empty string.
            Return Regex.Match(selfText, "^\s*.{1,6}?[.．,:)>，：、】）\]\x20]").Value
        End If
    End Function
    Private Function get_auto_xh(par As Paragraph) As String
        ' ListLabel is read only for list items and reflects the numbering computed by
        ' UpdateListLabels.
        If par.IsListItem Then
            Dim lb = par.ListLabel
            If lb IsNot Nothing Then
                Return lb.LabelString
            End If
        End If
        Return String.Empty
    End Function
    ''' <summary>获取多个run中的文本</summary>
    Private Function getText(rs As Run()) As String
        Dim sb As New Text.StringBuilder
        For i = 0 To rs.Length - 1
            sb.Append(rs(i).Text)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>获取一个段落下所有满足要求的连续的run块. [结果可能为空.多个run]</summary>
    Private Function getConsecutiveRun(par As Paragraph, dx As data) As List(Of Run())
        ' Walks the paragraph's direct children once. Consecutive runs accepted by passedRun form
        ' one group, and the first rejected run closes it; children that are not runs are skipped
        ' without closing a group.
        Dim groups As New List(Of Run())
        Dim pNode As Node = par.FirstChild, nextNode As Node = Nothing
        Dim matchList As New List(Of Run)
        Dim state As matchState = matchState.找左侧
        While pNode IsNot Nothing
            Try
                If pNode.NodeType <> NodeType.Run Then
                    nextNode = pNode.NextSibling
                    Continue While
                End If
                Dim r As Run = pNode
                Dim _r As Run = passedRun(r, dx, state, nextNode)
                ' The accepted run may be a shortened original that splitMatchRun cut; nextNode
                ' then points at the clone holding the rest.
                If _r IsNot Nothing Then matchList.Add(_r) : Continue While

                If matchList.Count > 0 Then
                    '结束。保存副本
                    groups.Add(matchList.ToArray())
                    matchList.Clear()
                End If
            Finally
                ' Every branch sets nextNode before this point. splitMatchRun can point it at a
                ' newly inserted clone or at the same run.
                pNode = nextNode
            End Try
        End While
        '匹配继续
        If matchList.Count > 0 Then
            ' A group still open at the end of the paragraph is kept.
            groups.Add(matchList.ToArray())
        End If
        Return groups
    End Function

    '过滤符合处理要求的run
    Private Function passedRun(ByVal r As Run, ByVal dx As data, ByRef ms As matchState, ByRef nextRun As Node) As Run
        ' nextRun defaults to the next sibling before any filter runs, so a rejected run still
        ' advances the walk.
        nextRun = r.NextSibling
        ' Each enabled font condition must hold; the first one that fails rejects the run before
        ' any splitting or state change.
        If dx.字体加粗 AndAlso Not r.Font.Bold Then Return Nothing
        If dx.字体倾斜 AndAlso Not r.Font.Italic Then Return Nothing
        If dx.字体删除线 AndAlso Not r.Font.StrikeThrough Then Return Nothing
        If dx.字体下划线 AndAlso r.Font.Underline <> Underline.Single Then Return Nothing
        If dx.字体非黑色 AndAlso r.Font.Color.R = 0 AndAlso r.Font.Color.G = 0 AndAlso r.Font.Color.B = 0 Then Return Nothing
        If dx.根据左右字符 Then
            Return splitMatchRun(r, dx, ms, nextRun)
        End If
        Return r
    End Function

    '智能切割并返回第一个run.此方法会id变化
    Private Function splitMatchRun(ByVal r As Run, ByVal dx As data, ByRef ms As matchState, ByRef nextRun As Node) As Run
        ' Two-state scan: in 找左侧 it looks for 左侧字符 and never returns a run; in 找右侧 it returns runs
        ' or their prefixes up to 右侧字符. With markers （ and ）, the run "（北京）是" splits into "（" and
        ' "北京）是"; the next call returns "北京" and leaves "）是", which closes the group.
        Dim txt As String = r.GetText()
        If (ms = matchState.找左侧) Then
            Dim i As Int32 = txt.IndexOf(dx.左侧字符)
            ' With no left marker, the run lies outside any answer.
            If i = -1 Then
                Return Nothing
            ElseIf i = txt.Length - 1 Then
                '左侧在尾部,无法继续向前匹配
                ms = matchState.找右侧
                ' The left marker is the last character, so this run is excluded and the following
                ' runs become candidates.
                Return Nothing
            Else
                '切割字符串.拆分run
                Dim clnR As Run = r.Clone(True)
                ' The clone takes the text after the marker and becomes nextRun, so it is scanned
                ' next in 找右侧; r keeps the marker itself.
                r.ParentNode.InsertAfter(clnR, r)
                r.Text = txt.Substring(0, i + 1)
                clnR.Text = txt.Substring(i + 1)
                ms = matchState.找右侧
                nextRun = clnR
                Return Nothing
            End If
        ElseIf ms = matchState.找右侧 Then
            Dim i As Int32 = txt.IndexOf(dx.右侧字符)
            If i = -1 Then
                ' With no right marker, the whole run lies inside the answer.
                Return r
            Else
                ms = matchState.找左侧
                If i = 0 Then
                    '右侧在首部. 进入第一步
                    nextRun = r
                    ' Returning Nothing closes the group, and pointing nextRun at the same run
                    ' rescans it in 找左侧, so text after the right marker can open another answer.
                    Return Nothing
                Else
                    Dim clnR As Run = r.Clone(True)
                    r.ParentNode.InsertAfter(clnR, r)
                    ' r keeps the text before the marker and joins the group; the clone starts
                    ' with the marker and, when scanned next, takes the i = 0 branch.
                    r.Text = txt.Substring(0, i)
                    clnR.Text = txt.Substring(i)
                    nextRun = clnR
                    Return r
                End If
            End If
        Else
            Return Nothing
        End If
    End Function

#End Region

End Class
