' Wires application framework events: startup calls Initialisieren(False), and unhandled
' exceptions are logged through NLogger.
Namespace My

Partial Class MyApplication

    Private Sub MyApplicationStartup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup

        Initialisieren(False)

    End Sub

    Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException

        ' Logging only; e.ExitApplication keeps its default, so the application still shuts down
        ' afterwards.
        NLogger.Log.Error(e.Exception)

    End Sub

End Class

End Namespace
