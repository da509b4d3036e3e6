' Talks to a remote AI web API for two jobs: a chat that returns answer text and a search that
' returns a list of GUIDs. The public CHAT_GetResponse and SEARCH_GetUUIDs first make sure the
' shared AuthToken holds a bearer token, fetching one from /token when it is empty, then call a
' private async worker and block on its Result. Each worker creates its own HttpClient, serializes
' a request structure with JavaScriptSerializer, posts it and maps the JSON or line-based reply
' back. A failed worker call clears AuthToken, so the next public call logs in again. Chat answers
' are appended to the KI_CHAT's History, and the newest entries go out with later questions.
Imports System.IO.Compression
Imports System.Net.Http

Public Module KiApi

#Region "Enums, constants & global variables"
    ''' <summary>
    ''' Shared by every public call in this module; an empty string means no login yet and triggers
    ''' a fetch on the next call. It is set from the access_token of the /token reply and reset to
    ''' empty after a failed chat or search request.
    ''' </summary>
    Friend AuthToken As String = ""
    Dim KiSucheAuthUser As String = "YOUR_API_USER"
    Dim KiSucheAuthPass As String = "YOUR_API_PASSWORD"

    ''' <summary>
    ''' Upper bound on how many of the newest History entries Get_ChatHistory returns; each entry is
    ''' one question/answer pair, so with 3 the last three exchanges are sent along with the new
    ''' question.
    ''' </summary>
    Public API_CHAT_Request_HistoryLengthToSend As Integer = 3 '2x Frage+Antwort -> Add 1x Frage
    ''' <summary>
    ''' Picks the chat worker: True reads /chat/stream line by line and raises
    ''' CHAT_ResponseChunkReceived per text line, False posts to /chat/ and parses one JSON reply.
    ''' </summary>
    Public API_CHAT_Request_UseStreamingResponse As Boolean = True

