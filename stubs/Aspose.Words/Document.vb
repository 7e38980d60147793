' Stand-in for the Aspose.Words document library, which no registry here serves. Own code with only
' the members MForm.vb calls: .docx is handed on to DocumentFormat.OpenXml, .doc to LibreOffice.
Imports System.Diagnostics
Imports System.Text.RegularExpressions
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

Public Enum NodeType
    Other
    Run
    Table
End Enum

Public Enum BreakType
    SectionBreakNewPage
End Enum

Public Enum ParagraphAlignment
    Left
    Center
End Enum

Public Enum Underline
    None
    [Single]
    Other
End Enum

Public Enum SaveFormat
    Text
End Enum

''' <summary>No key can be checked here, so every licence is refused.</summary>
Public Class License
    ''' <summary>
    ''' Every call throws here, so no licence is ever accepted; Aspose.Words accepts a valid licence
    ''' and throws only for an invalid one.
    ''' </summary>
    Public Sub SetLicense(stream As Stream)
        Throw New InvalidOperationException("This stand-in cannot check a licence key; the licence is refused.")
    End Sub
End Class

Public Class Document
    Private ReadOnly data As New MemoryStream()
    Private ReadOnly wd As WordprocessingDocument
    Friend ReadOnly Body As W.Body

    ''' <summary>Reads the file into memory and leaves it untouched; a .doc is first turned into .docx.</summary>
    Public Sub New(path As String)
        If path.EndsWith(".doc", StringComparison.OrdinalIgnoreCase) Then path = Convert(path, "docx")
        Dim bytes = File.ReadAllBytes(path)
        data.Write(bytes, 0, bytes.Length)
        wd = WordprocessingDocument.Open(data, True)
        Body = wd.MainDocumentPart.Document.Body
    End Sub

    ''' <summary>Copies the file into a new temporary folder and converts it there with LibreOffice.</summary>
    Private Shared Function Convert(path As String, ext As String) As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim src = IO.Path.Combine(dir, "document" & IO.Path.GetExtension(path).ToLowerInvariant())
        File.Copy(path, src)
        Using p = Process.Start(New ProcessStartInfo("soffice", $"--headless --convert-to {ext} --outdir ""{dir}"" ""{src}""") With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Return IO.Path.Combine(dir, "document." & ext)
    End Function

    Public Sub Save(path As String)
        wd.Save()
        ' Any path not ending in .doc gets .docx bytes whatever its extension, while Aspose.Words
        ' picks the output format from the extension.
        If path.EndsWith(".doc", StringComparison.OrdinalIgnoreCase) Then
            Dim tmp = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".docx")
            File.WriteAllBytes(tmp, data.ToArray())
            File.Copy(Convert(tmp, "doc"), path, True)
        Else
            File.WriteAllBytes(path, data.ToArray())
        End If
    End Sub

    ''' <summary>The body's own paragraphs, cut into sections after each paragraph that holds a section's properties.</summary>
    Public ReadOnly Property Sections As List(Of Section)
        Get
            ' Each read builds new Section, Body and list objects over the body's current
            ' paragraphs. Adding to or removing from these lists changes nothing in the document,
            ' while Aspose.Words collections are live. Edits made through the Paragraph wrappers
            ' still reach the document.
            Dim all As New List(Of Section) From {New Section()}
            For Each p In Body.Elements(Of W.Paragraph)()
                all.Last().Body.Paragraphs.Add(New Paragraph(p))
                If p.ParagraphProperties?.SectionProperties IsNot Nothing Then all.Add(New Section())
            Next
            Return all
        End Get
    End Property

    Public ReadOnly Property CompatibilityOptions As New CompatibilityOptions(Me)

    Friend ReadOnly Property Settings As W.Settings
        Get
            Dim part = If(wd.MainDocumentPart.DocumentSettingsPart, wd.MainDocumentPart.AddNewPart(Of DocumentSettingsPart)())
            If part.Settings Is Nothing Then part.Settings = New W.Settings()
            Return part.Settings
        End Get
    End Property

    ''' <summary>Numbers every list paragraph as Word shows it, counting per numbering id and level.</summary>
    Public Sub UpdateListLabels()
        Dim numbering = wd.MainDocumentPart.NumberingDefinitionsPart?.Numbering
        If numbering Is Nothing Then Return
        Dim counters As New Dictionary(Of Integer, Integer())
        For Each p In Body.Descendants(Of W.Paragraph)()
            Dim numPr = p.ParagraphProperties?.NumberingProperties
            Dim id As Integer = If(numPr?.NumberingId?.Val?.Value, 0)
            Dim num = numbering.Elements(Of W.NumberingInstance)().FirstOrDefault(Function(n) n.NumberID?.Value = id)
            If id = 0 OrElse num Is Nothing Then Continue For
            Dim abs = numbering.Elements(Of W.AbstractNum)().FirstOrDefault(Function(a) a.AbstractNumberId?.Value = num.AbstractNumId?.Val?.Value)
            Dim levels = Enumerable.Range(0, 9).Select(Function(k) abs?.Elements(Of W.Level)().FirstOrDefault(Function(l) l.LevelIndex?.Value = k)).ToArray()
            Dim start = Function(k As Integer) If(num.Elements(Of W.LevelOverride)().FirstOrDefault(Function(o) o.LevelIndex?.Value = k)?.StartOverrideNumberingValue?.Val?.Value,
                                                   If(levels(k)?.StartNumberingValue?.Val?.Value, 0))
            If Not counters.ContainsKey(id) Then counters(id) = Enumerable.Repeat(-1, 9).ToArray()
            Dim c = counters(id)
            Dim lvl As Integer = If(numPr.NumberingLevelReference?.Val?.Value, 0)
            c(lvl) = If(c(lvl) < 0, start(lvl), c(lvl) + 1)
            For k = lvl + 1 To 8
                c(k) = -1
            Next
            Dim label = Regex.Replace(If(levels(lvl)?.LevelText?.Val?.Value, ""), "%([1-9])",
                Function(m)
                    Dim k = CInt(m.Groups(1).Value) - 1
                    Return FormatNumber(If(c(k) < 0, start(k), c(k)), levels(k)?.NumberingFormat?.Val?.InnerText)
                End Function)
            p.RemoveAnnotations(Of ListLabel)()
            p.AddAnnotation(New ListLabel With {.LabelString = label})
        Next
    End Sub

    ''' <summary>
    ''' Only the formats named below are rendered here. Any other format, and Chinese counting below
    ''' 0 or above 99, falls back to decimal digits, where Aspose.Words renders the document's own
    ''' number format.
    ''' </summary>
    Private Shared Function FormatNumber(n As Integer, format As String) As String
        Const digits = "〇一二三四五六七八九"
        Select Case format
            Case "chineseCounting", "chineseCountingThousand"
                If n < 10 OrElse n > 99 Then Return If(n < 10, digits(n).ToString(), n.ToString())
                Return If(n >= 20, digits(n \ 10).ToString(), "") & "十" & If(n Mod 10 > 0, digits(n Mod 10).ToString(), "")
            Case "upperLetter", "lowerLetter"
                Dim s = New String(ChrW(AscW("A"c) + (n - 1) Mod 26), (n - 1) \ 26 + 1)
                Return If(format = "upperLetter", s, s.ToLowerInvariant())
            Case "upperRoman", "lowerRoman"
                Dim values = {1000, 900, 500, 400, 100, 90, 50, 40, 10, 9, 5, 4, 1}, romans = {"M", "CM", "D", "CD", "C", "XC", "L", "XL", "X", "IX", "V", "IV", "I"}
                Dim s = ""
                For i = 0 To values.Length - 1
                    While n >= values(i)
                        s &= romans(i)
                        n -= values(i)
                    End While
                Next
                Return If(format = "upperRoman", s, s.ToLowerInvariant())
            Case "none"
                Return ""
        End Select
        Return n.ToString()
    End Function
