Imports DbUp.Engine.Output
Imports DbUp.Support
Imports NLog

''' <summary>
''' Passes DbUp upgrade messages to NLog at the matching level.
''' </summary>
Public Class DbUpNLogger
    Implements DbUp.Engine.Output.IUpgradeLog

    Private Shared Logger As NLog.Logger = LogManager.GetCurrentClassLogger

    Public Sub WriteError(format As String, ParamArray args() As Object) Implements IUpgradeLog.WriteError
        ' format is passed to NLog with args, so ("Executing {0}", "a.sql")
        ' logs "Executing a.sql". With no args the message is logged as given.
        Logger.Error(format, args)
    End Sub

    Public Sub WriteInformation(format As String, ParamArray args() As Object) Implements IUpgradeLog.WriteInformation
        Logger.Info(format, args)
    End Sub

    Public Sub WriteWarning(format As String, ParamArray args() As Object) Implements IUpgradeLog.WriteWarning
        Logger.Warn(format, args)
    End Sub

End Class
