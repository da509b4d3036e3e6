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
        ' format is not applied; args are appended comma-separated, so ("Executing {0}", "a.sql")
        ' logs "Executing {0}: a.sql". With no args the message ends in ": ".
        Logger.Error(format & ": " & String.Join(",", args.ToList))
    End Sub

    Public Sub WriteInformation(format As String, ParamArray args() As Object) Implements IUpgradeLog.WriteInformation
        Logger.Info(format & ": " & String.Join(",", args.ToList))
    End Sub

    Public Sub WriteWarning(format As String, ParamArray args() As Object) Implements IUpgradeLog.WriteWarning
        Logger.Warn(format & ": " & String.Join(",", args.ToList))
    End Sub

End Class
