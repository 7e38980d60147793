Imports System.IO
Imports System.Text

Public Class FileEncoding
    ''' <summary>
    ''' taster is how many leading bytes are examined; 0 or more than the file length means all of
    ''' them. An empty file falls through every test to Encoding.Default.
    ''' </summary>
    Public Shared Function DetectTextEncoding(filename As String, Optional taster As Integer = 1000) As Encoding
        Dim b As Byte() = File.ReadAllBytes(filename)

        ''文件的头几个字节 称之为 Signature 、BOM，Unicode 标准中称做 ZERO WIDTH NON-BREAKING SPACE
        '' utf-32BE含有 FEFF ， utf-32 含有 FFFE
        If b.Length >= 4 AndAlso b(0) = &H0 AndAlso b(1) = &H0 AndAlso b(2) = &HFE AndAlso b(3) = &HFF Then Return Encoding.GetEncoding("utf-32BE")
        If b.Length >= 4 AndAlso b(0) = &HFF AndAlso b(1) = &HFE AndAlso b(2) = &H0 AndAlso b(3) = &H0 Then Return Encoding.UTF32

        '' utf-16和unicode 都含有FF FE ，为了和  utf-32 区分所以要排在他后面检查
        If b.Length >= 2 AndAlso b(0) = &HFE AndAlso b(1) = &HFF Then Return Encoding.BigEndianUnicode
        If b.Length >= 2 AndAlso b(0) = &HFF AndAlso b(1) = &HFE Then Return Encoding.Unicode

        If b.Length >= 3 AndAlso b(0) = &HEF AndAlso b(1) = &HBB AndAlso b(2) = &HBF Then Return Encoding.UTF8
        If b.Length >= 3 AndAlso b(0) = &H2B AndAlso b(1) = &H2F AndAlso b(2) = &H76 Then Return Encoding.UTF7

        ' It's potentially a UTF-8-encoded file. UTF-8 is explicitly designed
        ' so that Encoding.UTF8.GetBytes(myString) produces the same output as
        ' Encoding.Default.GetBytes(myString) for any string that contains
        ' only the ACII characters with codes 0..127.
        If taster = 0 OrElse taster > b.Length Then taster = b.Length    ' Read the whole file.

        Dim i As Integer = 0
        Dim utf8 As Boolean = False
        ' Stopping four bytes early keeps b(i + 3) in range; the last bytes are never checked.
        While i < taster - 4
            If b(i) <= &H7F Then   '' ASCII
                i += 1 : Continue While
            ElseIf b(i) >= &HC2 AndAlso b(i) < &HE0 AndAlso b(i + 1) >= &H80 AndAlso b(i + 1) < &HC0 Then
                i += 2 : utf8 = True : Continue While
            ElseIf b(i) >= &HE0 AndAlso b(i) < &HF0 AndAlso b(i + 1) >= &H80 AndAlso b(i + 1) < &HC0 AndAlso b(i + 2) >= &H80 AndAlso b(i + 2) < &HC0 Then
                i += 3 : utf8 = True : Continue While
            ElseIf b(i) >= &HF0 AndAlso b(i) < &HF5 AndAlso b(i + 1) >= &H80 AndAlso b(i + 1) < &HC0 AndAlso b(i + 2) >= &H80 AndAlso b(i + 2) < &HC0 AndAlso b(i + 3) >= &H80 AndAlso b(i + 3) < &HC0 Then
                i += 4 : utf8 = True : Continue While
            End If
            ' Any byte that fits no sequence clears the flag, so one invalid sequence rules out
            ' UTF-8 even after valid ones; pure ASCII also leaves it False.
            utf8 = False : Exit While
        End While
        If utf8 = True Then Return Encoding.UTF8

        Dim importance As Double = 0.1
        Dim count As Integer = 0

        ' Read the beginning of the text and look for null bytes (generally
        ' associated with 16- or 32-bit encodings).

        For i = 0 To taster - 1 Step 2
            If b(i) = &H0 Then count += 1
        Next

        ' Zero bytes are counted only at even offsets but divided by all taster bytes, so 0.1
        ' means over 20% of the even bytes; e.g. taster 1000 needs more than 100 zeros.
        If count / taster > importance Then Return Encoding.BigEndianUnicode

        count = 0
        For i = 1 To taster - 1 Step 2
            If b(i) = &H0 Then count += 1
        Next

        If count / taster > importance Then Return Encoding.Unicode

        ' Stopping ten bytes early keeps the longer nine-byte declaration in range.
        For index As Integer = 0 To taster - 10
            If (b(index + 0) = &H63 OrElse b(index + 0) = &H43) AndAlso (b(index + 1) = &H68 OrElse b(index + 1) = &H48) AndAlso (b(index + 2) = &H61 OrElse b(index + 2) = &H41) AndAlso (b(index + 3) = &H72 OrElse b(index + 3) = &H52) AndAlso (b(index + 4) = &H73 OrElse b(index + 4) = &H53) AndAlso (b(index + 5) = &H65 OrElse b(index + 5) = &H45) AndAlso (b(index + 6) = &H74 OrElse b(index + 6) = &H54) AndAlso b(index + 7) = &H3D OrElse (b(index + 0) = &H65 OrElse b(index + 0) = &H45) AndAlso (b(index + 1) = &H6E OrElse b(index + 1) = &H4E) AndAlso (b(index + 2) = &H63 OrElse b(index + 2) = &H43) AndAlso (b(index + 3) = &H6F OrElse b(index + 3) = &H4F) AndAlso (b(index + 4) = &H64 OrElse b(index + 4) = &H44) AndAlso (b(index + 5) = &H69 OrElse b(index + 5) = &H49) AndAlso (b(index + 6) = &H6E OrElse b(index + 6) = &H4E) AndAlso (b(index + 7) = &H67 OrElse b(index + 7) = &H47) AndAlso b(index + 8) = &H3D Then

                ' Skips the keyword and its trailing byte: 8 bytes for the shorter match, 9 for
                ' the longer.
                If b(index + 0) = &H63 OrElse b(index + 0) = &H43 Then
                    index += 8
                Else
                    index += 9
                End If

                If b(index) = &H22 OrElse b(index) = &H27 Then index += 1

                Dim idx As Integer = index
                While index < taster AndAlso (b(index) = &H5F OrElse b(index) = &H2D OrElse (b(index) >= &H30 AndAlso b(index) <= &H39) OrElse (b(index) >= &H41 AndAlso b(index) <= &H5A) OrElse (b(index) >= &H61 AndAlso b(index) <= &H7A))
                    index += 1
                End While

                Dim bcset As Byte() = New Byte(index - idx - 1) {}
                Array.Copy(b, idx, bcset, 0, index - idx)
                Try
                    Return Encoding.GetEncoding(Encoding.ASCII.GetString(bcset))
                Catch
                End Try

                ' Only the first declaration found is tried; an empty or unknown name falls
                ' through to Encoding.Default.
                Exit For
            End If
        Next

        ' We haven't determined, most likely, the encoding of this file.
        ' This means, it's most likely that the Asian-encoded file doesn't
        ' contain an encoding specification.
        Return Encoding.Default
    End Function
End Class
