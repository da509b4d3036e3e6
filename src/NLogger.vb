Option Strict On
Option Explicit On
Imports System.ComponentModel
''' <summary>
''' Framework für NLog: App.config und Abstraktion.
''' </summary>
Public Class NLogger
    ''' <summary>
    ''' Shared logger under the name "NLogger"; ReloadConfig and SwitchLoglevel call
    ''' ReconfigExistingLoggers, so it picks up rule changes without being fetched again.
    ''' </summary>
    Public Shared Log As NLog.Logger = NLog.LogManager.GetLogger("NLogger")
    ' Eine Referenz muss am Leben gehalten werden, sonst wird das Fenster nicht mehr gezeichnet (aber nicht geschlossen!)
    Private Shared WithEvents MemLogWindow As Form
    ''' <summary>
    ''' The first use of any shared member builds the log window here. Building it already reads the
    ''' current NLog configuration through GetMemoryTrace.
    ''' </summary>
    Shared Sub New()
        MemLogWindow = GetNewLogForm()
    End Sub
    ''' <summary>
    ''' Reload produces a new configuration object, which is then installed. ReconfigExistingLoggers
    ''' then applies it to loggers that already exist, such as Log.
    ''' </summary>
    Public Shared Sub ReloadConfig()
        NLog.LogManager.Configuration = NLog.LogManager.Configuration.Reload()
        NLog.LogManager.ReconfigExistingLoggers()
    End Sub
    ''' <summary>
    ''' Values are 0, 1 and 2 in declaration order, matching the numbers in the SwitchLoglevel
    ''' parameter doc. The Description attributes hold the German display texts.
    ''' </summary>
    Public Enum Loglevel
        <Description("Aus")> WieKonfigurtiert
        <Description("Ein, nur Fehler")> FehlerInDatei
        <Description("Ein, alles")> AlleInDatei
    End Enum
    ''' <summary>
    ''' Hängt das NLog-Framework hoch.
    ''' </summary>
    ''' <param name="lvl">0 -Error>WieKonfigDesNLogFrameworks, 1 - Error>Datei, 2 - Datei</param>
    Public Shared Sub SwitchLoglevel(lvl As Loglevel, Optional overwriteConfig As Boolean = True)
        ' Every exception is swallowed. A failure partway through leaves the configuration as far
        ' as it got, possibly with all rules and targets removed.
        Try
            ' Alles auf Null stellen
            Dim LogConf = NLog.LogManager.Configuration.LoggingRules.ToList
            For Each rule In LogConf
                NLog.LogManager.Configuration.LoggingRules.Remove(rule)
            Next
            ' Targets are also snapshotted before removal, for the same reason.
            Dim Targets = NLog.LogManager.Configuration.AllTargets.ToList
            For Each Target In Targets
                NLog.LogManager.Configuration.RemoveTarget(Target.Name)
            Next

            ' The configuration is reloaded when overwriteConfig is False or the level is
            ' WieKonfigurtiert. Example: AlleInDatei with the default True skips the reload, so
            ' only the rule added below remains. FehlerInDatei with False restores the configured
            ' rules first and adds its rule on top.
            If overwriteConfig = False Or lvl = Loglevel.WieKonfigurtiert Then
                ' Mit Configdatei überschreiben
                ReloadConfig()
            End If
            ' Neu initialisieren
            Select Case lvl
                Case Loglevel.AlleInDatei
                    ' After the removals above, this finds a target only if the reload brought one
                    ' back under this name. In that case the existing target is reused instead of
                    ' creating a new one.
                    Dim fileTarget = NLog.LogManager.Configuration.FindTargetByName(Of NLog.Targets.FileTarget)("fileErrorExtended")
                    If fileTarget Is Nothing Then
                        fileTarget = New NLog.Targets.FileTarget
                        fileTarget.Name = "fileErrorExtended"
                        ' ${shortdate} gives one file per day. Because "logs\" is appended
                        ' directly, AppDataPath must already end in a path separator.
                        fileTarget.FileName = ConfigurationManager.AppDataPath & "logs\" & "${shortdate}" & ".log"
                        ' The fields are separated by pipes: timestamp, upper-cased level,
                        ' call-site file name, class name, method name, message, exception details
                        ' with up to three inner exceptions, and the stack trace.
                        fileTarget.Layout = "${longdate}|${uppercase:${level}}|${callsite:className=false:fileName=true:includeSourcePath=false:methodName=false:cleanNamesOfAnonymousDelegates=false}|${callsite:className=true:fileName=false:includeSourcePath=false:methodName=false:cleanNamesOfAnonymousDelegates=false}|${callsite:className=false:fileName=false:includeSourcePath=false:methodName=true:cleanNamesOfAnonymousDelegates=false}|${message}|${exception:format=Type,Message,StackTrace:innerFormat=Type,StackTrace:maxInnerExceptionLevel=3:innerExceptionSeparator=innerException:}|${stacktrace:format=DetailedFlat:topFrames=0}"
                        NLog.LogManager.Configuration.AddTarget(fileTarget)
                    End If
                    ' The "*" pattern matches every logger name.
                    Dim fileRule As New NLog.Config.LoggingRule With {.LoggerNamePattern = "*"}
                    ' Every level from Trace to Fatal reaches this rule.
                    fileRule.EnableLoggingForLevel(NLog.LogLevel.Trace)
                    fileRule.EnableLoggingForLevel(NLog.LogLevel.Debug)
                    fileRule.EnableLoggingForLevel(NLog.LogLevel.Info)
                    fileRule.EnableLoggingForLevel(NLog.LogLevel.Warn)
                    fileRule.EnableLoggingForLevel(NLog.LogLevel.Error)
                    fileRule.EnableLoggingForLevel(NLog.LogLevel.Fatal)
                    With fileRule
                        .Targets.Add(fileTarget)
                        ' With Final set to False, events that match this rule still continue on
                        ' to later rules.
                        .Final = False
                    End With
                    ' The rule is appended after any rules restored by a reload.
                    NLog.LogManager.Configuration.LoggingRules.Add(fileRule)

                Case Loglevel.FehlerInDatei
                    Dim fileTarget = NLog.LogManager.Configuration.FindTargetByName(Of NLog.Targets.FileTarget)("fileErrorExtended")
                    If fileTarget Is Nothing Then
                        fileTarget = New NLog.Targets.FileTarget
                        fileTarget.Name = "fileErrorExtended"
                        fileTarget.FileName = ConfigurationManager.AppDataPath & "logs\" & "${shortdate}" & ".log"
                        fileTarget.Layout = "${longdate}|${uppercase:${level}}|${callsite:className=false:fileName=true:includeSourcePath=false:methodName=false:cleanNamesOfAnonymousDelegates=false}|${callsite:className=true:fileName=false:includeSourcePath=false:methodName=false:cleanNamesOfAnonymousDelegates=false}|${callsite:className=false:fileName=false:includeSourcePath=false:methodName=true:cleanNamesOfAnonymousDelegates=false}|${message}|${exception:format=Type,Message,StackTrace:innerFormat=Type,StackTrace:maxInnerExceptionLevel=3:innerExceptionSeparator=innerException:}|${stacktrace:format=DetailedFlat:topFrames=0}"
                        NLog.LogManager.Configuration.AddTarget(fileTarget)
                    End If
                    Dim fileRule As New NLog.Config.LoggingRule With {.LoggerNamePattern = "*"}
                    ' The range is inclusive, so Warn, Error and Fatal pass to the file, while
                    ' Trace, Debug and Info are not written by this rule.
                    fileRule.SetLoggingLevels(NLog.LogLevel.Warn, NLog.LogLevel.Fatal)
                    With fileRule
                        .Targets.Add(fileTarget)
                        .Final = False
                    End With
                    NLog.LogManager.Configuration.LoggingRules.Add(fileRule)

                ' Nothing is added for this level; the reload above has already restored the
                ' configured setup.
                Case Loglevel.WieKonfigurtiert
            End Select
            ' Applies the rebuilt rules to loggers created before the switch.
            NLog.LogManager.ReconfigExistingLoggers()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Lognachricht generieren.
    ''' </summary>
    Private Shared Sub NLoggerTest()
        ' Writes one message at each level, from Trace to Fatal, to exercise the active rules.
        Try
            Log.Trace("Start test with this TRACE (then DEBUG > INFO > WARN > ERROR > FATAL) ...")
            Log.Debug("...now DEBUG this...")
            Log.Info("...but first I have an INFO for you...")
            Log.Warn("...be foreWARNed because a divisionbyzero...")
            Dim zero As Integer = 0
            ' With an Integer operand, 1 / zero is Double division and yields Infinity.
            ' CInt(Infinity) then throws an OverflowException, which is logged at Error level.
            Dim i = CInt(1 / zero)
        Catch ex As Exception
            Log.Error(ex)
        Finally
            ' Placed in Finally, so the Fatal entry is written whether or not the conversion
            ' throws.
            Log.Fatal("...is FATAL!")
        End Try
    End Sub
    ''' <summary>
    ''' If Show fails on the kept form, a new form is built and shown instead. If that also fails,
    ''' both exception messages are logged.
    ''' </summary>
    Public Shared Sub ShowMemLogWindow()
        Try
            MemLogWindow.Show()
        Catch ex As Exception
            Try
                MemLogWindow = GetNewLogForm()
                MemLogWindow.Show()
            Catch ex2 As Exception
                Log.Error("MemLogWindow kann nicht angezeigt werden: " & vbNewLine & ex.Message & vbNewLine & ex2.Message)
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Viewer für MemoryTrace.
    ''' </summary>
    Private Shared Function GetNewLogForm() As Form
        Dim LogWindow As New Form With {.Size = New System.Drawing.Size(800, 600), .MinimumSize = New System.Drawing.Size(800, 600), .FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow, .Text = "Log"}
        Dim txt As New TextBox With {.Name = "TxtLog", .Multiline = True, .ScrollBars = System.Windows.Forms.ScrollBars.Both}
        Dim btn1 As New Button With {.Name = "BtnClear", .Text = "Clear"}
        Dim btn2 As New Button With {.Name = "BtnReload", .Text = "Reload"}

        LogWindow.Controls.Add(txt)
        ' The width of 784 equals the two panel minimums of 390 + 390 plus the default 4-pixel
        ' splitter.
        Dim spl As New SplitContainer With {.Size = New System.Drawing.Size(784, 25), .Panel1MinSize = (390), .Panel2MinSize = (390)}
        spl.Panel1.Controls.Add(btn1)
        spl.Panel2.Controls.Add(btn2)
        btn1.Dock = DockStyle.Fill
        btn2.Dock = DockStyle.Fill
        spl.Dock = DockStyle.Top

        txt.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        txt.Dock = DockStyle.Fill
        txt.ReadOnly = True
        ' https://stackoverflow.com/questions/2024158/background-color-of-readonly-textbox
        txt.BackColor = System.Drawing.SystemColors.Window
        LogWindow.Controls.Add(txt)
        ' The split container is added after the text box, so it is docked first and takes the top
        ' strip. The text box fills the remaining area.
        LogWindow.Controls.Add(spl)

        ' Clear empties the memory target's buffer as well as the text box, so a later reload does
        ' not show the removed entries again.
        AddHandler btn1.Click, Sub()
                                   ClearMemoryTrace()
                                   txt.Text = ""
                               End Sub
        ' Refills the text box from the current trace, scrolls to the end, and stamps the window
        ' title with the refresh time.
        AddHandler btn2.Click, Sub()
                                   txt.Text = ""
                                   txt.AppendText(GetMemoryTrace())
                                   txt.ScrollToCaret()
                                   LogWindow.Text = Now.ToString
                               End Sub
        ' The text is refreshed each time the form becomes visible, so a hidden and re-shown
        ' window shows current entries.
        AddHandler LogWindow.VisibleChanged, Sub()
                                                 If LogWindow.Visible Then
                                                     txt.Text = ""
                                                     txt.AppendText(GetMemoryTrace())
                                                     txt.ScrollToCaret()
                                                     LogWindow.Text = Now.ToString
                                                 End If
                                             End Sub
        ' Closing is cancelled and the form only hides. This keeps the shared form usable for the
        ' next ShowMemLogWindow call.
        AddHandler LogWindow.Closing, Sub(sender As Object, e As System.ComponentModel.CancelEventArgs)
                                          LogWindow.Hide()
                                          e.Cancel = True
                                      End Sub
        txt.AppendText(GetMemoryTrace())
        txt.ScrollToCaret()
        LogWindow.Text = Now.ToString
        Return LogWindow
    End Function
    ''' <summary>
    ''' Returns the buffered lines of the "memoryTrace" target joined by newlines. Without that
    ''' target, it returns a hint naming the file target's path; with neither target, it returns an
    ''' empty string.
    ''' </summary>
    Private Shared Function GetMemoryTrace() As String
        Dim MemoryTriceFound As String = ""
        Try
            ' CType throws if a target with this name exists but is not a MemoryTarget. The Catch
            ' below then returns the "not found" text.
            Dim memoryTarget As NLog.Targets.MemoryTarget = CType(NLog.LogManager.Configuration.FindTargetByName("memoryTrace"), NLog.Targets.MemoryTarget)
            If memoryTarget IsNot Nothing Then
                MemoryTriceFound = String.Join(vbNewLine, memoryTarget.Logs)
            Else
                Dim fileTarget As NLog.Targets.FileTarget = CType(NLog.LogManager.Configuration.FindTargetByName("fileErrorExtended"), NLog.Targets.FileTarget)
                If fileTarget IsNot Nothing AndAlso fileTarget.FileName IsNot Nothing Then
                    ' The file name layout is rendered against a fresh event, to produce a
                    ' concrete path.
                    Dim path = fileTarget.FileName.Render(New NLog.LogEventInfo())
                    path = path.Replace("/", "")
                    MemoryTriceFound = "Sie finden den Log unter: " & path
                End If
            End If
        Catch ex As Exception
            MemoryTriceFound = vbNewLine & "Kein memoryTrace gefunden."
        End Try
        Return MemoryTriceFound
    End Function
    ''' <summary>
    ''' Errors are ignored, and nothing happens when no "memoryTrace" target is configured.
    ''' </summary>
    Private Shared Sub ClearMemoryTrace()
        Try
            Dim memoryTarget As NLog.Targets.MemoryTarget = CType(NLog.LogManager.Configuration.FindTargetByName("memoryTrace"), NLog.Targets.MemoryTarget)
            If memoryTarget IsNot Nothing Then
                memoryTarget.Logs.Clear()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
