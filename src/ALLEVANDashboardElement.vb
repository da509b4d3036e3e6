' Shows one dashboard entry, either a hazard row (date, company, risk icon, hazard and measure
' rich text, link and hint) or a bookmark entry, filled through one of the two TexteSetzen
' overloads. When the company label or either rich text box changes size, the element recomputes
' its own height, but only while Aktiv is True. Mouse-wheel turns over the rich text boxes are
' sent as Win32 scroll messages to the control four parent levels up, so the surrounding view
' scrolls. Clicking the link raises LinkLabelGeklickt with the GefaehrdungsZeile and Orgeinheit
' fields, which the caller must set beforehand.
Imports System.Runtime.InteropServices


Public Class ALLEVANDashboardElement
    Inherits Basiselement



    Public Event LinkLabelGeklickt(ByVal GefaehrdungsZeile As GefaehrdungsZeile, ByVal Orgeinheit As Organisationseinheit)
    Public Event MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)

    ''' <summary>
    ''' Win32 calls used by Scroll0rn to read, set and announce the scroll position of the enclosing
    ''' view.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function GetScrollPos Lib "user32.dll" (hWnd As IntPtr, nBar As Integer) As Integer
    Private Declare Function SetScrollPos Lib "user32.dll" (hWnd As IntPtr, nBar As Integer, nPos As Integer, bRedraw As Boolean) As Integer
    Private Declare Function PostMessageA Lib "user32.dll" (hwnd As IntPtr, wMsg As Integer, wParam As Integer, lParam As Integer) As Boolean

    Private Const WM_VSCROLL As Integer = &H115
    Private Const WM_HSCROLL As Integer = &H114
    ''' <summary>
    ''' Goes in the low word of wParam, with the new position in the high word.
    ''' </summary>
    Private Const SB_THUMBPOSITION As Integer = 4
    Private Const SBS_HORZ As Integer = &H0
    ''' <summary>
    ''' Passed as nBar, so GetScrollPos and SetScrollPos act on the vertical bar.
    ''' </summary>
    Private Const SBS_VERT As Integer = &H1
    Private Const SB_LINEUP As Integer = 0
    Private Const SB_LINEDOWN As Integer = 1
    Private Const SB_PAGEUP As Integer = 2
    Private Const SB_PAGEDOWN As Integer = 3

    Private _Aufgeklappt As Boolean = True
    ''' <summary>
    ''' Gates HöheSetzen: while False, size changes leave the element's height unchanged.
    ''' </summary>
    Public Aktiv As Boolean = False
    ''' <summary>
    ''' Handed to LinkLabelGeklickt and stored as the link's Tag, so it must be set before
    ''' TexteSetzen and before the link can be clicked.
    ''' </summary>
    Public GefaehrdungsZeile As GefaehrdungsZeile
    Public Orgeinheit As Organisationseinheit
    Private pos As Point

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Initialisieren()
        ' Must follow InitializeComponent, because the handlers attach to designer-created
        ' controls.
        AddHandlers()

    End Sub

    Public Sub Initialisieren()
        NLogger.Log.Trace("")

    End Sub
    Public Sub AddHandlers()
        NLogger.Log.Trace("")

        Try
            AddHandler lblLink.Click, AddressOf lblLink_Click
            AddHandler rtfGefaehrdung.MouseWheel, AddressOf Scroll0rn
            AddHandler rtfMassnahme.MouseWheel, AddressOf Scroll0rn
            ' MouseEnter supplies plain EventArgs while the handler expects MouseEventArgs, so the
            ' lambda adapts the call and passes Nothing.
            AddHandler rtfMassnahme.MouseEnter, Sub(s As Object, ev As EventArgs) rtfMassnahme_MouseEnter(s, Nothing)
            AddHandler lblUnternehmen.SizeChanged, AddressOf lblUnternehmen_SizeChanged
            AddHandler rtfGefaehrdung.SizeChanged, AddressOf rtfGefaehrdung_SizeChanged
            AddHandler rtfMassnahme.SizeChanged, AddressOf rtfMassnahme_SizeChanged
        Catch ex As Exception
            NLogger.Log.Error(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The sender must have at least four ancestors; the fourth one up is the view whose scroll bar
    ''' is moved.
    ''' </summary>
    Private Sub Scroll0rn(sender As Object, e As System.Windows.Forms.MouseEventArgs)


        Dim ScrollClicks As Integer = e.Delta

        ' A value of -1 means the system wheel setting is one page per notch, so only the
        ' direction of the delta counts.
        If SystemInformation.MouseWheelScrollLines = -1 Then
            'The user wants to scroll roll the visible area one "page" 
            If (ScrollClicks > 0) Then
                SendMessage(CType(sender, Control).Parent.Parent.Parent.Parent.Handle, WM_VSCROLL, SB_PAGEUP, 0)
            Else
                SendMessage(CType(sender, Control).Parent.Parent.Parent.Parent.Handle, WM_VSCROLL, SB_PAGEDOWN, 0)
            End If
        Else

            ' Den aktuellen Scrollbarwert bestimmen und neu setzen. Das Ergebnis wird dazu verwendet
            ' um die übergeordnete Ansicht zu aktualisieren (via WM_SCROLL messages).
            Dim newpos As Integer
            'Die ALLEVAN scrollt z.Z. nur vertikal. In einer ggf späteren Implementierung für eine zweite Scrollleiste kann hier dann 
            'SBS_VERT auch entsprechend auf SBS_horz gesetzt werden


            ' Den neue Scrollbar-Pixelposition für einen vertikalen Bildlauf (SBS_VERT ) oder 
            ' horizontalen Bildlauf (SBS_HORZ) ermitteln.
            newpos = GetScrollPos(CType(sender, Control).Parent.Parent.Parent.Parent.Handle, SBS_VERT)

            ' Die neue Scrollbar-Pixelposition um das Mausrad-Delta erhöhen.
            newpos -= ScrollClicks

            ' Neuen Scrollbarwert setzen und feststellen, ob der Wert valide ist.
            If (SetScrollPos(CType(sender, Control).Parent.Parent.Parent.Parent.Handle, SBS_VERT, newpos, True) <> -1) Then
                ' Ein gültiger Wert wurde zurückgegebenen. Es wird daher 
                ' eine WM_VSCROLL-Nachricht an die Basiselementansicht gesendet.
                PostMessageA(CType(sender, Control).Parent.Parent.Parent.Parent.Handle, WM_VSCROLL, SB_THUMBPOSITION + &H10000 * newpos, 0)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Hazard-row mode: resets the layout that the bookmark overload changes (date position,
    ''' bookmark hidden, hint and measure visible), then fills every field.
    ''' </summary>
    Public Sub TexteSetzen(ByVal Datum As Nullable(Of Date),
                           ByVal DatumRot As Boolean,
                           ByVal Unternehmen As String,
                           ByVal OeEbene1 As String,
                           ByVal OeEbene2 As String,
                           ByVal OeEbene3 As String,
                           ByVal OeEbene4 As String,
                           ByVal GefährdungRTF As String,
                           ByVal Gefährdung As String,
                           ByVal Risiko As Risiko,
                           ByVal MaßnahmeRTF As String,
                           ByVal Maßnahme As String,
                           ByVal MaßnahmeRot As Boolean,
                           ByVal LinkText As String,
                           ByVal Hinweise As String,
                           ByVal HinweiseRot As Boolean)

        NLogger.Log.Trace("")

        lblDatum.Left = 3
        LzsLesezeichen.Visible = False
        lblHinweise.Visible = True
        pnlMassnahme.Visible = True

        Try
            ' Without a date, the company label moves into the date's slot; with a date, it starts
            ' 11 pixels right of the date label.
            If IsNothing(Datum) Then
                lblDatum.Visible = False
                lblUnternehmen.Left = lblDatum.Left
            Else
                lblDatum.Visible = True
                lblDatum.ForeColor = IIf(DatumRot, Color.Red, AngewendetesFarbschema.Mengentexte.Vordergrund)
                lblDatum.Text = Datum.Value.ToShortDateString
                lblUnternehmen.Left = lblDatum.Left + lblDatum.Width + 11
            End If

            lblUnternehmen.Text = Unternehmen
            ToolTip1.SetToolTip(lblUnternehmen, Unternehmen)

            ' Matches exact risk names; any other name, including a different spelling, gets the
            ' grey icon.
            Select Case Risiko.Bezeichnung
                Case Is = "Hoch"
                    pbGefährdung.Image = My.Resources.risiko_rot_10px
                Case Is = "Mittel"
                    pbGefährdung.Image = My.Resources.risiko_gelb_10px
                Case Is = "Gering"
                    pbGefährdung.Image = My.Resources.risiko_gruen_10px
                Case Else
                    pbGefährdung.Image = My.Resources.risiko_grau_10px
            End Select

            ' The emptiness test uses the plain text, but the display uses the RTF variant; the
            ' tooltip always shows the plain text.
            If Gefährdung = "" Then
                rtfGefaehrdung.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                 "\viewkind4\uc1\pard\f0\fs18 (kein Text zur Gefährung erfasst)\par" & vbCrLf + "}" + vbCrLf + Chr(0)
            Else
                rtfGefaehrdung.RichText = GefährdungRTF
            End If

            ToolTip1.SetToolTip(rtfGefaehrdung, Gefährdung)

            If Maßnahme = "" Then
                rtfMassnahme.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                       "\viewkind4\uc1\pard\f0\fs18 (kein Text zur Maßnahme erfasst)\par" & vbCrLf + "}" + vbCrLf + Chr(0)

            Else
                rtfMassnahme.RichText = MaßnahmeRTF
            End If

            ToolTip1.SetToolTip(rtfMassnahme, Maßnahme)


            ' Caps the link and hint labels so they end near the parent's horizontal middle; for
            ' example, parent width 800 and link left 20 give 400 - 20 - 3 = 377 pixels.
            Dim lantransAnfang As Integer = Me.Parent.Width / 2 - lblLink.Left - 3

            lblLink.MaximumSize = New Size(lantransAnfang, lblLink.Height)
            lblLink.LinkColor = IIf(HinweiseRot, Color.Red, Farbschema.DGUVBlau)
            lblLink.Text = LinkText
            lblLink.Tag = GefaehrdungsZeile
            ToolTip1.SetToolTip(lblLink, LinkText)

            lblHinweise.MaximumSize = New Size(lantransAnfang, lblLink.Height)
            ' Placed after the link's text is set, so the hint starts 6 pixels right of the link's
            ' actual width.
            lblHinweise.Left = lblLink.Left + lblLink.Width + 6

            lblHinweise.ForeColor = IIf(HinweiseRot, Color.Red, AngewendetesFarbschema.Mengentexte.Vordergrund)
            lblHinweise.Text = Hinweise
            ToolTip1.SetToolTip(lblHinweise, Hinweise)

            MindestbreiteSetzen()

            ' Resizing the text boxes can fire SizeChanged, which leads into HöheSetzen for the
            ' new content height.
            rtfGefaehrdung.ResizeLabel()
            rtfMassnahme.ResizeLabel()


        Catch ex As Exception
            NLogger.Log.Error(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Bookmark mode: hides the date, hint and measure panel, and shows the bookmark marker; the
    ''' evaluation name goes into the hazard box as plain text.
    ''' </summary>
    Public Sub TexteSetzen(ByVal Unternehmen As String,
                           ByVal OeEbene1 As String,
                           ByVal OeEbene2 As String,
                           ByVal OeEbene3 As String,
                           ByVal OeEbene4 As String,
                           ByVal LesezeichenTypId As Integer,
                           ByVal BezeichnungBeurteilung As String)


        NLogger.Log.Trace("")

        Try
            lblDatum.Left = 26
            lblDatum.Visible = False
            LzsLesezeichen.Visible = True
            lblUnternehmen.Left = lblDatum.Left
            lblUnternehmen.Text = Unternehmen
            ToolTip1.SetToolTip(lblUnternehmen, Unternehmen)
            rtfGefaehrdung.Text = BezeichnungBeurteilung
            pnlMassnahme.Visible = False
            ' Setting the height to zero as well keeps the hidden panel from taking up vertical
            ' space.
            pnlMassnahme.Height = 0
            LzsLesezeichen.Tag = LesezeichenTypId
            ' The bookmark type is looked up by Id three times; if no entry matches, the lookup
            ' fails here and the catch skips every remaining step.
            LzsLesezeichen.Farbe = BenutzerLesezeichenTypen.Find(Function(p) p.Id = LesezeichenTypId).Farbe

            LzsLesezeichen.MitPunkt = False
            ToolTip1.SetToolTip(LzsLesezeichen, BenutzerLesezeichenTypen.Find(Function(p) p.Id = LesezeichenTypId).Bezeichnung)
            lblLink.Text = BenutzerLesezeichenTypen.Find(Function(p) p.Id = LesezeichenTypId).Bezeichnung
            lblLink.LinkColor = Farbschema.DGUVBlau
            lblHinweise.Visible = False

            MindestbreiteSetzen()

            rtfGefaehrdung.ResizeLabel()
            rtfMassnahme.ResizeLabel()

        Catch ex As Exception
            NLogger.Log.Error(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each panel is its content height plus 8 pixels of padding; the element height is the padding
    ''' plus all five panel heights, for example 3 + 23 + 48 + 38 + 20 + 1 + 3 = 136.
    ''' </summary>
    Private Sub HöheSetzen()
        NLogger.Log.Trace("")

        Try

            If Aktiv = False Then
                Exit Sub
            End If

            PnlTitel.Height = lblUnternehmen.Height + 8D
            pnlGefährdung.Height = rtfGefaehrdung.Height + 8
            pnlMassnahme.Height = rtfMassnahme.Height + 8

            Me.Height = Me.Padding.Top + PnlTitel.Height + pnlGefährdung.Height + pnlMassnahme.Height + pnlHinweise.Height + PnlLinie.Height + Me.Padding.Bottom


        Catch ex As Exception
            NLogger.Log.Error(ex.Message)
        End Try
    End Sub
    Private Sub MindestbreiteSetzen()
    End Sub

    Private Sub lblLink_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Sends the public fields, not the link's Tag, so changing GefaehrdungsZeile after
        ' TexteSetzen changes what the event reports.
        RaiseEvent LinkLabelGeklickt(GefaehrdungsZeile, Orgeinheit)

    End Sub

    Private Sub rtfMassnahme_MouseEnter(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        ' Moves focus onto the measure picture box whenever the pointer enters the measure text.
        pbMassnahme.Focus()
    End Sub

    ''' <summary>
    ''' The three size handlers take no parameters and all lead to the same height recalculation.
    ''' </summary>
    Private Sub lblUnternehmen_SizeChanged()
        HöheSetzen()
    End Sub

    Private Sub rtfGefaehrdung_SizeChanged()
        HöheSetzen()

    End Sub

    Private Sub rtfMassnahme_SizeChanged()
        HöheSetzen()

    End Sub


End Class
