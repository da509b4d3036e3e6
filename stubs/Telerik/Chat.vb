' Stand-in for Telerik UI for WinForms (not the real library): chat control with authors and text messages.
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Class Author
        Public Sub New(avatar As Image, name As String)
            Me.Avatar = avatar
            Me.Name = name
        End Sub
        ''' <summary>
        ''' Avatar and Name are Friend in this stub, so code outside it cannot read them back,
        ''' unlike Telerik's Author, whose Avatar and Name are public.
        ''' </summary>
        Friend Property Avatar As Image
        Friend Property Name As String
    End Class

    Public Class ChatMessage
        Friend Sub New(author As Author, timeStamp As Date)
            Me.Author = author
            Me.TimeStamp = timeStamp
        End Sub
        Public Property Author As Author
        ''' <summary>
        ''' TimeStamp is Friend here and only used for time separators, while Telerik's ChatMessage
        ''' exposes TimeStamp publicly.
        ''' </summary>
        Friend Property TimeStamp As Date
    End Class

    Public Class ChatTextMessage
        Inherits ChatMessage
        Public Sub New(message As String, author As Author, timeStamp As Date)
            MyBase.New(author, timeStamp)
            Me.Message = message
        End Sub
        Public Property Message As String
    End Class

    Public Class SendMessageEventArgs
        Inherits EventArgs
        Friend Sub New(message As ChatMessage)
            Me.Message = message
        End Sub
        Public ReadOnly Property Message As ChatMessage
    End Class

    ''' <summary>
    ''' A message list above an input box. Enter (or the send button) raises SendMessage with the typed
    ''' text as a ChatTextMessage of Author; with AutoAddUserMessages the message is also added to the list.
    ''' </summary>
    Public Class RadChat
        Inherits RadControl

        Private ReadOnly _verlauf As New ChatVerlauf(Me)
        Private ReadOnly _eingabe As New TextBox() With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical}
        Private ReadOnly _senden As New Button() With {.Text = ">", .Dock = DockStyle.Right, .Width = 48}

        Public Event SendMessage As EventHandler(Of SendMessageEventArgs)

        Public Sub New()
            Dim unten As New Panel() With {.Dock = DockStyle.Bottom, .Height = 56, .Padding = New Padding(4)}
            unten.Controls.Add(_eingabe)
            unten.Controls.Add(_senden)
            Controls.Add(_verlauf)
            Controls.Add(unten)
            AddHandler _senden.Click, Sub() Senden()
            AddHandler _eingabe.KeyDown, Sub(sender, e)
                                             If e.KeyCode = Keys.Enter AndAlso Not e.Shift Then
                                                 e.SuppressKeyPress = True
                                                 Senden()
                                             End If
                                         End Sub
        End Sub

        Public Property Author As Author
        Public Property AutoAddUserMessages As Boolean = True
        Public Property ShowMessagesOnOneSide As Boolean
        ''' <summary>A time line is shown above a message that comes this long after the one before.</summary>
        Public Property TimeSeparatorInterval As TimeSpan = TimeSpan.FromHours(1)

        Public Sub AddMessage(message As ChatMessage)
            _verlauf.Hinzufuegen(message)
        End Sub

        Private Sub Senden()
            Dim text = _eingabe.Text.Trim()
            If text = "" Then Return
            _eingabe.Clear()
            Dim message As New ChatTextMessage(text, Author, Date.Now)
            If AutoAddUserMessages Then AddMessage(message)
            RaiseEvent SendMessage(Me, New SendMessageEventArgs(message))
        End Sub
    End Class

    ''' <summary>Draws the messages as bubbles with avatar and name; own messages on the right.</summary>
    Friend Class ChatVerlauf
        Inherits Panel

        Private Const Avatar As Integer = 32
        Private ReadOnly _chat As RadChat
        Private ReadOnly _messages As New List(Of ChatMessage)

        Public Sub New(chat As RadChat)
            _chat = chat
            Dock = DockStyle.Fill
            AutoScroll = True
            BackColor = Color.White
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub Hinzufuegen(message As ChatMessage)
            _messages.Add(message)
            Eintraege()
            AutoScrollPosition = New Point(0, AutoScrollMinSize.Height)
            Invalidate()
        End Sub

        Private Shared Function NachrichtText(message As ChatMessage) As String
            Dim t = TryCast(message, ChatTextMessage)
            ' Only ChatTextMessage carries text in this stub, so any other message kind is drawn
            ' as an empty bubble, whereas Telerik's RadChat also renders its other message kinds,
            ' such as media and card messages.
            Return If(t Is Nothing, "", t.Message)
        End Function

        ''' <summary>Layout of every entry: separator text (or Nothing), bubble rectangle, own side; sets the scroll height.</summary>
        Private Function Eintraege() As List(Of Tuple(Of ChatMessage, String, Rectangle, Boolean, Integer))
            Dim result As New List(Of Tuple(Of ChatMessage, String, Rectangle, Boolean, Integer))
            Dim breite = Math.Max(100, ClientSize.Width)
            Dim maxText = Math.Max(60, CInt(breite * 0.7) - Avatar - 24)
            Dim y = 8
            Dim vorher As ChatMessage = Nothing
            For Each m In _messages
                Dim trenner As String = Nothing
                If vorher Is Nothing OrElse m.TimeStamp - vorher.TimeStamp >= _chat.TimeSeparatorInterval Then
                    trenner = m.TimeStamp.ToString("g")
                    y += Font.Height + 8
                End If
                Dim eigen = Not _chat.ShowMessagesOnOneSide AndAlso m.Author IsNot Nothing AndAlso m.Author Is _chat.Author
                Dim groesse = TextRenderer.MeasureText(NachrichtText(m), Font, New Size(maxText, Integer.MaxValue), TextFormatFlags.WordBreak)
                Dim blase As New Rectangle(0, y + Font.Height + 2, groesse.Width + 16, groesse.Height + 12)
                blase.X = If(eigen, breite - Avatar - 16 - blase.Width, Avatar + 16)
                result.Add(Tuple.Create(m, trenner, blase, eigen, y))
                y = Math.Max(blase.Bottom, y + Avatar) + 10
                vorher = m
            Next
            If AutoScrollMinSize.Height <> y Then AutoScrollMinSize = New Size(0, y)
            Return result
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim dy = AutoScrollPosition.Y
            For Each eintrag In Eintraege()
                Dim m = eintrag.Item1
                Dim blase = eintrag.Item3
                blase.Offset(0, dy)
                Dim oben = eintrag.Item5 + dy
                If eintrag.Item2 IsNot Nothing Then
                    TextRenderer.DrawText(g, eintrag.Item2, Font, New Rectangle(0, oben - Font.Height - 6, ClientSize.Width, Font.Height), Color.Gray, TextFormatFlags.HorizontalCenter)
                End If
                Dim avatarX = If(eintrag.Item4, ClientSize.Width - Avatar - 8, 8)
                If m.Author?.Avatar IsNot Nothing Then g.DrawImage(m.Author.Avatar, avatarX, oben, Avatar, Avatar)
                Dim nameFlags = If(eintrag.Item4, TextFormatFlags.Right, TextFormatFlags.Left)
                TextRenderer.DrawText(g, If(m.Author?.Name, ""), Font, New Rectangle(blase.X, oben, blase.Width, Font.Height), Color.DimGray, nameFlags Or TextFormatFlags.NoClipping)
                Using b As New SolidBrush(If(eintrag.Item4, Color.FromArgb(220, 235, 252), Color.FromArgb(240, 240, 240)))
                    g.FillRectangle(b, blase)
                End Using
                TextRenderer.DrawText(g, NachrichtText(m), Font, Rectangle.Inflate(blase, -8, -6), ForeColor, TextFormatFlags.WordBreak)
            Next
        End Sub
    End Class

End Namespace
