' Backs up and restores the whole application data folder (ConfigurationManager.AppDataPath) as a
' zip archive with the .vbgb extension. Both operations close the current database connection and
' stop the LocalDB instance before touching the folder. Backup zips the folder into a user-chosen
' directory. Restore first moves the live folder into a timestamped temp folder and then extracts
' the chosen archive in its place. Each Finally block restores a connection if none is open:
' backup reconnects directly, while restore reinitializes the main window. Initialisieren must run
' before the buttons respond, because only it wires the handlers.
Imports System.IO
Imports System.IO.Compression
Imports System.Text

Partial Public Class BereichDatensicherung
    Inherits Basiselement

    ''' <summary>
    ''' Written only by DatenAendern in this class, which also enables or disables BtnSichern so the
    ''' flag and the button stay in step.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Used both to name new archives and in the restore dialog filter, so only files with this
    ''' extension can be picked. The content is an ordinary zip.
    ''' </summary>
    Private Const Backup_DateiEndung As String = ".vbgb"
    ''' <summary>
    ''' Set only after Init and AddHandlers both finish. If either throws, the flag stays False and
    ''' the next Initialisieren call runs both again.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Safe to call repeatedly; after the first success it does nothing. Errors are logged, not
    ''' rethrown.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try
            If Not IstInitialisiert Then
                Init()
                AddHandlers()
                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        AddHandler BtnSichern.MouseClick, Sub() DatenSichern()
        AddHandler BtnSichern.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                         ' MouseClick does not fire for the keyboard, so Enter is
                                         ' handled separately.
                                         If e.KeyValue = Keys.Enter Then DatenSichern()
                                     End Sub
        ' Same pairing as the backup button: mouse click or Enter key.
        AddHandler BtnWiederherstellen.MouseClick, Sub() DatenWiederherstellen()
        AddHandler BtnWiederherstellen.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                  If e.KeyValue = Keys.Enter Then DatenWiederherstellen()
                                              End Sub
    End Sub

    ''' <summary>
    ''' A single point that keeps BtnSichern.Enabled equal to DatenGeaendert.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        If aendern Then
            BtnSichern.Enabled = True
        Else
            BtnSichern.Enabled = False
        End If
        DatenGeaendert = aendern
    End Sub

    Public Sub DatenSichern()
        NLogger.Log.Trace("")

        ' With no data folder there is nothing to zip, so the method leaves before any connection
        ' is touched. Its Finally block is not reached either.
        If Not IO.Directory.Exists(ConfigurationManager.AppDataPath) Then
            AuswahlDialog.SingleUse("Es sind keine Daten zum sichern vorhanden.", MsgBoxStyle.Information, "Datensicherung")
            Return
        End If

        ' Any answer other than "Weiter" returns here, still before the Try, so the connection
        ' stays open.
        If AuswahlDialog.SingleUse("Bitte wählen Sie folgend ein Verzeichnis aus, in dem die Datensicherung abgelegt werden soll." & vbNewLine & "Bei der Sicherung wird die aktuelle Datenbankverbindung getrennt. Bitte warten Sie das Ende des Sicherungsvorgangs ab, bevor Sie mit dem Programm weiter arbeiten.", New List(Of String) From {"Weiter", "Abbrechen"}, "Weiter", "Abbrechen", "Datensicherung") <> "Weiter" Then Return

        Try
            Me.Cursor = Cursors.WaitCursor
            Dim pathInfo As New PathInfo
            ' Bitte Ordner auswählen
            If pathInfo.OpenFolderBrowserDialog(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "Ordner auswählen", Me.ParentForm) AndAlso pathInfo.IsExistingDirectory Then
                ' The timestamp is precise to the second. Two backups into the same folder within
                ' one second get the same name, and CreateFromDirectory then throws IOException
                ' because the file exists; the Catch below reports it.
                Dim zipPfad As String = pathInfo.Append("GEDOKU_Datensicherung_" & Now.ToString("yyyyMMddHHmmss") & Backup_DateiEndung).FullPath

                ' Verbindung trennen und DB beenden
                Dim InstanceName = "MSSQLLocalDB"
                Try
                    ' DataSource has the form "(localdb)\Name", and splitting on the backslash
                    ' puts the instance name at index 1. If there is no backslash, or no current
                    ' connection, the resulting exception is only logged and "MSSQLLocalDB" is
                    ' kept.
                    InstanceName = DatabaseConnectionManager.CurrentConnection.DataSource.Split("\"c)(1)
                Catch ex As Exception
                    NLogger.Log.Warn(ex)
                End Try
                ' The connection is closed and the instance stopped before zipping, so the server
                ' releases the database files in the data folder first.
                DatabaseConnectionManager.CloseCurrentConnection()
                Dim rv = DatabaseConnectionManager.LocalDBManager.StopInstance(InstanceName)

                If rv.Success Then
                    NLogger.Log.Info("ConfigurationManager.AppDataPath (" & ConfigurationManager.AppDataPath & ")")
                    NLogger.Log.Info("zipPfad (" & zipPfad & ")")

                    ' includeBaseDirectory is False, so entries are stored relative to
                    ' AppDataPath. This lets restore extract straight into AppDataPath without an
                    ' extra folder level.
                    ZipFile.CreateFromDirectory(ConfigurationManager.AppDataPath, zipPfad, CompressionLevel.Fastest, False, Encoding.UTF8)

                    ' The second button is detected by its lowercased label containing "öffnen".
                    ' The explorer /select switch opens the folder with the new file highlighted.
                    If AuswahlDialog.SingleUse("Die Datensicherung wurde erstellt." & If(Globales.JV_DEBUG_DEV, vbNewLine & "[JV_DEBUG_DEV]" & vbNewLine & zipPfad, ""), New List(Of String) From {"OK", "Ordner öffnen"}, "OK", "OK", "Datensicherung").ToLower.Contains("öffnen") Then Process.Start("explorer.exe", "/select,""" & zipPfad & """")
                Else
                    ' If the instance could not be stopped, no archive is written. The connection
                    ' is already closed, so the Finally block still reconnects.
                    AuswahlDialog.SingleUse("Die Daten konnten nicht gesichert werden: " & vbNewLine & rv.Message.Trim & vbNewLine & "Bitte versuchen Sie es zu einem späteren Zeitpunkt noch einmal. Sollte dieser Fehler permanent auftreten, wenden Sie sich bitte an den Support.", MsgBoxStyle.Critical, "Fehler")
                End If
            Else
                AuswahlDialog.SingleUse("Es wurde kein gültiger Ordner ausgewählt, in dem der Export abgelegt werden soll.", MsgBoxStyle.Information, "Datensicherung")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Sichern der Daten: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
            ' Runs after success, failure and folder-dialog cancel alike. If reconnecting fails,
            ' the main window is reinitialized instead.
            If DatabaseConnectionManager.CurrentConnection Is Nothing Then
                If Programm.DatenbankVerbinden() = False Then
                    AuswahlDialog.SingleUse("Fehler beim erneuten Verbinden der Datenbank! Das Programm wird neu initialisiert.", MsgBoxStyle.Critical, "Fehler")
                    Hauptfenster.Initialisieren(New ReturnValue(True, ""))
                End If
            End If
        End Try
    End Sub

    Public Sub DatenWiederherstellen()
        NLogger.Log.Trace("")
        ' rv starts as failure, so an exception before StopInstance never counts as success. Later
        ' it is reused to record whether the automatic safety copy worked or the user chose to go
        ' on without it.
        Dim rv As New ReturnValue(False, "")
        Try
            If AuswahlDialog.SingleUse("Bitte wählen Sie folgend die Datensicherung aus, die wiederhergestellt werden soll." & vbNewLine & "Bei der Wiederherstellung wird die aktuelle Datenbankverbindung getrennt. Bitte warten Sie das Ende des Wiederherstellungsvorgangs ab, bevor Sie mit dem Programm weiter arbeiten.", New List(Of String) From {"Weiter", "Abbrechen"}, "Weiter", "Abbrechen", "Datenwiederherstellung") = "Weiter" Then
                Dim exFile As New PathInfo
                exFile.OpenFileDialog(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "ALLEVAN-Datensicherung (*" & Backup_DateiEndung & ")|*" & Backup_DateiEndung, "Datei auswählen", Me.ParentForm)
                If exFile.IsExistingFile Then
                    If AuswahlDialog.SingleUse("Achtung!" & vbNewLine & "Sind Sie wirklich sicher, dass Sie Ihre aktuelle Datenbank durch die aus der gewählten Datensicherung ersetzen wollen? Dieser Vorgang kann nicht rückgängig gemacht werden!", New List(Of String) From {"Weiter", "Abbrechen"}, "Abbrechen", "Abbrechen", "Datenwiederherstellung") = "Weiter" Then
                        Me.Cursor = Cursors.WaitCursor

                        'DATABASE STOPPEN
                        Dim InstanceName = "MSSQLLocalDB"
                        Try
                            InstanceName = DatabaseConnectionManager.CurrentConnection.DataSource.Split("\"c)(1)
                        Catch ex As Exception
                            NLogger.Log.Warn(ex)
                        End Try
                        DatabaseConnectionManager.CloseCurrentConnection()
                        rv = DatabaseConnectionManager.LocalDBManager.StopInstance(InstanceName)

                        If rv.Success Then
                            Dim moveSource As New PathInfo(ConfigurationManager.AppDataPath)
                            Dim moveTarget As New PathInfo(System.IO.Path.GetTempPath)
                            Try
                                ' Automatisches Sichern. MUSS erfolgreich abgeschlossen werden, um fortzufahren
                                moveTarget = moveTarget.Append("GEDOKU_Datensicherungen\")
                                moveTarget.Create()
                                ' With three or more earlier safety copies, all are deleted before
                                ' the new one is added. Example: three folders exist, all three
                                ' go, and the new one leaves one. So at most three remain after a
                                ' restore.
                                If moveTarget.IsExistingDirectory AndAlso moveTarget.IODirectoryInfo.GetDirectories.Count > 2 Then
                                    For Each directory In moveTarget.IODirectoryInfo.GetDirectories()
                                        directory.Delete(True)
                                    Next
                                End If
                                ' A fresh timestamped subfolder is the MoveTo target. MoveTo needs
                                ' a target that does not exist yet, and it also throws if the temp
                                ' path lies on another volume; both cases land in the Catch below.
                                moveTarget = moveTarget.Append(Now.ToString("yyyyMMddHHmmss") & "\")

                                NLogger.Log.Info("Jetzt: Verschieben von moveSource (" & moveSource.FullPath & ") nach moveTarget (" & moveTarget.FullPath & ")")
                                NLogger.Log.Info("Später: Entpacken von exFile.FullPath (" & exFile.FullPath & ") nach ConfigurationManager.AppDataPath (" & ConfigurationManager.AppDataPath & ")")
                                NLogger.Log.Info("Ende des Logs in dieser Funktion. Log wird verschoben.")

                                'MOVE SOURCE2TARGET
                                If moveSource.IsExistingDirectory Then moveSource.IODirectoryInfo.MoveTo(moveTarget.FullPath)
                            Catch ex As Exception
                                NLogger.Log.Error(ex)
                                ' Continuing without a safety copy needs an explicit "Weiter".
                                ' Otherwise rv.Success stays False and nothing is deleted or
                                ' extracted.
                                rv.Success = False
                                If AuswahlDialog.SingleUse("Achtung!" & vbNewLine & "Es konnte zuvor keine automatische Sicherung Ihrer aktuellen Datenbank angelegt werden: " & ex.Message & vbNewLine & "Soll trotzdem weiter versucht werden die Datensicherung wiederherzustellen?", New List(Of String) From {"Weiter", "Abbrechen"}, "Abbrechen", "Abbrechen", "Datenwiederherstellung") = "Weiter" Then rv.Success = True
                            End Try

                            If rv.Success Then
                                ' After a successful move the data folder is gone and is recreated
                                ' empty. If it still exists, the user chose to continue without a
                                ' safety copy, and its contents are deleted. This matters because
                                ' ExtractToDirectory without an overwrite flag throws when a file
                                ' already exists.
                                If Not IO.Directory.Exists(ConfigurationManager.AppDataPath) Then
                                    IO.Directory.CreateDirectory(ConfigurationManager.AppDataPath)
                                Else
                                    moveSource.IODirectoryInfo.Delete(True)
                                End If

                                'UNZIP
                                ZipFile.ExtractToDirectory(exFile.FullPath, ConfigurationManager.AppDataPath)

                                ' The reinitialization this message announces happens in the
                                ' Finally block, because the connection is still closed.
                                AuswahlDialog.SingleUse("Die Daten wurden wiederhergestellt. Das Programm wird nun neu initialisiert.", MsgBoxStyle.Information, "Datenwiederherstellung")
                            End If
                        Else
                            ' The connection was already closed before StopInstance, so the
                            ' Finally block still reinitializes the main window.
                            AuswahlDialog.SingleUse("Die Daten konnten nicht wiederhergestellt werden: " & vbNewLine & rv.Message.Trim & vbNewLine & "Bitte versuchen Sie es zu einem späteren Zeitpunkt noch einmal. Sollte dieser Fehler permanent auftreten, wenden Sie sich bitte an den Support.", MsgBoxStyle.Critical, "Fehler")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Wiederherstellen der Daten: " & vbNewLine & ex.Message & Environment.NewLine & "Es wird jetzt versucht das Programm neu zu initialisieren.", MsgBoxStyle.Critical, "Fehler")
            ' Closing here makes sure the Finally block finds no connection and triggers
            ' reinitialization after any failure.
            DatabaseConnectionManager.CloseCurrentConnection()
        Finally
            Me.Cursor = Cursors.Default
            ' If the user cancels at one of the prompts, the connection was never closed, so
            ' nothing is reinitialized.
            If DatabaseConnectionManager.CurrentConnection Is Nothing Then
                'DB muss neu verbunden werden, und das tut das Hauptfenster
                Hauptfenster.Initialisieren(New ReturnValue(True, ""))
            End If
        End Try
    End Sub

End Class