#End Region
#Region "Events"

    ''' <summary>
    ''' The argument is the whole answer accumulated so far, not just the newest line, so a handler
    ''' can replace its shown text instead of appending. It may be raised on a thread-pool thread,
    ''' because the worker's awaits run after a ConfigureAwait(False).
    ''' </summary>
    Public Event CHAT_ResponseChunkReceived(chunk As String)

#End Region
#Region "Public subs & functions"
    ''' <summary>
    ''' Returns a ReturnValue whose Success tells whether an answer arrived; on failure the user
    ''' also sees a message box, and the worker's own error text is appended to Message only when
    ''' JV_DEBUG_DEV is set.
    ''' </summary>
    Public Function CHAT_GetResponse(frageText As String, bezugChat As KI_CHAT) As ReturnValue
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(False, "")

        Try
            ' Login step; if it fails, Exit Try skips the request and the result keeps Success
            ' false.
            If AuthToken = "" Then
                Dim rv As ReturnValue = GetAuthToken_Async().Result
                If Not rv.Success Then
                    result.SetValues(False, "Abfrage mangels Authentifizierung abgebrochen. Bitte versuchen Sie es noch einmal.")
                    If JV_DEBUG_DEV Then result.Message += vbNewLine & "[JV_DEBUG_DEV] " & rv.Message
                    MsgBox("KI-Chat: Abfrage mangels Authentifizierung abgebrochen. Bitte versuchen Sie es noch einmal.", MsgBoxStyle.Exclamation)
                    Exit Try
                End If
                AuthToken = rv.Message
            End If

            ' In VB, Nothing compares equal to "", so a successful login reply without
            ' access_token leaves this false; the call then returns failure with an empty message
            ' and shows no message box.
            If AuthToken <> "" Then
                Dim rv As ReturnValue
                If API_CHAT_Request_UseStreamingResponse Then
                    ' Result blocks the calling thread until the worker finishes; the worker's
                    ' first await uses ConfigureAwait(False), so its remaining code does not need
                    ' the blocked thread's synchronization context.
                    rv = CHAT_GetResponse_Async_STREAMCHUNKS(frageText, bezugChat, AuthToken).Result
                Else
                    rv = CHAT_GetResponse_Async_FULL(frageText, bezugChat, AuthToken).Result
                End If
                If Not rv.Success Then
                    result.SetValues(False, "Abfrage wegen Fehlern abgebrochen. Bitte versuchen Sie es noch einmal.")
                    If JV_DEBUG_DEV Then result.Message += vbNewLine & "[JV_DEBUG_DEV] " & rv.Message
                    MsgBox("KI-Chat: Abfrage wegen Fehlern abgebrochen. Bitte versuchen Sie es noch einmal.", MsgBoxStyle.Exclamation)
                    ' Any failed request, not only an authentication error, discards the token, so
                    ' the next call starts with a fresh login.
                    AuthToken = ""
                    Exit Try
                End If
                result.SetValues(True, rv)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Unlike the failure branches above, an exception here leaves AuthToken unchanged.
            result.SetValues(False, ex.Message)
            MsgBox("KI-Chat Fehler: " & ex.Message, MsgBoxStyle.Critical)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Follows the same login-then-request pattern as CHAT_GetResponse, but returns an empty list
    ''' on any failure, so a caller can only tell no hits from an error by the message box. A blank
    ''' feedbackText sends a plain search.
    ''' </summary>
    Public Function SEARCH_GetUUIDs(suchText As String, Optional feedbackText As String = "") As List(Of Guid)
        NLogger.Log.Trace("")
        Dim result As New List(Of Guid)

        Try
            If AuthToken = "" Then
                Dim rv As ReturnValue = GetAuthToken_Async().Result
                If Not rv.Success Then
                    MsgBox("KI-Suche: Abgebrochen mangels Authentifizierung.", MsgBoxStyle.Exclamation)
                    Exit Try
                End If
                AuthToken = rv.Message
            End If

            If AuthToken <> "" Then
                Dim rv As ReturnValue = SEARCH_GetUUIDs_Async(suchText, AuthToken, feedbackText).Result
                If Not rv.Success Then
                    MsgBox("KI-Suche: Wegen Fehlern abgebrochen.", MsgBoxStyle.Exclamation)
                    AuthToken = ""
                    Exit Try
                End If
                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()
                ' The worker hands back the uuids list re-serialized as JSON array text; this
                ' turns that text back into a List(Of Guid).
                result = js.Deserialize(Of List(Of Guid))(rv)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            MsgBox("KI-Suche Fehler: " & ex.Message, MsgBoxStyle.Critical)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Fills the caller's variable through ByRef; the parameter shadows the module field AuthToken,
    ''' so the field is not touched. An empty value triggers a login; a non-empty value is left as
    ''' is and reported as success with a note. On a failed login the variable stays empty and
    ''' Message carries the error text.
    ''' </summary>
    Public Function SetAuthToken(ByRef authToken As String) As ReturnValue
        NLogger.Log.Trace("")
        Dim erg As New ReturnValue(False, "")

        If authToken = "" Then
            'login/authentication
            Dim _rv = GetAuthToken_Async().Result
            If Not _rv.Success Then
                erg.SetValues(False, _rv.Message)
            Else
                authToken = _rv.Message
                erg.SetValues(True)
            End If
        Else
            erg.SetValues(True, "Anmelde-Token bereits gesetzt")
        End If

        Return erg
    End Function

#End Region
#Region "öffentliche Hilfsklassen"

    ''' <summary>
    ''' One conversation. ChatID is a new GUID per instance, and History grows by one item per
    ''' successful chat worker call, oldest first.
    ''' </summary>
    Public Class KI_CHAT
        Public ChatName As String = ""
        Public ChatID As Guid = Guid.NewGuid
        Public History As New List(Of KI_ChatHistoryItem)

        ''' <summary>
        ''' Walks History backward from the newest item and stops once the limit is reached; Nothing
        ''' entries are skipped without counting. Example: items A..E with limit 3 gives E, D, C,
        ''' newest first. A limit of 0 returns an empty list, and a negative limit never matches, so
        ''' every item is returned.
        ''' </summary>
        Public Function Get_ChatHistory() As List(Of String())
            Dim tmpList As New List(Of Tuple(Of String, String))
            Dim result As New List(Of String())

            Try
                For li = History.Count - 1 To 0 Step -1
                    If tmpList.Count = API_CHAT_Request_HistoryLengthToSend Then Exit For
                    Try
                        Dim item = History.Item(li)
                        If item IsNot Nothing Then
                            tmpList.Add(item.Get_Request_ChatHistory)
                        End If
                    Catch ex As Exception
                        NLogger.Log.Warn(ex.Message)
                    End Try
                Next

                For Each item In tmpList
                    ' Each pair becomes a two-element {question, answer} array, which
                    ' JavaScriptSerializer writes as a nested JSON array inside chat_history.
                    result.Add({item.Item1, item.Item2})
                Next

            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try

            Return result
        End Function
    End Class

    ''' <summary>
    ''' One question/answer exchange. Only the three-argument constructor stamps Added with the
    ''' local time; the parameterless one leaves every field at its default, so Added is
    ''' DateTime.MinValue.
    ''' </summary>
    Public Class KI_ChatHistoryItem
        Public Request As String
        Public Response As String
        Public References As String()
        Public Added As DateTime

        Public Sub New()
            'keine Aktion
        End Sub
        Public Sub New(request As String, response As String, Optional refreneces As String() = Nothing)
            Me.Request = request
            Me.Response = response
            Me.References = refreneces
            Me.Added = Now
        End Sub

        Public Function Get_Request_ChatHistory() As Tuple(Of String, String)
            Return New Tuple(Of String, String)(Request, Response)
        End Function
    End Class