End Class

Public Class CompatibilityOptions
    Private ReadOnly doc As Document

    Friend Sub New(doc As Document)
        Me.doc = doc
    End Sub

    ''' <summary>
    ''' In this stub the setting can only be written; in Aspose.Words UlTrailSpace can be both read
    ''' and set.
    ''' </summary>
    Public WriteOnly Property UlTrailSpace As Boolean
        Set(value As Boolean)
            Dim s = doc.Settings
            If s.GetFirstChild(Of W.Compatibility)() Is Nothing Then s.AddChild(New W.Compatibility(), True)
            s.GetFirstChild(Of W.Compatibility)().UnderlineTrailingSpaces = New W.UnderlineTrailingSpaces With {.Val = value}
        End Set
    End Property
End Class

Public Class Section
    Public ReadOnly Property Body As New Body()
End Class

Public Class Body
    Public ReadOnly Property Paragraphs As New List(Of Paragraph)
End Class

Public Class ListLabel
    Public Property LabelString As String
End Class

''' <summary>A view on one element of the document; runs and paragraphs get their own kinds.</summary>
Public Class Node
    Friend ReadOnly El As OpenXmlElement

    Friend Sub New(el As OpenXmlElement)
        Me.El = el
    End Sub

    ''' <summary>A w:r that holds only text is a Run; a w:r with a field, drawing or break is another inline node.</summary>
    Friend Shared Function Wrap(el As OpenXmlElement) As Node
        If TypeOf el Is W.Paragraph Then Return New Paragraph(el)
        If TypeOf el Is W.Run AndAlso el.ChildElements.All(Function(c) TypeOf c Is W.RunProperties OrElse TypeOf c Is W.Text OrElse
                                                             TypeOf c Is W.TabChar OrElse TypeOf c Is W.LastRenderedPageBreak) Then Return New Run(el)
        Return If(el Is Nothing, Nothing, New Node(el))
    End Function

    ''' <summary>
    ''' A paragraph, row or cell reports Other here, because this enum has no members for them;
    ''' Aspose.Words gives each its own NodeType.
    ''' </summary>
    Public ReadOnly Property NodeType As NodeType
        Get
            If TypeOf Me Is Run Then Return NodeType.Run
            Return If(TypeOf El Is W.Table, NodeType.Table, NodeType.Other)
        End Get
    End Property

    Public ReadOnly Property ParentNode As Node
        Get
            Return Wrap(El.Parent)
        End Get
    End Property

    Public ReadOnly Property NextSibling As Node
        Get
            Return Wrap(El.NextSibling())
        End Get
    End Property

    Public ReadOnly Property FirstChild As Node
        Get
            Return Wrap(El.ChildElements.FirstOrDefault(Function(c) Not TypeOf c Is W.ParagraphProperties AndAlso Not TypeOf c Is W.RunProperties))
        End Get
    End Property

    Public ReadOnly Property HasChildNodes As Boolean
        Get
            Return FirstChild IsNot Nothing
        End Get
    End Property

    Public Function Clone(isCloneChildren As Boolean) As Node
        Return Wrap(El.CloneNode(isCloneChildren))
    End Function

    Public Function InsertBefore(newChild As Node, refChild As Node) As Node
        El.InsertBefore(newChild.El, refChild.El)
        Return newChild
    End Function

    Public Function InsertAfter(newChild As Node, refChild As Node) As Node
        El.InsertAfter(newChild.El, refChild.El)
        Return newChild
    End Function

    ''' <summary>The text of the node; a paragraph's ends with a paragraph break.</summary>
    Public Overloads Function ToString(format As SaveFormat) As String
        Dim text = String.Concat(El.Descendants().Select(Function(d) If(TypeOf d Is W.Text, d.InnerText, If(TypeOf d Is W.TabChar, vbTab, ""))))
        Return If(TypeOf El Is W.Paragraph, text & vbCrLf, text)
    End Function
End Class

Public Class Paragraph
    Inherits Node

    Friend Sub New(el As OpenXmlElement)
        MyBase.New(el)
    End Sub

    Public ReadOnly Property ParagraphFormat As New ParagraphFormat(El)

    Public ReadOnly Property IsListItem As Boolean
        Get
            Return If(CType(El, W.Paragraph).ParagraphProperties?.NumberingProperties?.NumberingId?.Val?.Value, 0) <> 0
        End Get
    End Property

    ''' <summary>Set by Document.UpdateListLabels.</summary>
    Public ReadOnly Property ListLabel As ListLabel
        Get
            Return El.Annotation(Of ListLabel)()
        End Get
    End Property
