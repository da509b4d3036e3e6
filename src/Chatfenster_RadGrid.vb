' Runs a chat window that sends typed questions to a chatbot and shows the conversation as HTML
' rows in a Telerik grid, with user rows right-aligned and bot rows left-aligned. Enter or the
' send button adds the user's row, then AnfrageSchicken fetches the reply synchronously and adds
' it as a bot row rendered from Markdown. Only the first KI_CHAT in AktuelleChats is used; its
' history is restored from ConfigurationManager.KiChatLog as JSON when the form is shown and
' written back there when the visible form is closed. Closing by the user only hides the window.
Imports GefBU_ALLEVAN.Classes.Sortieren
Imports System.ComponentModel
Imports GefBU_ALLEVAN.KiApi
Imports Markdig
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Styles
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports Telerik.WinForms.Components.Tree

Public Class Chatfenster_RadGrid

    Private Delegate Sub ChatAntwortErhaltenEventHandler(response As String)
    Private Event ChatAntwortErhalten As ChatAntwortErhaltenEventHandler
    ''' <summary>
    ''' The list is what gets serialized and restored, but every read and write in this class goes
    ''' through Item(0), so it must hold at least one chat.
    ''' </summary>
    Private AktuelleChats As List(Of KI_CHAT)

    Public Sub New()

        InitializeComponent()

        Log.Trace("")
        TTip.SetToolTip(txtMessage.EditBox, "Geben Sie hier die Fragestellung ein, die Sie an den KI-Chatbot senden wollen")
        TTip.SetToolTip(btnSendMessage, "Nachricht an KI-Chatbot senden")
        Initialisieren()
    End Sub

    Private Sub Initialisieren()
        AddHandlers()
        KeyPreview = True 'Ermöglicht es dem Fenster, Tastendrücke in der Form aufzufangen 

        ' Starts with one empty chat so that Item(0) exists before InitialUserLog replaces the
        ' list with the saved one.
        AktuelleChats = New List(Of KI_CHAT)
        AktuelleChats.Add(New KI_CHAT())
    End Sub

    Private Sub AddHandlers()
        Log.Trace("")

        ' History is replayed on Shown rather than in the constructor, so the rows are added once
        ' the window is displayed.
        AddHandler Shown, AddressOf InitialUserLog
        AddHandler KiLogin1.Eingeloggt, AddressOf LoginSuccess

        'Button Chatfenster
        AddHandler btnSendMessage.Click, AddressOf btnSendMessage_Click
        AddHandler txtMessage.KeyDown, AddressOf txtMessage_KeyDown
        AddHandler txtMessage.KeyUp, AddressOf txtMessage_KeyUp
        AddHandler dgvLog.ContextMenuOpening, AddressOf dgvLog_ContextMenuOpening
        AddHandler dgvLogMenuItemKopieren.Click, AddressOf dgvLogMenuItemKopieren_Click
        AddHandler dgvLog.CellFormatting, Sub(sender As Object, e As CellFormattingEventArgs)
                                              e.CellElement.Padding = New Padding(5)

                                              If e.Column.Name = "colMessageText" Then
                                                  Dim el As LightVisualElement = CType(e.CellElement, LightVisualElement)
                                                  el.DrawFill = True
                                                  el.BackColor = Color.White
                                                  el.GradientStyle = GradientStyles.Solid
                                                  ' The alignment is chosen per row at paint time,
                                                  ' because the TextAlignment that ChatLog sets on
                                                  ' ColumnInfo applies to the whole column and the
                                                  ' last row added would otherwise decide it for all
                                                  ' rows.
                                                  el.TextAlignment = If(e.Row.Cells("colUserIcon").Value IsNot Nothing, ContentAlignment.TopRight, ContentAlignment.TopLeft)
                                              End If
                                          End Sub

        'Chatfenster
        AddHandler Me.FormClosing, AddressOf Chatfenster_FormClosing

        AddHandler CHAT_ResponseChunkReceived, Sub(message As String)
                                               End Sub
    End Sub


    ''' <summary>
    ''' Only fills the input box; nothing is sent until the user presses Enter or the button.
    ''' </summary>
    Public Sub ChatEingabefeldVorbelegen(nachricht As String)
        txtMessage.Text = nachricht
    End Sub

    Private Sub AnfrageSchicken(request As String)
        Log.Trace("")
        Try
            ' The request blocks the UI thread, so the wait cursor shows while it runs; Finally
            ' restores the cursor even when the call throws.
            Cursor = Cursors.WaitCursor

            Dim response As New ReturnValue(False, "")
            ' In offline dummy mode no request goes out; a canned echo reply is built and the
            ' history item is added here by hand.
            If Not KiLogin1.LoginOfflineDummyVerwenden Then 'In Produktion
                response = CHAT_GetResponse(request, AktuelleChats.Item(0))
            Else 'Lokal zu Testzwecken
                response.SetValues(True, $"Du sagst '{request}'. Das klingt <i>interessant</i>. Erzähl mir *mehr* davon!")
                AktuelleChats.Item(0).History.Add(New KI_ChatHistoryItem(request, response, Nothing))
            End If

            ' On success with a non-empty history, the last history item is shown so Markdown and
            ' references are rendered; otherwise the plain message of the ReturnValue, such as an
            ' error text, is shown.
            If response.Success AndAlso AktuelleChats.Count > 0 And
               AktuelleChats.Item(0).History.Count > 0 Then
                ChatLog_ByBot(AktuelleChats.Item(0).History.LastOrDefault)
            Else
                ChatLog_ByBot(response.Message)
            End If

        Catch ex As Exception
            Log.Error(ex)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ChatLogChunk(response As String)
        Log.Trace("")
        Log.Debug("MSG-CHUNK:" + response)
        Try
            ' A chunk either starts a new bot row or overwrites the text of the bot row that is
            ' already last in the grid.
            Dim row = dgvLog.Rows.LastOrDefault
            ' A missing row or a last row with a user avatar means no bot reply is open yet, so
            ' the chunk becomes a new bot row through ChatLog_ByBot.
            If row Is Nothing OrElse row.Cells.Item("colUserIcon").Value IsNot Nothing Then
                row = Nothing
                ChatLog_ByBot(response)
            Else
                Dim HTML_response = Markdown.ToHtml(response)
                HTML_response = $"<span style=""color:#000000"">{HTML_response}</span>"
                row.Cells("colMessageText").BeginEdit()
                ' The cell's value is replaced, not appended to, so the response passed in is the
                ' whole text that is to be shown.
                row.Cells("colMessageText").Value = $"<html>{HTML_response}</html>"
                row.Cells("colMessageText").EndEdit()
                dgvLog.Refresh()
                Me.Refresh()
            End If
            row = Nothing

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    Private Sub ChatLog_ByUser(message As String)
        Log.Debug("LOG_USER:" + message)
        ' User text is wrapped unchanged in a blue span, so any markup it contains is rendered by
        ' the grid's HTML renderer.
        Dim HTML_message = $"<span style=""color:#1f5c9a"">{message}</span>"
        ChatLog(HTML_message, True)
    End Sub

    Private Sub ChatLog_ByBot(message As String)
        Log.Debug("LOG_BOT:" + message)
        Dim HTML_message = $"<span style=""color:#000000"">{message}</span>"
        ChatLog(HTML_message, False)
    End Sub

    Private Sub ChatLog_ByBot(message As KI_ChatHistoryItem)
        Log.Debug("LOG_BOT: (ITEM)")
        Dim HTML_message = ""
        Try
            With message
                ' Markdig turns the bot's Markdown response into HTML before the black span is
                ' wrapped around it.
                HTML_message = Markdown.ToHtml(.Response)
                HTML_message = $"<span style=""color:#000000"">{HTML_message}</span>"
                If .References IsNot Nothing AndAlso .References.Count > 0 Then
                    ' Without streaming, each reference is looked up as a catalogue UUID, and
                    ' references with no matching catalogue are left out.
                    If Not API_CHAT_Request_UseStreamingResponse Then
                        For Each Reference In .References
                            Dim uuid As String = Reference
                            ' Guid.ToString("D") is lowercase; a reference naming a catalogue is shown by its name, in italics.
                            Dim gefundenerKatalog = (From k As Katalog In Katalog.Kataloge Where k.Uuid.ToString("D") = uuid.ToLower).FirstOrDefault
                            If gefundenerKatalog IsNot Nothing Then HTML_message += $"<br><span style=""color:#000000""><i>{gefundenerKatalog.Bezeichnung}</i></span>"
                        Next
                    Else
                        ' In streaming mode only the first reference is shown, as raw text in
                        ' italics.
                        HTML_message += $"<br><span style=""color:#000000""><i>{.References.FirstOrDefault}</i></span>"
                    End If
                End If

            End With
            ChatLog(HTML_message, False)
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    Private Sub ChatLog(message As String, byUser As Boolean)
        Log.Trace("")
        Log.Debug("LOG: " + message)
        Try
            ' NewRow creates a detached row that is only filled here; it appears in the grid when
            ' Rows.Add runs at the end.
            Dim row = dgvLog.Rows.NewRow
            row.MinHeight = 45
            row.Cells("colMessageText").Style.CustomizeBorder = True
            row.Cells("colMessageText").Style.BorderGradientStyle = GradientStyles.Solid
            ' The thick near-white border on all four sides keeps the message cells visually
            ' apart.
            row.Cells("colMessageText").Style.BorderColor = Color.FromArgb(250, 250, 250)
            row.Cells("colMessageText").Style.BorderColor2 = Color.FromArgb(250, 250, 250)
            row.Cells("colMessageText").Style.BorderColor3 = Color.FromArgb(250, 250, 250)
            row.Cells("colMessageText").Style.BorderColor4 = Color.FromArgb(250, 250, 250)
            row.Cells("colMessageText").Style.BorderWidth = 5
            ' HTML rendering must be on, because every value is wrapped in html tags and would
            ' otherwise show as literal markup.
            row.Cells("colMessageText").ColumnInfo.DisableHTMLRendering = False


            If byUser Then
                row.Cells("colMessageText").Value = "<html>"
                row.Cells("colMessageText").Value &= message
                row.Cells("colMessageText").Value &= "</html>"
                ' ColumnInfo is the shared column; CellFormatting aligns each row by its avatar.
                row.Cells("colMessageText").ColumnInfo.TextAlignment = ContentAlignment.TopRight
                ' The user avatar cell being set is the marker that ChatLogChunk and
                ' CellFormatting use to tell user rows from bot rows.
                row.Cells("colUserIcon").Value = My.Resources.KI_Chat_AvatarUser
            Else
                row.Cells("colMessageText").Value = "<html>"
                row.Cells("colMessageText").Value &= message
                row.Cells("colMessageText").Value &= "</html>"
                row.Cells("colMessageText").ColumnInfo.TextAlignment = ContentAlignment.TopLeft
                row.Cells("colBotIcon").Value = My.Resources.KI_Chat_AvatarRobot
            End If

            dgvLog.Rows.Add(row)

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    Private Sub InitialUserLog()
        'Online-Status
        If AuthToken = "" Then KiLogin1.LoginAnzeigen() Else KiLogin1.LoginVerbergen()

        Try
            ' Deserialization replaces the default list from Initialisieren; with an empty setting
            ' the single empty chat stays.
            If ConfigurationManager.KiChatLog.Trim <> "" Then
                Dim jss As New System.Web.Script.Serialization.JavaScriptSerializer()
                AktuelleChats = jss.Deserialize(Of List(Of KI_CHAT))(ConfigurationManager.KiChatLog)

                If AktuelleChats.Count > 0 AndAlso AktuelleChats.Item(0) IsNot Nothing Then
                    ' Each history item is replayed as a user row followed by its bot row,
                    ' rebuilding the grid in the saved order.
                    For Each message In AktuelleChats.Item(0).History
                        ChatLog_ByUser(message.Request)
                        ChatLog_ByBot(message)
                    Next
                End If
            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    Private Sub LoginSuccess(sender As Object, success As Boolean)
        If success Then
            KiLogin1.LoginVerbergen()
        End If
    End Sub

    Private Sub btnSendMessage_Click(sender As Object, e As EventArgs)
        Dim message = Trim(txtMessage.Text)
        ' Whitespace-only input is ignored; the box keeps its content.
        If message = "" Then Return
        ' The user row is added before the request, so it appears above the reply that
        ' AnfrageSchicken adds.
        ChatLog_ByUser(message)
        AnfrageSchicken(message)

        txtMessage.Text = ""

    End Sub

    Private Sub txtMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter sends the message; with any modifier held, it is not sent.
        If e.KeyValue = Keys.Enter And e.Modifiers = Nothing Then
            If txtMessage.Text.Trim = "" Then Return

            Dim message = Trim(txtMessage.Text)
            ChatLog_ByUser(message)
            AnfrageSchicken(message)

            txtMessage.Text = ""
        End If

        ' Up arrow on an empty box recalls the last request of the current chat and puts the caret
        ' at its end.
        If e.KeyCode = Keys.Up AndAlso txtMessage.Text = "" AndAlso AktuelleChats.Item(0).History.Count > 0 Then
            txtMessage.Text = AktuelleChats.Item(0).History.Last.Request
            txtMessage.Select(txtMessage.Text.Length, 0)
            txtMessage.Select()
            txtMessage.EditBox.ScrollToCaret()
            ' Marking the key as handled makes txtMessage_KeyUp skip its clearing step for this
            ' key.
            e.Handled = True
        End If
    End Sub

    Private Sub txtMessage_KeyUp(sender As Object, e As KeyEventArgs)
        If e.Handled = True Then Return

        ' A box holding only whitespace is reset to empty, with focus and caret placed back in it.
        If txtMessage.Text.Trim = "" Then
            txtMessage.Text = ""
            txtMessage.Select(txtMessage.Text.Length, 0)
            txtMessage.Select()
        End If
    End Sub

    Private Sub dgvLog_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs)
        ' Replaces the grid's default context menu with the drop-down holding the copy entry.
        e.ContextMenu = dgvLogMenu.DropDown
    End Sub

    Private Sub dgvLogMenuItemKopieren_Click(sender As Object, e As EventArgs)
        If dgvLog.CurrentRow IsNot Nothing Then
            ' The value is the html-wrapped string built by ChatLog, so it is passed through a
            ' temporary rich text editor and the text from GetPlainText goes to the clipboard;
            ' Using disposes the editor afterwards.
            Dim msg As String = dgvLog.CurrentRow.Cells("colMessageText").Value
            Using txt As New RadRichTextEditor With {
                .Text = msg
            }
                Dim textwertplain As String = txt.GetPlainText()
                Clipboard.SetText(textwertplain)
            End Using
        End If
    End Sub

    Private Sub Chatfenster_FormClosing(sender As Object, e As ComponentModel.CancelEventArgs)
        'Wird die Anwendung über X geschlossen, soll das Fenster nur versteckt werden
        If Me.Visible = True Then
            Dim x As System.Web.Script.Serialization.JavaScriptSerializer
            x = New System.Web.Script.Serialization.JavaScriptSerializer
            ' History is saved only while the form is visible, so a close arriving after it has
            ' been hidden does not save again.
            ConfigurationManager.KiChatLog = x.Serialize(AktuelleChats)
            Me.Hide()
            ' Only user closes, or events not carrying a close reason, are cancelled; other close
            ' reasons let the form close after the history is saved.
            If TypeOf e IsNot FormClosingEventArgs OrElse DirectCast(e, FormClosingEventArgs).CloseReason = CloseReason.UserClosing Then e.Cancel = True
        End If
    End Sub
End Class
