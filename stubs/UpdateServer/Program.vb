' Stand-in for the program's update server (not the real server): serves the files of a folder over https.
'
' Usage: mono UpdateServerStandIn.exe --root FOLDER --cert server.pfx [--cert-password SECRET] [--port 443]
' A request for /a/b returns FOLDER/a/b (for a folder: its index.html), so FOLDER/updates/version and
' FOLDER/updates/releasenotes answer the addresses in src/Updater.vb.
' Listens on 127.0.0.1 only; the host name gedoku.beispielverlag.example is pointed there by /etc/hosts (start.sh).
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates

Friend Module Program
    Private Wurzel As String
    Private Zertifikat As X509Certificate2

    Function Main(args As String()) As Integer
        Dim opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"port", "443"}, {"cert-password", ""}}
        For i = 0 To args.Length - 2 Step 2
            opt(args(i).TrimStart("-"c)) = args(i + 1)
        Next
        If Not opt.ContainsKey("root") OrElse Not opt.ContainsKey("cert") Then
            Console.Error.WriteLine("Usage: UpdateServerStandIn.exe --root FOLDER --cert server.pfx [--cert-password SECRET] [--port 443]")
            Return 2
        End If
        Wurzel = Path.GetFullPath(opt("root")).TrimEnd(Path.DirectorySeparatorChar)
        Zertifikat = New X509Certificate2(opt("cert"), opt("cert-password"))
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(opt("port")))
        listener.Start()
        Console.WriteLine($"{Now:s} update server stand-in on https://127.0.0.1:{opt("port")}/ serving {Wurzel}")
        Do
            Dim client = listener.AcceptTcpClient()
            Threading.Tasks.Task.Run(Sub() Bedienen(client))
        Loop
    End Function

    Private Sub Bedienen(client As TcpClient)
        Try
            client.ReceiveTimeout = 30000
            Using verbindung = client, ssl As New SslStream(client.GetStream(), False)
                ssl.AuthenticateAsServer(Zertifikat, False, SslProtocols.Tls12, False)
                Dim kopf As New StringBuilder, b(0) As Byte
                While Not kopf.ToString().EndsWith(vbCrLf & vbCrLf) AndAlso kopf.Length < 16384 AndAlso ssl.Read(b, 0, 1) = 1
                    kopf.Append(ChrW(b(0)))
                End While
                Dim teile = kopf.ToString().Split({" "c}, 3)
                If teile.Length < 3 Then Return
                Dim pfad = Uri.UnescapeDataString(New Uri(New Uri("https://localhost/"), teile(1)).AbsolutePath)
                Dim datei = Path.GetFullPath(Path.Combine(Wurzel, pfad.TrimStart("/"c)))
                If Directory.Exists(datei) Then datei = Path.Combine(datei, "index.html")
                Dim status = "200 OK", inhalt As Byte(), typ = "text/plain; charset=utf-8"
                If teile(0) <> "GET" AndAlso teile(0) <> "HEAD" Then
                    status = "405 Method Not Allowed" : inhalt = Encoding.UTF8.GetBytes(status)
                ElseIf Not datei.StartsWith(Wurzel & Path.DirectorySeparatorChar) OrElse Not File.Exists(datei) Then
                    status = "404 Not Found" : inhalt = Encoding.UTF8.GetBytes(status)
                Else
                    inhalt = File.ReadAllBytes(datei)
                    Select Case Path.GetExtension(datei).ToLowerInvariant()
                        Case "" : typ = "text/plain; charset=utf-8"
                        Case ".html", ".htm" : typ = "text/html; charset=utf-8"
                        Case Else : typ = "application/octet-stream"
                    End Select
                End If
                Console.WriteLine($"{Now:s} {teile(0)} {pfad} -> {status}")
                ssl.Write(Encoding.ASCII.GetBytes($"HTTP/1.1 {status}{vbCrLf}Content-Type: {typ}{vbCrLf}Content-Length: {inhalt.Length}{vbCrLf}Connection: close{vbCrLf}{vbCrLf}"))
                If teile(0) <> "HEAD" Then ssl.Write(inhalt)
                ssl.Flush()
            End Using
        Catch ex As Exception
            Console.WriteLine($"{Now:s} {ex.GetType().Name}: {ex.Message}")
        End Try
    End Sub
End Module
