' Stand-in for SqlLocalDB.exe, the command-line tool of SQL Server Express LocalDB (not the real tool).
' The SQL Server stand-in (stubs/SqlServer) plays the LocalDB instance here. "stop <instance>" sends it T-SQL
' SHUTDOWN with its login (stubs/SqlServer/start.sh) on localhost, port $GEFBU_SQLSERVER_PORT (default 1433):
' it ends its sessions and closes its database files, keeps listening and opens them again on the next
' connection, as LocalDB starts an instance when a connection comes in. Prints LocalDB's line on success.
Friend Module Program
    Function Main(args As String()) As Integer
        If args.Length <> 2 OrElse args(0) <> "stop" Then
            Console.Error.WriteLine("Usage: SqlLocalDB.exe stop <instance> (the only verb of this stand-in)")
            Return 1
        End If
        Try
            Using con As New SqlConnection($"Data Source=localhost,{If(Environment.GetEnvironmentVariable("GEFBU_SQLSERVER_PORT"), "1433")};User ID=gefbu;Password=GefBU-lokal-2026;Encrypt=True")
                con.Open()
                Call New SqlCommand("SHUTDOWN", con).ExecuteNonQuery()
            End Using
        Catch ex As SqlException
            Console.Error.WriteLine($"Stop of LocalDB instance ""{args(1)}"" failed because of the following error:{vbCrLf}{ex.Message}")
            Return 1
        End Try
        Console.WriteLine($"LocalDB instance ""{args(1)}"" stopped.")
        Return 0
    End Function
End Module
