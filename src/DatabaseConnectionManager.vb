''' <summary>
''' Keeps one shared database connection and the connection set it is built from, and also tests
''' connections and manages LocalDB instances. GetCurrentConnection reuses the shared connection
''' until it is missing or closed. At that point it reloads the set from configuration if the set is
''' missing or blank, and asks GetConnection for a new, unopened connection. CloseCurrentConnection
''' disposes the connection and blanks the set, so the next call reads configuration again. Errors
''' are logged rather than thrown, and show up as Nothing or a failed ReturnValue.
''' </summary>
Public Class DatabaseConnectionManager
    ''' <summary>
    ''' Shared by every caller of the class. Clear blanks it rather than setting it to Nothing, and
    ''' GetCurrentConnection treats a blank string or provider the same as a missing set.
    ''' </summary>
    Public Shared Property CurrentConnectionSet As DatabaseConnectionSet
    Public Shared Property CurrentConnection As Data.Common.DbConnection

    ''' <summary>
    ''' Maps the configured database type to a set. Both supported types use the configured
    ''' connection string with the SqlClient provider and differ only in the display name.
    ''' </summary>
    Private Shared Function GetConnectionSetFromConfiguration() As DatabaseConnectionSet

        NLogger.Log.Trace()

        Dim cs As DatabaseConnectionSet = Nothing

        Try

            Select Case ConfigurationManager.DBTyp
                Case Globales.DatenbankTyp.SqlLocalDb
                    cs = New DatabaseConnectionSet("SQL Server LocalDb", ConfigurationManager.DatabaseConnectionString, DatabaseProviders.SystemDataSqlClient.ToString, False)
                Case Globales.DatenbankTyp.SqlServer
                    cs = New DatabaseConnectionSet("SQL Server", ConfigurationManager.DatabaseConnectionString, DatabaseProviders.SystemDataSqlClient.ToString, False)
                ' Any other type leaves cs Nothing. GetCurrentConnection then fails when it reads
                ' the set's connection string, logs the NullReferenceException and returns
                ' Nothing.
                Case Else
            End Select

        Catch ex As Exception
            NLogger.Log.Error(ex)
            cs = Nothing
        End Try

        Return cs

    End Function

    ''' <summary>
    ''' Only the Closed state forces a rebuild; an open, connecting or broken shared connection is
    ''' returned as it is.
    ''' </summary>
    Public Shared Function GetCurrentConnection() As Data.Common.DbConnection

        NLogger.Log.Trace()

        Try

            '# 1) Keine Verbindung oder Verbindung geschlossen -> Neue erzeugen
            If CurrentConnection Is Nothing OrElse CurrentConnection.State = Data.ConnectionState.Closed Then

                '# 2) Wenn CurrentConnectionSet auch fehlt oder leere Werte hat -> Aus Config lesen
                If CurrentConnectionSet Is Nothing OrElse CurrentConnectionSet.ConnectionString = "" OrElse CurrentConnectionSet.ConnectionProvider = "" Then
                        CurrentConnectionSet = DatabaseConnectionManager.GetConnectionSetFromConfiguration()
                End If

                ' GetConnection returns Nothing instead of throwing when the provider cannot be
                ' resolved, so this path can leave CurrentConnection Nothing without reaching the
                ' Catch.
                CurrentConnection = GetConnection(CurrentConnectionSet.ConnectionString, CurrentConnectionSet.ConnectionProvider)

            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            CurrentConnection = Nothing
            ' The set is Nothing when the configuration gave none, e.g. for an unsupported database type.
            If CurrentConnectionSet IsNot Nothing Then CurrentConnectionSet.Clear()
        End Try

        Return CurrentConnection

    End Function

    ''' <summary>
    ''' Resolves the provider by its invariant name, creates a connection and assigns the string
    ''' without opening it. A failed lookup or creation is logged and yields Nothing; if only the
    ''' string assignment throws, the created connection is returned without a connection string.
    ''' </summary>
    Public Shared Function GetConnection(ByVal conString As String, ByVal conProvider As String) As Data.Common.DbConnection

        NLogger.Log.Trace()
        NLogger.Log.Debug("GetConnection( " & MaskConnectionString(conString) & " , " & conProvider & " )")

        Dim crnConnection As Data.Common.DbConnection = Nothing
        Dim crnFactory As Data.Common.DbProviderFactory

        Try

            crnFactory = Data.Common.DbProviderFactories.GetFactory(conProvider)
            crnConnection = crnFactory.CreateConnection()
            crnConnection.ConnectionString = conString

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        Return crnConnection

    End Function

    ''' <summary>
    ''' Parses the string into key/value pairs and replaces any Password or Pwd value with
    ''' asterisks. A string that cannot be parsed is replaced by asterisks as a whole, so none of it
    ''' reaches the log.
    ''' </summary>
    Private Shared Function MaskConnectionString(ByVal conString As String) As String
        Try
            Dim csb As New Data.Common.DbConnectionStringBuilder With {.ConnectionString = conString}
            For Each key As String In New String() {"Password", "Pwd"}
                If csb.ContainsKey(key) Then csb(key) = "***"
            Next
            Return csb.ConnectionString
        Catch ex As Exception
            Return "***"
        End Try
    End Function

    ''' <summary>
    ''' Close and dispose DB-Connection
    ''' </summary>
    Public Shared Sub CloseCurrentConnection()

        NLogger.Log.Trace()

        Try

            ' Close is skipped for a connection that is already closed. Dispose and clearing the
            ' field follow either way, so the next GetCurrentConnection builds a new object.
            If CurrentConnection IsNot Nothing Then
                If (CurrentConnection.State <> Data.ConnectionState.Closed) Then
                    CurrentConnection.Close()
                End If
                CurrentConnection.Dispose()
                CurrentConnection = Nothing
            End If

            ' Blanking the set makes GetCurrentConnection reload it from configuration. When the
            ' set is Nothing this line throws and the Catch only logs it; the connection has
            ' already been released by then.
            CurrentConnectionSet.Clear()


        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Check whether the DB-Connection is available
    ''' </summary>
    Public Shared Function CheckConnectionIsAvailable(Optional dbCon As Data.Common.DbConnection = Nothing) As ReturnValue

        NLogger.Log.Trace()

        ' Stays False with no message when no connection could be obtained, because Success is set
        ' only once dbCon exists.
        Dim ret As New ReturnValue(False)
        ' True when the shared connection was built anew here; Finally then tears it down, including
        ' its connection set. A shared connection that was already in use is left as it is.
        Dim manualConnect As Boolean = False
        Dim manualOpen As Boolean = False

        Try

            '# entweder eine übergebene Verbindung prüfen oder die aktuell uptodate
            If dbCon Is Nothing Then
                ' Example: a shared connection that is already open gives False here and is not
                ' Closed, so neither Open nor any cleanup runs and only Success is set. A missing
                ' one gives True, so the Finally releases the new connection again.
                manualConnect = CurrentConnection Is Nothing OrElse CurrentConnection.State = Data.ConnectionState.Closed
                dbCon = GetCurrentConnection()
            End If

            If dbCon IsNot Nothing Then
                If dbCon.State = Data.ConnectionState.Closed Then
                    dbCon.Open()
                    manualOpen = True
                End If
                ret.Success = True
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        Finally
            ' A connection passed in by the caller is at most closed again, never disposed. Only a
            ' shared connection built during this call is released through CloseCurrentConnection.
            If dbCon IsNot Nothing Then
                If manualOpen Then
                    If dbCon.State <> Data.ConnectionState.Closed Then
                        dbCon.Close()
                    End If
                End If
                If manualConnect Then
                    CloseCurrentConnection()
                End If
            End If
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Wraps the SqlLocalDB.exe command line; each public method hands its verb and the instance
    ''' name to DoProcess.
    ''' </summary>
    Public Class LocalDBManager

        Public Shared Function CreateInstance(ByVal instanceName As String) As ReturnValue
            Return DoProcess("create", instanceName)
        End Function

        Public Shared Function StartInstance(ByVal instanceName As String) As ReturnValue
            Return DoProcess("start", instanceName)
        End Function

        Public Shared Function StopInstance(ByVal instanceName As String) As ReturnValue
            Return DoProcess("stop", instanceName)
        End Function

        Public Shared Function DeleteInstance(ByVal instanceName As String) As ReturnValue
            Return DoProcess("delete", instanceName)
        End Function

        Public Shared Function Info(ByVal instanceName As String) As ReturnValue
            Return DoProcess("info", instanceName)
        End Function

        ''' <summary>
        ''' Runs the tool hidden, with both output streams captured, and waits for it to exit.
        ''' Success depends on whether the tool wrote to standard output, not on its exit code: any
        ''' output text means Success with that text, and otherwise the standard error text becomes
        ''' the failure message.
        ''' </summary>
        Private Shared Function DoProcess(ByVal activity As String, ByVal instanceName As String) As ReturnValue

            NLogger.Log.Trace("activity (" & activity & ") instanceName (" & instanceName & ")")

            Dim ret As New ReturnValue(False)

            Try
                Dim strExeFilePath As String = "SqlLocalDB.exe"
                Dim strArguments As String = " " & activity & " " & instanceName

                Dim prinfo As New ProcessStartInfo(strExeFilePath, strArguments)

                Dim prMyProcess As Process
                prMyProcess = New Process() With {.StartInfo = prinfo}
                prMyProcess.StartInfo.RedirectStandardOutput = True
                prMyProcess.StartInfo.RedirectStandardError = True
                prMyProcess.StartInfo.CreateNoWindow = True
                prMyProcess.StartInfo.UseShellExecute = False
                prMyProcess.Start()
                prMyProcess.WaitForExit()

                Dim srStandardOutput As System.IO.StreamReader
                srStandardOutput = prMyProcess.StandardOutput
                Dim strLine As String
                strLine = srStandardOutput.ReadToEnd()
                srStandardOutput.Close()

                If strLine.Length = 0 Then
                    Dim srStandardError As System.IO.StreamReader
                    srStandardError = prMyProcess.StandardError
                    Dim strError As String
                    strError = srStandardError.ReadToEnd()
                    srStandardError.Close()
                    NLogger.Log.Info(Trim(strError))
                    ret.SetValues(False, strError)
                Else
                    NLogger.Log.Info(Trim(strLine))
                    ret.SetValues(True, strLine)
                End If

            Catch ex As Exception
                NLogger.Log.Error(ex)
                ret.SetValues(False, ex.Message)
            End Try

            Return ret

        End Function

    End Class

End Class