End Class

Public Class Run
    Inherits Node

    Friend Sub New(el As OpenXmlElement)
        MyBase.New(el)
    End Sub

    Public ReadOnly Property Font As New Font(El)

    Public Property Text As String
        Get
            Return ToString(SaveFormat.Text)
        End Get
        Set(value As String)
            For Each c In El.ChildElements.Where(Function(e) Not TypeOf e Is W.RunProperties).ToList()
                c.Remove()
            Next
            Dim parts = value.Split(ControlChars.Tab)
            For i = 0 To parts.Length - 1
                If i > 0 Then El.AppendChild(New W.TabChar())
                El.AppendChild(New W.Text(parts(i)) With {.Space = SpaceProcessingModeValues.Preserve})
            Next
        End Set
    End Property

    Public Function GetText() As String
        Return Text
    End Function
End Class

''' <summary>What a run shows from its own properties.</summary>
Public Class Font
    Private ReadOnly r As W.Run

    Friend Sub New(r As W.Run)
        Me.r = r
    End Sub

    Private ReadOnly Property Props As W.RunProperties
        Get
            If r.RunProperties Is Nothing Then r.RunProperties = New W.RunProperties()
            Return r.RunProperties
        End Get
    End Property

    Private Shared Function IsOn(t As W.OnOffType) As Boolean
        Return t IsNot Nothing AndAlso (t.Val Is Nothing OrElse t.Val.Value)
    End Function

    Public Property Bold As Boolean
        Get
            Return IsOn(r.RunProperties?.Bold)
        End Get
        Set(value As Boolean)
            Props.Bold = New W.Bold With {.Val = value}
        End Set
    End Property

    ''' <summary>
    ''' Italic can only be read here, and Size and Name below can only be set. Aspose.Words lets
    ''' each of them be both read and set.
    ''' </summary>
    Public ReadOnly Property Italic As Boolean
        Get
            Return IsOn(r.RunProperties?.Italic)
        End Get
    End Property

    Public Property StrikeThrough As Boolean
        Get
            Return IsOn(r.RunProperties?.Strike)
        End Get
        Set(value As Boolean)
            Props.Strike = New W.Strike With {.Val = value}
        End Set
    End Property

    Public Property Underline As Underline
        Get
            Dim u = r.RunProperties?.Underline?.Val
            If u Is Nothing OrElse u.Value = W.UnderlineValues.None Then Return Underline.None
            Return If(u.Value = W.UnderlineValues.Single, Underline.Single, Underline.Other)
        End Get
        Set(value As Underline)
            ' Every style except Single is written as none, so double or dotted underlines cannot
            ' be set here, unlike in Aspose.Words.
            Props.Underline = New W.Underline With {.Val = If(value = Underline.Single, W.UnderlineValues.Single, W.UnderlineValues.None)}
        End Set
    End Property

    ''' <summary>Automatic colour reads as Color.Empty.</summary>
    Public Property Color As System.Drawing.Color
        Get
            Dim v = r.RunProperties?.Color?.Val?.Value
            Return If(v Is Nothing OrElse v = "auto", System.Drawing.Color.Empty, System.Drawing.ColorTranslator.FromHtml("#" & v))
        End Get
        Set(value As System.Drawing.Color)
            Props.Color = New W.Color With {.Val = $"{value.R:X2}{value.G:X2}{value.B:X2}"}
        End Set
    End Property

    Public WriteOnly Property Size As Double
        Set(value As Double)
            Props.FontSize = New W.FontSize With {.Val = CStr(CInt(value * 2))}
        End Set
    End Property

    Public WriteOnly Property Name As String
        Set(value As String)
            Props.RunFonts = New W.RunFonts With {.Ascii = value, .HighAnsi = value, .EastAsia = value}
        End Set
    End Property
