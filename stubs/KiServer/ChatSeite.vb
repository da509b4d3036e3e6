' Stand-in for the chat website at KiChatWebsiteUrl (not the real website): a plain HTML page over https with a
' question form, answered by the same catalogue word matching as /chat/.
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates

Friend Module ChatSeite
    Private Zertifikat As X509Certificate2

    Public Sub Starten(port As Integer, zertifikat As X509Certificate2)
        ChatSeite.Zertifikat = zertifikat
        For Each adresse In {IPAddress.Loopback, IPAddress.IPv6Loopback}
            Dim listener As New TcpListener(adresse, port)
            Try
                listener.Start()
            Catch ex As SocketException When adresse Is IPAddress.IPv6Loopback
                Continue For ' no IPv6 here
            End Try
            Dim t As New Threading.Thread(Sub()
                                              Do
                                                  Dim client = listener.AcceptTcpClient()
                                                  Threading.Tasks.Task.Run(Sub() Bedienen(client))
                                              Loop
                                          End Sub) With {.IsBackground = True}
            t.Start()
        Next
    End Sub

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
                Dim ziel = New Uri(New Uri("https://localhost/"), teile(1))
                Dim status = "200 OK", html As String
                If teile(0) <> "GET" AndAlso teile(0) <> "HEAD" Then
                    status = "405 Method Not Allowed" : html = Seite("", Nothing)
                ElseIf ziel.AbsolutePath <> "/" Then
                    status = "404 Not Found" : html = Seite("", Nothing)
                Else
                    Dim frage = If(Web.HttpUtility.ParseQueryString(ziel.Query)("frage"), "").Trim()
                    html = Seite(frage, If(frage = "", Nothing, Program.ChatAntwort(frage)))
                End If
                Console.WriteLine($"{Now:s} https {teile(0)} {ziel.PathAndQuery} -> {status}")
                Dim inhalt = Encoding.UTF8.GetBytes(html)
                Dim antwort = Encoding.ASCII.GetBytes($"HTTP/1.1 {status}{vbCrLf}Content-Type: text/html; charset=utf-8{vbCrLf}Content-Length: {inhalt.Length}{vbCrLf}Connection: close{vbCrLf}{vbCrLf}")
                ssl.Write(antwort)
                If teile(0) <> "HEAD" Then ssl.Write(inhalt)
                ssl.Flush()
            End Using
        Catch ex As Exception
            Console.WriteLine($"{Now:s} https: {ex.Message}")
        End Try
    End Sub

    Private Function Seite(frage As String, antwort As Tuple(Of List(Of String), List(Of Tuple(Of String, String)))) As String
        Dim h = Function(s As String) WebUtility.HtmlEncode(s)
        Dim sb As New StringBuilder("<!DOCTYPE html><html lang=""de""><head><meta charset=""utf-8""><title>KI-Chat (lokaler Ersatzdienst)</title></head><body>")
        sb.Append("<h1>KI-Chat</h1><p>Lokaler Ersatzdienst: die Antworten zitieren passende Einträge aus dem Gefährdungskatalog.</p>")
        sb.Append($"<form method=""get"" action=""/""><input name=""frage"" size=""60"" value=""{h(frage)}""> <button type=""submit"">Fragen</button></form>")
        If antwort IsNot Nothing Then
            sb.Append($"<p><b>Frage:</b> {h(frage)}</p>")
            For Each zeile In antwort.Item1
                sb.Append($"<p>{h(zeile)}</p>")
            Next
            If antwort.Item2.Count > 0 Then sb.Append("<p><i>Quellen: " & String.Join("; ", antwort.Item2.Select(Function(q) h($"{q.Item2} ({q.Item1})"))) & "</i></p>")
        End If
        Return sb.Append("</body></html>").ToString()
    End Function
End Module
