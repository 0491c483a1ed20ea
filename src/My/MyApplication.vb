' Passes unhandled exceptions to clsError.FormatErrorText, then clears ExitApplication so the
' exception alone does not close the application.
Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            clsError.FormatErrorText(e.Exception)
            e.ExitApplication = False
        End Sub
    End Class

End Namespace
