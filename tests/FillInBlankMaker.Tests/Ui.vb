Imports System.Reflection
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' MForm shown as the program shows it, in a new working folder that holds its .\config.ini.
''' </summary>
Public Class Ui
    Implements IDisposable

    ''' <summary>What Windows Forms reported since the form was made, such as the licence refusal at Load.</summary>
    Public Shared ReadOnly Errors As New List(Of Exception)
    Public ReadOnly Form As MForm
    Public ReadOnly Dir As String

    Shared Sub New()
        AddHandler Application.ThreadException, Sub(s, e) Errors.Add(e.Exception)
    End Sub

    Public Sub New()
        Dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        Environment.CurrentDirectory = Dir
        Errors.Clear()
        Form = New MForm()
        Form.Show()
        Application.DoEvents()
    End Sub

    Public Function Path(name As String) As String
        Return IO.Path.Combine(Dir, name)
    End Function

    ''' <summary>Clicks 开始格式化处理 and pumps messages until the worker reports that it stopped.</summary>
    Public Function Run() As String
        Form.run_btn.PerformClick()
        Dim until = Date.Now.AddMinutes(3)
        While Not Form.sbox.Text.Contains("共计") AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return Form.sbox.Text
    End Function

    ''' <summary>Clicks run and returns the text of the message box it shows, closing it.</summary>
    Public Function Message() As String
        Dim text As String = Nothing
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick,
                Sub()
                    Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    If box Is Nothing Then Return
                    text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                    box.Close()
                End Sub
            t.Start()
            Form.run_btn.PerformClick()
        End Using
        Return text
    End Function

    ''' <summary>Drops files on a control as Explorer does.</summary>
    Public Shared Sub Drop(target As Control, ParamArray paths As String())
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    ' Small Word documents, written as WordprocessingML.
    Const NS = "xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main"""

    Public Shared Function R(text As String, Optional props As String = "") As String
        Return $"<w:r><w:rPr>{props}</w:rPr><w:t xml:space=""preserve"">{text}</w:t></w:r>"
    End Function

    Public Shared Function P(ParamArray runs As String()) As String
        Return "<w:p>" & String.Concat(runs) & "</w:p>"
    End Function

    ''' <summary>A list paragraph of numbering numId at level ilvl.</summary>
    Public Shared Function L(numId As Integer, ilvl As Integer, ParamArray runs As String()) As String
        Return $"<w:p><w:pPr><w:numPr><w:ilvl w:val=""{ilvl}""/><w:numId w:val=""{numId}""/></w:numPr></w:pPr>" & String.Concat(runs) & "</w:p>"
    End Function

    Public Shared Function Docx(path As String, body As String, Optional numbering As String = Nothing) As String
        Using d = WordprocessingDocument.Create(path, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            d.AddMainDocumentPart().Document = New W.Document($"<w:document {NS}><w:body>{body}<w:sectPr/></w:body></w:document>")
            If numbering IsNot Nothing Then
                d.MainDocumentPart.AddNewPart(Of NumberingDefinitionsPart)().Numbering = New W.Numbering($"<w:numbering {NS}>{numbering}</w:numbering>")
            End If
        End Using
        Return path
    End Function

    ''' <summary>Runs fn on the main part of a saved .docx.</summary>
    Public Shared Function Read(Of T)(path As String, fn As Func(Of MainDocumentPart, T)) As T
        Using d = WordprocessingDocument.Open(path, False)
            Return fn(d.MainDocumentPart)
        End Using
    End Function

    ''' <summary>The text of every paragraph of a saved .docx.</summary>
    Public Shared Function Texts(path As String) As String()
        Return Read(path, Function(m) m.Document.Body.Descendants(Of W.Paragraph)().Select(Function(x) x.InnerText).ToArray())
    End Function
End Class
