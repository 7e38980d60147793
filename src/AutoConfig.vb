Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Keeps control properties in an INI file (UTF-8, [section] and key=value lines). The key of a
''' registered control is its Name, a dot and the property word as registered, e.g. "charCount.value".
''' </summary>
Public Class AutoConfig
    Inherits Component

    Private ReadOnly items As New Dictionary(Of Control, String)

    ''' <summary>The file that GetValue and SetValue use.</summary>
    Public Property File As String

    Public Sub New(container As IContainer)
        container.Add(Me)
    End Sub

    Public Sub SetAutoConfig(control As Control, word As String)
        items(control) = word
    End Sub

    Private Shared Function PropertyOf(control As Control, word As String) As PropertyInfo
        Return control.GetType().GetProperty(word, BindingFlags.IgnoreCase Or BindingFlags.Public Or BindingFlags.Instance)
    End Function

    ''' <summary>Writes each registered control's current property value under [section].</summary>
    Public Sub Save(file As String, section As String)
        Dim lines = ReadLines(file)
        For Each item In items
            Put(lines, section, item.Key.Name & "." & item.Value, CStr(PropertyOf(item.Key, item.Value).GetValue(item.Key)))
        Next
        IO.File.WriteAllLines(file, lines, Text.Encoding.UTF8)
    End Sub

    ''' <summary>Sets each registered control whose key is in the file; the others are left as they are.</summary>
    Public Sub Load(file As String, section As String)
        Dim lines = ReadLines(file)
        For Each item In items
            Dim i = KeyIndex(lines, section, item.Key.Name & "." & item.Value, False)
            If i < 0 Then Continue For
            Dim p = PropertyOf(item.Key, item.Value)
            p.SetValue(item.Key, Convert.ChangeType(ValueAt(lines, i), p.PropertyType))
        Next
    End Sub

    Public Function GetValue(Of T)(section As String, key As String, defaultValue As T) As T
        Dim lines = ReadLines(File)
        Dim i = KeyIndex(lines, section, key, False)
        Return If(i < 0, defaultValue, CType(Convert.ChangeType(ValueAt(lines, i), GetType(T)), T))
    End Function

    Public Sub SetValue(section As String, key As String, value As String)
        Dim lines = ReadLines(File)
        Put(lines, section, key, value)
        IO.File.WriteAllLines(File, lines, Text.Encoding.UTF8)
    End Sub

    Private Shared Function ReadLines(file As String) As List(Of String)
        If Not IO.File.Exists(file) Then Return New List(Of String)
        Return IO.File.ReadAllLines(file, Text.Encoding.UTF8).ToList()
    End Function

    Private Shared Function ValueAt(lines As List(Of String), i As Integer) As String
        Return lines(i).Substring(lines(i).IndexOf("="c) + 1)
    End Function

    Private Shared Sub Put(lines As List(Of String), section As String, key As String, value As String)
        lines(KeyIndex(lines, section, key, True)) = key & "=" & value
    End Sub

    ''' <summary>The line of key in [section]; when it is absent, -1, or with create a new line (and section) for it.</summary>
    Private Shared Function KeyIndex(lines As List(Of String), section As String, key As String, create As Boolean) As Integer
        Dim s = lines.FindIndex(Function(l) l.Trim() = "[" & section & "]")
        If s < 0 AndAlso Not create Then Return -1
        If s < 0 Then
            lines.Add("[" & section & "]")
            s = lines.Count - 1
        End If
        Dim e = lines.FindIndex(s + 1, Function(l) l.TrimStart().StartsWith("["))
        If e < 0 Then e = lines.Count
        Dim k = lines.FindIndex(s + 1, e - s - 1, Function(l) l.Split("="c)(0).Trim() = key)
        If k >= 0 OrElse Not create Then Return k
        lines.Insert(e, key & "=")
        Return e
    End Function
End Class
