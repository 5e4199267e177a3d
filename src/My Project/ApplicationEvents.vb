Namespace My

    ' The following events are available for MyApplication:
    ' UnhandledException: Raised if the application encounters an unhandled exception.
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Reports an error that no handler caught and keeps the program running, as Windows'
        ''' own exception dialog lets the user continue; Mono would otherwise end the program.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            CommonFunction.ShowExclamation(e.Exception.Message)
            e.ExitApplication = False
        End Sub
    End Class
End Namespace
