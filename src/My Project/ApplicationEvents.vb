Namespace My

    ' The following events are available for MyApplication:
    ' Startup: Raised when the application starts, before the startup form is created.
    ' UnhandledException: Raised if the application encounters an unhandled exception.
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            'this copy of the program is an evaluation copy
            MyGlobalVariables.Evaluation = True
            'a document given on the command line is opened once the main window is up
            If e.CommandLine.Count > 0 Then
                MyGlobalVariables.OpenWithFilePath = e.CommandLine(0)
            End If
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            e.ExitApplication = False
            Exceptions.Handle(e.Exception)
        End Sub

    End Class

End Namespace
