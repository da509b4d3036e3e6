' Stand-in for SQL Server (not the real server): a TDS server for Mono's System.Data.SqlClient that hands every
' statement on to SQLite, one database file per database name in a data folder.
'
' Usage: mono SqlServerStandIn.exe [--port 1433] --user NAME --password SECRET --data FOLDER
'                                  --cert server.pfx [--cert-password SECRET]
' Listens on 127.0.0.1 only. The session always runs over TLS with the certificate (made for "localhost"),
' as the program's connection string sets Encrypt=True and TrustServerCertificate=False.
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates

Friend Module Program
    Public LoginUser As String, LoginPassword As String
    Public Certificate As X509Certificate2

    Function Main(args As String()) As Integer
        Dim opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"port", "1433"}, {"cert-password", ""}}
        For i = 0 To args.Length - 2 Step 2
            opt(args(i).TrimStart("-"c)) = args(i + 1)
        Next
        For Each k In {"user", "password", "data", "cert"}
            If Not opt.ContainsKey(k) Then
                Console.Error.WriteLine("Usage: SqlServerStandIn.exe [--port 1433] --user NAME --password SECRET --data FOLDER --cert server.pfx [--cert-password SECRET]")
                Return 2
            End If
        Next
        LoginUser = opt("user") : LoginPassword = opt("password")
        Catalog.DataDir = Path.GetFullPath(opt("data"))
        Directory.CreateDirectory(Catalog.DataDir)
        Certificate = New X509Certificate2(opt("cert"), opt("cert-password"))
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(opt("port")))
        listener.Start()
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{opt("port")}, data in {Catalog.DataDir}")
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim t As New Threading.Thread(AddressOf New Session(client).Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module