End Class

Public Class ParagraphFormat
    Private ReadOnly p As W.Paragraph

    Friend Sub New(p As W.Paragraph)
        Me.p = p
    End Sub

    Private ReadOnly Property Props As W.ParagraphProperties
        Get
            If p.ParagraphProperties Is Nothing Then p.ParagraphProperties = New W.ParagraphProperties()
            Return p.ParagraphProperties
        End Get
    End Property

    Public WriteOnly Property Alignment As ParagraphAlignment
        Set(value As ParagraphAlignment)
            Props.Justification = New W.Justification With {.Val = If(value = ParagraphAlignment.Center, W.JustificationValues.Center, W.JustificationValues.Left)}
        End Set
    End Property

    Public WriteOnly Property WordWrap As Boolean
        Set(value As Boolean)
            Props.WordWrap = New W.WordWrap With {.Val = value}
        End Set
    End Property
End Class

''' <summary>Writes at the end of the last paragraph it moved to, with its own Font.</summary>
Public Class DocumentBuilder
    Private ReadOnly doc As Document
    Private ReadOnly template As New W.Run()
    Private current As W.Paragraph

    Public Sub New(doc As Document)
        Me.doc = doc
    End Sub

    Public ReadOnly Property Font As New Font(template)

    Public ReadOnly Property ParagraphFormat As ParagraphFormat
        Get
            Return New ParagraphFormat(current)
        End Get
    End Property

    Public Sub MoveToDocumentEnd()
        current = TryCast(doc.Body.ChildElements.LastOrDefault(Function(e) Not TypeOf e Is W.SectionProperties), W.Paragraph)
        If current Is Nothing Then current = doc.Body.InsertBefore(New W.Paragraph(), doc.Body.GetFirstChild(Of W.SectionProperties)())
    End Sub

    ''' <summary>The paragraph ends the last section, which keeps its page setup; the new last section starts on a new page.</summary>
    Public Sub InsertBreak(type As BreakType)
        Dim sect = doc.Body.GetFirstChild(Of W.SectionProperties)()
        If sect Is Nothing Then sect = doc.Body.AppendChild(New W.SectionProperties())
        If current.ParagraphProperties Is Nothing Then current.ParagraphProperties = New W.ParagraphProperties()
        current.ParagraphProperties.SectionProperties = CType(sect.CloneNode(True), W.SectionProperties)
        sect.RemoveAllChildren(Of W.SectionType)()
        current = current.InsertAfterSelf(New W.Paragraph())
    End Sub

    Public Sub Writeln(Optional text As String = "")
        Dim r = current.AppendChild(New W.Run(New W.Text(text) With {.Space = SpaceProcessingModeValues.Preserve}))
        If template.RunProperties IsNot Nothing Then r.RunProperties = CType(template.RunProperties.CloneNode(True), W.RunProperties)
        Dim n = current.InsertAfterSelf(New W.Paragraph())
        If current.ParagraphProperties IsNot Nothing Then n.ParagraphProperties = CType(current.ParagraphProperties.CloneNode(True), W.ParagraphProperties)
        current = n
    End Sub
End Class
