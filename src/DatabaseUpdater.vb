' Applies pending SQL Server migration scripts embedded in the executing assembly through DbUp, or
' only reports whether any are pending. Both public functions get their engine from
' createDbUpdater, and a Nothing result is reported as an initialisation failure. Scripts already
' applied are tracked in the DBO.SysDbSchemaVersions journal table. Each outcome is returned as a
' ReturnValue flag plus message, and exceptions are logged and turned into a failed result instead
' of propagating.
Imports DbUp
Imports DbUp.Builder
Imports DbUp.Engine
Imports DbUp.Engine.Output

Public Class DatabaseUpdater

    ''' <summary>
    ''' With onlyMarkAsUpdated set, pending scripts are written to the journal without running them,
    ''' so later runs treat them as applied.
    ''' </summary>
    Public Shared Function DoUpdate(Optional onlyMarkAsUpdated As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")



        Try

            Dim aktualisiereDb As UpgradeEngine = createDbUpdater()
            If aktualisiereDb Is Nothing Then
                rv.SetValues(False, "Fehler beim Initialisieren der Datenbank-Updateroutine.")
                Return rv
            End If

            'Prüfen ob das Datenbank-Update überhaupt erforderlich ist
            NLogger.Log.Info("Datenbank-Update erforderlich: " & aktualisiereDb.IsUpgradeRequired().ToString())
            ' No pending scripts counts as success here, unlike UpdateRequired, which returns
            ' False in that case.
            If (Not aktualisiereDb.IsUpgradeRequired()) Then
                rv.SetValues(True, "Kein Datenbank-Update erforderlich.")
                Return rv
            End If

            Dim skripteImpliced As New List(Of String)
            For Each skript In aktualisiereDb.GetScriptsToExecute()
                skripteImpliced.Add(skript.Name)
            Next
            NLogger.Log.Info("Die folgenden Datenbank-Updateskripte stehen aus: " & String.Join(" * ", skripteImpliced.ToArray()))

            ' Returning from this branch keeps PerformUpgrade from running in mark-only mode.
            If onlyMarkAsUpdated Then
                'Scripte ohne Ausführung als Ausgeführt markieren
                Dim markResult = aktualisiereDb.MarkAsExecuted()
                If Not markResult.Successful() Then
                    NLogger.Log.Info("Markieren Fehlgeschlagen: " & markResult.Error.Message)
                    rv.SetValues(False, markResult.Error.Message)
                    Return rv
                End If
                rv.SetValues(True, "Update-Skripte als ausgeführt markiert.")
                Return rv
            End If

            'Ausführen der Datenbank-Updateskripte
            Dim result = aktualisiereDb.PerformUpgrade()

            ' On failure, DbUp's error message becomes the result message, and the list of
            ' executed scripts is not logged.
            If (result.Successful()) Then
                rv.SetValues(True, "Datenbank-Update erfolgreich.")

                Dim skripte As New List(Of String)
                For Each skript In result.Scripts
                    skripte.Add(skript.Name)
                Next

                NLogger.Log.Info("Die folgenden Datenbank-Updateskripte wurden erfolgreich ausgeführt:" & String.Join(" + ", skripte.ToArray()))
            Else
                NLogger.Log.Info("Update Fehlgeschlagen: " & result.Error.Message)
                rv.SetValues(False, result.Error.Message)
            End If

        Catch ex As Exception
            ' Any exception during building, checking or upgrading ends in a failed result
            ' carrying only the exception message.
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try

        Return rv
    End Function

    ''' <summary>
    ''' Funktion prüft, ob zur Angemeldeten Datenbank noch Updates erforderlich sind.
    ''' </summary>
    Public Shared Function UpdateRequired(Optional extendedUpdateInfo As Boolean = False) As ReturnValue
        ' The flag means "update pending": True only when scripts are outstanding. It is False
        ' both when nothing is pending and on errors, so callers must read the message to tell
        ' these apart.
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")

        Try

            Dim aktualisiereDb As UpgradeEngine = createDbUpdater()
            If aktualisiereDb Is Nothing Then
                rv.SetValues(False, "Fehler beim Initialisieren der Datenbank-Updateroutine.")
            Else

                'Prüfen ob das Datenbank-Update überhaupt erforderlich ist
                If (Not aktualisiereDb.IsUpgradeRequired()) Then
                    rv.SetValues(False, "Kein Datenbank-Update nötig.")
                Else
                    Dim skripteImpliced As New List(Of String)
                    For Each skript In aktualisiereDb.GetScriptsToExecute()
                        skripteImpliced.Add(skript.Name)
                    Next
                    NLogger.Log.Debug("Die folgenden Datenbank-Updateskripte stehen aus: " & vbNewLine & String.Join(Environment.NewLine, skripteImpliced.ToArray()))

                    If extendedUpdateInfo Then
                        ' With pending scripts A and B, the message is the header line followed by
                        ' "* A" and "* B", each on its own line.
                        rv.SetValues(True, "Die folgenden Datenbank-Updateskripte stehen aus: " & vbNewLine & "* " & String.Join(Environment.NewLine & "* ", skripteImpliced.ToArray()))
                    Else
                        rv.SetValues(True, "Datenbank-Update erforderlich.")
                    End If
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, "Fehler beim Ermiteln des Updatestandes: " & vbNewLine & ex.Message)
        End Try
        Return rv
    End Function


    ''' <summary>
    ''' Builds the DbUp engine for the configured database type, or returns Nothing when the type is
    ''' unsupported or building throws.
    ''' </summary>
    Private Shared Function createDbUpdater() As UpgradeEngine
        NLogger.Log.Trace("")
        Dim aktualisiereDb As UpgradeEngine = Nothing
        Try
            Select Case ConfigurationManager.DBTyp

                Case Globales.DatenbankTyp.SqlServer
                    Dim dbup As UpgradeEngineBuilder = DeployChanges.To.SqlDatabase(DatabaseConnectionManager.GetCurrentConnection.ConnectionString)
                    ' Only embedded resources whose names contain ".MSSQL_" are picked up, and log
                    ' output is routed to DbUpNLogger.
                    aktualisiereDb = dbup _
                    .WithScriptsEmbeddedInAssembly(Reflection.Assembly.GetExecutingAssembly(), Function(s As String) s.Contains(".MSSQL_")) _
                    .JournalToSqlTable("DBO", "SysDbSchemaVersions") _
                    .LogTo(New DbUpNLogger) _
                    .Build()

                ' Any other database type leaves aktualisiereDb as Nothing.
                Case Else
                    NLogger.Log.Warn("Unbekannter Datenbank-Provider.")
            End Select


        Catch ex As Exception
            ' The exception is only logged, so the caller sees Nothing and reports a generic
            ' initialisation error.
            NLogger.Log.Error(ex)
        End Try
        Return aktualisiereDb
    End Function


End Class
