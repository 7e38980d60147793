Namespace My
    ' Mono's Windows Forms quits when an exception in a window finds no handler. This one reports it
    ' and keeps the window open, as the Continue button of Windows' exception dialog does.
    Partial Friend Class MyApplication
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Console.Error.WriteLine(e.Exception)
            e.ExitApplication = False
        End Sub
    End Class
End Namespace
