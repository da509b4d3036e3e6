' Creates, drops and checks the configured database through SqlClient. CreateDatabase dispatches
' on the configured type: for LocalDB it attaches existing data files under AppDataPath or creates
' new ones, and for SQL Server it simply creates the database. Creating and dropping both connect
' to master with the configured connection string, since the target database may not exist.
' Failures are logged and returned as ReturnValue messages.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Data.SqlClient

Public Class DatabaseTools

    ''' <summary>
    ''' Wraps a name in brackets and doubles any closing bracket inside it, so a]b becomes [a]]b]
    ''' and the name cannot end the identifier early.
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        Return "[" & Replace(name, "]", "]]") & "]"
    End Function

    Public Shared Function CreateDatabase() As ReturnValue

        NLogger.Log.Trace()

        Dim ret As New ReturnValue(False)

        Select Case ConfigurationManager.DBTyp

            Case Globales.DatenbankTyp.SqlLocalDb
                ret = CreateDatabaseLocalDB()

            Case Globales.DatenbankTyp.SqlServer
                ret = CreateDatabaseSqlServer()

            ' An unknown type counts as success, with a message saying so, and nothing is created.
            Case Else
                ret = New ReturnValue(True, "Datenbanktyp unbekannt oder nicht definiert")

        End Select

        Return ret

    End Function

    Private Shared Function CreateDatabaseLocalDB() As ReturnValue

        NLogger.Log.Trace()
        NLogger.Log.Debug("CreateDatabaseLocalDB()")

        Dim ret As New ReturnValue(False)

        ' Semicolons and single quotes are removed from the configured name before it is used in
        ' file names and SQL; for example, my;db becomes mydb.
        Dim dbName As String = Replace(Replace(ConfigurationManager.SqlServerLocalDBDBName, ";", ""), "'", "")
        Dim dbNameLog As String = dbName & "_log"

        ' AppDataPath is joined directly to the file name, so it must end with a path separator.
        Dim fileName As String = 
            ConfigurationManager.AppDataPath & dbName & ".mdf"
        Dim filename_log As String = 
            ConfigurationManager.AppDataPath & dbNameLog & ".ldf"

        ' Doubling single quotes keeps the paths valid inside the T-SQL string literals.
        Dim fname_up As String = Replace(fileName, "'", "''")
        Dim fnameLog_up As String = Replace(filename_log, "'", "''")

        Dim sql As String = ""

        ' A database still registered under this name without its file would make CREATE DATABASE
        ' fail, so it is dropped first. The result of the drop is ignored.
        If Not File.Exists(fileName) Then
            NLogger.Log.Debug(fileName & " does Not exist, try to drop from instance.")
            DatabaseTools.DropDatabase(dbName)
        End If

        ' Existing data and log files are attached rather than created, which keeps their content.
        If File.Exists(fileName) Then
            NLogger.Log.Debug(fileName & " exist, try to attach.")
            sql = "CREATE DATABASE " & QuoteIdentifier(dbName) & " ON 
                        ( FILENAME = N'" & fname_up & "' ),
                        ( FILENAME = N'" & fnameLog_up & "' )
            			FOR ATTACH"
        Else
            NLogger.Log.Debug(fileName & " does not exist, try to create database.")
            ' The folder must exist before SQL Server can create files in it.
            If Not Directory.Exists(ConfigurationManager.AppDataPath) Then Directory.CreateDirectory(ConfigurationManager.AppDataPath)
            ' The new data file starts at 12 MB and the log at 4 MB; each grows by 10% up to 10240
            ' MB.
            sql = "CREATE DATABASE " & QuoteIdentifier(dbName) & " ON PRIMARY " &
              "(NAME = " & QuoteIdentifier(dbName) & ", " &
              "FILENAME = '" & fname_up & "', " &
              "SIZE = 12MB, " &
              "MAXSIZE = 10240MB, " &
              "FILEGROWTH = 10%) " &
              "LOG ON (NAME = " & QuoteIdentifier(dbNameLog) & ", " &
              "FILENAME = '" & fnameLog_up & "', " &
              "SIZE = 4MB, " &
              "MAXSIZE = 10240MB, " &
              "FILEGROWTH = 10%)"
        End If

        Dim conb As New SqlClient.SqlConnectionStringBuilder
        conb.ConnectionString = ConfigurationManager.DatabaseConnectionString
        ' Connects to master because the database being created does not exist yet.
        conb.InitialCatalog = "master"
        Dim con As New SqlClient.SqlConnection(conb.ConnectionString)
        Dim cmd As New SqlClient.SqlCommand(sql, con)

        Try

            con.Open()
            cmd.ExecuteNonQuery()

            ret.SetValues(True, "LocalDB Datenbank erfolgreich erstellt.")

            NLogger.Log.Debug("Created database")

            con.Close()

            Dim iSecsWait As Integer = 0
            For Seconds = 1 To iSecsWait

                NLogger.Log.Debug("Wait " & iSecsWait & " seconds for db-operations to finish (" & Seconds & ")")
                Thread.Sleep(1000)

            Next


        Catch ex As SqlException
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        End Try

        ' Runs after both success and failure, so the connection is closed and disposed on either
        ' path.
        If con.State <> ConnectionState.Closed Then
            con.Close()
        End If
        con.Dispose()
        con = Nothing

        Return ret

    End Function

    Private Shared Function CreateDatabaseSqlServer() As ReturnValue

        NLogger.Log.Trace()

        Dim ret As New ReturnValue(False)

        ' Uses a fixed case-insensitive, accent-sensitive Latin1 collation and leaves file
        ' placement to the server.
        Dim sql As String = "CREATE DATABASE " & QuoteIdentifier(ConfigurationManager.SqlServerDBName) & " COLLATE Latin1_General_CI_AS; "

        Dim conb As New SqlClient.SqlConnectionStringBuilder
        conb.ConnectionString = ConfigurationManager.DatabaseConnectionString
        conb.InitialCatalog = "master"
        Dim con As New SqlClient.SqlConnection(conb.ConnectionString)
        Dim cmd As New SqlClient.SqlCommand(sql, con)

        Try
            con.Open()
            cmd.ExecuteNonQuery()
            ret.SetValues(True, "SQL-Server Datenbank erfolgreich erstellt.")
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        Finally
            con.Close()
        End Try

        Return ret

    End Function

    Public Shared Function DropDatabase() As ReturnValue
        ' LocalDB uses its own configured name; every other type, including an unknown one, uses
        ' the SQL Server name.
        Return DropDatabase(If(ConfigurationManager.DBTyp = Globales.DatenbankTyp.SqlLocalDb, ConfigurationManager.SqlServerLocalDBDBName, ConfigurationManager.SqlServerDBName))
    End Function

    Private Shared Function DropDatabase(ByVal dbName As String) As ReturnValue

        NLogger.Log.Trace()

        ' Starts out successful, so only an exception turns the result into a failure.
        Dim ret As New ReturnValue(True)

        Dim sql As String = ""
        Dim con As New SqlClient.SqlConnection

        Try

            ' SINGLE_USER WITH ROLLBACK IMMEDIATE rolls back and disconnects other sessions, so
            ' open connections cannot block the DROP.
            sql = "ALTER DATABASE " & QuoteIdentifier(dbName) & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE;
                              DROP DATABASE " & QuoteIdentifier(dbName)

            Dim conb As New SqlClient.SqlConnectionStringBuilder
            conb.ConnectionString = ConfigurationManager.DatabaseConnectionString
            conb.InitialCatalog = "master"
            con = New SqlClient.SqlConnection(conb.ConnectionString)
            Dim cmd As New SqlClient.SqlCommand(sql, con)

            con.Open()
            cmd.ExecuteNonQuery()

        Catch ex As SqlException

            ' This one error code is logged as a warning and every other code as an error. Both
            ' give a failed result carrying the exception message.
            Select Case ex.ErrorCode

                Case -2146232060
                    NLogger.Log.Warn(ex)
                    ret.SetValues(False, ex.Message)

                Case Else
                    NLogger.Log.Error(ex)
                    ret.SetValues(False, ex.Message)

            End Select

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        End Try

        If con.State <> ConnectionState.Closed Then
            con.Close()
        End If
        con.Dispose()
        con = Nothing

        Return ret

    End Function


    ''' <summary>
    ''' Wraps CheckConnectionIsAvailable and adds a prefix to its failure message; a shared
    ''' connection built for the check is released afterwards.
    ''' </summary>
    Public Shared Function CheckDatabaseConnection() As ReturnValue

        NLogger.Log.Trace()

        Dim ret As New ReturnValue(False)


        Try

            ret = DatabaseConnectionManager.CheckConnectionIsAvailable()

            If Not ret.Success Then

                ret.Message = "Datenbank-Verbindung nicht verfügbar: " & vbCrLf & ret.Message

            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, "Datenbank-Verbindung nicht verfügbar, Fehler beim Prüfen der Datenbank-Verbindung: " & vbCrLf & ex.Message)
        End Try

        Return ret

    End Function


    Public Shared Function VerifyAndRepairDatabase() As ReturnValue

        NLogger.Log.Trace()

        Dim ret As ReturnValue

        ' Both SQL Server types report success without running any check here; other types pass
        ' Nothing as the success value, along with a message.
        Select Case ConfigurationManager.DBTyp
            Case Globales.DatenbankTyp.SqlLocalDb, Globales.DatenbankTyp.SqlServer
                ret = New ReturnValue(True, "SQL Server DBMS verifies database.")
            Case Else
                ret = New ReturnValue(Nothing, "Unbekannter Datenbankprovider.")
        End Select

        Return ret

    End Function

    Public Shared Function CreateBackup() As ReturnValue

        NLogger.Log.Trace()

        Dim ret As New ReturnValue(False)


        Return ret

    End Function

End Class
