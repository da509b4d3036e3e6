''' <summary>
''' Shows a chat window in which the user's messages go to KiApi and the replies are added as
''' messages from a separate chatbot author. On Shown, the login control is displayed while KiApi
''' has no auth token and is hidden again after a successful login. Each sent message is logged by
''' this class, passed with the first entry of AktuelleChats to KiApi.CHAT_GetResponse, and the
''' reply comes back through the private ChatAntwortErhalten event. Closing by the user only hides
''' the window.
''' </summary>
Public Class Chatfenster_RadChat


    Private Event ChatAntwortErhalten(response As String)

    Private ChatAuthorMe As New Telerik.WinControls.UI.Author(My.Resources.KI_Chat_AvatarUser, Globales.AktuellerBenutzer.Benutzername)
    Private ChatAuthorKi As New Telerik.WinControls.UI.Author(My.Resources.KI_Chat_AvatarRobot, "KI-Chatbot")

    ''' <summary>
    ''' Holds a single entry created in Initialisieren, and every request uses index 0.
    ''' </summary>
    Private AktuelleChats As List(Of KiApi.KI_CHAT)

    Public Sub New()
        InitializeComponent()
        NLogger.Log.Trace("")
        Me.Initialisieren()
    End Sub

    Private Sub Initialisieren()
        RadChat1.Author = Me.ChatAuthorMe
        RadChat1.AutoAddUserMessages = True
        RadChat1.ShowMessagesOnOneSide = False

        Me.AddHandlers()

        AktuelleChats = New List(Of KiApi.KI_CHAT)
        AktuelleChats.Add(New KiApi.KI_CHAT)

        ' Left off so that RadChat does not add user messages itself. Nachricht_abschicken adds
        ' them through ChatlogEintragen, which keeps each message from appearing twice.
        RadChat1.AutoAddUserMessages = False

    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        AddHandler Shown, AddressOf Formular_anzeigen
        AddHandler KiLogin1.Eingeloggt, AddressOf KiLogin1_Eingeloggt
        AddHandler RadChat1.SendMessage, AddressOf Nachricht_abschicken
        AddHandler ChatAntwortErhalten, AddressOf KI_hat_geantwortet

        AddHandler Me.KeyDown, AddressOf Tastendruck_auswerten
        AddHandler Me.FormClosing, AddressOf FensterSchließen
    End Sub

    Public Sub ChatlogEintragen(nachricht As String, Optional byUser As Boolean = True)
        ' Messages that are empty or only whitespace are not shown.
        If nachricht.Trim <> "" Then
            Dim msg As New Telerik.WinControls.UI.ChatTextMessage(nachricht, If(byUser, ChatAuthorMe, ChatAuthorKi), Now())
            RadChat1.AddMessage(msg)
        End If
    End Sub

    Public Sub ChatEingabefeldVorbelegen(nachricht As String)
    End Sub

    Private Sub AnfrageSchicken(request As String)
        Dim KIAntwort As String = "Du sagst '" & request & "'. Das klingt interessant. Erzähl mir mehr davon!"

        ' The call runs inside the SendMessage handler, so the window waits until the reply has
        ' arrived.
        KIAntwort = KiApi.CHAT_GetResponse(request, Me.AktuelleChats(0))
        ' Handled by KI_hat_geantwortet, which adds the reply under the chatbot author.
        RaiseEvent ChatAntwortErhalten(KIAntwort)
    End Sub

#Region "Event-Handler"

    Private Sub Formular_anzeigen()
        If KiApi.AuthToken = "" Then
            KiLogin1.LoginAnzeigen()
        Else
            KiLogin1.LoginVerbergen()
        End If
    End Sub

    Private Sub KiLogin1_Eingeloggt(sender As Object, success As Boolean)
        If success Then
            KiLogin1.LoginVerbergen()
        End If
    End Sub

    Private Sub Nachricht_abschicken(sender As Object, e As Telerik.WinControls.UI.SendMessageEventArgs)
        ' Only messages by the user author are logged and sent, so replies added under the chatbot
        ' author never start another request.
        If e.Message.Author.Equals(ChatAuthorMe) Then
            Dim MsgHere As Telerik.WinControls.UI.ChatTextMessage = TryCast(e.Message, Telerik.WinControls.UI.ChatTextMessage)
            ChatlogEintragen(MsgHere.Message, True)
            AnfrageSchicken(MsgHere.Message)
        End If
    End Sub

    Private Sub KI_hat_geantwortet(response As String)
        ChatlogEintragen(response, False)
    End Sub

    Private Sub Tastendruck_auswerten(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub FensterSchließen(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' Closing by the user only hides a visible window, so this instance and its chat history survive for
        ' the next showing.
        Dim closingArgs As FormClosingEventArgs = TryCast(e, FormClosingEventArgs)
        If Me.Visible AndAlso (closingArgs Is Nothing OrElse closingArgs.CloseReason = CloseReason.UserClosing) Then
            Me.Hide()
            e.Cancel = True
        End If
    End Sub

#End Region

End Class
