Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.FillInBlankMaker.MForm
        End Sub
    End Class
End Namespace
