''' <summary>
''' Dialog whose OK button sets an OK result and closes the form.
''' </summary>
Public Class MeForm

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
