Namespace CustomFolderBrowserDialog
    ''' <summary>
    ''' A folder dialog showing Description and starting at DirectoryPath, which holds the chosen folder after OK.
    ''' </summary>
    Public Class FolderBrowserDialogEx
        Public Property Description As String
        Public Property DirectoryPath As String

        Public Function ShowDialog() As DialogResult
            Using d As New FolderBrowserDialog With {.Description = Description, .SelectedPath = DirectoryPath}
                Dim result = d.ShowDialog()
                If result = DialogResult.OK Then DirectoryPath = d.SelectedPath
                Return result
            End Using
        End Function
    End Class
End Namespace
