' Stand-in for the AI service at KiApiUrl (not the real service): token login, catalogue search and chat over HTTP,
' answered by word matching on the catalogue in the SQL Server stand-in's SQLite file.
'
' Usage: mono KiServerStandIn.exe [--port 8580] --data FILE.sqlite [--user YOUR_API_USER] [--password YOUR_API_PASSWORD]
' Listens on localhost only. Accepts the account it is started with (by default the fixed placeholder account the
' program sends, src/KiApi.vb).
Imports System.Net
Imports System.Web.Script.Serialization

Friend Module Program
    Private Benutzer As String, Passwort As String
    Private ReadOnly Tokens As New Concurrent.ConcurrentDictionary(Of String, String)
    Private ReadOnly Js As New JavaScriptSerializer()

    Function Main(args As String()) As Integer
        Dim opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"port", "8580"}, {"user", "YOUR_API_USER"}, {"password", "YOUR_API_PASSWORD"}}
        For i = 0 To args.Length - 2 Step 2
            opt(args(i).TrimStart("-"c)) = args(i + 1)
        Next
        If Not opt.ContainsKey("data") Then
            Console.Error.WriteLine("Usage: KiServerStandIn.exe [--port 8580] --data FILE.sqlite [--user NAME] [--password SECRET]")
            Return 2
        End If
        Benutzer = opt("user") : Passwort = opt("password")
        Katalog.Datei = Path.GetFullPath(opt("data"))
        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://localhost:{opt("port")}/")
        listener.Prefixes.Add($"http://127.0.0.1:{opt("port")}/")
        listener.Start()
        Console.WriteLine($"AI service stand-in on http://localhost:{opt("port")}/, catalogue {Katalog.Datei}")
        Do
            Dim ctx = listener.GetContext()
            Threading.Tasks.Task.Run(Sub() Bearbeiten(ctx))
        Loop
    End Function

    Private Sub Bearbeiten(ctx As HttpListenerContext)
        Dim pfad = ctx.Request.Url.AbsolutePath
        Try
            Console.WriteLine($"{Now:s} {ctx.Request.HttpMethod} {pfad}")
            If Not {"/token", "/search", "/chat", "/chat/", "/chat/stream"}.Contains(pfad) Then
                Antworten(ctx, 404, New With {.detail = "Not Found"})
            ElseIf ctx.Request.HttpMethod <> "POST" Then
                Antworten(ctx, 405, New With {.detail = "Method Not Allowed"})
            ElseIf pfad = "/token" Then
                Anmelden(ctx)
            ElseIf Not Tokens.ContainsKey(If(ctx.Request.Headers("Authorization"), "").Replace("Bearer ", "").Trim()) Then
                ctx.Response.AddHeader("WWW-Authenticate", "Bearer")
                Antworten(ctx, 401, New With {.detail = "Not authenticated"})
            Else
                Dim anfrage As Dictionary(Of String, Object) = Nothing
                Try
                    anfrage = TryCast(Js.DeserializeObject(New StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd()), Dictionary(Of String, Object))
                Catch ex As Exception
                End Try
                If anfrage Is Nothing Then Throw New ArgumentException("body: JSON object expected")
                If pfad = "/search" Then Suchen(ctx, anfrage) Else Chatten(ctx, anfrage, pfad = "/chat/stream")
            End If
        Catch ex As ArgumentException
            Antworten(ctx, 422, New With {.detail = {New With {.loc = {"body"}, .msg = ex.Message, .type = "value_error"}}})
        Catch ex As Exception
            Console.WriteLine($"{Now:s} Fehler bei {pfad}: {ex}")
            Try
                Antworten(ctx, 500, New With {.detail = ex.Message})
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>POST /token with a form (multipart or urlencoded) holding username and password.</summary>
    Private Sub Anmelden(ctx As HttpListenerContext)
        Dim felder = Formular(ctx.Request)
        If Not felder.ContainsKey("username") OrElse Not felder.ContainsKey("password") Then Throw New ArgumentException("body: username and password required")
        If felder("username") <> Benutzer OrElse felder("password") <> Passwort Then
            Console.WriteLine($"{Now:s} Anmeldung abgelehnt: '{felder("username")}'")
            ctx.Response.AddHeader("WWW-Authenticate", "Bearer")
            Antworten(ctx, 401, New With {.detail = "Incorrect username or password"})
            Return
        End If
        Dim zufall(31) As Byte
        System.Security.Cryptography.RandomNumberGenerator.Create().GetBytes(zufall)
        Dim token = Convert.ToBase64String(zufall)
        Tokens(token) = felder("username")
        Antworten(ctx, 200, New With {.access_token = token, .token_type = "bearer"})
    End Sub

    Private Function Formular(req As HttpListenerRequest) As Dictionary(Of String, String)
        Dim felder As New Dictionary(Of String, String)
        Dim roh As Byte()
        Using ms As New MemoryStream()
            req.InputStream.CopyTo(ms) : roh = ms.ToArray()
        End Using
        Dim body = Encoding.UTF8.GetString(roh), typ = If(req.ContentType, "")
        Dim grenze = Text.RegularExpressions.Regex.Match(typ, "boundary=""?([^"";]+)""?")
        If typ.StartsWith("multipart/form-data") AndAlso grenze.Success Then
            For Each teil In body.Split({"--" & grenze.Groups(1).Value}, StringSplitOptions.None)
                Dim trenn = teil.IndexOf(vbCrLf & vbCrLf)
                If trenn < 0 Then Continue For
                Dim name = Text.RegularExpressions.Regex.Match(teil.Substring(0, trenn), "name=""?([^"";\r\n]+)""?")
                If name.Success Then felder(name.Groups(1).Value) = teil.Substring(trenn + 4).TrimEnd(vbCr, vbLf)
            Next
        ElseIf typ.StartsWith("application/x-www-form-urlencoded") Then
            Dim q = Web.HttpUtility.ParseQueryString(body)
            For Each k As String In q.Keys
                If k IsNot Nothing Then felder(k) = q(k)
            Next
        End If
        Return felder
    End Function

    ''' <summary>POST /search {search_item: {text, weight_gefahr, weight_schutz, num_results}[, feedback: {text}]}.</summary>
    Private Sub Suchen(ctx As HttpListenerContext, anfrage As Dictionary(Of String, Object))
        Dim item = TryCast(Feld(anfrage, "search_item"), Dictionary(Of String, Object))
        If item Is Nothing OrElse TypeOf Feld(item, "text") IsNot String Then Throw New ArgumentException("body.search_item.text: field required")
        Dim text = CStr(item("text"))
        Dim treffer = Katalog.Suchen(text, CDbl(If(Feld(item, "weight_gefahr"), 0.5)), CDbl(If(Feld(item, "weight_schutz"), 0.5)), CInt(If(Feld(item, "num_results"), 10)))
        Dim feedback = TryCast(Feld(anfrage, "feedback"), Dictionary(Of String, Object))
        If feedback IsNot Nothing Then Console.WriteLine($"{Now:s} Feedback zur Suche ""{text}"": ""{Feld(feedback, "text")}""")
        Antworten(ctx, 200, New With {.uuids = treffer.Select(Function(t) t.Key.Uuid.ToString("D")).ToArray(), .similarities = treffer.Select(Function(t) t.Value).ToArray()})
    End Sub

    ''' <summary>POST /chat/ {message, chat_history} answered as JSON {message, references}; /chat/stream as text lines, the references after "&lt;CLOSE&gt;".</summary>
    Private Sub Chatten(ctx As HttpListenerContext, anfrage As Dictionary(Of String, Object), streamen As Boolean)
        If TypeOf Feld(anfrage, "message") IsNot String Then Throw New ArgumentException("body.message: field required")
        Dim antwort = ChatAntwort(CStr(anfrage("message")))
        If Not streamen Then
            Antworten(ctx, 200, New With {.message = String.Join(vbLf, antwort.Item1), .references = antwort.Item2.Select(Function(k) k.Item1).ToArray()})
            Return
        End If
        ctx.Response.ContentType = "text/plain; charset=utf-8"
        ctx.Response.SendChunked = True
        Using w As New StreamWriter(ctx.Response.OutputStream, New UTF8Encoding(False))
            For Each zeile In antwort.Item1
                w.Write(zeile & vbLf) : w.Flush()
                Threading.Thread.Sleep(50)
            Next
            If antwort.Item2.Count > 0 Then w.Write("<CLOSE>" & "Quellen: " & String.Join("; ", antwort.Item2.Select(Function(k) $"{k.Item2} ({k.Item1})")) & vbLf)
        End Using
    End Sub

    ''' <summary>The answer lines quoting the rows found for the message, and the catalogues they come from (UUID, name).</summary>
    Private Function ChatAntwort(frage As String) As Tuple(Of List(Of String), List(Of Tuple(Of String, String)))
        Dim treffer = Katalog.Suchen(frage, 0.5, 0.5, 3)
        Dim zeilen As New List(Of String), quellen As New List(Of Tuple(Of String, String))
        If treffer.Count = 0 Then
            zeilen.Add("Zu Ihrer Frage habe ich im Gefährdungskatalog keinen passenden Eintrag gefunden.")
        Else
            zeilen.Add("Zu Ihrer Frage passen diese Einträge aus dem Gefährdungskatalog:")
            For n = 0 To treffer.Count - 1
                Dim e = treffer(n).Key
                zeilen.Add($"{n + 1}. Gefährdung: ""{e.Gefaehrdung}"" – Schutzmaßnahmen: ""{e.Schutzmassnahmen}""")
                If e.KatalogUuid.HasValue AndAlso Not quellen.Any(Function(q) q.Item1 = e.KatalogUuid.Value.ToString("D").ToUpperInvariant()) Then
                    quellen.Add(Tuple.Create(e.KatalogUuid.Value.ToString("D").ToUpperInvariant(), e.KatalogName))
                End If
            Next
        End If
        Return Tuple.Create(zeilen, quellen)
    End Function

    Private Function Feld(d As Dictionary(Of String, Object), name As String) As Object
        Return If(d.ContainsKey(name), d(name), Nothing)
    End Function

    Private Sub Antworten(ctx As HttpListenerContext, status As Integer, inhalt As Object)
        Dim b = Encoding.UTF8.GetBytes(Js.Serialize(inhalt))
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "application/json"
        ctx.Response.ContentLength64 = b.Length
        ctx.Response.OutputStream.Write(b, 0, b.Length)
        ctx.Response.Close()
    End Sub
End Module
