' Shows the rows (GefaehrdungsZeile) of Globales.AktuelleBeurteilung in a scrollable, zoomable
' grid with two column layouts, chosen by Globales.AktuellerBetriebsmodus: the risk-analysis view
' and the Redaktion view. A fixed pool of row slots is created once in TlpInhalt and reused, as
' many as fit PnlInhalt at 209 px each. ZeilenAnzeigen copies the visible part of
' AnzuzeigendeZeilen into these slots and stores each row object in the Tag of the slot's column-0
' action control, and every click, edit, move and delete handler reads it back from there.
' Vertical scrolling is virtual: the separate Sbar holds a pixel value that is turned into a top
' row index. Horizontal scrolling moves the body panel and copies the offset to the header.
' SpaltenAnzeigen sets the column widths, Skalieren the zoom, and RTFZoomen applies that zoom to
' fonts and rich text; the size and visibility handlers do nothing until Initialisieren has run.
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Derives from Basiselement and extends its FarbschemaAnwenden. The panels, radio buttons,
''' BtnLeerInfo and ZeilenAktion used throughout are created by InitializeComponent in the
''' constructor.
''' </summary>
Public Class BeurteilungInhalte_ALT
    Inherits Basiselement

    ''' <summary>
    ''' Base pixel width of each column at zoom factor 1. Cols and ColsRedaktion look members up
    ''' here by name with Enum.Parse, ignoring case, so every member name there must also exist
    ''' here; renaming one side makes the parse throw. col10_Kommentar only counts in the Redaktion
    ''' layout, because Cols has no member of that name.
    ''' </summary>
    Public Enum ColsBreiten As Integer
        col00_ZeilenAktion = 61
        col01_Arbeitsbereich = 160
        col02_Arbeitsumgebung = 160
        col03_Teilbereich = 160
        col04_Gefaehrdung = 368
        col05_Anhaenge = 40
        col06_Risiko = 70
        col07_Massnahme = 365
        col08_MassnahmeWerWannWie = 196
        col09_WirksamkeitWerWannWie = 196
        col10_Kommentar = 100
    End Enum

    ''' <summary>
    ''' Column layout of the risk-analysis view. Each value is the column index in both TlpKopf and
    ''' TlpInhalt (0 to 9), and the Description text becomes the header label and tooltip.
    ''' ZeilenAnzeigen and SpaltenAnzeigen use these numbers as literals, so inserting or reordering
    ''' members moves every hard-coded index there.
    ''' </summary>
    Public Enum Cols As Integer
        <Description("Zeilen")>
        col00_ZeilenAktion = 0

        <Description("Arbeitsbereich / Anwendungsbereich")>
        col01_Arbeitsbereich

        <Description("Arbeitsumgebung / " & vbCrLf & "-mittel / -bedingung")>
        col02_Arbeitsumgebung

        <Description("Teilbereich / Betrachtungs-" & vbCrLf & "gegenstand / Tätigkeit")>
        col03_Teilbereich

        <Description("Gefährdung / Belastung")>
        col04_Gefaehrdung

        <Description("Anhänge")>
        col05_Anhaenge

        <Description("Risiko")>
        col06_Risiko

        <Description("Schutzmaßnahmen")>
        col07_Massnahme

        <Description("Durchführung der Maßnahmen")>
        col08_MassnahmeWerWannWie

        <Description("Wirksamkeitskontrolle")>
        col09_WirksamkeitWerWannWie
    End Enum

    ''' <summary>
    ''' Column layout of the Redaktion view. The values run 0 to 6 without gaps, so col07_Massnahme
    ''' is column 5 and col10_Kommentar is column 6 whatever their names say.
    ''' ZeilenControlsErzeugen, ZeilenAnzeigen and SpaltenAnzeigen all use exactly these positions
    ''' when they write 5 and 6 in this mode.
    ''' </summary>
    Public Enum ColsRedaktion As Integer
        <Description("Zeilen")>
        col00_ZeilenAktion = 0

        <Description("Arbeitsbereich / Anwendungsbereich")>
        col01_Arbeitsbereich

        <Description("Arbeitsumgebung / " & vbCrLf & "-mittel / -bedingung")>
        col02_Arbeitsumgebung

        <Description("Teilbereich / Betrachtungs-" & vbCrLf & "gegenstand / Tätigkeit")>
        col03_Teilbereich

        <Description("Gefährdung / Belastung")>
        col04_Gefaehrdung

        <Description("Schutzmaßnahmen")>
        col07_Massnahme

        <Description("Kommentar")>
        col10_Kommentar
    End Enum

    ''' <summary>
    ''' State shown on BtnLeerInfo in place of rows. AllesOK hides the button. The other states
    ''' differ by whether any rows exist, whether only non-hidden rows are listed, and whether the
    ''' filter removed all of them. ZeilenAnzeigen compares LeerInfo with the literal 0 to mean
    ''' AllesOK, so that value has to stay 0.
    ''' </summary>
    Private Enum LeerZustand As Integer
        <Description("-")>
        AllesOK = 0

        <Description("In dieser Beurteilung sind noch keine Inhalte erfasst." & vbCrLf & vbCrLf &
                     "Klicken Sie HIER um eine erste Zeile zu erstellen." & vbCrLf & vbCrLf &
                     "Weitere Zeilen können über [ Beurteilung > Inhalt > ...] erstellt werden.")>
        AllesLeer = 1

        <Description("Es sind keine Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & vbCrLf &
                     "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        AllesLeerGefiltert = 2

        <Description("Es sind keine gewählten Zeilen vorhanden." & vbCrLf & vbCrLf &
                     "Klicken Sie HIER um alle Zeilen anzuzeigen.")>
        GewaehltLeer = 3

        <Description("Es sind keine gewählten Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf &
                     "Evtl. finden Sie die gesuchten Informationen auf der Kopfzeile." & vbCrLf & vbCrLf &
                     "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        GewaehltLeerGefiltert = 4
    End Enum

    ''' <summary>
    ''' Whether hidden rows are listed too. The value is read from and written to
    ''' ConfigurationManager.ZeilenAnzeigenAlle, so it is shared with everything else that reads
    ''' that setting, and ZeilenAnzeigen reads it again on every call.
    ''' </summary>
    Public Property AlleZeilenAngezeigt As Boolean
        Get
            Return ConfigurationManager.ZeilenAnzeigenAlle
        End Get
        Set(value As Boolean)
            ConfigurationManager.ZeilenAnzeigenAlle = value
        End Set
    End Property

    ''' <summary>
    ''' Passed to the action controls, the row editor and the context menu, and assigned to
    ''' BtnLeerInfo.Enabled in ZeilenAnzeigen. ZeilenFuerAktuelleBeurteilungLadenUndAnzeigen sets it
    ''' for each assessment it loads.
    ''' </summary>
    Public Property BearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten
    ''' <summary>
    ''' Height of one grid row in pixels, with two uses. It is the height of each action control,
    ''' and it is the scroll unit: Sbar.Maximum is this value times the row count, and a scroll
    ''' value divided by it gives the top row.
    ''' </summary>
    Private ReadOnly Property Zeilenhoehe As Integer = 209

    ''' <summary>
    ''' Cache for BreiteTabelle100Prozent; 0 means it has not been computed yet.
    ''' </summary>
    Private Property _BreiteTabelle100Prozent As Integer = 0
    ''' <summary>
    ''' Table width in pixels at zoom 1, as the sum of ColsBreiten over the columns of the current
    ''' layout. Risk view: 61+160+160+160+368+40+70+365+196+196 = 1776. Redaktion:
    ''' 61+160+160+160+368+365+100 = 1374. The sum is only computed while the cache is 0, so a later
    ''' change of Globales.AktuellerBetriebsmodus keeps the first result.
    ''' </summary>
    Private ReadOnly Property BreiteTabelle100Prozent As Integer
        Get
            If _BreiteTabelle100Prozent = 0 Then
                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    ' Redaktionsansicht
                    For Each col As ColsRedaktion In [System].Enum.GetValues(GetType(ColsRedaktion))
                        ' Enum.Parse returns the ColsBreiten member as Object; adding it to the
                        ' Integer turns it into its width value.
                        _BreiteTabelle100Prozent += [Enum].Parse(GetType(ColsBreiten), col.ToString, True)
                    Next
                Else
                    ' Risikoanalyseansicht
                    For Each col As Cols In [System].Enum.GetValues(GetType(Cols))
                        _BreiteTabelle100Prozent += [Enum].Parse(GetType(ColsBreiten), col.ToString, True)
                    Next
                End If
            End If

            Return _BreiteTabelle100Prozent
        End Get
    End Property

    ''' <summary>
    ''' Pixel width at zoom 1 of the columns the current view mode hides. Skalieren subtracts it
    ''' from BreiteTabelle100Prozent to get the width that is actually shown. Vollständig hides
    ''' nothing and returns 0.
    ''' </summary>
    Private ReadOnly Property BreiteAllerAusgeblendeteSpalten100Prozent As Integer
        Get
            Dim Breite As Integer = 0
            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case Globales.GefbuInhalteAnsichtmodus.Kompakt
                    If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                        ' Kompakt in the risk view drops Anhänge, Risiko, Schutzmaßnahmen,
                        ' Durchführung and Wirksamkeit: 40+70+365+196+196 = 867, which leaves 1776
                        ' − 867 = 909 px. In Redaktion nothing is subtracted here.
                        Breite = 40 + 70 + 365 + 196 + 196
                    End If

                Case Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    ' Each unticked column adds its width. The literals repeat the ColsBreiten
                    ' values, so a width changed in that enum has to be changed here as well.
                    If Not ConfigurationManager.SpalteAnzeigenArbeitsbereich Then Breite += 160
                    If Not ConfigurationManager.SpalteAnzeigenArbeitsumgebung Then Breite += 160
                    If Not ConfigurationManager.SpalteAnzeigenTeilbereich Then Breite += 160
                    If Not ConfigurationManager.SpalteAnzeigenGefaehrdung Then Breite += 368

                    ' Anhänge, Risiko, Durchführung and Wirksamkeit do not exist in the Redaktion
                    ' layout, so there their settings cannot reduce the width.
                    If Not ConfigurationManager.SpalteAnzeigenAnhaenge AndAlso Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then Breite += 40
                    If Not ConfigurationManager.SpalteAnzeigenRisiko AndAlso Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then Breite += 70

                    If Not ConfigurationManager.SpalteAnzeigenSchutzmassnahmen Then Breite += 365

                    If Not ConfigurationManager.SpalteAnzeigenDurchfuehrung AndAlso Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then Breite += 196
                    If Not ConfigurationManager.SpalteAnzeigenWirksamkeit AndAlso Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then Breite += 196

                Case Globales.GefbuInhalteAnsichtmodus.Vollständig
                    ' Nichts abziehen
            End Select

            Return Breite
        End Get
    End Property

    ''' <summary>
    ''' Base font size in points at zoom 1. RTFZoomen multiplies it by Zoomfaktor; the risk controls
    ''' use two points less.
    ''' </summary>
    Private ReadOnly Property StandardSchriftgroesse As Single = 10

    Private ReadOnly Property Rahmen0 As Padding = New Padding(0)
    Private ReadOnly Property Rahmen2 As Padding = New Padding(2)


    ''' <summary>
    ''' Number of row slots that fit in PnlInhalt. It rounds up, so a partly visible bottom row
    ''' still gets controls.
    ''' </summary>
    Private ReadOnly Property AnzahlDarstellbarerZeilen As Integer
        Get
            Dim Hohe As Integer
            Try
                ' Example: a height of 700 px gives 700/209 ≈ 3.35, rounded up to 4 slots. A
                ' height of 0 gives 0, and then ZeilenControlsErzeugen and ZeilenAnzeigen return
                ' without doing anything. If an exception occurs, the result falls back to 1.
                Hohe = Math.Ceiling(PnlInhalt.Height / Zeilenhoehe)
            Catch ex As Exception
                Call NLogger.Log.Error(ex)
                Hohe = 1
            End Try

            Return Hohe
        End Get
    End Property

    ''' <summary>
    ''' Position in AnzuzeigendeZeilen of the row in the top slot, read from its AnzeigeZeileIndex,
    ''' which ZeilenAnzeigen writes when it fills a slot. It is -1 when slot 0 has no row object
    ''' bound.
    ''' </summary>
    Public ReadOnly Property AktuellObersteZeileIndex As Integer
        Get
            Dim Index As Integer = -1
            Try
                If AktuellObersteZeile IsNot Nothing Then
                    Index = AktuellObersteZeile.AnzeigeZeileIndex
                End If
            Catch ex As Exception
                Call NLogger.Log.Error(ex)
            End Try
            Return Index
        End Get
    End Property

    ''' <summary>
    ''' Row object currently bound to slot 0 of TlpInhalt.
    ''' </summary>
    Private ReadOnly Property AktuellObersteZeile As GefaehrdungsZeile
        Get
            Return ZeileInInhalt(0)
        End Get
    End Property

    ''' <summary>
    ''' Reads the row object of a slot from the Tag of its column-0 action control. A missing panel,
    ''' missing control or empty Tag each log a warning and return Nothing.
    ''' </summary>
    Private Function ZeileInInhalt(TlpInhaltRowIndex As Integer) As GefaehrdungsZeile
        Dim Zeile As GefaehrdungsZeile = Nothing

        Try
            If TlpInhalt IsNot Nothing Then
                If TlpInhalt.GetControlFromPosition(0, TlpInhaltRowIndex) IsNot Nothing Then
                    ' If the control in column 0 is not a BeurteilungAktionControl, DirectCast
                    ' throws; the Catch logs it and Nothing is returned.
                    Dim t As Object = DirectCast(TlpInhalt.GetControlFromPosition(0, TlpInhaltRowIndex), BeurteilungAktionControl).Tag
                    If t IsNot Nothing Then
                        Zeile = DirectCast(t, GefaehrdungsZeile)
                    Else
                        Call NLogger.Log.Warn("tag is nothing")
                    End If
                Else
                    Call NLogger.Log.Warn("TlpInhalt.GetControlFromPosition(0, 0) is nothing")
                End If
            Else
                Call NLogger.Log.Warn("TlpInhalt is nothing")
            End If
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try

        Return Zeile
    End Function

    ''' <summary>
    ''' Setting the state also updates BtnLeerInfo. Its text becomes Globales.ToDescription of the
    ''' value. Reading the state never touches the button.
    ''' </summary>
    Private Property LeerInfo As LeerZustand
        Get
            Return _LeerInfo
        End Get
        Set(value As LeerZustand)
            _LeerInfo = value
            Me.BtnLeerInfo.Text = Globales.ToDescription(value)
            ' The button is visible for every state except AllesOK, so it covers the grid only
            ' while there is nothing to show.
            If value = LeerZustand.AllesOK Then
                Me.BtnLeerInfo.Visible = False
            Else
                Me.BtnLeerInfo.Visible = True
            End If
        End Set
    End Property
    Private Property _LeerInfo As LeerZustand

    Private _Zoomfaktor As Single = 1
    ''' <summary>
    ''' Zoom used for rich-text ZoomFactor and for font sizes in RTFZoomen and ZeilenAnzeigen.
    ''' </summary>
    Public Property Zoomfaktor As Single
        Get
            Return _Zoomfaktor
        End Get
        Set(value As Single)
            ' Clamping: anything up to 0.015625 (including 0 and negative values) is stored as
            ' 0.015626, and anything from 64 up is stored as 64. Examples: 0.01 becomes 0.015626,
            ' 100 becomes 64, 1.5 stays 1.5.
            If value <= 0.015625 Then
                _Zoomfaktor = 0.015626
            ElseIf value >= 64 Then
                _Zoomfaktor = 64
            Else
                _Zoomfaktor = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Zoom in percent. Setting 150 stores 1.5 through the clamping setter, so setting 10000 ends
    ''' at 64 and reads back as 6400.
    ''' </summary>
    Public Property ZoomfaktorProzent As Single
        Get
            Return Zoomfaktor * 100
        End Get
        Set(value As Single)
            Zoomfaktor = value / 100
        End Set
    End Property

    ''' <summary>
    ''' Exposes the control's DoubleBuffered flag as a public property.
    ''' </summary>
    Public Property DoppeltGepuffert As Boolean
        Get
            Return Me.DoubleBuffered
        End Get
        Set(value As Boolean)
            Me.DoubleBuffered = value
        End Set
    End Property

    ''' <summary>
    ''' Last vertical scroll value in Sbar pixels (209 per row). VerticalScrollen writes it back
    ''' into Sbar; the stored value itself is not clamped, only what is written to Sbar.
    ''' </summary>
    Private Property LastVerticalScrollPostion As Integer = 0

    ''' <summary>
    ''' Last horizontal offset of the body panel. HorizontalScrollen and the Scroll handler copy it
    ''' to the header panel.
    ''' </summary>
    Private Property LastHorizontalScrollPostion As Integer = 0
    ''' <summary>
    ''' Row copied by ZeileKopieren. Nothing means no copy is available: LeerAktion then leaves out
    ''' the Kopie choice, and ZeileKopieEinfuegen shows a hint instead of pasting.
    ''' </summary>
    Private Property KopierteZeile As GefaehrdungsZeile = Nothing

    ''' <summary>
    ''' Set at the end of ZeileVerschieben. The next Enter on an action control only clears it,
    ''' instead of treating the focus change as a click.
    ''' </summary>
    Private Property ZeileGeradeVerschoben As Boolean = False

    ''' <summary>
    ''' Vertical scroll bar shown in PnlInhaltScrollbarYsbar. Its value is in pixels (Maximum = row
    ''' count × 209), and Sbar_Scroll turns it into a top row; TlpInhalt itself never scrolls
    ''' vertically.
    ''' </summary>
    Public WithEvents Sbar As New VScrollBar
    ''' <summary>
    ''' One TextBoxScollbar wrapper is kept per multiline text cell of the slot built last.
    ''' </summary>
    Private TextBoxScrollbars As New List(Of TextBoxScollbar)

    ''' <summary>
    ''' Set once SpaltenControlsErzeugen has run. The VisibleChanged, SizeChanged and Resize
    ''' handlers do nothing until then.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    ''' <summary>
    ''' Sets the radio buttons from the stored setting before AddHandlers runs. The CheckedChanged
    ''' handler is therefore not attached yet, and setting Checked here does not trigger a redraw.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Call NLogger.Log.Trace("")

        If AlleZeilenAngezeigt Then
            Me.RbnZeilenauswahlAlle.Checked = True
        Else
            Me.RbnZeilenauswahlWahl.Checked = True
        End If

        Me.AddHandlers()

        ' Sbar sits in its own panel. Me_SizeChanged later sizes it to that panel's height and
        ' aligns it to the right edge.
        Me.PnlInhaltScrollbarYsbar.Controls.Add(Me.Sbar)
        Me.Sbar.Visible = True

        ' Only when Globales.JV_DEBUG_DEV is set: tooltips with the names of the nested panels, so
        ' hovering shows which container is under the cursor.
        If Globales.JV_DEBUG_DEV Then
            Dim TLT As New ToolTip
            TLT.SetToolTip(Me.Sbar, "Sbar")
            TLT.SetToolTip(Me.PnlInhalt, "PnlInhalt")
            TLT.SetToolTip(Me.PnlInhaltScrollbarXauto, "PnlMitScrollbarX")
            TLT.SetToolTip(Me.PnlInhaltScrollbarYsbar, "PnlMitScrollbarY")
            TLT.SetToolTip(Me.TlpInhalt, "TlpInhalt")
        End If

    End Sub

    ''' <summary>
    ''' Sets up the grid after construction. The header controls are built only once, but the
    ''' colours and the whole row-slot pool are rebuilt on every call.
    ''' </summary>
    Public Sub Initialisieren()
        Call NLogger.Log.Trace("")

        Try
            ' SpaltenControlsErzeugen has to come first, because it sets TlpInhalt.ColumnCount,
            ' which the slot builder relies on.
            If Not Me.IstInitialisiert Then
                Me.SpaltenControlsErzeugen()
                Me.IstInitialisiert = True
            End If
            Call Me.FarbschemaAnwenden()
            ' The slots are disposed and created again, so they take their colours from the colour
            ' scheme that is active at that moment.
            Call Me.TlpInhalt_Initialisieren()
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Extends the base colour handling to the header. The three header containers get the scheme's
    ''' header background, and each cell in row 0 of TlpKopf gets the header background and
    ''' foreground.
    ''' </summary>
    Protected Overrides Sub FarbschemaAnwenden()
        Call NLogger.Log.Trace("")

        Try
            MyBase.FarbschemaAnwenden()

            ' If any of the three header containers is missing, no header colouring happens at
            ' all.
            If Me.TlpKopf IsNot Nothing AndAlso Me.PnlKopf IsNot Nothing AndAlso Me.PnlKopfScrollbarXversteckt IsNot Nothing Then
                Me.TlpKopf.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                Me.PnlKopf.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                Me.PnlKopfScrollbarXversteckt.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund

                Dim aktTextbox As Control

                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    ' Redaktionsansicht
                    For Each col As ColsRedaktion In [System].Enum.GetValues(GetType(ColsRedaktion))
                        Try
                            ' Each column is handled in its own Try, so one failing cell does not
                            ' stop the others. Columns without a control are skipped.
                            aktTextbox = Me.TlpKopf.GetControlFromPosition(col, 0)
                            If aktTextbox IsNot Nothing Then
                                aktTextbox.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                                aktTextbox.ForeColor = Globales.AngewendetesFarbschema.TabellenKopf.Vordergrund
                            End If
                        Catch ex As Exception
                            Call NLogger.Log.Error(ex)
                        End Try
                    Next
                Else
                    ' Risikoanalyseansicht
                    For Each col As Cols In [System].Enum.GetValues(GetType(Cols))
                        Try
                            aktTextbox = Me.TlpKopf.GetControlFromPosition(col, 0)
                            If aktTextbox IsNot Nothing Then
                                aktTextbox.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                                aktTextbox.ForeColor = Globales.AngewendetesFarbschema.TabellenKopf.Vordergrund
                            End If
                        Catch ex As Exception
                            Call NLogger.Log.Error(ex)
                        End Try
                    Next
                End If
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the row-slot pool from scratch. ZeilenLeeren disposes all cells and sets RowCount
    ''' to 0, so ZeilenControlsErzeugen starts at slot 0 and creates every slot that fits.
    ''' </summary>
    Private Sub TlpInhalt_Initialisieren()
        Call Me.ZeilenLeeren()
        Call Me.ZeilenControlsErzeugen()
    End Sub

    ''' <summary>
    ''' Attaches the handlers that are added at runtime. It is called once, from the constructor;
    ''' calling it again would attach every handler a second time.
    ''' </summary>
    Private Sub AddHandlers()
        Call NLogger.Log.Trace("")

        ' CheckedChanged fires both when this button is checked and when it is unchecked, so this
        ' one handler also covers switching to RbnZeilenauswahlWahl. The list length changes, so
        ' rows are shown from the top (-2).
        AddHandler RbnZeilenauswahlAlle.CheckedChanged,
            Sub()
                Me.AlleZeilenAngezeigt = Me.RbnZeilenauswahlAlle.Checked
                Call Me.ZeilenAnzeigen(-2)

                ' Sbar and LastVerticalScrollPostion are both set to 0, so that VerticalScrollen,
                ' which writes the stored value into Sbar, keeps the bar at the top.
                Me.Sbar.Value = 0
                Me.LastVerticalScrollPostion = 0
                Call Me.VerticalScrollen()
            End Sub

        ' A mouse click and the Enter key on the empty-state button both run LeerAktion for the
        ' current LeerInfo.
        AddHandler BtnLeerInfo.MouseClick,
            Sub()
                Call Me.LeerAktion()
            End Sub

        AddHandler BtnLeerInfo.KeyUp,
            Sub(sender As Object, e As KeyEventArgs)
                If e.KeyValue = Keys.Enter Then
                    Call Me.LeerAktion()
                End If
            End Sub

        ' When the control becomes visible after initialisation, the radio choice is stored again
        ' and the column styles are applied again. SpaltenAnzeigen also redraws the rows and
        ' rescales.
        AddHandler Me.VisibleChanged,
            Sub()
                If Me.Visible And Me.IstInitialisiert Then
                    Me.AlleZeilenAngezeigt = Me.RbnZeilenauswahlAlle.Checked
                    Call Me.SpaltenAnzeigen()
                End If
            End Sub

        ' A right-click on the grid background, not on a cell, targets the lowest slot whose
        ' action control is visible. Empty space below the last row therefore acts like a
        ' right-click on that row.
        AddHandler Me.TlpInhalt.MouseClick,
        Sub(sender As Object, e As MouseEventArgs)
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Klick in den unteren leeren Bereich: das Aktionsmenü für die letzte sichtbare Zeile anzeigen
                Dim unterstmoeglicheZeile As Integer = 0

                ' Scans from the bottom slot upwards; if no slot is visible, slot 0 is used.
                For i = TlpInhalt.RowCount - 1 To 0 Step -1
                    If TlpInhalt.GetControlFromPosition(0, i).Visible Then
                        unterstmoeglicheZeile = i
                        Exit For
                    End If
                Next
                Call Me.ZeileMarkieren(unterstmoeglicheZeile)
                Call Me.ZelleRechtsGeklickt(Me.TlpInhalt.GetControlFromPosition(0, unterstmoeglicheZeile), e)
            End If
        End Sub
    End Sub

    Private Sub handleKeyPress(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
        End Select
    End Sub

    ''' <summary>
    ''' Runs the action that the current empty state offers. AllesLeer offers to create the first
    ''' row. The filtered states collapse the filter area of the main window. GewaehltLeer switches
    ''' to showing all rows, and the radio handler then redraws the grid. AllesOK does nothing.
    ''' </summary>
    Private Sub LeerAktion()
        Select Case Me.LeerInfo
            Case LeerZustand.AllesLeer
                Dim Titel As String = "Eine neue Zeile aus Katalog auswählen" & vbCrLf & "oder eine leere Zeile einfügen"
                Dim Optionen As List(Of String)

                ' The Kopie option only appears when a row has been copied.
                If Not Me.KopierteZeile Is Nothing Then
                    Titel = Titel & vbCrLf & "oder die zuletzt kopierte Zeile einfügen?"
                    Optionen = New List(Of String) From {"Katalog", "Leer", "Kopie", "Abbrechen"}
                Else
                    Titel = Titel & "?"
                    Optionen = New List(Of String) From {"Katalog", "Leer", "Abbrechen"}
                End If

                ' The returned option text selects the branch. Abbrechen, or closing the dialog,
                ' matches no case and does nothing.
                Select Case AuswahlDialog.SingleUse(Titel, Optionen, "Neue Zeile einfügen", "", "")
                    Case "Leer"
                        ' ZeileNeuAnlegen treats an empty id list as a request for one blank row;
                        ' with no clicked row, that row is appended at the end.
                        Me.ZeileNeuAnlegen(Me, New ZeileNeuAngelegtEventArgs(New List(Of Integer)))

                    Case "Katalog"
                        Me.ZeileNeuAusKatalog()

                    Case "Kopie"
                        ' Nothing as event args makes ZeileKopieEinfuegen use the marked row, or
                        ' the last row if none is marked.
                        Me.ZeileKopieEinfuegen(Me, Nothing)

                End Select

            Case LeerZustand.AllesLeerGefiltert
                ' Filterbereich einklappen
                Hauptfenster.BereichBeurteilungen1.PnlFilter.Collapsed = True

            Case LeerZustand.GewaehltLeer
                ' Alle Zeilen anzeigen
                RbnZeilenauswahlAlle.Checked = True
            Case LeerZustand.GewaehltLeerGefiltert
                ' Filterbereich einklappen
                Hauptfenster.BereichBeurteilungen1.PnlFilter.Collapsed = True
            Case Else
                ' Nichts tun
        End Select
    End Sub

    ''' <summary>
    ''' Handles a mouse down on any cell, and also the synthetic event the Enter handler sends. The
    ''' slot is found from the sender's row in TlpInhalt, and the row object from that slot's action
    ''' control.
    ''' </summary>
    Private Sub ZelleGeklickt(sender As Object, e As MouseEventArgs)
        Call NLogger.Log.Trace("")

        Try
            Dim Row As Integer = Me.TlpInhalt.GetRow(sender)
            Dim Zeile As GefaehrdungsZeile = DirectCast(Me.TlpInhalt.GetControlFromPosition(0, Row).Tag, GefaehrdungsZeile)

            ' Starts as True, so an event from neither the left nor the right button marks the row
            ' instead of clearing the selection.
            Dim ZeileIstMarkiert As Boolean = True

            ' A right-click always selects and a left-click toggles. MouseButtons.None (sent by
            ' the Enter handler) leaves the flag as it is, and the row is still marked below.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Zeile.AnzeigeZeileAusgewaehlt = True
                ZeileIstMarkiert = True
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                ' Bei Linksklick Auswahl umschalten

                If Zeile.AnzeigeZeileAusgewaehlt Then
                    Zeile.AnzeigeZeileAusgewaehlt = False
                    ZeileIstMarkiert = False
                Else
                    Zeile.AnzeigeZeileAusgewaehlt = True
                    ZeileIstMarkiert = True
                End If
            End If

            ' Calling ZeileMarkieren without an index clears every row's flag, so a left-click
            ' that toggles a row off leaves no row selected at all.
            If ZeileIstMarkiert Then
                Call Me.ZeileMarkieren(Row)
            Else
                Call Me.ZeileMarkieren()
            End If
            Me.HorizontalScrollen()

            ' The menu opens only after the row has been marked and coloured.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Call Me.ZelleRechtsGeklickt(sender, e)
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the row action menu at the mouse position.
    ''' </summary>
    Private Sub ZelleRechtsGeklickt(sender As Object, e As MouseEventArgs)
        Call NLogger.Log.Trace("")

        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' ZeilenAktion is a single control shared by all rows, so its Tag is pointed at
                ' the clicked row object each time before the menu is shown.
                Me.ZeilenAktion.Tag = Me.TlpInhalt.GetControlFromPosition(0, Me.TlpInhalt.GetRow(sender)).Tag
                Call Me.ZeilenAktion.AktionsMenuAnzeigen(MousePosition, Me.BearbeitungsModus)
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on any cell opens the editor for the row in that slot. The cell control is
    ''' passed as sender, so ZeileBearbeiten can pass its name on.
    ''' </summary>
    Private Sub ZelleDoppeltGeklickt(sender As Object, e As MouseEventArgs)
        Call NLogger.Log.Trace("")

        Try
            Dim geklickteZeile As GefaehrdungsZeile = DirectCast(Me.TlpInhalt.GetControlFromPosition(0, Me.TlpInhalt.GetRow(sender)).Tag, GefaehrdungsZeile)

            Call Me.ZeileBearbeiten(sender, New ZeileBearbeitenEventArgs(geklickteZeile))
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes one row the only selected row and recolours every slot. An index of -1 selects
    ''' nothing.
    ''' </summary>
    Public Sub ZeileMarkieren(Optional zeileTlpRowIndex As Integer = -1)
        Call NLogger.Log.Trace("")

        Try
            ' Zeilenmarkierungen aufheben
            For Each z In Globales.AktuelleBeurteilung.GefaehrdungsZeilen
                ' All AnzeigeZeileAusgewaehlt flags in the assessment are cleared first, so at
                ' most one row is selected afterwards.
                z.AnzeigeZeileAusgewaehlt = False
            Next

            Dim zeilenObj As GefaehrdungsZeile = Nothing

            ' The index is a slot in TlpInhalt, not a position in the assessment's row list.
            If zeileTlpRowIndex > -1 Then
                zeilenObj = DirectCast(Me.TlpInhalt.GetControlFromPosition(0, zeileTlpRowIndex).Tag, GefaehrdungsZeile)
                zeilenObj.AnzeigeZeileAusgewaehlt = True
            End If

            ' Zeilen färben
            If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                ' Redaktionsansicht
                For i = 0 To AnzahlDarstellbarerZeilen - 1
                    ' A slot without an action control leaves z as Nothing and is painted as a
                    ' normal row.
                    Dim z As GefaehrdungsZeile = Nothing
                    If Me.TlpInhalt.GetControlFromPosition(0, i) IsNot Nothing Then
                        z = DirectCast(Me.TlpInhalt.GetControlFromPosition(0, i).Tag, GefaehrdungsZeile)
                    End If

                    For Each col As ColsRedaktion In [Enum].GetValues(GetType(ColsRedaktion))
                        ' Hidden rows get the inactive colour, all others the normal row colour.
                        If z IsNot Nothing AndAlso z.IstAusgeblendet Then
                            Me.TlpInhalt.GetControlFromPosition(col, i).BackColor = Globales.AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, i).ForeColor = Color.Black
                        Else
                            Me.TlpInhalt.GetControlFromPosition(col, i).BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, i).ForeColor = Color.Black
                        End If

                        ' Column 0 always gets the header colour, overriding the row colour chosen
                        ' just above.
                        If col = ColsRedaktion.col00_ZeilenAktion Then
                            Me.TlpInhalt.GetControlFromPosition(col, i).BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, i).ForeColor = Color.Black
                        End If

                        Me.TlpInhalt.GetControlFromPosition(col, i).Refresh()
                    Next
                Next

                ' The selected slot is then painted with the selection colour, unless its row is
                ' hidden, in which case it keeps the inactive colour.
                If zeileTlpRowIndex > -1 Then
                    For Each col As ColsRedaktion In [Enum].GetValues(GetType(ColsRedaktion))
                        If zeilenObj IsNot Nothing AndAlso zeilenObj.IstAusgeblendet Then
                            Me.TlpInhalt.GetControlFromPosition(col, zeileTlpRowIndex).BackColor = Globales.AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, zeileTlpRowIndex).ForeColor = Color.Black
                        Else
                            Me.TlpInhalt.GetControlFromPosition(col, zeileTlpRowIndex).BackColor = Globales.AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, zeileTlpRowIndex).ForeColor = Color.Black
                        End If
                    Next
                End If
            Else
                ' Risikoanalyseansicht
                For i = 0 To AnzahlDarstellbarerZeilen - 1
                    Dim z As GefaehrdungsZeile = Nothing

                    If Me.TlpInhalt.GetControlFromPosition(0, i) IsNot Nothing Then
                        z = DirectCast(Me.TlpInhalt.GetControlFromPosition(0, i).Tag, GefaehrdungsZeile)
                    End If

                    For Each col As Cols In [Enum].GetValues(GetType(Cols))
                        ' In the risk view the action control in column 0 is skipped for the
                        ' normal colour; the next check gives it the header colour anyway. Refresh
                        ' makes each cell repaint immediately.
                        If z IsNot Nothing AndAlso z.IstAusgeblendet Then
                            Me.TlpInhalt.GetControlFromPosition(col, i).BackColor = Globales.AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, i).ForeColor = Color.Black
                        ElseIf Me.TlpInhalt.GetControlFromPosition(col, i).GetType() IsNot GetType(BeurteilungAktionControl) Then
                            Me.TlpInhalt.GetControlFromPosition(col, i).BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, i).ForeColor = Color.Black
                        End If

                        If col = Cols.col00_ZeilenAktion Then
                            Me.TlpInhalt.GetControlFromPosition(col, i).BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, i).ForeColor = Color.Black
                        End If

                        Me.TlpInhalt.GetControlFromPosition(col, i).Refresh()
                    Next
                Next

                ' Same selection painting for the risk layout; the action control is again left
                ' out.
                If zeileTlpRowIndex > -1 Then
                    For Each col As Cols In [Enum].GetValues(GetType(Cols))
                        If zeilenObj IsNot Nothing AndAlso zeilenObj.IstAusgeblendet Then
                            Me.TlpInhalt.GetControlFromPosition(col, zeileTlpRowIndex).BackColor = Globales.AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, zeileTlpRowIndex).ForeColor = Color.Black
                        ElseIf Me.TlpInhalt.GetControlFromPosition(col, zeileTlpRowIndex).GetType IsNot GetType(BeurteilungAktionControl) Then
                            Me.TlpInhalt.GetControlFromPosition(col, zeileTlpRowIndex).BackColor = Globales.AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(col, zeileTlpRowIndex).ForeColor = Color.Black
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the selected row object from the assessment's list.
    ''' </summary>
    Public Function MarkierteZeileErmitteln(Optional LetzteZeileFallsKeineZeileMarkiert As Boolean = False) As GefaehrdungsZeile
        Call NLogger.Log.Trace("")

        Dim Zeile As GefaehrdungsZeile = Nothing

        Try
            If Globales.AktuelleBeurteilung IsNot Nothing Then
                ' The loop does not stop at the first match, so if several rows are flagged, the
                ' last one wins.
                For Each z In Globales.AktuelleBeurteilung.GefaehrdungsZeilen
                    If z.AnzeigeZeileAusgewaehlt Then
                        Zeile = z
                    End If
                Next

                ' With no selection, the list's last row is returned on request. On an empty list,
                ' Last throws, and the Catch turns that into Nothing. Without an assessment, the
                ' result is also Nothing.
                If LetzteZeileFallsKeineZeileMarkiert AndAlso Zeile Is Nothing Then
                    Zeile = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Last
                End If
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try

        Return Zeile
    End Function

    ''' <summary>
    ''' Opens the row editor. Of the options in the selection dialog, only RTF opens
    ''' BeurteilungszeileErfassen_RTF. It receives the row, the name of the clicked cell control (a
    ''' column enum name) and the edit mode.
    ''' </summary>
    Public Sub ZeileBearbeiten(sender As Object, e As ZeileBearbeitenEventArgs)
        Call NLogger.Log.Trace("")

        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor
            Dim Entscheidung As New AuswahlDialog("TXTextControl oder Telerik oder was?", New List(Of String) From {"TXText", "Telerik", "RTF"}, "RTF", "RTF", "[JV_DEBUG_DEV] Rich Text Feature wählen")

            Select Case Entscheidung.SelectedOption
                Case "TXText"
                Case "Telerik"
                Case "RTF"
                    ' The wait cursor is reset before the modal dialog opens, so the user gets the
                    ' normal cursor while editing.
                    Using dlg As New BeurteilungszeileErfassen_RTF(e.ZeileGeklickt, sender.Name, Me.BearbeitungsModus)
                        Me.ParentForm.Cursor = Cursors.Default
                        ' Both conditions are required: OK alone replaces nothing unless the
                        ' dialog also reports changed data through DatenExternNeuLaden.
                        If dlg.ShowDialog = Windows.Forms.DialogResult.OK AndAlso dlg.DatenExternNeuLaden Then
                            ' Änderungen haben stattgefunden. Beurteilung auf Bearbeitungsstand setzen
                            Call Globales.AktuelleBeurteilung.SpeichernInDB(False)

                            ' Zeile im Datensatz ersetzen
                            Dim GZeile As Integer = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x.Id = dlg.AngezeigterDatensatz.Id).FirstOrDefault)
                            ' The replacement is found by Id, because the dialog returns its own
                            ' record object. If no row has that Id, IndexOf gives -1, Item(-1)
                            ' throws, and the Catch logs it.
                            Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Item(GZeile) = dlg.AngezeigterDatensatz
                        Else
                            ' On cancel, or when nothing changed, the edited row is selected
                            ' again.
                            e.ZeileGeklickt.AnzeigeZeileAusgewaehlt = True
                        End If

                        ' The same four steps follow every change to the row list in this class:
                        ' redraw keeping the top row (-1), apply the horizontal and vertical
                        ' positions again, and apply the zoom fonts again.
                        Call Me.ZeilenAnzeigen(-1)
                        Me.HorizontalScrollen()
                        Call Me.VerticalScrollen()
                        Call Me.RTFZoomen()
                    End Using

            End Select

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Puts a row that the action control has already edited into the assessment's list, at the
    ''' position of the row with the same Id, then redraws. Nothing is saved here.
    ''' </summary>
    Friend Sub ZeileBearbeitet(sender As Object, e As ZeileBearbeitenEventArgs)
        Call NLogger.Log.Trace("")

        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor

            ' Zeile im Datensatz ersetzen
            Dim GZeile As Integer = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x.Id = e.ZeileGeklickt.Id).FirstOrDefault)
            ' If the Id is missing, the index is -1 and the assignment throws; the exception is
            ' logged.
            Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Item(GZeile) = DirectCast(e.ZeileGeklickt, GefaehrdungsZeile)

            Call Me.ZeilenAnzeigen(-1)
            Me.HorizontalScrollen()
            Call Me.VerticalScrollen()
            Call Me.RTFZoomen()
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Keeps Sbar filling its panel at the right edge and sets its step to one row's pixels.
    ''' </summary>
    Private Sub Me_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Me.Sbar.Top = 0
        Me.Sbar.Height = Me.PnlInhaltScrollbarYsbar.Height
        Me.Sbar.Left = Me.PnlInhaltScrollbarYsbar.Width - Me.Sbar.Width
        ' Example: 12 rows give Maximum 2508 and LargeChange 2508/12 = 209. With no rows, the step
        ' is the whole range.
        If Me.AnzuzeigendeZeilen.Count > 0 Then
            Me.Sbar.LargeChange = Me.Sbar.Maximum / Me.AnzuzeigendeZeilen.Count
        Else
            Me.Sbar.LargeChange = Me.Sbar.Maximum
        End If
        Me.Sbar.SmallChange = Me.Sbar.LargeChange

        ' After initialisation, slots for the new height are added and the grid is redrawn.
        ' Skalieren also calls this handler directly, with Nothing arguments.
        If Me.IstInitialisiert Then
            Me.TlpInhalt.Top = 0

            ' Only slots beyond the current RowCount are created. Slots left over from an earlier,
            ' taller size stay, and ZeilenAnzeigen hides them.
            Call Me.ZeilenControlsErzeugen()
            Call Me.ZeilenAnzeigen(-1)

            Me.HorizontalScrollen()
            Call Me.VerticalScrollen()
            Call Me.RTFZoomen()
        End If
    End Sub

    ''' <summary>
    ''' Builds the header row once. It adds one control per column from column 1 upwards: a Label,
    ''' or for Anhänge a PictureBox with the attachment icon. Text and tooltip come from the enum's
    ''' Description, and the width from ColsBreiten. Column 0 gets no control here.
    ''' </summary>
    Public Sub SpaltenControlsErzeugen()
        Call NLogger.Log.Trace("")

        ' Anzahl Controls
        Me.TlpKopf.RowCount = 1
        ' Column count comes from the member count: 7 in Redaktion, 10 otherwise.
        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
            Me.TlpKopf.ColumnCount = [Enum].GetValues(GetType(ColsRedaktion)).Length
        Else
            Me.TlpKopf.ColumnCount = [Enum].GetValues(GetType(Cols)).Length
        End If

        ' Header Tooltips
        Dim TLT As New ToolTip
        TLT.SetToolTip(Me.Lbl_Header_Zeilenauswahl, "Auswahl Anzeigen")
        TLT.SetToolTip(Me.RbnZeilenauswahlAlle, "Alle Zeilen anzeigen (auch ausgeblendete)")
        TLT.SetToolTip(Me.RbnZeilenauswahlWahl, "Nur gewählte Zeilen anzeigen (ausgeblendete nicht anzeigen)")

        Dim lbl As Object
        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
            ' Spaltenheader eintragen (Ziel ist TlpKopf)
            For Each col As ColsRedaktion In [Enum].GetValues(GetType(ColsRedaktion))
                ' Column 0 is left to the controls InitializeComponent placed there.
                If col <> ColsRedaktion.col00_ZeilenAktion Then
                    lbl = New Label With {
                    .Name = col.ToString,
                    .Text = ToDescription(col),
                    .TextAlign = ContentAlignment.MiddleCenter,
                    .Margin = New Padding(0),
                    .BorderStyle = BorderStyle.None,
                    .Width = [Enum].Parse(GetType(ColsBreiten), col.ToString, True),
                    .Dock = DockStyle.Fill
                }
                    TLT.SetToolTip(lbl, ToDescription(col))
                    ' The enum value is the column index, so each header cell is in the same
                    ' column as the matching body cells.
                    Me.TlpKopf.Controls.Add(lbl, col, 0)
                End If
            Next
        Else
            For Each col As Cols In [Enum].GetValues(GetType(Cols))
                If col <> Cols.col00_ZeilenAktion Then
                    ' For Anhänge the header shows an icon; the description still goes to the
                    ' tooltip.
                    If col = Cols.col05_Anhaenge Then
                        lbl = New PictureBox With {
                        .Name = col.ToString,
                        .Text = ToDescription(col),
                        .Margin = New Padding(0),
                        .BorderStyle = BorderStyle.None,
                        .Image = My.Resources.icon_anhang,
                        .SizeMode = PictureBoxSizeMode.CenterImage,
                        .Width = [Enum].Parse(GetType(ColsBreiten), col.ToString, True),
                        .Dock = DockStyle.Fill
                    }
                    Else
                        lbl = New Label With {
                        .Name = col.ToString,
                        .Text = ToDescription(col),
                        .TextAlign = ContentAlignment.MiddleCenter,
                        .Margin = New Padding(0),
                        .BorderStyle = BorderStyle.None,
                        .Width = [Enum].Parse(GetType(ColsBreiten), col.ToString, True),
                        .Dock = DockStyle.Fill
                    }
                    End If

                    TLT.SetToolTip(lbl, ToDescription(col))
                    Me.TlpKopf.Controls.Add(lbl, col, 0)
                End If
            Next
        End If

        ' The body gets the same column count as the header, so SpaltenAnzeigen can give both the
        ' same column styles. It also gets one row, where ZeilenControlsErzeugen begins.
        Me.TlpInhalt.RowCount = 1
        Me.TlpInhalt.ColumnCount = Me.TlpKopf.ColumnCount
    End Sub

    ''' <summary>
    ''' Creates the cell controls for every slot from the current RowCount up to
    ''' AnzahlDarstellbarerZeilen − 1, one slot per loop pass. Each slot gets the action control in
    ''' column 0 and one control for each further column of the active layout, all read-only and
    ''' wired to the same handlers. The controls start empty; ZeilenAnzeigen fills them.
    ''' </summary>
    Public Sub ZeilenControlsErzeugen()
        Call NLogger.Log.Trace("")

        ' No slot fits (for example, a panel height of 0), so nothing is created.
        If AnzahlDarstellbarerZeilen = 0 Then
            Return
        End If

        ' Soviele Zeilen wie der Bildschirm Platz bietet
        Dim ErsteZuerzeugendeZeileIndex As Integer = Me.TlpInhalt.RowCount


        ' Starting at RowCount means repeated calls only add the missing slots; this method never
        ' removes a slot.
        For rowIndex = ErsteZuerzeugendeZeileIndex To AnzahlDarstellbarerZeilen - 1
            Try
                ' Zeilenaktionsspalte (=Ganze Zeile)
                Dim tempRowIndex As Integer = rowIndex
                ' This control's Tag later holds the row object; every handler uses it to find the
                ' row of a slot. TabIndex 100 + slot keeps the action controls in slot order for
                ' keyboard focus, while all other cells have TabStop turned off.
                Dim ActCtl As New BeurteilungAktionControl With {
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Height = Zeilenhoehe,
                    .Margin = Rahmen0,
                    .Name = Cols.col00_ZeilenAktion.ToString,
                    .TabIndex = 100 + tempRowIndex
                }

                ' MouseDown also fires for the right button, which ZelleGeklickt uses to open the
                ' action menu.
                AddHandler ActCtl.MouseDown, AddressOf Me.ZelleGeklickt

                ' When focus enters the action control, for example by Tab, this counts as a click
                ' with no button, which marks the row.
                AddHandler ActCtl.Enter,
                    Sub(sender As Object, e As EventArgs)
                        ' Nach dem Verschieben einer Zeile den Fokuswechsel nicht als Klick werten
                        If Me.ZeileGeradeVerschoben Then
                            Me.ZeileGeradeVerschoben = False
                        Else
                            Call Me.ZelleGeklickt(sender, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                        End If
                    End Sub

                ' Each action of the row menu goes to a handler in this class. Delete from the
                ' menu always asks for confirmation, hence the explicit False for ohneNachfrage.
                AddHandler ActCtl.NeueZeileAngelegt, AddressOf Me.ZeileNeuAnlegen
                AddHandler ActCtl.ZeileBearbeiten, AddressOf Me.ZeileBearbeiten
                AddHandler ActCtl.ZeileBearbeitet, AddressOf Me.ZeileBearbeitet
                AddHandler ActCtl.ZeileAusblendenEinblenden, AddressOf Me.ZeileAusblendenEinblenden
                AddHandler ActCtl.ZeileLoeschen, Sub(s, ea) Me.ZeileLoeschen(s, ea, False)
                AddHandler ActCtl.ZeileHochschieben, AddressOf Me.ZeileVerschiebenHoch
                AddHandler ActCtl.ZeileRunterschieben, AddressOf Me.ZeileVerschiebenRunter
                AddHandler ActCtl.ZeileKopieren, AddressOf Me.ZeileKopieren
                AddHandler ActCtl.ZeileEinfuegenKopiert, AddressOf Me.ZeileKopieEinfuegen

                ' Column 0 of the slot; the other cells are added to the same row index.
                Me.TlpInhalt.Controls.Add(ActCtl, 0, rowIndex)

                Me.TextBoxScrollbars = New List(Of TextBoxScollbar)

                ' Columns 1 to 3 are multiline TextBoxes for the plain text fields. They are
                ' ReadOnly with TabStop off, so editing only happens in the dialog opened by
                ' double-click.
                Dim txtBereich As New TextBox With {
                    .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = Globales.StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = Cols.col01_Arbeitsbereich.ToString,
                    .ReadOnly = True,
                    .TabStop = False
                    }

                AddHandler txtBereich.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                AddHandler txtBereich.MouseDown, AddressOf Me.ZelleGeklickt
                AddHandler txtBereich.MouseWheel, AddressOf Me.TlpInhalt_ChildControl_MouseWheel

                ' The enum value decides the column, so the body cell lines up with its header
                ' cell.
                Me.TlpInhalt.Controls.Add(txtBereich, Cols.col01_Arbeitsbereich, rowIndex)

                Me.TextBoxScrollbars.Add(New TextBoxScollbar(txtBereich))

                Dim txtUmgebung As New TextBox With {
                    .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = Globales.StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = Cols.col02_Arbeitsumgebung.ToString,
                    .ReadOnly = True,
                    .TabStop = False
                    }

                AddHandler txtUmgebung.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                AddHandler txtUmgebung.MouseDown, AddressOf Me.ZelleGeklickt
                AddHandler txtUmgebung.MouseWheel, AddressOf Me.TlpInhalt_ChildControl_MouseWheel

                Me.TlpInhalt.Controls.Add(txtUmgebung, Cols.col02_Arbeitsumgebung, rowIndex)

                Me.TextBoxScrollbars.Add(New TextBoxScollbar(txtUmgebung))

                Dim txtTeilbereich As New TextBox With {
                    .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = Globales.StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = Cols.col03_Teilbereich.ToString,
                    .ReadOnly = True,
                    .TabStop = False
                    }

                AddHandler txtTeilbereich.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                AddHandler txtTeilbereich.MouseDown, AddressOf Me.ZelleGeklickt
                AddHandler txtTeilbereich.MouseWheel, AddressOf Me.TlpInhalt_ChildControl_MouseWheel

                Me.TlpInhalt.Controls.Add(txtTeilbereich, Cols.col03_Teilbereich, rowIndex)

                Me.TextBoxScrollbars.Add(New TextBoxScollbar(txtTeilbereich))

                ' Gefährdung is rich text with its own vertical scroll bar. Clicked links go
                ' through LinkOeffnen.
                Dim rtxGefahr As New RTBNoFlicker With {
                    .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Arrow,
                    .Dock = DockStyle.Fill,
                    .Margin = Rahmen2,
                    .Name = Cols.col04_Gefaehrdung.ToString,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
                    }

                AddHandler rtxGefahr.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                AddHandler rtxGefahr.LinkClicked,
            Sub(sender As Object, e As LinkClickedEventArgs)
                ' Link öffnen
                Call Me.LinkOeffnen(e.LinkText)
            End Sub
                AddHandler rtxGefahr.MouseDown, AddressOf Me.ZelleGeklickt
                AddHandler rtxGefahr.MouseWheel, AddressOf Me.TlpInhalt_ChildControl_MouseWheel

                Me.TlpInhalt.Controls.Add(rtxGefahr, Cols.col04_Gefaehrdung, rowIndex)


                ' Anhänge and Risiko only exist in the risk layout. In Redaktion they are left
                ' out, which is why Schutzmaßnahmen moves to column 5 there.
                If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                    Dim ctlAnh As New BeurteilungAnhaenge With {
                        .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                        .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                        .BorderStyle = BorderStyle.None,
                        .Cursor = Cursors.Default,
                        .Dock = DockStyle.Fill,
                        .Margin = Rahmen2,
                        .Name = Cols.col05_Anhaenge.ToString,
                        .TabStop = False
                        }

                    AddHandler ctlAnh.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                    ' Anhänge and Risiko react to Click rather than MouseDown.
                    AddHandler ctlAnh.Click, AddressOf Me.ZelleGeklickt
                    Me.TlpInhalt.Controls.Add(ctlAnh, Cols.col05_Anhaenge, rowIndex)

                    Dim ctlRisiko As New BeurteilungRisiko With {
                        .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                        .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                        .BorderStyle = BorderStyle.None,
                        .Cursor = Cursors.Default,
                        .Dock = DockStyle.Fill,
                        .Font = New Font("Arial", StandardSchriftgroesse - 2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
                        .Margin = Rahmen2,
                        .Name = Cols.col06_Risiko.ToString,
                        .TabStop = False
                        }

                    AddHandler ctlRisiko.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                    AddHandler ctlRisiko.Click, AddressOf Me.ZelleGeklickt
                    Me.TlpInhalt.Controls.Add(ctlRisiko, Cols.col06_Risiko, rowIndex)
                End If

                ' Redaktionsansicht anders handhaben als Inhaltsansicht

                Dim rtxSchutzmassnahme As New RTBNoFlicker With {
                    .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Margin = Rahmen2,
                    .Name = If(Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion, ColsRedaktion.col07_Massnahme, Cols.col07_Massnahme).ToString,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
                    }

                AddHandler rtxSchutzmassnahme.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                AddHandler rtxSchutzmassnahme.LinkClicked,
        Sub(sender As Object, e As LinkClickedEventArgs)
            ' Link öffnen
            Call Me.LinkOeffnen(e.LinkText)
        End Sub
                AddHandler rtxSchutzmassnahme.MouseDown, AddressOf Me.ZelleGeklickt
                AddHandler rtxSchutzmassnahme.MouseWheel, AddressOf Me.TlpInhalt_ChildControl_MouseWheel

                ' The column is ColsRedaktion.col07_Massnahme (5) or Cols.col07_Massnahme (7),
                ' picked by mode like the Name above.
                Me.TlpInhalt.Controls.Add(rtxSchutzmassnahme, If(Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion, ColsRedaktion.col07_Massnahme, Cols.col07_Massnahme), rowIndex)


                ' Nicht in der Redaktionsansicht
                If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                    ' Maßnahmen anzeigen
                    Dim txtMassnahmenWerWannWas As New Label With {
                        .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                        .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                        .AutoEllipsis = True,
                        .BorderStyle = BorderStyle.None,
                        .Cursor = Cursors.Default,
                        .Dock = DockStyle.Fill,
                        .Font = Globales.StandardFont,
                        .Margin = Rahmen2,
                        .Name = Cols.col08_MassnahmeWerWannWie.ToString,
                        .TabStop = False,
                        .TextAlign = ContentAlignment.TopLeft
                        }

                    AddHandler txtMassnahmenWerWannWas.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                    AddHandler txtMassnahmenWerWannWas.MouseDown, AddressOf Me.ZelleGeklickt
                    Me.TlpInhalt.Controls.Add(txtMassnahmenWerWannWas, Cols.col08_MassnahmeWerWannWie, rowIndex)

                    ' For companies in the BuehnenUndStudios branch, column 9 holds a
                    ' BeurteilungRisikoNachMassnahme control instead of a Label. ZeilenAnzeigen
                    ' checks the same condition before casting the cell, so both checks must
                    ' agree.
                    If Globales.AktuellesUnternehmen IsNot Nothing AndAlso
                            Globales.AktuellesUnternehmen.Branche = Globales.Branche.BuehnenUndStudios Then

                        Dim txtRisikoNachMassnahme As New BeurteilungRisikoNachMassnahme With {
                            .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                            .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                            .BorderStyle = BorderStyle.None,
                            .Cursor = Cursors.Default,
                            .Dock = DockStyle.Fill,
                            .Font = New Font("Arial", StandardSchriftgroesse - 2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
                            .Margin = Rahmen2,
                            .Name = Cols.col09_WirksamkeitWerWannWie.ToString,
                            .TabStop = False
                            }

                        AddHandler txtRisikoNachMassnahme.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                        AddHandler txtRisikoNachMassnahme.Click, AddressOf Me.ZelleGeklickt
                        Me.TlpInhalt.Controls.Add(txtRisikoNachMassnahme, Cols.col09_WirksamkeitWerWannWie, rowIndex)
                    Else
                        Dim txtWirksamkeitWerWannWas As New Label With {
                            .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                            .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                            .AutoEllipsis = True,
                            .BorderStyle = BorderStyle.None,
                            .Cursor = Cursors.Default,
                            .Dock = DockStyle.Fill,
                            .Font = Globales.StandardFont,
                            .Margin = Rahmen2,
                            .Name = Cols.col09_WirksamkeitWerWannWie.ToString,
                            .TabStop = False,
                            .TextAlign = ContentAlignment.TopLeft
                        }

                        AddHandler txtWirksamkeitWerWannWas.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                        AddHandler txtWirksamkeitWerWannWas.MouseDown, AddressOf Me.ZelleGeklickt
                        Me.TlpInhalt.Controls.Add(txtWirksamkeitWerWannWas, Cols.col09_WirksamkeitWerWannWie, rowIndex)
                    End If


                End If

                ' Kommentar exists only in the Redaktion layout.
                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    Dim txtKommentar As New TextBox With {
                        .BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                        .ForeColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                        .BorderStyle = BorderStyle.None,
                        .Cursor = Cursors.Default,
                        .Dock = DockStyle.Fill,
                        .Font = Globales.StandardFont,
                        .Margin = Rahmen2,
                        .Multiline = True,
                        .Name = ColsRedaktion.col10_Kommentar.ToString,
                        .ReadOnly = True,
                        .TabStop = False
                        }

                    AddHandler txtKommentar.DoubleClick, AddressOf Me.ZelleDoppeltGeklickt
                    AddHandler txtKommentar.MouseDown, AddressOf Me.ZelleGeklickt
                    AddHandler txtKommentar.MouseWheel, AddressOf Me.TlpInhalt_ChildControl_MouseWheel
                    ' The literal 6 is the value of ColsRedaktion.col10_Kommentar.
                    Me.TlpInhalt.Controls.Add(txtKommentar, 6, rowIndex)

                    Me.TextBoxScrollbars.Add(New TextBoxScollbar(txtKommentar))
                End If


                ' RowCount goes up by one for each finished slot, and the next call starts from
                ' there. If a slot throws, the increment for that slot is skipped.
                Me.TlpInhalt.RowCount += 1


            Catch ex As Exception
                Call NLogger.Log.Error(ex)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Opens a link clicked in a rich-text cell.
    ''' </summary>
    Private Sub LinkOeffnen(linkText As String)
        Dim ziel As Uri = Nothing
        If String.IsNullOrWhiteSpace(linkText) Then Return
        ' Text that is not a valid absolute URI gets the http scheme put in front and is parsed
        ' again. If that also fails, nothing happens.
        If Not Uri.TryCreate(linkText.Trim(), UriKind.Absolute, ziel) Then
            Uri.TryCreate(Uri.UriSchemeHttp & Uri.SchemeDelimiter & linkText.Trim(), UriKind.Absolute, ziel)
        End If
        If ziel Is Nothing Then Return

        ' Only http, https, ftp and mailto links are passed to Process.Start. A file: link, for
        ' example, is logged and not opened.
        If ziel.Scheme = Uri.UriSchemeHttp OrElse ziel.Scheme = Uri.UriSchemeHttps OrElse
            ziel.Scheme = Uri.UriSchemeFtp OrElse ziel.Scheme = Uri.UriSchemeMailto Then
            Process.Start(ziel.AbsoluteUri)
        Else
            Call NLogger.Log.Warn("Link wird nicht geöffnet: " & linkText)
        End If
    End Sub

    ''' <summary>
    ''' The rows that may currently be shown, after the hidden-row choice and the filter, in
    ''' assessment order. Every ZeilenAnzeigen call that gets past the early returns rebuilds it.
    ''' Its Count drives Sbar and the empty-state logic, and positions in it are what
    ''' AnzeigeZeileIndex stores.
    ''' </summary>
    Protected Friend Property AnzuzeigendeZeilen As New List(Of GefaehrdungsZeile)

    ''' <summary>
    ''' Zeigt die in ersteAnzuzeigendeZeileIndex definierte erste Zeile der Beurteilung als oberste Zeile an
    ''' </summary>
    ''' <param name="ersteAnzuzeigendeZeileIndex">optional: Index der ersten anzuzeigenden Zeile (-1 = aktuell oberste Zeile beibehalten, -2 = erste Zeile)</param>
    Public Sub ZeilenAnzeigen(Optional ersteAnzuzeigendeZeileIndex As Integer = -2)
        ' Works in stages: early returns, then the top-row index, then AnzuzeigendeZeilen and the
        ' empty state, then the Sbar range, then filling each slot from the row at (top index +
        ' slot number), and finally hiding unused slots.
        Call NLogger.Log.Trace("")
        Dim LayoutAngehalten As Boolean = False

        Try
            ' Without a parent form there is no cursor to set, and nothing is drawn.
            If Me.ParentForm Is Nothing Then
                Return
            End If

            Me.ParentForm.Cursor = Cursors.WaitCursor

            Dim AnzahlZeilenGesamt As Integer = 0
            Dim AnzahlZeilenGewaehlt As Integer = 0
            Dim AnzahlZeilenGewaehltGefiltert As Integer = 0

            ' No slot fits, so there is nothing to fill.
            If AnzahlDarstellbarerZeilen = 0 Then
                Return
            End If

            If AktuelleBeurteilung Is Nothing Then
                NLogger.Log.Warn("AktuelleBeurteilung Is NOTHING")
                Return
            End If

            ' Cell controls are missing before ZeilenControlsErzeugen has run and after
            ' ZeilenLeeren; then there is nothing to fill.
            If Me.TlpInhalt.Controls.Count = 0 Then
                NLogger.Log.Warn("TlpInhalt hat (noch) keine Controls (mehr).")
                Return
            End If

            ' A first empty-state guess from the total row count; it is refined below once the
            ' filter has run.
            AnzahlZeilenGesamt = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Count

            If AnzahlZeilenGesamt > 0 Then
                Me.LeerInfo = LeerZustand.AllesOK
            Else
                Me.LeerInfo = LeerZustand.AllesLeer
            End If

            ' Example: a request for index 4 while slot 0 already shows index 4 returns at once,
            ' without rebuilding the list or touching the slots. A value of -1 keeps the current
            ' top row and falls back to 0 when no row is bound yet.
            If ersteAnzuzeigendeZeileIndex >= 0 Then
                ' Bestimmte Zeile ist die oberste Zeile
                If ersteAnzuzeigendeZeileIndex = Me.AktuellObersteZeileIndex Then
                    Return
                End If
            ElseIf ersteAnzuzeigendeZeileIndex = -2 Then
                ' -2 = Oberste Zeile ist 0
                ersteAnzuzeigendeZeileIndex = 0
            Else
                ' -1 = Aktuell angezeigte Zeilen beibehalten
                If Me.AktuellObersteZeileIndex > -1 Then
                    ersteAnzuzeigendeZeileIndex = Me.AktuellObersteZeileIndex
                Else
                    ersteAnzuzeigendeZeileIndex = 0
                End If
            End If

            ' Once suspended here, the layout is resumed in the Finally.
            Me.TlpInhalt.SuspendLayout()
            ' Layout is suspended only after the early returns. This flag makes the Finally resume
            ' it only in that case.
            LayoutAngehalten = True

            Me.AnzuzeigendeZeilen.Clear()

            ' Zeilen je nach Einstellung aussortieren
            If Me.AlleZeilenAngezeigt Then
                ' ToList creates a separate list, so later changes to the assessment's list do not
                ' affect this one until the next call.
                Me.AnzuzeigendeZeilen = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.ToList
            Else
                ' In the "selected rows" mode, hidden rows are dropped before filtering.
                ' AnzahlZeilenGewaehlt is only counted in this branch and stays 0 in the all-rows
                ' mode.
                Me.AnzuzeigendeZeilen = (From g In Globales.AktuelleBeurteilung.GefaehrdungsZeilen Where g.IstAusgeblendet = False).ToList
                AnzahlZeilenGewaehlt = Me.AnzuzeigendeZeilen.Count
            End If

            ' Filterfunktionalität anwenden
            Me.AnzuzeigendeZeilen = FilterAuswertung.BeurteilungsFilter.ZeilenFiltern(Me.AnzuzeigendeZeilen)
            ' The count after filtering tells "the filter removed everything" apart from "there
            ' was nothing to show".
            AnzahlZeilenGewaehltGefiltert = Me.AnzuzeigendeZeilen.Count

            ' Example in the selected mode: of 5 rows, 2 are hidden and the filter matches none of
            ' the other 3, which gives GewaehltLeerGefiltert; if all 5 were hidden, the result is
            ' GewaehltLeer. In all-rows mode with rows present but none passing the filter, the
            ' result is AllesLeerGefiltert. The checks against AllesOK keep an AllesLeer that was
            ' set earlier.
            If Me.AlleZeilenAngezeigt Then
                If AnzahlZeilenGesamt = 0 Then
                    If Me.LeerInfo = LeerZustand.AllesOK Then
                        Me.LeerInfo = LeerZustand.AllesLeer
                    End If
                ElseIf AnzahlZeilenGewaehltGefiltert = 0 AndAlso Me.LeerInfo = 0 Then
                    ' Zeilen vorhanden, aber der Filter blendet alle aus
                    Me.LeerInfo = LeerZustand.AllesLeerGefiltert
                Else
                    ' Inhalte vorhanden
                End If
            ElseIf AnzahlZeilenGewaehlt = 0 Then
                ' Es gibt keine gewählten (eingeblendeten) Zeilen
                If Me.LeerInfo = LeerZustand.AllesOK Then
                    Me.LeerInfo = LeerZustand.GewaehltLeer
                End If
            ElseIf AnzahlZeilenGewaehltGefiltert = 0 AndAlso Me.LeerInfo = 0 Then
                ' Gewählte Zeilen vorhanden, aber der Filter blendet alle aus
                Me.LeerInfo = LeerZustand.GewaehltLeerGefiltert
            Else
                ' Inhalte vorhanden
            End If

            Me.BtnLeerInfo.Enabled = Me.BearbeitungsModus

            ' The scroll range is 209 px per listed row: 12 rows give Maximum 2508 and a step of
            ' 209, one row per click. Maximum is only written when the value changes.
            If Me.Sbar.Maximum <> Zeilenhoehe * AnzuzeigendeZeilen.Count Then
                Me.Sbar.Maximum = Zeilenhoehe * AnzuzeigendeZeilen.Count
            End If
            If Me.AnzuzeigendeZeilen.Count > 0 Then
                Me.Sbar.LargeChange = Me.Sbar.Maximum / Me.AnzuzeigendeZeilen.Count
                Me.Sbar.SmallChange = Me.Sbar.LargeChange
            End If

            Dim rowindex As Integer
            Dim curCtl As Control

            ' Slot r shows the row at position (top + r) in AnzuzeigendeZeilen. With top 3 and 4
            ' slots, positions 3 to 6 are shown; if the list has only 5 rows, slots 2 and 3 are
            ' blanked.
            For rowindex = 0 To AnzahlDarstellbarerZeilen - 1

                Dim zeilenindex As Integer = ersteAnzuzeigendeZeileIndex + rowindex

                If zeilenindex <= Me.AnzuzeigendeZeilen.Count - 1 Then
                    Dim zeile As GefaehrdungsZeile = Me.AnzuzeigendeZeilen(zeilenindex)
                    ' Writes the list position back into the row object; AktuellObersteZeileIndex
                    ' reads it from the row in slot 0.
                    zeile.AnzeigeZeileIndex = zeilenindex


                    ' Spalte Aktion anzeigen
                    curCtl = Me.TlpInhalt.GetControlFromPosition(0, rowindex)
                    ' Binding the row object to the Tag of the action control is what all click
                    ' and menu handlers read later.
                    If curCtl IsNot Nothing Then
                        With DirectCast(curCtl, BeurteilungAktionControl)
                            .Tag = zeile
                            .AnzeigeAktualisieren()
                            .AnzeigeUmschalten(Me.BearbeitungsModus)
                            .Visible = True
                        End With
                    End If


                    ' Spalte Arbeitsbereich anzeigen
                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And
                        ConfigurationManager.SpalteAnzeigenArbeitsbereich = False Then

                    Else
                        ' Columns 1 to 4 are filled in every mode, unless Benutzerdefiniert has
                        ' them unticked. A skipped cell keeps its previous text and the visibility
                        ' set by SpaltenAnzeigen.
                        curCtl = Me.TlpInhalt.GetControlFromPosition(1, rowindex)
                        If curCtl IsNot Nothing Then
                            curCtl.Text = zeile.Arbeitsbereich
                            curCtl.Visible = True
                        End If
                    End If


                    ' Spalte Arbeitsumgebung anzeigen
                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And
                        ConfigurationManager.SpalteAnzeigenArbeitsumgebung = False Then

                    Else
                        curCtl = Me.TlpInhalt.GetControlFromPosition(2, rowindex)
                        If curCtl IsNot Nothing Then
                            curCtl.Text = zeile.Arbeitsumgebung
                            curCtl.Visible = True
                        End If
                    End If


                    ' Spalte Teilbereich anzeigen
                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And
                        ConfigurationManager.SpalteAnzeigenTeilbereich = False Then

                    Else
                        curCtl = Me.TlpInhalt.GetControlFromPosition(3, rowindex)
                        If curCtl IsNot Nothing Then
                            curCtl.Text = zeile.Teilbereich
                            curCtl.Visible = True
                        End If
                    End If


                    ' Spalte Gefährdung anzeigen
                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And
                        ConfigurationManager.SpalteAnzeigenGefaehrdung = False Then

                    Else
                        curCtl = Me.TlpInhalt.GetControlFromPosition(4, rowindex)
                        If curCtl IsNot Nothing Then
                            Dim rtxgef As RichTextBox = DirectCast(curCtl, RichTextBox)

                            Try
                                ' The stored text is expected to be RTF, with leading whitespace
                                ' trimmed. If the RichTextBox rejects it, the cell is reset to a
                                ' minimal empty RTF document and the plain-text version of the
                                ' field is shown instead.
                                rtxgef.Rtf = zeile.Gefaehrdung.TrimStart()
                            Catch ex As Exception
                                rtxgef.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf & "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                rtxgef.Text = zeile.GefaehrdungTEXT
                            End Try

                            ' ZoomFactor is set after the content, per cell, so every refill
                            ' applies the current zoom again.
                            rtxgef.ZoomFactor = Me.Zoomfaktor
                            rtxgef.Visible = True
                            rtxgef.Refresh()
                            rtxgef = Nothing

                        End If
                    End If


                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then

                    Else
                        ' Spalte Anhänge anzeigen
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or
                            ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And
                            ConfigurationManager.SpalteAnzeigenAnhaenge Then

                            ' In VB, And binds more tightly than Or, so the condition reads
                            ' Vollständig Or (Benutzerdefiniert And setting). Kompakt therefore
                            ' fills none of columns 5 to 9, and those cells keep their old content
                            ' at zero width.
                            curCtl = Me.TlpInhalt.GetControlFromPosition(5, rowindex)
                            If curCtl IsNot Nothing Then
                                With DirectCast(curCtl, BeurteilungAnhaenge)
                                    ' The attachment control receives both the counts and the
                                    ' lists of images and documents of the row.
                                    .AnzahlBilder = zeile.GefaehrdungsBilder.Count
                                    .AnzahlDokumente = zeile.GefaehrdungsDokumente.Count
                                    .Bilder = zeile.GefaehrdungsBilder
                                    .Dokumente = zeile.GefaehrdungsDokumente
                                    .Visible = True
                                    curCtl.Visible = True
                                End With
                            End If
                        End If


                        ' Risiko anzeigen
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or
                            ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And
                            ConfigurationManager.SpalteAnzeigenRisiko Then

                            ' The risk control in column 6 gets both the risk value and the
                            ' evaluation method of the row.
                            curCtl = Me.TlpInhalt.GetControlFromPosition(6, rowindex)
                            If curCtl IsNot Nothing Then
                                Dim ctlRisiko = DirectCast(curCtl, BeurteilungRisiko)
                                ctlRisiko.Visible = True
                                ctlRisiko.AnzuzeigendesRisiko = zeile.RisikoRisiko
                                ctlRisiko.AnzuzeigendeBewertungsmethode = zeile.RisikoBewertungsmethode
                                curCtl.Visible = True
                            End If
                        End If
                    End If


                    ' Spalte Schutzmaßnahmen anzeigen
                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or
                        ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And
                        ConfigurationManager.SpalteAnzeigenSchutzmassnahmen Then

                        ' The same field in two positions: column 5 in Redaktion and column 7 in
                        ' the risk layout, as in ZeilenControlsErzeugen.
                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            curCtl = Me.TlpInhalt.GetControlFromPosition(5, rowindex)
                        Else
                            curCtl = Me.TlpInhalt.GetControlFromPosition(7, rowindex)
                        End If

                        If curCtl IsNot Nothing Then
                            Dim rtxschutzmassnahmen As RichTextBox = DirectCast(curCtl, RichTextBox)

                            Try
                                rtxschutzmassnahmen.Rtf = zeile.Schutzmassnahmen.TrimStart
                            Catch ex As Exception
                                rtxschutzmassnahmen.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf & "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                rtxschutzmassnahmen.Text = zeile.SchutzmassnahmenTEXT
                            End Try

                            rtxschutzmassnahmen.ZoomFactor = Me.Zoomfaktor
                            rtxschutzmassnahmen.Visible = True
                            rtxschutzmassnahmen.Refresh()
                            rtxschutzmassnahmen = Nothing

                            curCtl.Visible = True
                        End If
                    End If


                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then

                    Else
                        ' Spalte wer wann wie anzeigen
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or
                            ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And
                            ConfigurationManager.SpalteAnzeigenDurchfuehrung Then

                            curCtl = Me.TlpInhalt.GetControlFromPosition(8, rowindex)
                            If curCtl IsNot Nothing Then
                                Dim ctlWerWannWas As Label = CType(curCtl, Label)

                                ' Builds a three-part text: the responsible person looked up from
                                ' the person id, the due date as dd.MM.yyyy, and Ja/Nein for done.
                                ' A missing person or date leaves the line under its heading
                                ' empty.
                                Dim Wert As String = "Verantwortlich: " & vbNewLine

                                If zeile.MassnahmeWer.HasValue Then
                                    Wert = Wert & Personal.PersonallisteNameZuIdErmitteln(zeile.MassnahmeWer)
                                End If
                                Wert = Wert & vbNewLine & vbNewLine & "Bis: " & vbNewLine
                                If zeile.MassnahmeWann.HasValue Then
                                    Wert = Wert & zeile.MassnahmeWann.Value.ToString("dd.MM.yyyy")
                                End If
                                Wert = Wert & vbNewLine & vbNewLine & "Erledigt: " & vbNewLine
                                If zeile.MassnahmeWie Then
                                    Wert = Wert & "Ja"
                                Else
                                    Wert = Wert & "Nein"
                                End If

                                ctlWerWannWas.Text = Wert

                                ctlWerWannWas.Visible = True
                            End If
                        End If


                        ' Spalte wer wann wie Wirksamkeit anzeigen
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or
                            ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And
                            ConfigurationManager.SpalteAnzeigenWirksamkeit Then

                            ' If this check disagrees with the branch check in
                            ' ZeilenControlsErzeugen, the CType to BeurteilungRisikoNachMassnahme
                            ' or Label fails on the cell that was created.
                            If Globales.AktuellesUnternehmen IsNot Nothing AndAlso
                                    Globales.AktuellesUnternehmen.Branche = Globales.Branche.BuehnenUndStudios Then

                                curCtl = Me.TlpInhalt.GetControlFromPosition(9, rowindex)
                                If curCtl IsNot Nothing Then
                                    Dim ctlRisikoDanach As BeurteilungRisikoNachMassnahme = CType(curCtl, BeurteilungRisikoNachMassnahme)

                                    Dim Wert As String = "Beurteilt von: " & vbNewLine
                                    If zeile.WirksamkeitWer.HasValue Then
                                        Wert = Wert & Personal.PersonallisteNameZuIdErmitteln(zeile.WirksamkeitWer)
                                    End If
                                    Wert = Wert & vbNewLine & vbNewLine & "Am: " & vbNewLine

                                    If zeile.WirksamkeitWann.HasValue Then
                                        Wert = Wert & zeile.WirksamkeitWann.Value.ToString("dd.MM.yyyy")
                                    End If

                                    ctlRisikoDanach.AnzuzeigenderTextWerWann = Wert
                                    ctlRisikoDanach.AnzuzeigendesRisiko = zeile.WirksamkeitRisikoRisiko
                                    ctlRisikoDanach.Visible = True
                                End If
                            Else
                                ' Outside BuehnenUndStudios, column 9 is the Label from
                                ' ZeilenControlsErzeugen and gets a three-part text like
                                ' Durchführung.
                                curCtl = Me.TlpInhalt.GetControlFromPosition(9, rowindex)
                                If curCtl IsNot Nothing Then
                                    Dim ctlWerWannWas As Label = CType(curCtl, Label)

                                    Dim Wert As String = "Beurteilt von: " & vbNewLine
                                    If zeile.WirksamkeitWer.HasValue Then
                                        Wert = Wert & Personal.PersonallisteNameZuIdErmitteln(zeile.WirksamkeitWer)
                                    End If
                                    Wert = Wert & vbNewLine & vbNewLine & "Am: " & vbNewLine
                                    If zeile.WirksamkeitWann.HasValue Then
                                        Wert = Wert & zeile.WirksamkeitWann.Value.ToString("dd.MM.yyyy")
                                    End If
                                    Wert = Wert & vbNewLine & vbNewLine & "Wirksam: " & vbNewLine
                                    ' WirksamkeitWie is nullable here: without a value the cell
                                    ' shows "Nicht überprüft", not "Nein".
                                    If zeile.WirksamkeitWie.HasValue Then
                                        If zeile.WirksamkeitWie Then
                                            Wert = Wert & "Ja"
                                        Else
                                            Wert = Wert & "Nein"
                                        End If
                                    Else
                                        Wert = Wert & "Nicht überprüft"
                                    End If

                                    ctlWerWannWas.Text = Wert

                                    ctlWerWannWas.Visible = True
                                End If
                            End If

                        End If
                    End If


                    ' Spalte Kommentar anzeigen
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        ' Kommentar is column 6 in Redaktion (ColsRedaktion.col10_Kommentar).
                        curCtl = Me.TlpInhalt.GetControlFromPosition(6, rowindex)
                        If curCtl IsNot Nothing Then
                            curCtl.Text = zeile.Kommentar
                            curCtl.Visible = True
                        End If
                    End If

                    ' Einfärben
                    Dim spalten As Integer()
                    ' Colouring goes through every column of the active layout by enum value.
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        spalten = CType([Enum].GetValues(GetType(ColsRedaktion)), Integer())
                    Else
                        spalten = CType([Enum].GetValues(GetType(Cols)), Integer())
                    End If
                    For Each cci In spalten
                        ' Hidden rows get the inactive colour, all others the normal colour.
                        If zeile IsNot Nothing AndAlso zeile.IstAusgeblendet Then
                            Me.TlpInhalt.GetControlFromPosition(cci, rowindex).BackColor = Globales.AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(cci, rowindex).ForeColor = Color.Black
                        Else
                            Me.TlpInhalt.GetControlFromPosition(cci, rowindex).BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(cci, rowindex).ForeColor = Color.Black
                        End If

                        ' A selected row then gets the selection colour, even if it is hidden.
                        If zeile IsNot Nothing AndAlso zeile.AnzeigeZeileAusgewaehlt Then
                            Me.TlpInhalt.GetControlFromPosition(cci, rowindex).BackColor = Globales.AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(cci, rowindex).ForeColor = Color.Black
                        End If

                        ' Column 0 finally takes the header colour, whatever was set before.
                        If cci = 0 Then
                            Me.TlpInhalt.GetControlFromPosition(cci, rowindex).BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                            Me.TlpInhalt.GetControlFromPosition(cci, rowindex).ForeColor = Color.Black
                        End If
                    Next
                Else

                    ' Zeilen ohne Inhalt unsichtbar schalten

                    For col = 0 To Me.TlpInhalt.ColumnCount - 1
                        ' A slot past the end of the list has all its cells hidden rather than
                        ' removed, so it can be filled again on the next scroll.
                        Me.TlpInhalt.GetControlFromPosition(col, rowindex).Visible = False
                    Next

                End If


            Next


            ' Danach alle übrigen Controls ausblenden
            For rowIndex = AnzahlDarstellbarerZeilen To Me.TlpInhalt.RowCount - 1
                ' Slots created for a taller panel are hidden. Each cell has its own Try, because
                ' a missing cell makes GetControlFromPosition return Nothing.
                For colIndex = 0 To Me.TlpInhalt.ColumnCount - 1
                    Try
                        Me.TlpInhalt.GetControlFromPosition(colIndex, rowIndex).Visible = False
                    Catch ex As Exception
                        Call NLogger.Log.Error(ex)
                    End Try
                Next
            Next

            ' Focus goes to the grid, which runs TlpInhalt_GotFocus and so applies the stored
            ' scroll positions.
            Me.TlpInhalt.Select()

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        Finally
            ' Layout is resumed only if it was suspended. The cursor is reset whenever a form
            ' exists, including after the early returns.
            If LayoutAngehalten Then
                Me.TlpInhalt.ResumeLayout()
            End If
            If Me.ParentForm IsNot Nothing Then
                Me.ParentForm.Cursor = Cursors.Default
            Else
                NLogger.Log.Debug("System.NullReferenceException  verhindert")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Applies the column view mode to header and body alike. Hidden columns are collapsed to
    ''' absolute width 0 (minBreite) rather than removed. Afterwards the rows are redrawn keeping
    ''' the top row, and Skalieren computes the zoom for the new visible width.
    ''' </summary>
    Public Sub SpaltenAnzeigen()
        Call NLogger.Log.Trace("")

        Try
            Dim minBreite As Integer = 0

            Dim Controls As New List(Of AllevanTableLayoutPanel) From {Me.TlpKopf, Me.TlpInhalt}
            For Each Ctl As AllevanTableLayoutPanel In Controls

                ' First every column 1 to 9 becomes a visible Percent column, clearing what the
                ' previous mode set, so only the widths below decide what is shown.
                For col = 1 To 9
                    Ctl.ColumnStyles(col).SizeType = SizeType.Percent

                    For row = 0 To Ctl.RowCount - 1
                        Dim zelle As Control = Ctl.GetControlFromPosition(col, row)
                        If zelle IsNot Nothing Then
                            zelle.Visible = True
                        End If
                    Next
                Next
            Next

            ' Percent widths are shared out relative to each other after the absolute columns have
            ' their pixels, so they need not add up to 100.
            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case GefbuInhalteAnsichtmodus.Kompakt

                    For Each Ctl As AllevanTableLayoutPanel In Controls
                        Ctl.SuspendLayout()

                        ' Kompakt in Redaktion: 7+7+7+39+40 percent, with Kommentar collapsed to 0
                        ' px.
                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            Ctl.ColumnStyles(1).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(1).Width = 7

                            Ctl.ColumnStyles(2).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(2).Width = 7

                            Ctl.ColumnStyles(3).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(3).Width = 7

                            Ctl.ColumnStyles(4).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(4).Width = 39


                            Ctl.ColumnStyles(5).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(5).Width = 40

                            Ctl.ColumnStyles(6).SizeType = SizeType.Absolute
                            Ctl.ColumnStyles(6).Width = minBreite

                        Else
                            ' Kompakt in the risk view keeps only columns 1 to 4 (10, 10, 10, 23)
                            ' and collapses columns 5 to 9, matching the 867 px that
                            ' BreiteAllerAusgeblendeteSpalten100Prozent subtracts.
                            Ctl.ColumnStyles(1).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(1).Width = 10

                            Ctl.ColumnStyles(2).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(2).Width = 10

                            Ctl.ColumnStyles(3).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(3).Width = 10

                            Ctl.ColumnStyles(4).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(4).Width = 23

                            For i = 5 To 9
                                Ctl.ColumnStyles(i).SizeType = SizeType.Absolute
                                Ctl.ColumnStyles(i).Width = minBreite
                            Next
                        End If
                        Ctl.ResumeLayout()
                    Next

                Case GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    Call NLogger.Log.Debug("Ansichtmodus & " & ConfigurationManager.SpaltenAnsichtmodus.ToString)
                    For Each Ctl As AllevanTableLayoutPanel In Controls

                        Ctl.SuspendLayout()

                        ' Erste Spalte immer mit fester Breite
                        Ctl.ColumnStyles(0).SizeType = SizeType.Absolute
                        ' 61 is the same as ColsBreiten.col00_ZeilenAktion.
                        Ctl.ColumnStyles(0).Width = 61


                        ' Ansonsten nach Einstellung
                        If ConfigurationManager.SpalteAnzeigenArbeitsbereich Then
                            Ctl.ColumnStyles(1).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(1).Width = 10
                        Else
                            Ctl.ColumnStyles(1).SizeType = SizeType.Absolute
                            Ctl.ColumnStyles(1).Width = minBreite
                        End If

                        If ConfigurationManager.SpalteAnzeigenArbeitsumgebung Then
                            Ctl.ColumnStyles(2).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(2).Width = 10
                        Else
                            Ctl.ColumnStyles(2).SizeType = SizeType.Absolute
                            Ctl.ColumnStyles(2).Width = minBreite
                        End If

                        If ConfigurationManager.SpalteAnzeigenTeilbereich Then
                            Ctl.ColumnStyles(3).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(3).Width = 10
                        Else
                            Ctl.ColumnStyles(3).SizeType = SizeType.Absolute
                            Ctl.ColumnStyles(3).Width = minBreite
                        End If

                        If ConfigurationManager.SpalteAnzeigenGefaehrdung Then
                            Ctl.ColumnStyles(4).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(4).Width = 23
                        Else
                            Ctl.ColumnStyles(4).SizeType = SizeType.Absolute
                            Ctl.ColumnStyles(4).Width = minBreite
                        End If

                        ' When shown, Anhänge and Risiko keep fixed pixel widths (40 and 70), so
                        ' they never stretch.
                        If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                            If ConfigurationManager.SpalteAnzeigenAnhaenge Then
                                Ctl.ColumnStyles(5).SizeType = SizeType.Absolute
                                Ctl.ColumnStyles(5).Width = 40
                            Else
                                Ctl.ColumnStyles(5).SizeType = SizeType.Absolute
                                Ctl.ColumnStyles(5).Width = minBreite
                            End If

                            If ConfigurationManager.SpalteAnzeigenRisiko Then
                                Ctl.ColumnStyles(6).SizeType = SizeType.Absolute
                                Ctl.ColumnStyles(6).Width = 70
                            Else
                                Ctl.ColumnStyles(6).SizeType = SizeType.Absolute
                                Ctl.ColumnStyles(6).Width = minBreite
                            End If
                        End If

                        ' In Redaktion, Schutzmaßnahmen is column 5 and Kommentar column 6 (always
                        ' 24 percent); the risk view uses columns 7, 8 and 9 instead.
                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen Then
                                Ctl.ColumnStyles(5).SizeType = SizeType.Percent
                                Ctl.ColumnStyles(5).Width = 23
                            Else
                                Ctl.ColumnStyles(5).SizeType = SizeType.Absolute
                                Ctl.ColumnStyles(5).Width = minBreite
                            End If
                        Else
                            If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen Then
                                Ctl.ColumnStyles(7).SizeType = SizeType.Percent
                                Ctl.ColumnStyles(7).Width = 23
                            Else
                                Ctl.ColumnStyles(7).SizeType = SizeType.Absolute
                                Ctl.ColumnStyles(7).Width = minBreite
                            End If
                        End If

                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            Ctl.ColumnStyles(6).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(6).Width = 24
                        Else
                            If ConfigurationManager.SpalteAnzeigenDurchfuehrung Then
                                Ctl.ColumnStyles(8).SizeType = SizeType.Percent
                                Ctl.ColumnStyles(8).Width = 12
                            Else
                                Ctl.ColumnStyles(8).SizeType = SizeType.Absolute
                                Ctl.ColumnStyles(8).Width = minBreite
                            End If

                            If ConfigurationManager.SpalteAnzeigenWirksamkeit Then
                                Ctl.ColumnStyles(9).SizeType = SizeType.Percent
                                Ctl.ColumnStyles(9).Width = 12
                            Else
                                Ctl.ColumnStyles(9).SizeType = SizeType.Absolute
                                Ctl.ColumnStyles(9).Width = minBreite
                            End If
                        End If

                        ' Counts the Percent and the shown Absolute columns among 1..colMAX;
                        ' countGesamt counts all of them, hidden columns included.
                        Dim countAbsolut As Integer = 0
                        Dim countProzentual As Integer = 0
                        Dim countGesamt As Integer = 0

                        ' colMAX is the last column of the layout: 6 in Redaktion, 9 in the risk
                        ' view.
                        Dim colMAX As Integer = 0
                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            colMAX = 6
                        Else
                            colMAX = 9
                        End If

                        For i = 1 To colMAX
                            If Ctl.ColumnStyles(i).SizeType = SizeType.Percent Then
                                countProzentual += 1
                                countGesamt += 1
                            Else
                                If Ctl.ColumnStyles(i).Width > minBreite Then countAbsolut += 1
                                countGesamt += 1
                            End If
                        Next

                        ' Equal share of 100 for each Percent column, rounded by CInt: 3 columns
                        ' give 33, 7 give 14.
                        Dim neueProzent As Integer = 0
                        If countProzentual > 0 Then
                            neueProzent = CInt(100 / countProzentual)
                        End If

                        ' Widening only happens when some column is hidden. Risk example:
                        ' Arbeitsbereich, Gefährdung, Schutzmaßnahmen, Anhänge and Risiko shown,
                        ' the rest hidden. Percent is 3, shown Absolute 2, total 9; 3 < 9−2, so
                        ' the three Percent columns go from 10/23/23 up to 33. With every column
                        ' shown: 7 Percent, 2 Absolute, and 7 < 7 fails, so the widths stay.
                        If countProzentual > 0 And countProzentual < (countGesamt - countAbsolut) Then
                            ' groesser stellen
                            For i = 1 To colMAX
                                If Ctl.ColumnStyles(i).SizeType = SizeType.Percent AndAlso Ctl.ColumnStyles(i).Width < neueProzent Then
                                    Ctl.ColumnStyles(i).Width = neueProzent
                                End If
                            Next
                        End If

                        ' Nur noch eine Spalte ist größer, dann diese volle Breite machen
                        If countProzentual < 2 Then
                            ' With fewer than two Percent columns, one column is made to fill the
                            ' width. The scan runs from the last column down, records every column
                            ' wider than 0, and stops at the first Percent column.
                            Dim letzteQualifizierteSpalteMax As Integer = 0
                            For i = colMAX To 1 Step -1
                                If Ctl.ColumnStyles(i).Width > minBreite Then
                                    letzteQualifizierteSpalteMax = i

                                    ' Example: only Gefährdung and Risiko shown. Column 6 (70 px)
                                    ' is recorded, then column 4 (Percent) stops the scan and gets
                                    ' 100 percent. With only Anhänge and Risiko shown there is no
                                    ' Percent column, so the scan ends at column 5 and that column
                                    ' becomes 100 percent.
                                    If Ctl.ColumnStyles(i).SizeType <> SizeType.Absolute Then
                                        Exit For
                                    End If
                                End If
                            Next
                            ' A result of 0 means every column has width 0; the styles are then
                            ' left unchanged.
                            If letzteQualifizierteSpalteMax > 0 Then
                                Ctl.ColumnStyles(letzteQualifizierteSpalteMax).SizeType = SizeType.Percent
                                Ctl.ColumnStyles(letzteQualifizierteSpalteMax).Width = 100
                            End If
                        End If
                        Ctl.ResumeLayout()
                    Next

                Case GefbuInhalteAnsichtmodus.Vollständig
                    Call NLogger.Log.Debug("Ansichtmodus & " & ConfigurationManager.SpaltenAnsichtmodus.ToString)
                    For Each Ctl As AllevanTableLayoutPanel In Controls
                        Ctl.SuspendLayout()

                        ' Vollständig gives fixed widths to every column of the layout, with no
                        ' redistribution.
                        Ctl.ColumnStyles(0).SizeType = SizeType.Absolute
                        Ctl.ColumnStyles(0).Width = 61

                        Ctl.ColumnStyles(1).SizeType = SizeType.Percent
                        Ctl.ColumnStyles(1).Width = 10

                        Ctl.ColumnStyles(2).SizeType = SizeType.Percent
                        Ctl.ColumnStyles(2).Width = 10

                        Ctl.ColumnStyles(3).SizeType = SizeType.Percent
                        Ctl.ColumnStyles(3).Width = 10

                        Ctl.ColumnStyles(4).SizeType = SizeType.Percent
                        Ctl.ColumnStyles(4).Width = 23

                        If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                            Ctl.ColumnStyles(5).SizeType = SizeType.Absolute
                            Ctl.ColumnStyles(5).Width = 40

                            Ctl.ColumnStyles(6).SizeType = SizeType.Absolute
                            Ctl.ColumnStyles(6).Width = 70
                        End If

                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            Ctl.ColumnStyles(5).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(5).Width = 23
                        Else
                            Ctl.ColumnStyles(7).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(7).Width = 23
                        End If

                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            Ctl.ColumnStyles(6).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(6).Width = 24
                        Else
                            Ctl.ColumnStyles(8).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(8).Width = 12

                            Ctl.ColumnStyles(9).SizeType = SizeType.Percent
                            Ctl.ColumnStyles(9).Width = 12
                        End If
                        Ctl.ResumeLayout()
                    Next
            End Select
            ' The redraw keeps the top row. Skalieren then computes the zoom for the new visible
            ' width and sizes the scroll area.
            Me.ZeilenAnzeigen(-1)

            Call Me.Skalieren()

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows of Globales.AktuelleBeurteilung and shows them from the top, with both scroll
    ''' positions reset and the edit mode taken from the argument.
    ''' </summary>
    Public Sub ZeilenFuerAktuelleBeurteilungLadenUndAnzeigen(Optional bearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        Call NLogger.Log.Trace("")

        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor

            ' Sbar.Value is set to 0 here; LastVerticalScrollPostion is reset later by
            ' VerticalAuf0Scrollen.
            Me.Sbar.Value = 0
            Me.BearbeitungsModus = bearbeitungsModus

            ' GefaehrdungsZeilenLaden fills the assessment's list, and every display step after it
            ' works on that list.
            Call Globales.AktuelleBeurteilung.GefaehrdungsZeilenLaden()
            Call Me.ZeilenAnzeigen(-2)

            ' Scrollbar und Scrollposition zurücksetzen
            Me.HorizontalAuf0Scrollen()
            Me.VerticalAuf0Scrollen()
            Me.RTFZoomen()

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        Finally
            If Me.ParentForm IsNot Nothing Then
                Me.ParentForm.Cursor = Cursors.Default
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Disposes every cell control, then empties TlpInhalt and sets RowCount to 0, so
    ''' ZeilenControlsErzeugen rebuilds from slot 0.
    ''' </summary>
    Private Sub ZeilenLeeren()
        Call NLogger.Log.Trace("")

        ' The loop runs over a ToList snapshot, because disposing a control removes it from its
        ' parent's Controls collection, which would change the collection while it is being
        ' enumerated.
        For Each ctl As Control In Me.TlpInhalt.Controls.Cast(Of Control)().ToList()
            Call ControlsDisposen(ctl)
        Next

        Me.TlpInhalt.Controls.Clear()
        Me.TlpInhalt.RowCount = 0

    End Sub

    ''' <summary>
    ''' Disposes a control after first recursing into its children.
    ''' </summary>
    Private Sub ControlsDisposen(ctl As Control)
        Call NLogger.Log.Trace("")

        If ctl.Controls.Count > 0 Then
            For Each c As Control In ctl.Controls
                Call ControlsDisposen(c)
            Next
        End If

        ctl.Dispose()
        ctl = Nothing

    End Sub

    ''' <summary>
    ''' Scrolls by whole rows: the count is multiplied by LargeChange. With 209 px per step, -1
    ''' moves the stored position one row up.
    ''' </summary>
    Protected Friend Sub VerticalScrollen(verschiebung As Integer)
        Call NLogger.Log.Trace("")

        ' Verschiebung in Scrollbar-Schritten
        verschiebung = verschiebung * Sbar.LargeChange

        ' Only the stored position changes here; VerticalScrollen applies it to Sbar.
        Me.LastVerticalScrollPostion = Me.LastVerticalScrollPostion + verschiebung
        Call Me.VerticalScrollen()
    End Sub

    ''' <summary>
    ''' Writes the stored vertical position into Sbar, clamped to its Minimum and Maximum. Setting
    ''' Value in code does not raise Sbar.Scroll, so this moves only the bar and does not redraw any
    ''' rows.
    ''' </summary>
    Protected Friend Sub VerticalScrollen()
        Call NLogger.Log.Trace("")

        Try
            Dim ClipReset As Boolean = False
            ' The stored value is left as it is, even when it is out of range; only the value
            ' written to Sbar is clamped.
            If Me.LastVerticalScrollPostion < Me.Sbar.Minimum Then
                Me.Sbar.Value = Me.Sbar.Minimum
                ClipReset = True
            ElseIf Me.LastVerticalScrollPostion > Me.Sbar.Maximum Then
                Me.Sbar.Value = Me.Sbar.Maximum
                ClipReset = True
            Else
                Me.Sbar.Value = Me.LastVerticalScrollPostion
                Me.Sbar.Value = Me.LastVerticalScrollPostion
            End If

            ' If clamping happened, the step is recomputed as Maximum divided by the row count.
            If ClipReset And Me.AnzuzeigendeZeilen.Count > 0 Then
                Me.Sbar.LargeChange = Me.Sbar.Maximum / Me.AnzuzeigendeZeilen.Count
                Me.Sbar.SmallChange = Me.Sbar.LargeChange
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Writes the stored horizontal offset into the body panel, clamped to its scroll range, and
    ''' then PerformLayout on PnlInhalt makes the change take effect.
    ''' </summary>
    <DebuggerStepThrough>
    Protected Friend Sub HorizontalScrollen()
        Call NLogger.Log.Trace("")

        Try
            If Me.LastHorizontalScrollPostion < Me.PnlInhaltScrollbarXauto.HorizontalScroll.Minimum Then
                Me.PnlInhaltScrollbarXauto.HorizontalScroll.Value = Me.PnlInhaltScrollbarXauto.HorizontalScroll.Minimum
            ElseIf Me.LastHorizontalScrollPostion > Me.PnlInhaltScrollbarXauto.HorizontalScroll.Maximum Then
                Me.PnlInhaltScrollbarXauto.HorizontalScroll.Value = Me.PnlInhaltScrollbarXauto.HorizontalScroll.Maximum
            Else
                Me.PnlInhaltScrollbarXauto.HorizontalScroll.Value = Me.LastHorizontalScrollPostion
                Me.PnlInhaltScrollbarXauto.HorizontalScroll.Value = Me.LastHorizontalScrollPostion
            End If

            ' The header panel gets the same stored offset, so the header columns stay above their
            ' body columns.
            Me.PnlKopfScrollbarXversteckt.HorizontalScroll.Value = Me.LastHorizontalScrollPostion

            Me.PnlInhalt.PerformLayout()

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the horizontal offset to 0 in both panels and lays each of them out again.
    ''' </summary>
    Private Sub HorizontalAuf0Scrollen()
        Call NLogger.Log.Trace("")

        Try
            Me.LastHorizontalScrollPostion = 0

            Me.PnlKopfScrollbarXversteckt.HorizontalScroll.Value = Me.LastHorizontalScrollPostion
            Me.PnlInhaltScrollbarXauto.HorizontalScroll.Value = Me.LastHorizontalScrollPostion
            Me.PnlInhaltScrollbarXauto.PerformLayout()
            Me.PnlKopfScrollbarXversteckt.PerformLayout()

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the stored vertical position to 0 and applies it to Sbar.
    ''' </summary>
    Private Sub VerticalAuf0Scrollen()
        Call NLogger.Log.Trace("")

        Try
            Me.LastVerticalScrollPostion = 0
            Call Me.VerticalScrollen()

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves a row and, for an existing row, the assessment as well. It returns the last
    ''' ReturnValue produced, with a prefixed message on failure.
    ''' </summary>
    Private Function ZeileSpeichern(ByRef zeile As GefaehrdungsZeile, zeileIstNeu As Boolean) As ReturnValue
        Call NLogger.Log.Trace("")

        Dim RV As New ReturnValue(False)

        Try
            ' The flag passed to SpeichernInDB is the opposite of zeileIstNeu: False for a new
            ' row, True for an existing one.
            RV = zeile.SpeichernInDB(Not zeileIstNeu)

            If RV = True Then
                ' For a new row, success only means that the row itself was stored; the assessment
                ' is not saved again.
                If Not zeileIstNeu Then
                    ' Nur bei bestehenden Zeilen die Beurteilung aktualisieren
                    If Globales.AktuelleBeurteilung IsNot Nothing Then
                        RV = Globales.AktuelleBeurteilung.SpeichernInDB
                        If RV = False Then
                            RV.Message = "Die Beurteilung konnte nicht aktualisiert werden!" & vbNewLine & RV.Message
                        End If
                    End If
                End If
            Else
                RV.Message = "Die Zeile konnte nicht gespeichert werden!" & vbNewLine & RV.Message
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
            RV.Message = "Der Datensatz konnte nicht aktualisiert werden!" & vbNewLine & ex.Message
        End Try

        Return RV
    End Function


    ''' <summary>
    ''' Shows the catalog search as a modal dialog and, if rows were taken over, creates them
    ''' through ZeileNeuAnlegen. It returns that method's ReturnValue, or failure when nothing was
    ''' taken over.
    ''' </summary>
    Friend Function ZeileNeuAusKatalog(Optional neueZeilen As ZeileNeuAngelegtEventArgs = Nothing) As ReturnValue
        Call NLogger.Log.Trace("")

        Dim RV As New ReturnValue(False)

        ' Katalogsuche anzeigen
        Try
            ' If configured, the wizard window is hidden while the dialog is open. The Finally
            ' shows it again, also after an error.
            If ConfigurationManager.WizardAnzeigen AndAlso Globales.Wizard IsNot Nothing Then
                Globales.Wizard.Visible = False
            End If

            ' With a parent form, the dialog is owned by that form and stays in front of it.
            With CType(KatalogSucheFormular.CreateInstance, KatalogSucheFormular)

                If Me.ParentForm IsNot Nothing Then
                    .ShowDialog(Me.ParentForm)
                Else
                    .ShowDialog()
                End If
                ' Nur bei Übernahme Zeilen anlegen
                If .ZeilenUebernommen AndAlso .GewaehlteZeilenIds.Count > 0 Then
                    ' Aktuelle Zeile = Markierte Zeile
                    If neueZeilen Is Nothing Then
                        ' Either creates new event args with the chosen ids or sets the ids on the
                        ' args that were passed in.
                        neueZeilen = New ZeileNeuAngelegtEventArgs(.GewaehlteZeilenIds)
                    Else
                        neueZeilen.KatalogzeilenIds = .GewaehlteZeilenIds
                    End If
                    ' Without a clicked row, the new rows go after the marked row, or after the
                    ' last row when none is marked.
                    If neueZeilen.ZeileGeklickt Is Nothing Then
                        neueZeilen.ZeileGeklickt = MarkierteZeileErmitteln(True)
                    End If
                    RV = Me.ZeileNeuAnlegen(Me, neueZeilen)
                End If
            End With

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
            RV.SetValues(False, ex.Message)
        Finally
            If ConfigurationManager.WizardAnzeigen AndAlso Globales.Wizard IsNot Nothing Then
                Globales.Wizard.Visible = True
            End If
        End Try

        Return RV
    End Function


    ''' <summary>
    ''' Inserts new rows into the current assessment. An empty id list creates one blank row;
    ''' otherwise each catalog id becomes a new saved row. Errors while saving show a message and
    ''' stop the method.
    ''' </summary>
    Friend Function ZeileNeuAnlegen(sender As Object, e As ZeileNeuAngelegtEventArgs) As ReturnValue
        Call NLogger.Log.Trace("")

        Dim RV As New ReturnValue(False)

        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor
            ' Blank-row path: the row is saved first, then placed after the clicked row or
            ' appended at the end, and then the new order is saved.
            If e.KatalogzeilenIds.Count = 0 Then
                ' Leere Zeile anlegen
                Dim z As New GefaehrdungsZeile With {.GefaehrdungsbeurteilungId = AktuelleBeurteilung.Id}

                RV = Me.ZeileSpeichern(z, True)

                If RV.Success = False Then
                    RV.Message = "Fehler beim Speichern der Zeile: " & vbNewLine & RV.Message
                    AuswahlDialog.SingleUse(RV.Message, MsgBoxStyle.Exclamation, "Fehler")
                    ' Exit Try skips the insert and the redraw; the Finally still resets the
                    ' cursor.
                    Exit Try
                End If

                ' The insert position is one after the clicked row, found by Id. If the Id is not
                ' in the list, IndexOf gives -1 and the row goes to position 0.
                If e.ZeileGeklickt IsNot Nothing Then
                    ' Nach der aufrufenden Zeile einfügen
                    AktuelleBeurteilung.GefaehrdungsZeilen.Insert(AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x.Id = e.ZeileGeklickt.Id).FirstOrDefault) + 1, z)
                Else
                    ' Ohne bestimmten Bezug anhängen
                    AktuelleBeurteilung.GefaehrdungsZeilen.Add(z)
                End If

                ' List order is the row order, so the order is saved after every insert, delete
                ' and move.
                Call Globales.AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB()

                Call Me.ZeilenAnzeigen(-1)
                Me.HorizontalScrollen()
                Call Me.VerticalScrollen()
                Call Me.RTFZoomen()

            Else
                ' Zeilen aus dem Katalog übernehmen
                Dim dv As New DataView(Katalog.Daten)
                Dim dt = dv.ToTable
                ' Katalogspalten entfernen
                For i = dt.Columns.Count - 1 To 0 Step -1
                    ' Works on a copy of Katalog.Daten. Columns with the prefix Katalog_ or
                    ' KatalogVersion_ are removed, walking backwards so that a removal does not
                    ' skip the next column.
                    Dim sp As DataColumn = dt.Columns(i)
                    ' KatalogZeile_Id does not start with Katalog_, so it is kept; the RowFilter
                    ' below needs it.
                    If sp.ColumnName.StartsWith("Katalog_") Or sp.ColumnName.StartsWith("KatalogVersion_") Then
                        dt.Columns.Remove(sp)
                    End If
                Next
                dv = New DataView(dt)

                If e.KatalogzeilenIds.Count > 0 Then
                    Dim Einfuegeindex As Integer = 0
                    For i = 0 To e.KatalogzeilenIds.Count - 1
                        ' One catalog row per id. If an id has no match, dv(0) throws and the
                        ' Catch shows an error; rows inserted before that stay in the list.
                        dv.RowFilter = "KatalogZeile_Id=" & e.KatalogzeilenIds(i)
                        Dim z As New GefaehrdungsZeile(New KatalogZeile(dv(0).Row)) With {.GefaehrdungsbeurteilungId = AktuelleBeurteilung.Id}

                        RV = ZeileSpeichern(z, True)

                        If RV.Success = False Then
                            RV.Message = "Fehler beim Speichern der Zeile: " & vbNewLine & RV.Message
                            AuswahlDialog.SingleUse(RV.Message, MsgBoxStyle.Exclamation, "Fehler")
                            Exit Try
                        End If

                        ' Einfügeindex bestimmen
                        If i = 0 Then
                            ' Only the first id sets the start position; later ids follow directly
                            ' after it. Example: clicked row at index 3 and ids [a, b] give a at 4
                            ' and b at 5. Without a clicked row the start stays 0, so catalog rows
                            ' go to the top, while blank rows go to the end.
                            If e.ZeileGeklickt IsNot Nothing Then
                                ' Nach der aufrufenden Zeile einfügen
                                Einfuegeindex = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x.Id = e.ZeileGeklickt.Id).FirstOrDefault) + 1
                            End If
                        End If

                        ' The position moves on after each insert, so the rows keep the order of
                        ' the chosen ids.
                        AktuelleBeurteilung.GefaehrdungsZeilen.Insert(Einfuegeindex, z)
                        Einfuegeindex = Einfuegeindex + 1
                    Next
                    Call Globales.AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB()
                End If

                ' A clicked row that IstEigentlichLeer is replaced by the catalog rows.
                ' ZeileLoeschen with ohneNachfrage True deletes it and redraws the grid itself, so
                ' no separate redraw is needed on that path.
                If e.ZeileGeklickt IsNot Nothing AndAlso e.ZeileGeklickt.IstEigentlichLeer Then
                    ' Die markierte (leere) Zeile wieder löschen
                    Call Me.ZeileLoeschen(sender, New ZeileBearbeitenEventArgs(e.ZeileGeklickt), True)
                Else
                    Call Me.ZeilenAnzeigen(-1)
                    Me.HorizontalScrollen()
                    Call Me.VerticalScrollen()
                    Call Me.RTFZoomen()
                End If

                ' The hint is skipped once it has been suppressed in ConfigurationManager under
                ' this dialog name.
                If Not ConfigurationManager.DialogVerbergen(DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString) Then
                    ' Hinweis, dass die übernommenen Texte anzupassen sind
                    Dim DNAZ As New HinweisMitNichtMehrAnzeigen("Die gewählten Zeilen wurden eingefügt." & vbNewLine & vbNewLine &
                                         "Bitte beachten Sie:" & vbNewLine &
                                         "Sie müssen die Inhalte der soeben kopierten Vorlagen noch an die individuellen Gegebenheiten in Ihrem Unternehmen anpassen!",
                                         DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString, "Anpassung erforderlich") With
                    {.StartPosition = FormStartPosition.CenterScreen}
                    DNAZ.ShowDialog()
                End If
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)

            AuswahlDialog.SingleUse("Fehler beim Einfügen der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")

        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try

        Return RV
    End Function


    ''' <summary>
    ''' Toggles the hidden flag of a row, copies it to ZeilenAktion, saves the row and the
    ''' assessment, and redraws.
    ''' </summary>
    Friend Sub ZeileAusblendenEinblenden(sender As Object, e As ZeileBearbeitenEventArgs)
        Call NLogger.Log.Trace("")

        Try
            ' Ausblendstatus invertieren und speichern

            Dim var As Boolean = e.ZeileGeklickt.IstAusgeblendet

            ' The old value is kept in var, so both places can be reset to it if saving fails.
            e.ZeileGeklickt.IstAusgeblendet = Not var
            Me.ZeilenAktion.AusblendenEinblendenIstAusgeblendet = Not var

            Dim RV As ReturnValue = Me.ZeileSpeichern(e.ZeileGeklickt, False)
            If RV = True Then
                Call Me.ZeilenAnzeigen(-1)
                Me.HorizontalScrollen()
                Call Me.VerticalScrollen()
                Call Me.RTFZoomen()
            Else
                ' If saving fails, the row and ZeilenAktion both get the old value back, so the
                ' display matches what is stored.
                e.ZeileGeklickt.IstAusgeblendet = var
                Me.ZeilenAktion.AusblendenEinblendenIstAusgeblendet = var
                AuswahlDialog.SingleUse("Fehler beim Aktualisieren der ausgeblendeten/eingeblendeten Zeile: " & vbNewLine & RV.Message,
                                        MsgBoxStyle.Exclamation, "Fehler")
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Ausblenden/Einblenden der Zeile: " & vbNewLine & ex.Message,
                                        MsgBoxStyle.Critical, "Fehler")
        End Try

    End Sub


    ''' <summary>
    ''' Saves a row whose Bearbeitungsstatus the caller has already changed.
    ''' </summary>
    Friend Sub ZeileBearbeitungsstandSetzen(sender As Object, e As ZeileBearbeitenEventArgs)
        Call NLogger.Log.Trace("")

        Try
            ' ZeileGeklickt ist bereits aktualisiert - Bearbeitungsstand auch
            Dim RV As ReturnValue = Me.ZeileSpeichern(e.ZeileGeklickt, False)
            If RV = True Then
                ' ZeilenAktion shows the new status only after a successful save; on failure, the
                ' changed status stays on the row object.
                Me.ZeilenAktion.BearbeitungsstandStatus = CType(e.ZeileGeklickt.Bearbeitungsstatus, Globales.Bearbeitungsstatus)

                Call Me.ZeilenAnzeigen(-1)
                Me.HorizontalScrollen()
                Call Me.VerticalScrollen()
                Call Me.RTFZoomen()
            Else
                AuswahlDialog.SingleUse("Fehler beim Aktualisieren der Zeile: " & vbNewLine & RV.Message,
                                        MsgBoxStyle.Exclamation, "Fehler")
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Setzen des Bearbeitungsstands: " & vbNewLine & ex.Message,
                                        MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a row after a suitable confirmation. The database delete comes first; only if it
    ''' succeeds is the row removed from the list by Id and the new order saved.
    ''' </summary>
    Friend Sub ZeileLoeschen(sender As Object, e As ZeileBearbeitenEventArgs, Optional ohneNachfrage As Boolean = False)
        Call NLogger.Log.Trace("")

        Try
            Dim wirklichLoeschen As Boolean = False
            ' ohneNachfrage skips every question; ZeileNeuAnlegen uses it to remove an empty
            ' placeholder row.
            If ohneNachfrage Then
                wirklichLoeschen = True
            ElseIf e.ZeileGeklickt.IstBasiszeile Then ' Bei Basiszeilen Ausblenden anbieten
                ' For a base-catalog row that is not hidden, hiding is offered first: Ja hides it,
                ' Nein deletes it, anything else keeps it.
                If Not e.ZeileGeklickt.IstAusgeblendet Then

                    Dim entscheidung As New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie die Zeile lieber nur ausblenden statt sie zu löschen?", New List(Of String) From {"Ja", "Nein", "Abbrechen"}, "Ja", "Abbrechen", "Zeile ausblenden?")
                    entscheidung.ShowDialog()

                    Select Case entscheidung.SelectedOption
                        Case "Ja"
                            Call Me.ZeileAusblendenEinblenden(sender, CType(e, ZeileBearbeitenEventArgs))
                        Case "Nein"
                            wirklichLoeschen = True
                        Case Else
                            ' Nicht löschen
                    End Select
                Else
                    ' A base row that is already hidden only gets a Ja/Abbrechen confirmation.
                    Dim entscheidung As New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie diese Zeile wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Zeil löschen?")
                    entscheidung.ShowDialog()

                    Select Case entscheidung.SelectedOption
                        Case "Ja"
                            wirklichLoeschen = True
                        Case Else
                            ' Nicht löschen
                    End Select
                End If
            Else
                ' Ordinary rows get a simple confirmation; in debug mode the prompt also shows the
                ' row's Id.
                If AuswahlDialog.SingleUse("Möchten Sie diese Zeile " & If(JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & e.ZeileGeklickt.Id & ") ", "") & "wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen?") = "Ja" Then
                    wirklichLoeschen = True
                End If
            End If
            If wirklichLoeschen Then
                Dim RV As ReturnValue = e.ZeileGeklickt.LoeschenInDB
                If RV = True Then
                    ' Removal uses IndexOf of the Id match. A missing Id gives -1, RemoveAt
                    ' throws, and the Catch reports it.
                    Globales.AktuelleBeurteilung.GefaehrdungsZeilen.RemoveAt(Globales.AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x.Id = e.ZeileGeklickt.Id).FirstOrDefault))
                    Call Globales.AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB()

                    Call Me.ZeilenAnzeigen(-1)
                    Me.HorizontalScrollen()
                    Call Me.VerticalScrollen()
                    Call Me.RTFZoomen()
                Else
                    AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbNewLine & RV.Message,
                                            MsgBoxStyle.Exclamation, "Fehler")
                End If
            End If
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbNewLine & ex.Message,
                                        MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the row one visible step up; ZeileVerschieben skips neighbours whose hidden state
    ''' differs.
    ''' </summary>
    Friend Sub ZeileVerschiebenHoch(sender As Object, e As ZeileBearbeitenEventArgs)
        Call NLogger.Log.Trace("")
        Call Me.ZeileVerschieben(CType(e.ZeileGeklickt, GefaehrdungsZeile), -1)
    End Sub

    ''' <summary>
    ''' Moves the row one visible step down; ZeileVerschieben skips neighbours whose hidden state
    ''' differs.
    ''' </summary>
    Friend Sub ZeileVerschiebenRunter(sender As Object, e As ZeileBearbeitenEventArgs)
        Call NLogger.Log.Trace("")
        Call Me.ZeileVerschieben(CType(e.ZeileGeklickt, GefaehrdungsZeile), 1)
    End Sub


    ''' <summary>
    ''' Moves a row by one step, skipping neighbours whose hidden state differs from its own, so a
    ''' visible row jumps over hidden rows and a hidden row over visible ones.
    ''' </summary>
    Private Sub ZeileVerschieben(zeile As GefaehrdungsZeile, position As Integer)
        Call NLogger.Log.Trace("")

        Try
            ' Current position, found by Id.
            Dim w As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x.Id = zeile.Id).FirstOrDefault)
            ' Zeilen mit abweichendem Ausblendstatus überspringen
            Do While w + position >= 0 AndAlso
                    w + position < AktuelleBeurteilung.GefaehrdungsZeilen.Count AndAlso
                    (((Not zeile.IstAusgeblendet) And AktuelleBeurteilung.GefaehrdungsZeilen(w + position).IstAusgeblendet) Or
                    (zeile.IstAusgeblendet And Not AktuelleBeurteilung.GefaehrdungsZeilen(w + position).IstAusgeblendet))

                ' Example (up): in [A, B hidden, C], moving C with -1 sees that B differs, so the
                ' offset becomes -2, and A matches. Example (down): in the same list, moving A
                ' with +1 grows the offset to 2, at C.
                If position < 0 Then position = position - 1 Else position = position + 1
            Loop

            ' At either end of the list the method returns without any change.
            If w + position < 0 Then
                ' Kann nicht mehr hoch geschoben werden.
                Exit Sub
            End If
            If w + position >= AktuelleBeurteilung.GefaehrdungsZeilen.Count Then
                ' Kann nicht mehr runter geschoben werden.
                Exit Sub
            End If

            ' The row is removed first, then inserted at w + position in the shorter list. Up: C
            ' goes from 2 to 0, giving [C, A, B]. Down: A goes from 0 to 2, giving [B, C, A], so A
            ' ends up after C.
            AktuelleBeurteilung.GefaehrdungsZeilen.RemoveAt(w)
            AktuelleBeurteilung.GefaehrdungsZeilen.Insert(w + position, DirectCast(zeile, GefaehrdungsZeile))
            Call Globales.AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB()

            Call Me.ZeilenAnzeigen(-1)
            Me.HorizontalScrollen()
            Call Me.VerticalScrollen()
            Call Me.RTFZoomen()

            ' Set after the redraw, so the Enter that fires when focus returns to an action
            ' control is not taken as a click that changes the selection.
            Me.ZeileGeradeVerschoben = True
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Verschieben der Zeile: " & vbNewLine & ex.Message,
                                        MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Stores a copy of the row for later pasting. The original is not changed and nothing is
    ''' saved; the grid is redrawn like after other row actions.
    ''' </summary>
    Friend Sub ZeileKopieren(sender As Object, e As ZeileBearbeitenEventArgs)
        Call NLogger.Log.Trace("")

        Try
            Me.KopierteZeile = e.ZeileGeklickt.Copy
            Call Me.ZeilenAnzeigen(-1)
            Me.HorizontalScrollen()
            Call Me.VerticalScrollen()
            Call Me.RTFZoomen()
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren der Zeile: " & vbNewLine & ex.Message,
                                        MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Pastes the copied row after a target row. The copy is saved first; only then is it inserted
    ''' one position after the target and the order saved.
    ''' </summary>
    Friend Sub ZeileKopieEinfuegen(sender As Object, e As ZeileBearbeitenEventArgs)
        Call NLogger.Log.Trace("")

        Try
            If Me.KopierteZeile IsNot Nothing Then
                ' Missing args or a missing row fall back to the marked row, or the last row. If
                ' the list is empty this gives Nothing, reading its Id throws, and the Catch
                ' reports it.
                If e Is Nothing OrElse e.ZeileGeklickt Is Nothing Then
                    e = New ZeileBearbeitenEventArgs(Me.MarkierteZeileErmitteln(True))
                End If

                ' Position of the target, found by Id; the copy goes right after it.
                Dim Einfuegeposition As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x.Id = e.ZeileGeklickt.Id).FirstOrDefault)

                ' Kopie für die aktuelle Beurteilung erstellen
                Dim z As GefaehrdungsZeile = Me.KopierteZeile.Copy(True)
                z.GefaehrdungsbeurteilungId = AktuelleBeurteilung.Id
                ' Bei abweichender Risikomatrix die Matrix der Beurteilung übernehmen
                If z.RisikoMatrix.Id <> AktuelleBeurteilung.Matrix.Id Then
                    ' When the copy's risk matrix differs from the assessment's, the matrix is
                    ' taken from the assessment and both risk values are reset through
                    ' RisikoErmitteln("0").
                    z.RisikoMatrixAusBeurteilungLaden()
                    z.RisikoRisiko = z.RisikoMatrix.RisikoErmitteln("0") ' aktuell Grau
                    z.WirksamkeitRisikoRisiko = z.RisikoMatrix.RisikoErmitteln("0") ' aktuell Grau
                End If
                ' The copy starts unselected, so it is not picked up by MarkierteZeileErmitteln
                ' alongside the target.
                z.AnzeigeZeileAusgewaehlt = False

                ' The copy is saved by calling its SpeichernInDB directly with True, not through
                ' ZeileSpeichern, so the assessment is not saved again here.
                Dim RV As ReturnValue = z.SpeichernInDB(True)

                If RV = True Then
                    AktuelleBeurteilung.GefaehrdungsZeilen.Insert(Einfuegeposition + 1, z)
                    Call Globales.AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB()

                    Call Me.ZeilenAnzeigen(-1)
                    Me.HorizontalScrollen()
                    Call Me.VerticalScrollen()
                    Call Me.RTFZoomen()
                Else
                    AuswahlDialog.SingleUse("Eine Kopie der Zeile konnte nicht erstellt werden." & vbNewLine & RV.Message,
                                        MsgBoxStyle.Exclamation, "Fehler")
                End If
            Else
                ' Reached when nothing has been copied yet.
                AuswahlDialog.SingleUse("Bitte kopieren Sie zuerst eine Zeile.",
                                        MsgBoxStyle.Information, "Einfügen")

            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen der kopierte Zeile: " & vbNewLine & ex.Message,
                                        MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Sets Zoomfaktor according to the zoom mode; other zoom modes keep the current factor.
    ''' Finally Me_SizeChanged resizes Sbar and redraws the rows.
    ''' </summary>
    Public Sub Skalieren()
        Call NLogger.Log.Trace("")

        Try
            Me.TlpInhalt.SuspendLayout()
            Me.TlpKopf.SuspendLayout()

            Select Case ConfigurationManager.SpaltenZoommodus
                Case Globales.GefbuInhalteZoommodus.Eingepasst
                    ' Eingepasst fits the visible columns to the control width: zoom = Width /
                    ' (full width − hidden width). Example: Width 1818 in risk Kompakt gives 1818
                    ' / (1776 − 867) = 2.0. There is no horizontal scroll area.
                    Me.Zoomfaktor = Me.Width / (Me.BreiteTabelle100Prozent - Me.BreiteAllerAusgeblendeteSpalten100Prozent)


                    Me.PnlKopfScrollbarXversteckt.AutoScrollMinSize = New Size(0, 0)
                    Me.PnlInhaltScrollbarXauto.AutoScrollMinSize = New Size(0, 0)

                Case Globales.GefbuInhalteZoommodus.Benutzerdefiniert
                    ' Benutzerdefiniert takes the stored percentage, for example 150 for 1.5.
                    Me.ZoomfaktorProzent = ConfigurationManager.SpaltenZoomfaktor

                    ' Breite der TLP in Pixel
                    Dim Breite As Single = ((Me.BreiteTabelle100Prozent - Me.BreiteAllerAusgeblendeteSpalten100Prozent) * Me.Zoomfaktor)

                    ' The panels scroll horizontally once the zoomed width is wider than their
                    ' client area. Example: 150 % in risk Vollständig gives 1776 × 1.5 = 2664 px.
                    ' The height stays 0, because vertical scrolling goes through Sbar.
                    Me.PnlKopfScrollbarXversteckt.AutoScrollMinSize = New Size(Breite, 0)
                    Me.PnlInhaltScrollbarXauto.AutoScrollMinSize = New Size(Breite, 0)

                    Me.PnlKopf.HorizontalScroll.Maximum = 0
                    Me.PnlKopf.AutoScroll = False
                    Me.PnlKopf.VerticalScroll.Visible = False
                    Me.PnlKopf.AutoScroll = True

            End Select

            ' Called with Nothing arguments; Me_SizeChanged does not use them.
            Call Me.Me_SizeChanged(Nothing, Nothing)

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        Finally
            ' Layout is resumed in the reverse order of suspension, also after an exception.
            Me.TlpKopf.ResumeLayout()
            Me.TlpInhalt.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' The fonts RTFZoomen created last. Each is disposed only after its replacement has been given
    ''' to every control.
    ''' </summary>
    Private AktuellerKopfFont As Font = Nothing
    Private AktuellerInhaltFont As Font = Nothing

    ''' <summary>
    ''' Applies Zoomfaktor to header and body. Header controls get bold Arial Narrow at 10 × zoom
    ''' points (zoom 1.5 gives 15 pt). Body controls get regular Arial at the same size; rich-text
    ''' cells get a ZoomFactor instead of a font.
    ''' </summary>
    Protected Friend Sub RTFZoomen()
        Call NLogger.Log.Trace("")

        Try
            ' Schriftgröße für die Kopfzeile festlegen
            Dim NewHeadFont As New Font("Arial Narrow", Me.StandardSchriftgroesse * Me.Zoomfaktor, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

            For Each c As Control In Me.TlpKopf.Controls
                Try
                    ' The type check is exact (GetType Is), so only a plain RichTextBox in the
                    ' header gets a ZoomFactor; every other header control gets the font.
                    If c.GetType Is GetType(RichTextBox) Then
                        CType(c, RichTextBox).ZoomFactor = Me.Zoomfaktor
                    Else
                        c.Font = NewHeadFont
                    End If
                Catch ex As Exception
                    Call NLogger.Log.Error(ex)
                End Try
            Next
            ' The old font is disposed only after every control has switched to the new one, so no
            ' control is left with a disposed font.
            If AktuellerKopfFont IsNot Nothing Then AktuellerKopfFont.Dispose()
            AktuellerKopfFont = NewHeadFont
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try


        Try
            ' Schriftgröße für den Inhalt festlegen
            Dim NewFont As New Font("Arial", Me.StandardSchriftgroesse * Me.Zoomfaktor, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))


            For Each c As Control In Me.TlpInhalt.Controls
                Try
                    ' Here only cells whose type is exactly RTBNoFlicker get the zoom; all other
                    ' cells get the new font.
                    If c.GetType Is GetType(RTBNoFlicker) Then
                        CType(c, RTBNoFlicker).ZoomFactor = Me.Zoomfaktor
                        ' manchmal nimmt es die Vorgabe nicht an. Dann nochmal setzen
                        If Math.Round(CType(c, RTBNoFlicker).ZoomFactor, 3) <> Math.Round(Me.Zoomfaktor, 3) Then
                            CType(c, RTBNoFlicker).ZoomFactor = Me.Zoomfaktor
                        End If
                    Else
                        c.Font = NewFont
                    End If
                Catch ex As Exception
                    Call NLogger.Log.Error(ex)
                End Try
            Next
            ' Same order as in the header: assign the new font first, then dispose the old one.
            If AktuellerInhaltFont IsNot Nothing Then AktuellerInhaltFont.Dispose()
            AktuellerInhaltFont = NewFont
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the fitted zoom mode depends on the width, so only that mode rescales on resize.
    ''' </summary>
    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Call NLogger.Log.Trace("")

        Try
            If Me.IstInitialisiert AndAlso ConfigurationManager.SpaltenZoommodus = Globales.GefbuInhalteZoommodus.Eingepasst Then
                Call Me.Skalieren()
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A wheel turn over a cell scrolls the grid by Sbar.SmallChange, which ZeilenAnzeigen sets to
    ''' one row.
    ''' </summary>
    Protected Friend Sub TlpInhalt_ChildControl_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Call NLogger.Log.Trace("")

        Try
            ' A negative Delta (wheel turned towards the user) moves down; the value is clamped to
            ' the bar's range.
            If e.Delta < 0 Then
                If Me.Sbar.Value + Me.Sbar.SmallChange > Me.Sbar.Maximum Then
                    Me.Sbar.Value = Me.Sbar.Maximum
                Else
                    Me.Sbar.Value += Me.Sbar.SmallChange
                End If
            Else
                If Me.Sbar.Value - Me.Sbar.SmallChange < Me.Sbar.Minimum Then
                    Me.Sbar.Value = Me.Sbar.Minimum
                Else
                    Me.Sbar.Value -= Me.Sbar.SmallChange
                End If
            End If

            If e.Delta <> 0 Then
                ' Setting Value does not raise Scroll, so Sbar_Scroll is called directly to redraw
                ' the rows.
                Call Me.Sbar_Scroll(Me, New ScrollEventArgs(ScrollEventType.ThumbTrack, Me.Sbar.Value, ScrollOrientation.VerticalScroll))
            End If
        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub Sbar_MouseWheel(sender As Object, e As MouseEventArgs) Handles Sbar.MouseWheel
        Call NLogger.Log.Trace("")
    End Sub

    ''' <summary>
    ''' Turns a vertical scroll value into a top row and redraws. Nothing happens when all listed
    ''' rows already fit into the slots.
    ''' </summary>
    Private Sub Sbar_Scroll(sender As Object, e As ScrollEventArgs) Handles Sbar.Scroll
        Call NLogger.Log.Trace("")

        ' Nicht reagieren, wenn zu kleiner Inhalt!
        If Me.AnzuzeigendeZeilen.Count > Me.AnzahlDarstellbarerZeilen Then

            If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then
                Me.LastVerticalScrollPostion = e.NewValue

                ' Example: value 500 gives 500 / 209 ≈ 2.39, rounded up to 3, so row 3 becomes the
                ' top row. Math.Min keeps the top row at most at the last row.
                Dim neueOberstesZeile As Integer = Math.Min(CInt(Math.Ceiling(e.NewValue / Zeilenhoehe)), Me.AnzuzeigendeZeilen.Count - 1)
                Call Me.ZeilenAnzeigen(neueOberstesZeile)

                If neueOberstesZeile < Me.AnzuzeigendeZeilen.Count Then
                    If e.NewValue > e.OldValue Then
                        Call Me.ZeilenAnzeigen(neueOberstesZeile)
                    ElseIf e.NewValue < e.OldValue Then
                        Call Me.ZeilenAnzeigen(neueOberstesZeile)
                    End If
                End If
            End If

            ' The horizontal offset and the zoom are applied again after every scroll, horizontal
            ' scroll events included.
            Call Me.HorizontalScrollen()

            Call Me.RTFZoomen()

        End If

    End Sub

    ''' <summary>
    ''' A wheel turn over the grid background is passed to Sbar's protected OnMouseWheel through
    ''' reflection.
    ''' </summary>
    Private Sub TlpInhalt_MouseWheel(sender As Object, e As MouseEventArgs) Handles TlpInhalt.MouseWheel
        Call NLogger.Log.Trace("")

        Me.Sbar.GetType.GetMethod("OnMouseWheel", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Me.Sbar, {e})
        ' Handled is set so the panel does not also scroll itself; WinForms delivers MouseWheel
        ' with HandledMouseEventArgs, which makes the cast possible.
        DirectCast(e, HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub TlpInhalt_Scroll(sender As Object, e As ScrollEventArgs) Handles TlpInhalt.Scroll
    End Sub

    Private Sub PnlInhalt_MouseWheel(sender As Object, e As MouseEventArgs) Handles PnlInhalt.MouseWheel
    End Sub

    Private Sub PnlInhalt_Scroll(sender As Object, e As ScrollEventArgs) Handles PnlInhalt.Scroll
    End Sub

    Private Sub PnlInhaltScrollbarXauto_MouseWheel(sender As Object, e As MouseEventArgs) Handles PnlInhaltScrollbarXauto.MouseWheel
    End Sub

    ''' <summary>
    ''' When the user scrolls the body panel, the offset is stored and copied to the header panel,
    ''' whose own scroll bar is hidden, so the headers move with their columns.
    ''' </summary>
    Private Sub PnlInhaltScrollbarXauto_Scroll(sender As Object, e As ScrollEventArgs) Handles PnlInhaltScrollbarXauto.Scroll
        Call NLogger.Log.Trace("")

        Try
            ' Horizontales Scrollen verschiebt auch die Überschrift
            If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then

                Me.LastHorizontalScrollPostion = e.NewValue

                Me.PnlKopfScrollbarXversteckt.HorizontalScroll.Value = e.NewValue

                Me.PnlKopfScrollbarXversteckt.PerformLayout()
            End If

        Catch ex As Exception
            Call NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub PnlKopfScrollbarXversteckt_Scroll(sender As Object, e As ScrollEventArgs) Handles PnlKopfScrollbarXversteckt.Scroll
    End Sub

    ''' <summary>
    ''' Whenever the grid gets focus, the stored horizontal and vertical positions are applied
    ''' again, replacing whatever offset the panels have after the focus change.
    ''' </summary>
    <DebuggerStepThrough>
    Private Sub TlpInhalt_GotFocus(sender As Object, e As EventArgs) Handles TlpInhalt.GotFocus
        Call NLogger.Log.Trace("")

        Me.HorizontalScrollen()

        Call Me.VerticalScrollen()

    End Sub

End Class
