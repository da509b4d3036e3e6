Imports System.ComponentModel
'!!! WARNHINWEIS: Änderungen an dieser Datei oder dieses Steuerelements können fehlerhaft werden. !!
''' <summary>
''' Eingabefeld für ein- bzw. mehrzeilige Eingaben
''' </summary>
''' <remarks>
''' Durch DPI-Scaling können Probleme auftreten, wenn exakte Abstände erforderlich sind.
''' Deshalb sollte der innere Rahmen angegeben und entsprechend angepasst werden (unproblematisch: unter-/oberer bzw. seitliche Abstand = 3).
''' </remarks>
Public Class AllevanRichTextbox
    Inherits Basiselement

    ''' <summary>
    ''' Hintergrundfarbe des Eingabefeldes
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Property BackColor As Color
        Get
            Return Me.RTB.BackColor
        End Get
        Set(value As Color)
            ' The base constructor sets BackColor from its designer code and its colour scheme
            ' before this class has created RTB, so the setter must tolerate RTB being Nothing.
            ' Those early values are dropped.
            If Not IsNothing(Me.RTB) Then Me.RTB.BackColor = value
        End Set
    End Property
    Public Overrides Property ForeColor As Color
        Get
            Return Me.RTB.ForeColor
        End Get
        Set(value As Color)
            ' As with BackColor, the base constructor can reach this setter before RTB exists.
            If Not IsNothing(Me.RTB) Then Me.RTB.ForeColor = value
        End Set
    End Property
    ''' <summary>
    ''' Eigenschaft für die Auskleidung des inneren Rahmens im Eingabefeld
    ''' </summary>
    ''' <returns></returns>
    Public Property InnererRahmen() As Padding
        Get
            Return Me.RTB.Margin
        End Get
        Set(value As Padding)
            Me.RTB.Margin = value
        End Set
    End Property
    ''' <summary>
    ''' Eigenschaft für das Schreibverhalten der Tabulatoren
    ''' </summary>
    ''' <returns></returns>
    Public Property AcceptsTab() As Boolean
        Get
            Return Me.RTB.AcceptsTab
        End Get
        Set(value As Boolean)
            Me.RTB.AcceptsTab = value
        End Set
    End Property
    ''' <summary>
    ''' Eigenschaft, ob der Inhalt des Eingabefeldes verändert werden darf
    ''' </summary>
    ''' <returns></returns>
    Public Property [ReadOnly] As Boolean
        Get
            Return Me.RTB.ReadOnly
        End Get
        Set(value As Boolean)
            Me.RTB.ReadOnly = value
        End Set
    End Property
    ''' <summary>
    ''' Eigenschaft, ob der Inhalt mit Textformatierung im Eingabefeld versehen ist
    ''' </summary>
    ''' <returns></returns>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Property RichText() As String
        Get
            ' The Rtf setter expects RTF markup, so plain strings belong in NurText. The value is
            ' hidden from serialization, so the content is never written into designer code.
            Return Me.RTB.Rtf
        End Get
        Set(value As String)
            Me.RTB.Rtf = value
        End Set
    End Property
    ''' <summary>
    ''' Eigenschaft, ob der Inhalt ohne Textformatierung im Eingabefeld versehen ist
    ''' </summary>
    ''' <returns></returns>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Property NurText() As String
        Get
            Return Me.RTB.Text
        End Get
        Set(value As String)
            Me.RTB.Text = value
        End Set
    End Property

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.DoubleBuffered = True
        If Not Me.DesignMode Then
            Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)

            ' The base constructor's scheme call ran before RTB existed, so these lines set the
            ' inner box's starting colours. WndProc later replaces the background on every paint.
            Me.BackColor = Color.FromArgb(255, 255, 255)
            Me.ForeColor = Color.FromArgb(0, 0, 0)

            ' AddHandlers is separate from the private Basiselement.AddHandlers, which the base
            ' constructor runs itself.
            AddHandlers()
        End If
    End Sub

    ''' <summary>
    ''' Call this only once: every call adds another set of handlers, so each event would then fire
    ''' more than once.
    ''' </summary>
    Public Sub AddHandlers()
#Region "Handles"
        ' Focus and size changes repaint the control, so WndProc redraws the border in the
        ' matching width and colour.
        AddHandler RTB.Enter, Sub(a, b) Me.RTB_Refresh()
        AddHandler RTB.Leave, Sub(a, b) Me.RTB_Refresh()
        AddHandler RTB.Resize, Sub(a, b) Me.RTB_Refresh()

        ' Kontextmenüs
        AddHandler RTB.MouseClick, Sub(sender, e)
                                       RaiseEvent Geklickt(Me, New GeklicktEventArgs)
                                   End Sub
        AddHandler RTB.LinkClicked, Sub(sender, e)
                                        ' Only absolute http, https, mailto and ftp links are
                                        ' started. A path such as C:\x.exe parses as a file URI
                                        ' and is ignored.
                                        If IstWebLink(e.LinkText) Then Process.Start(e.LinkText)
                                    End Sub

        ' The event is re-raised with RTB as sender, not this control.
        AddHandler Me.RTB.TextChanged, Sub(sender, e) RaiseEvent TextChanged(sender, e)

        ' KeyBehandlung
        AddHandler RTB.KeyDown, Sub(sender, e) KeyBehandlung(sender, e)
        AddHandler Me.RTB.PreviewKeyDown, Sub(sender, e)
                                              Dim ShiftTab As Boolean = If(e.KeyCode = Keys.Tab And e.Modifiers = Keys.Control, True, False)

                                          End Sub

        ' KontextmenüBehandlung
        AddHandler KontextMenü.ItemClicked, Sub(sender, e) KontextmenüBehandlung(e.ClickedItem.Name)
#End Region
    End Sub
#Region "Ereignisse"
    ''' <summary>
    ''' Wird bei einem Mausklick in das Eingabefeld ausgelöst
    ''' </summary>
    Public Class GeklicktEventArgs : Inherits EventArgs : End Class
    Public Delegate Sub GeklicktEventHandler(ByVal sender As Object, ByVal e As GeklicktEventArgs)
    Public Event Geklickt As GeklicktEventHandler
    Public Shadows Event TextChanged(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "Funktionen"
    Private Shared Function IstWebLink(ByVal linkText As String) As Boolean
        Dim ziel As Uri = Nothing
        ' Relative or unparsable link text is rejected before its scheme is checked.
        If Not Uri.TryCreate(linkText, UriKind.Absolute, ziel) Then Return False
        Return ziel.Scheme = Uri.UriSchemeHttp OrElse ziel.Scheme = Uri.UriSchemeHttps OrElse ziel.Scheme = Uri.UriSchemeMailto OrElse ziel.Scheme = Uri.UriSchemeFtp
    End Function

    ''' <summary>
    ''' Returns True when the name matched one of the four menu items, even when a paste was
    ''' refused, and False for any other name.
    ''' </summary>
    Private Function KontextmenüBehandlung(ByVal menuItemName As String) As Boolean
        NLogger.Log.Trace("")
        Dim hasDoneSomething As Boolean = False
        'legt fest, welche Aktion bei Klick ausgeführt werden soll.
        Select Case menuItemName
            Case KontextMenü_Ausschneiden.Name
                RTB.Cut()
                hasDoneSomething = True

            Case KontextMenü_Kopieren.Name
                RTB.Copy()
                hasDoneSomething = True

            Case KontextMenü_EinfügenOhneFormatierung.Name
                ' Images, file drops and audio are swallowed without pasting anything, and the
                ' click still counts as handled.
                If Clipboard.ContainsImage Then
                    hasDoneSomething = True
                ElseIf Clipboard.ContainsData(DataFormats.FileDrop) Or Clipboard.ContainsAudio() Or Clipboard.ContainsFileDropList() Then
                    'Datei oder Audio wird aus Sicherheitsgründen nicht eingefügt
                    hasDoneSomething = True
                Else
                    ' Pasting as UnicodeText keeps only the characters and drops fonts and
                    ' colours.
                    Dim format As System.Windows.Forms.DataFormats.Format = DataFormats.GetFormat(DataFormats.UnicodeText)
                    RTB.Paste(format)
                    hasDoneSomething = True
                End If

            Case KontextMenü_Einfügen.Name
                If Clipboard.ContainsImage Then
                    hasDoneSomething = True

                ElseIf Clipboard.ContainsData(DataFormats.FileDrop) Or Clipboard.ContainsAudio() Or Clipboard.ContainsFileDropList() Then
                    'Datei oder Audio wird aus Sicherheitsgründen nicht eingefügt
                    hasDoneSomething = True
                Else
                    ' This is reached only when no image, file or audio is on the clipboard;
                    ' RichTextBox then pastes in its own format, keeping formatting.
                    RTB.Paste()
                    hasDoneSomething = True
                End If
        End Select

        Return hasDoneSomething
    End Function

    Private Sub KeyBehandlung(ByVal sender As Object, ByVal e As KeyEventArgs)
        NLogger.Log.Trace("")


        ' Every Enter key press resets the parent form's DialogResult to None.
        If e.KeyCode = Keys.Enter Then
            Me.ParentForm.DialogResult = DialogResult.None
        End If

        ' AcceptsTab makes Tab insert a tab character, so Ctrl+Tab is the way out. It moves focus
        ' to the next tab stop in the parent, including nested controls and wrapping around.
        If e.KeyCode = Keys.Tab And e.Modifiers = Keys.Control Then
            e.Handled = True
            If Not Me.Parent Is Nothing Then Me.Parent.SelectNextControl(Me, True, True, True, True)
        End If
        'Einfügen mit Format
        Dim myCtrlValue As Boolean = e.Control = True And e.KeyCode = Keys.V
        'Einfügen ohne Format
        Dim myCtrlAltValue As Boolean = e.Control And e.Alt = True And e.KeyCode = Keys.V
        Dim myCtrlShiftValue As Boolean = e.Control And e.Shift = True And e.KeyCode = Keys.V

        Dim myShiftInsertValue As Boolean

        If e.Shift = True Then
            myShiftInsertValue = e.KeyCode = Keys.Insert
        Else
            myShiftInsertValue = False
        End If

        Dim myCtrlZValue As Boolean
        If e.Control Then
            myCtrlZValue = e.KeyCode = Keys.Z
        Else
            myCtrlZValue = False
        End If

        Dim myCtrlYValue As Boolean
        If e.Control Then
            myCtrlYValue = e.KeyCode = Keys.Y
        Else
            myCtrlYValue = False
        End If

        ' myCtrlValue checks only Ctrl and V, so it is also true for Ctrl+Alt+V and Ctrl+Shift+V.
        ' The image and file or audio blocks below apply to all three and to Shift+Insert.
        If myCtrlValue Or myCtrlAltValue Or myCtrlShiftValue Or myShiftInsertValue Then
            If Clipboard.ContainsImage Then
                e.Handled = True
            End If

            If Clipboard.ContainsData(DataFormats.FileDrop) = True Or Clipboard.ContainsAudio() = True Or Clipboard.ContainsFileDropList Then
                e.Handled = True
            End If

            ' Ctrl+Alt+V and Ctrl+Shift+V paste plain Unicode text and suppress the built-in
            ' paste. A plain Ctrl+V is left to the RichTextBox, which keeps formatting.
            If myCtrlAltValue = True Or myCtrlShiftValue = True Then
                Dim format As System.Windows.Forms.DataFormats.Format = DataFormats.GetFormat(DataFormats.UnicodeText)
                RTB.Paste(format)
                e.Handled = True
                Return
            End If
        End If

    End Sub

    Private Sub EinfuegenOhneFormatierung()
        ''Wenn in der Zwischenablage HTML- oder RTF-Formatiertes steht, dann nur Text ohne Formatierung übernehmen

        If Clipboard.ContainsText(TextDataFormat.Html) = True Or Clipboard.ContainsText(TextDataFormat.Rtf) = True Then
            NLogger.Log.Debug("HTML oder RTF in Clipboard")
            Dim Form As String = Clipboard.GetText(TextDataFormat.Rtf)
            Dim clip As String = Clipboard.GetText
            Dim myCtrlV As Boolean = False
            Dim containsRtf As Boolean = Clipboard.ContainsText(TextDataFormat.Rtf)


            If containsRtf Then

                If Form.Contains("{\*\generator Riched20") Then
                    myCtrlV = False
                Else
                    myCtrlV = True
                End If
            End If

            If containsRtf Then
                If myCtrlV = True Then
                    Dim r As New RichTextBox With {
                            .Rtf = Form
                        }
                    r.SelectAll()
                    r.SelectionFont = New Font(Me.RTB.SelectionFont, FontStyle.Regular)
                    Clipboard.Clear()
                    Clipboard.SetText(r.Rtf, TextDataFormat.Rtf)
                End If
            Else
                If clip = "" Then

                Else
                    Clipboard.Clear()
                    Clipboard.SetText(clip)
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Zeichnet das Steuerelement neu, damit der Rahmen um das mehrzeilige Feld angepasst wird
    ''' </summary>
    Public Sub RTB_Refresh()
        Me.Invalidate()
    End Sub
#End Region

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base paints first, because the border drawn below must come afterwards or it would
        ' be painted over.
        MyBase.WndProc(m)

        If Not Me.DesignMode Then
            ' Change default border in order to remove default 3D effect
            If m.Msg = Globales.WM_PAINT Then
                ' The client area is cleared and the frame drawn by hand: focused
                ' uses a 2-pixel pen and 2-pixel padding, otherwise 1, so RTB always sits inside
                ' the line.
                Using g As Graphics = Graphics.FromHwnd(Me.Handle)
                    g.Clear(Globales.AngewendetesFarbschema.TexteingabeNormal.Hintergrund)
                    Me.Padding = New Padding(If(Me.RTB.Focused, 2, 1))
                    ' This drops the FixedSingle border set by the designer, so only the drawn
                    ' frame shows.
                    BorderStyle = BorderStyle.None
                    Using [pen] As New Pen((If(Me.RTB.Focused, Globales.AngewendetesFarbschema.TexteingabeAngesteuert.Rahmen, (If(Me.RTB.Enabled, Globales.AngewendetesFarbschema.TexteingabeNormal.Rahmen, Globales.AngewendetesFarbschema.TexteingabeInaktiv.Rahmen)))), If(Me.RTB.Focused, 2, 1))
                        ' The rectangle is shrunk by the pen width so the right and bottom edges
                        ' stay visible. For 198x160 unfocused it spans (0,0) to (197,159);
                        ' focused, it starts at (1,1) with size 196x158.
                        g.DrawRectangle([pen], New Rectangle(If(Me.RTB.Focused, 1, 0), If(Me.RTB.Focused, 1, 0), Me.ClientSize.Width - If(Me.RTB.Focused, 2, 1), Me.ClientSize.Height - If(Me.RTB.Focused, 2, 1)))
                    End Using
                End Using

                ' The background follows the same order as the frame: focused first, then enabled
                ' or disabled.
                Me.RTB.BackColor = (If(Me.RTB.Focused, Globales.AngewendetesFarbschema.TexteingabeAngesteuert.Hintergrund, (If(Me.RTB.Enabled, Globales.AngewendetesFarbschema.TexteingabeNormal.Hintergrund, Globales.AngewendetesFarbschema.TexteingabeInaktiv.Hintergrund))))
            End If
        End If
    End Sub

End Class