#End Region
#Region "Structures für API-communication"

    ''' <summary>
    ''' JavaScriptSerializer uses member names verbatim, so these lowercase field names are the JSON
    ''' property names the API receives.
    ''' </summary>
    Public Structure API_CHAT_Request
        Public message As String
        Public chat_history As List(Of String())
    End Structure

    ''' <summary>
    ''' Parsed from the /chat/ reply; the streaming workers build it themselves with a
    ''' single-element references array.
    ''' </summary>
    Public Structure API_CHAT_Response
        Public message As String
        Public references As String()
    End Structure

    Private Structure API_SEARCH_feedback
        Public text As String
    End Structure

    ''' <summary>
    ''' SEARCH_GetUUIDs_Async always fills the two weights with 0.5 and num_results with 10; only
    ''' text varies.
    ''' </summary>
    Private Structure API_SEARCH_item
        Public text As String
        Public weight_gefahr As Double
        Public weight_schutz As Double
        Public num_results As Integer
    End Structure

    Private Structure API_SEARCH_request
        Public search_item As API_SEARCH_item
    End Structure

    ''' <summary>
    ''' Used instead of API_SEARCH_request only when the feedback text is not blank, so the feedback
    ''' key appears in the JSON only then.
    ''' </summary>
    Private Structure API_SEARCH_request_with_feedback
        Public search_item As API_SEARCH_item
        Public feedback As API_SEARCH_feedback
    End Structure

    ''' <summary>
    ''' Only uuids is passed on by SEARCH_GetUUIDs_Async.
    ''' </summary>
    Private Structure API_SEARCH_response
        Public uuids As List(Of Guid)
        Public similarities As List(Of Double)
    End Structure

    ''' <summary>
    ''' Only access_token is read; the Authorization header always uses the "Bearer" scheme
    ''' regardless of token_type.
    ''' </summary>
    Private Structure API_Token
        Public access_token As String
        Public token_type As String
    End Structure

    Private Structure API_Token_request
        Public username As String
        Public password As String
    End Structure

    Private Structure API_ValidationError
        Public detail As API_ValidationErrorDetail
    End Structure

    Private Structure API_ValidationErrorDetail
        Public loc As Tuple(Of String, Integer)()
        Public msg As String
        Public Type As String
    End Structure

#End Region
#Region "general private subs & functions"

    ''' <summary>
    ''' Posts the question plus recent history as JSON to /chat/. A non-2xx status throws from
    ''' EnsureSuccessStatusCode into the inner Catch, which returns failure and shows a box. On
    ''' success it appends the exchange to History and returns the answer text.
    ''' </summary>
    Private Async Function CHAT_GetResponse_Async_FULL(frageText As String, bezugChat As KI_CHAT, authToken As String) As Task(Of ReturnValue)
        NLogger.Log.Trace("")

        ' Erstellen Sie einen neuen HttpClient
        Dim result As New ReturnValue(False, "")

        Try
            Using client As New HttpClient()
                Try
                    ' Definieren Sie die URL und die Headers
                    Dim request = New HttpRequestMessage(HttpMethod.Post, ConfigurationManager.KiApiUrl & "/chat/") 'api url
                    request.Headers.Add("Authorization", "Bearer " & authToken)

                    Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()

                    ' Wenn Sie einen POST- oder PUT-Request senden möchten, fügen Sie den Inhalt hinzu
                    If request.Method = HttpMethod.Post Then
                        ' chat_history is built before this question's item is added, so it holds
                        ' only earlier exchanges.
                        Dim _requestdata As New API_CHAT_Request With {
                            .message = frageText,
                            .chat_history = bezugChat.Get_ChatHistory
                        }
                        ' With Nothing as the encoding, StringContent encodes the body as UTF-8.
                        Dim requestBody = New StringContent(js.Serialize(_requestdata), Nothing, "application/json")
                        request.Content = requestBody
                    End If

                    ' Senden Sie die Anfrage und erhalten Sie die Antwort
                    Dim response As HttpResponseMessage = Await client.SendAsync(request).ConfigureAwait(False)

                    ' Überprüfen Sie den Statuscode
                    response.EnsureSuccessStatusCode()

                    ' Lesen Sie die Antwort
                    Dim responseBody As String = Await response.Content.ReadAsStringAsync()

                    'antwort verarbeiten
                    Dim answer As String = responseBody
                    Dim apiObjResult As New API_CHAT_Response
                    apiObjResult = js.Deserialize(Of API_CHAT_Response)(answer)

                    'antwort HISTORY hinzufügen
                    bezugChat.History.Add(New KI_ChatHistoryItem(frageText, apiObjResult.message, apiObjResult.references))

                    'antwort holen
                    answer = apiObjResult.message

                    'RESULT
                    result.SetValues(True, answer)
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                    result.SetValues(False, ex.Message)
                    ' The box is shown from inside the worker, so a failed chat shows this box and
                    ' then a second one from CHAT_GetResponse.
                    MsgBox("KI-Chat Abfrage Fehler: " & ex.Message, MsgBoxStyle.Critical)
                End Try
            End Using 'disposes client after using
        Catch ex As Exception
            ' Reached only if creating or disposing the client fails; the result then stays
            ' (False, "") and no box is shown.
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reads the whole /chat/stream body as one string and splits it at the first two
    ''' "&lt;CLOSE&gt;" markers: the text before the first one is the answer, the text between them
    ''' is the reference. Example: "Hello" &amp; vbNewLine &amp; "&lt;CLOSE&gt;ref1" gives answer
    ''' "Hello" and references {"ref1"}, with Trim removing the line break.
    ''' </summary>
    Private Async Function CHAT_GetResponse_Async_STREAMCOMPLETE(frageText As String, bezugChat As KI_CHAT, authToken As String) As Task(Of ReturnValue)
        NLogger.Log.Trace("")

        ' Erstellen Sie einen neuen HttpClient
        Dim result As New ReturnValue(False, "")

        Try
            Using client As New HttpClient()
                Try
                    ' Definieren Sie die URL und die Headers
                    Dim request = New HttpRequestMessage(HttpMethod.Post, ConfigurationManager.KiApiUrl & "/chat/stream") 'api url
                    request.Headers.Add("Authorization", "Bearer " & authToken)

                    Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()

                    ' Wenn Sie einen POST- oder PUT-Request senden möchten, fügen Sie den Inhalt hinzu
                    If request.Method = HttpMethod.Post Then
                        Dim _requestdata As New API_CHAT_Request With {
                            .message = frageText,
                            .chat_history = bezugChat.Get_ChatHistory
                        }
                        Dim requestBody = New StringContent(js.Serialize(_requestdata), Nothing, "application/json")
                        request.Content = requestBody
                    End If

                    ' Senden Sie die Anfrage und erhalten Sie die Antwort
                    Dim response As HttpResponseMessage = Await client.SendAsync(request).ConfigureAwait(False)

                    ' Überprüfen Sie den Statuscode
                    response.EnsureSuccessStatusCode()

                    ' Lesen Sie die Antwort
                    Dim testResult As String = Await response.Content.ReadAsStringAsync()

                    'direkt response verarbeiten
                    Dim apiObjResult As New API_CHAT_Response
                    Dim testSplitter = "<CLOSE>"
                    Dim answerText As String = ""
                    Dim answerRef As String = ""
                    ' Split with StringSplitOptions.None returns at least one element, so the
                    ' first check always holds; text after a second marker is dropped.
                    Dim apiAnswerArr = testResult.Split(New String() {testSplitter}, StringSplitOptions.None)
                    If apiAnswerArr.Count > 0 Then
                        answerText = Trim(apiAnswerArr(0))
                    End If
                    If apiAnswerArr.Count > 1 Then
                        answerRef = Trim(apiAnswerArr(1))
                    End If
                    apiObjResult.message = answerText
                    ' references always has exactly one element, which is "" when the body has no
                    ' marker.
                    apiObjResult.references = {answerRef}

                    'response history hinzufügen
                    bezugChat.History.Add(New KI_ChatHistoryItem(frageText, apiObjResult.message, apiObjResult.references))

                    'response message
                    Dim answer As String = apiObjResult.message

                    'RESULT
                    result.SetValues(True, answer)
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                    result.SetValues(False, ex.Message)
                    MsgBox("KI-Chat Abfrage Fehler: " & ex.Message, MsgBoxStyle.Critical)
                End Try
            End Using 'disposes client after using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reads the reply line by line. Lines starting with the marker add to the reference text, and
    ''' other non-empty lines add to the answer and raise the chunk event. Example: lines "Hi", "",
    ''' "there", "&lt;CLOSE&gt;r1" give the answer "Hi" &amp; vbNewLine &amp; "there" &amp;
    ''' vbNewLine and the reference "r1"; blank lines are not kept.
    ''' </summary>
    Private Async Function CHAT_GetResponse_Async_STREAMCHUNKS(frageText As String, bezugChat As KI_CHAT, authToken As String) As Task(Of ReturnValue)
        NLogger.Log.Trace("")

        ' Erstellen Sie einen neuen HttpClient
        Dim result As New ReturnValue(False, "")

        Try
            Using client As New HttpClient()
                Try
                    ' Definieren Sie die URL und die Headers
                    Dim request = New HttpRequestMessage(HttpMethod.Post, ConfigurationManager.KiApiUrl & "/chat/stream") 'api url
                    request.Headers.Add("Authorization", "Bearer " & authToken)

                    Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()

                    ' Wenn Sie einen POST- oder PUT-Request senden möchten, fügen Sie den Inhalt hinzu
                    If request.Method = HttpMethod.Post Then
                        Dim _requestdata As New API_CHAT_Request With {
                            .message = frageText,
                            .chat_history = bezugChat.Get_ChatHistory
                        }
                        Dim requestBody = New StringContent(js.Serialize(_requestdata), Nothing, "application/json")
                        request.Content = requestBody
                    End If

                    ' Senden Sie die Anfrage und erhalten Sie die Antwort
                    Dim response As HttpResponseMessage = Await client.SendAsync(request).ConfigureAwait(False)

                    ' Marker prefix that separates reference lines from answer text.
                    Dim testSplitter = "<CLOSE>"
                    Dim answerTotal As String = ""
                    Dim answerRef As String = ""

                    'call streamingResponse
                    If response.IsSuccessStatusCode Then
                        Using stream As IO.Stream = Await response.Content.ReadAsStreamAsync
                            Using reader As New IO.StreamReader(stream)
                                While Not reader.EndOfStream 'read until stream ends
                                    Dim line = Await reader.ReadLineAsync()
                                    If Not String.IsNullOrEmpty(line) Then
                                        NLogger.Log.Debug(line)
                                        Try
                                            If line.StartsWith(testSplitter) Then
                                                ' Several marker lines are concatenated without a
                                                ' separator into one reference string.
                                                answerRef &= line.Substring(testSplitter.Length)
                                            Else
                                                answerTotal &= line & vbNewLine
                                                ' Passes the cumulative text, so the event argument
                                                ' grows line by line.
                                                RaiseEvent CHAT_ResponseChunkReceived(answerTotal)
                                            End If
                                        Catch ex As Exception
                                            ' An exception here, including one thrown by an event
                                            ' handler, is logged, and reading continues with the
                                            ' next line.
                                            NLogger.Log.Error(ex)
                                        End Try
                                    End If
                                End While
                            End Using
                        End Using
                    Else
                        ' Logs the status, then EnsureSuccessStatusCode throws, so History is not
                        ' updated and the inner Catch returns failure.
                        NLogger.Log.Debug($"Request failed. Status Code: {response.StatusCode}")
                        response.EnsureSuccessStatusCode()
                    End If

                    'response history hinzufügen
                    Dim apiObjResult As New API_CHAT_Response With {.message = answerTotal, .references = {answerRef}}
                    ' The stored answer keeps the trailing vbNewLine of its last line.
                    bezugChat.History.Add(New KI_ChatHistoryItem(frageText, apiObjResult.message, apiObjResult.references))

                    'response message
                    Dim answer As String = apiObjResult.message

                    'RESULT
                    result.SetValues(True, answer)

                Catch ex As Exception
                    NLogger.Log.Error(ex)
                    result.SetValues(False, ex.Message)
                    MsgBox("KI-Chat Abfrage Fehler: " & ex.Message, MsgBoxStyle.Critical)
                End Try
            End Using 'disposes client after using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Posts a search item, with feedback when given, to /search and returns the found uuids as
    ''' JSON text in Message. Failures return Success false and show a box.
    ''' </summary>
    Private Async Function SEARCH_GetUUIDs_Async(suchText As String, authToken As String, Optional feedbackText As String = "") As Task(Of ReturnValue)
        NLogger.Log.Trace("")

        ' Erstellen Sie einen neuen HttpClient
        Dim result As New ReturnValue(False, "")

        Try
            Using client As New HttpClient()
                Try
                    ' Definieren Sie die URL und die Headers
                    Dim request = New HttpRequestMessage(HttpMethod.Post, ConfigurationManager.KiApiUrl & "/search") 'api url
                    request.Headers.Add("Authorization", "Bearer " & authToken)

                    Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()

                    ' Wenn Sie einen POST- oder PUT-Request senden möchten, fügen Sie den Inhalt hinzu
                    If request.Method = HttpMethod.Post Then
                        Dim _requestContent As StringContent
                        ' A Nothing feedbackText throws here and ends in the failure path; blank
                        ' or whitespace-only text sends the plain request.
                        If feedbackText.Trim = "" Then
                            Dim _requestdata As New API_SEARCH_request With {
                                .search_item = New API_SEARCH_item With {
                                    .text = suchText,
                                    .weight_gefahr = 0.5,
                                    .weight_schutz = 0.5,
                                    .num_results = 10
                                }
                            }
                            _requestContent = New StringContent(js.Serialize(_requestdata), Nothing, "application/json")
                        Else
                            Dim _requestdata As New API_SEARCH_request_with_feedback With {
                                .search_item = New API_SEARCH_item With {
                                    .text = suchText,
                                    .weight_gefahr = 0.5,
                                    .weight_schutz = 0.5,
                                    .num_results = 10
                                },
                                .feedback = New API_SEARCH_feedback With {
                                    .text = feedbackText.Trim
                                }
                            }
                            _requestContent = New StringContent(js.Serialize(_requestdata), Nothing, "application/json")
                        End If

                        request.Content = _requestContent
                    End If

                    ' Senden Sie die Anfrage und erhalten Sie die Antwort
                    Dim response As HttpResponseMessage = Await client.SendAsync(request).ConfigureAwait(False)

                    ' Überprüfen Sie den Statuscode
                    response.EnsureSuccessStatusCode()

                    ' Lesen Sie die Antwort
                    Dim responseBody As String = Await response.Content.ReadAsStringAsync()

                    'antwort verarbeiten
                    Dim asw As String = responseBody
                    Dim jsresult As API_SEARCH_response = js.Deserialize(Of API_SEARCH_response)(asw)

                    ' Serializes the uuids back to JSON array text so it fits the string Message
                    ' of ReturnValue; SEARCH_GetUUIDs deserializes it again.
                    result.SetValues(True, js.Serialize(jsresult.uuids)) 'liste gefundener UUIDs

                Catch ex As Exception
                    NLogger.Log.Error(ex)
                    result.SetValues(False, ex.Message)
                    MsgBox("KI-Suche Abfrage Fehler: " & ex.Message, MsgBoxStyle.Critical)
                End Try
            End Using 'disposes client after using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Posts the module's username and password as multipart form fields to /token, without an
    ''' Authorization header, and returns the access_token in Message. It shows no message box; its
    ''' callers decide that.
    ''' </summary>
    Private Async Function GetAuthToken_Async() As Task(Of ReturnValue)
        NLogger.Log.Trace("")

        ' Erstellen Sie einen neuen HttpClient
        Dim result As New ReturnValue(False, "")

        Try
            Using client As New HttpClient()
                Try
                    ' Definieren Sie die URL und die Headers
                    Dim request = New HttpRequestMessage(HttpMethod.Post, ConfigurationManager.KiApiUrl & "/token") 'login url

                    Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()

                    ' Wenn Sie einen POST- oder PUT-Request senden möchten, fügen Sie den Inhalt hinzu
                    If request.Method = HttpMethod.Post Then
                        'login/authentication
                        Dim _requestContent As New MultipartFormDataContent From {
                            {New StringContent(KiSucheAuthUser), "username"},
                            {New StringContent(KiSucheAuthPass), "password"}
                        }
                        request.Content = _requestContent
                        NLogger.Log.Debug(js.Serialize(_requestContent))
                    End If

                    ' Senden Sie die Anfrage und erhalten Sie die Antwort
                    Dim response As HttpResponseMessage = Await client.SendAsync(request).ConfigureAwait(False)

                    ' Überprüfen Sie den Statuscode
                    response.EnsureSuccessStatusCode()

                    ' Lesen Sie die Antwort
                    Dim responseBody As String = Await response.Content.ReadAsStringAsync()

                    'antwort verarbeiten
                    Dim answer As String = responseBody
                    Dim jsresult As API_Token = js.Deserialize(Of API_Token)(answer)

                    ' If the reply has no access_token, this still reports success with an empty
                    ' or Nothing message, which the callers treat as no token.
                    result.SetValues(True, jsresult.access_token) 'token

                Catch ex As Exception
                    NLogger.Log.Error(ex)
                    ' Appends the inner exception's message, since a failed HttpClient request
                    ' often carries its useful detail there.
                    Dim errMsg As String = ex.Message & If(ex.InnerException IsNot Nothing, " " & ex.InnerException.Message, "")
                    result.SetValues(False, errMsg)
                End Try
            End Using 'disposes client after using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function

#End Region

End Module
