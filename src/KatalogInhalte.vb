Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Primitives
Imports Telerik.WinControls.UI
Imports C = GefBU_ALLEVAN.Provider
Imports System.Reflection.Emit
Imports GefBU_ALLEVAN.KatalogTreeElement
Imports C1.Win.C1SplitContainer
Imports System.Data.SqlClient
Imports System.Security
Imports Ical.Net.DataTypes
Imports C1.Win.C1SuperTooltip
Imports System.Runtime.InteropServices
Imports GefBU_ALLEVAN.FilterAuswertung
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Reflection
Imports C1.Win
Imports C1.Win.C1Command
Imports GefBU_DAO_SqlServer.SqlServer
Imports GefBU_ALLEVAN.C1Aktionscontainer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class KatalogInhalte : Inherits Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit dispose. When disposing is False
        ' the call comes from finalization and managed objects must not be touched, so only the
        ' base class runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Host panel for the scrollbar Sbar, which is created in code. The constructor adds Sbar here,
    ''' and Me_SizeChanged stretches it to the panel's full height and aligns it to the right edge.
    ''' </summary>
    Friend WithEvents PnlScrollbarYsbar As AllevanPanel
    Friend WithEvents BtnLeerInfo As AllevanButton
    Friend WithEvents PnlScrollbarY As AllevanPanel
    ''' <summary>
    ''' Each colNN splitter panel is one grid column and holds, as its first control, the
    ''' TableLayoutPanel that receives one cell per display row. Code reaches these panels through
    ''' ColsContainer.Panels by the integer value of ColsKatalog, so the panel order in the
    ''' container must match that enum.
    ''' </summary>
    Friend WithEvents col01_Arbeitsbereich As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Arbeitsbereich As System.Windows.Forms.Label
    Friend WithEvents col02_Arbeitsumgebung As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Arbeitsumgebung As System.Windows.Forms.Label
    Friend WithEvents col03_Teilbereich As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Teilbereich As System.Windows.Forms.Label
    Friend WithEvents col04_Gefaehrdung As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Gefaehrdung As System.Windows.Forms.Label
    Friend WithEvents col05_Massnahme As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Massnahme As System.Windows.Forms.Label
    Friend WithEvents col07_Kommentar As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Kommentar As System.Windows.Forms.Label
    ''' <summary>
    ''' The action column's table. ZeilenControlsErzeugen starts creating rows at its current
    ''' RowCount, and ZeilenAnzeigen fills nothing while it has no controls.
    ''' </summary>
    Friend WithEvents pnl00_ZeilenAktion As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl01_Arbeitsbereich As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl02_Arbeitsumgebung As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl03_Teilbereich As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl04_Gefaehrdung As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl05_Massnahme As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl07_Kommentar As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PnlScrollbarYspacer As AllevanPanel
    Friend WithEvents PnlScrollbarX As AllevanPanel
    Friend WithEvents col06_Zusatzinfo As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents pnl06_Zusatzinfo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Zusatzinfo As System.Windows.Forms.Label
    ''' <summary>
    ''' Quick filter above the rows. SelectedIndex 0 stands for all rows; any other entry shows only
    ''' the rows whose MarkierungCode equals SelectedValue.
    ''' </summary>
    Friend WithEvents ZeilenSchnellfilter1 As KatalogZeilenSchnellfilter


#Region "Konstanten und Variable"

#End Region

#Region "Eigenschaften (auch Zeilen und Panels)"

#End Region

#Region "Grundlegende Darstellung"

#End Region

#Region "Steuern"

#End Region

#Region "Copy Paste Duplicate"

#End Region

#Region "Spaltenänderung"


#End Region

#Region "ScrollBar"


#End Region

#Region "TextBox.ScrollBar"

#End Region

#Region "Event-Handling"

#End Region

#Region "Schriftvergrößerung"


#End Region

#Region "clsLevelSortingEventArgs"


#End Region

#Region "clsZeileSelectionChanging"

#End Region

#Region "Einfuegen eines Radrows"

    ''' <summary>
    ''' Starts as an empty list, so ZeilenAnzeigen can clear it on the first pass.
    ''' </summary>
    Private _AnzuzeigendeZeilen As New List(Of KatalogZeile)

#End Region

    ''' <summary>
    ''' Container of all column panels. Panels(0) is the action column, and its first control is
    ''' cast to TableLayoutPanel wherever a grid row has to be mapped back to its KatalogZeile.
    ''' </summary>
    Protected Friend WithEvents ColsContainer As C1SplitContainer
    Protected Friend WithEvents col00_ZeilenAktion As C1SplitterPanel


#Region "Zeile hinzufügen, anzeigen, markieren"


#Region "Steuerelemente, Eigenschaften"

    ''' <summary>
    ''' Kept in ConfigurationManager rather than in a field, so the choice between all rows and a
    ''' group outlives this instance. ZeilenAnzeigen and the empty-state logic branch on it.
    ''' </summary>
    Public Property AlleZeilenAngezeigt() As Boolean
        Get
            Return ConfigurationManager.ZeilenAnzeigenAlle
        End Get
        Set(value As Boolean)
            ConfigurationManager.ZeilenAnzeigenAlle = value
        End Set
    End Property


    ''' <summary>
    ''' Handed to each action control, its menu and the edit dialog. In Anzeigen mode ZeilenAnzeigen
    ''' also disables the empty-state button.
    ''' </summary>
    Public Property BearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten

    ''' <summary>
    ''' Fixed pixel height of one display row. It sets every row style, the scrollbar range
    ''' (Zeilenhoehe times the number of shown rows) and the conversion of a scroll value back to a
    ''' top row: 418 / 209 gives row 2.
    ''' </summary>
    Private ReadOnly Property Zeilenhoehe As Integer = 209

    ''' <summary>
    ''' Space reserved for the header; AnzahlDarstellbarerZeilen subtracts it before dividing the
    ''' remaining height by Zeilenhoehe.
    ''' </summary>
    Private ReadOnly Property KopfzeilenHoehe As Integer = 90

    ''' <summary>
    ''' Summe des default Werts der Spaltenbreiten über die gesamte Tabelle am Anfang der Bearbeitung.
    ''' Ist vor einer Breitenanpassung aufgrund der geänderten Fensterbreite zu setzen.
    ''' Kann wiederfergestellt werden über die ConfigurationPropertySetttins
    ''' </summary>
    Private ReadOnly Property BreiteTabelle100Prozent As Integer
        Get
            ' Computed once and cached, with 0 meaning not yet computed. Each ColsKatalog name is
            ' parsed as a ColsKatalogBreiten member, ignoring case, so both enums must keep
            ' identical names. The current defaults sum to 61+160+160+160+368+365+196+196 = 1666.
            If _BreiteTabelle100Prozent = 0 Then
                For Each [Enum] As ColsKatalog In System.[Enum].GetValues(GetType(ColsKatalog))
                    _BreiteTabelle100Prozent += CInt(System.[Enum].Parse(GetType(ColsKatalogBreiten), [Enum].ToString, True))
                Next
            End If
            Return _BreiteTabelle100Prozent
        End Get
    End Property
    Private Property _BreiteTabelle100Prozent As Integer = 0

    Private ReadOnly Property BreiteAllerAusgeblendeteSpalten100Prozent As Integer
        Get
            ' Default width at zoom 1 of the columns that the current view mode hides; Skalieren
            ' subtracts it from BreiteTabelle100Prozent. Kompakt hides columns 6 and 7, hence
            ' 196+196 = 392. Benutzerdefiniert adds the default width of each column whose stored
            ' width is 0, so hiding Teilbereich and Kommentar gives 160+196 = 356. Vollständig
            ' hides nothing and yields 0.
            Dim Breite As Integer = 0
            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case GefbuInhalteAnsichtmodus.Kompakt
                    Breite = 392
                Case GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    If ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then
                        Breite += 160
                    End If
                    If ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then
                        Breite += 160
                    End If
                    If ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then
                        Breite += 160
                    End If
                    If ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then
                        Breite += 368
                    End If
                    If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0 Then
                        Breite += 365
                    End If
                    If ConfigurationManager.SpalteAnzeigenInfotexte = 0 Then
                        Breite += 196
                    End If
                    If ConfigurationManager.SpalteAnzeigenKommentar = 0 Then
                        Breite += 196
                    End If
                Case GefbuInhalteAnsichtmodus.Vollständig
            End Select
            Return Breite
        End Get
    End Property

    ''' <summary>
    ''' Base point size for cell fonts. RTFZoomen multiplies it by Zoomfaktor, so zoom 0.75 gives
    ''' 7.5 pt.
    ''' </summary>
    Private ReadOnly Property StandardSchriftgroesse() As Single = 10.0F

    Private ReadOnly Property Rahmen0() As Padding = New Padding(0)

    Private ReadOnly Property Rahmen2() As Padding = New Padding(2)

    ''' <summary>
    ''' Counts the display rows, including a partly visible last one, from the current height, so
    ''' the result changes as the control is resized. Height 700 gives Ceiling((700-90)/209) =
    ''' Ceiling(2.92) = 3. Any height up to 90 gives 0, which ZeilenControlsErzeugen and
    ''' ZeilenAnzeigen treat as nothing to do. A failure in the calculation is logged and reported
    ''' as 1.
    ''' </summary>
    Private ReadOnly Property AnzahlDarstellbarerZeilen() As Integer
        Get
            Dim summe As Integer
            Try
                summe = Math.Ceiling((Me.Height - KopfzeilenHoehe) / Zeilenhoehe)
            Catch ex As Exception
                NLogger.Log.Error(ex)
                Return 1
            End Try
            Return summe
        End Get
    End Property

    ''' <summary>
    ''' liefert -1 wenn Instanzen nicht gesetzt
    ''' </summary>
    ''' <returns>mit Kopfzeile, -sonst 1</returns>
    Public ReadOnly Property AktuellObersteZeileIndex As Integer
        Get
            ' Index, in the filtered list AnzuzeigendeZeilen, of the row now shown in grid row 1,
            ' read back from the AnzeigeZeileIndex that ZeilenAnzeigen stored on it. It stays -1
            ' when grid row 1 has no row object, for example before the first fill or when the
            ' list is empty.
            Dim vorerst As Integer = -1
            Try
                If AktuellObersteZeile Is Nothing = False Then
                    vorerst = AktuellObersteZeile.AnzeigeZeileIndex
                End If

            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            Return vorerst
        End Get
    End Property

    Private ReadOnly Property AktuellObersteZeile As KatalogZeile
        Get
            ' Grid row 1, because row 0 of every column table is the header.
            Return ZeileInInhalt(1)
        End Get
    End Property

    ''' <summary>
    ''' Ermöglicht die rows direkt anzusprechen in der Anzeige Mit Numerierung
    ''' </summary>
    ''' <param name="rowIndexMitKopfzeile">Kopfzeile ist die 0</param>
    Private Function ZeileInInhalt(rowIndexMitKopfzeile As Integer) As KatalogZeile
        ' Walks from the container to the first panel, to that panel's first control, and then
        ' into the table's control collection by position. Any missing level is logged and the
        ' result is Nothing. It indexes Controls rather than calling GetControlFromPosition, so it
        ' depends on the collection order matching the grid rows, as produced by
        ' ZeilenControlsErzeugen adding rows in ascending order.
        NLogger.Log.Trace("")
        Dim kzeile As KatalogZeile = Nothing
        Try
            If ColsContainer Is Nothing = False Then
                Dim col As C1SplitterPanel = ColsContainer.Panels(0)
                If col Is Nothing = False Then
                    If col.Controls.Count > 0 Then
                        Dim rows As TableLayoutPanel = col.Controls.Item(0)
                        If rows Is Nothing = False Then
                            If rows.Controls.Count > rowIndexMitKopfzeile Then
                                Dim aktion As KatalogAktionControl = rows.Controls.Item(rowIndexMitKopfzeile)
                                If aktion Is Nothing = False Then
                                    kzeile = aktion.Tag
                                Else
                                    NLogger.Log.Warn("aktion is nothing")
                                End If
                            Else
                                NLogger.Log.Warn("rows zu wenig")
                            End If
                        Else
                            NLogger.Log.Warn("rows is nothing")
                        End If
                    Else
                        NLogger.Log.Warn("cols zu wenig")
                    End If
                Else
                    NLogger.Log.Warn("col is nothing")
                End If
            Else
                NLogger.Log.Warn("container is nothing")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        If kzeile Is Nothing Then
            NLogger.Log.Error("zeile is nothing")
        End If
        Return kzeile
    End Function

    ''' <summary>
    ''' Switching the empty state also switches the layout. AllesOK (value 0) docks the grid to fill
    ''' and hides BtnLeerInfo. Every other state docks the grid to the top and brings the button to
    ''' the front, with ToDescription of the state as its text; the LeerZustand members carry the
    ''' messages as Description attributes.
    ''' </summary>
    Private Property LeerInfo As LeerZustand
        Get
            Return _LeerInfo
        End Get
        Set(value As LeerZustand)
            _LeerInfo = value
            BtnLeerInfo.Text = ToDescription(value)
            If value = 0 Then
                ColsContainer.Dock = DockStyle.Fill
                BtnLeerInfo.Visible = False
            Else
                ColsContainer.Dock = DockStyle.Top
                BtnLeerInfo.Visible = True
                BtnLeerInfo.BringToFront()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts at AllesOK, the member with value 0.
    ''' </summary>
    Private Property _LeerInfo As LeerZustand

    ''' <summary>
    ''' The setter clamps to the zoom range used for the rich text cells. Values at or below 1/64
    ''' become 0.015626, just above that bound; values at or above 64 become 64; anything between is
    ''' kept. For example, 0.01 becomes 0.015626, 100 becomes 64 and 1.5 stays 1.5.
    ''' </summary>
    Private _Zoomfaktor As Single = 1.0
    Public Property Zoomfaktor As Single
        Get
            Return _Zoomfaktor
        End Get
        Set(value As Single)
            If value <= 0.015625 Then '2^-6 
                _Zoomfaktor = 0.015626
            ElseIf value >= 64 Then ' 2^6
                _Zoomfaktor = 64
            Else
                _Zoomfaktor = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Percent view of Zoomfaktor that goes through the same clamp. Setting 150 stores 1.5; setting
    ''' 10000 stores 64, which reads back as 6400.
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
    ''' Makes the protected DoubleBuffered flag of the base control available to outside callers.
    ''' </summary>
    Public Property DoppeltGepuffert As Boolean
        Get
            Return MyBase.DoubleBuffered
        End Get
        Set(value As Boolean)
            MyBase.DoubleBuffered = value
        End Set
    End Property

    ''' <summary>
    ''' Requested scroll positions in scrollbar units, kept apart from the scrollbar values.
    ''' VerticalScrollen and HorizontalScrollen reapply them, clamped, after each refresh.
    ''' Sbar_Scroll, VerticalScrollen(verschiebung) and scrolls of PnlScrollbarX update them.
    ''' </summary>
    Private Property LastVerticalScrollPostion As Integer = 0
    Private Property LastHorizontalScrollPostion As Integer = 0
    ''' <summary>
    ''' Row put aside by ZeileKopieren. It stays set after pasting, because ZeileKopieEinfuegen
    ''' inserts a fresh copy of it each time. LeerAktion offers the Kopie choice only while it is
    ''' set.
    ''' </summary>
    Private Property KopierteZeile As KatalogZeile = Nothing

    ''' <summary>
    ''' Guards the column SizeChanged handlers. SpaltenAnzeigeUmstellen clears it before setting
    ''' widths in code, so those widths are not stored as user settings. Any mouse click on
    ''' ColsContainer sets it again, so later splitter drags are stored.
    ''' </summary>
    Private Property SpaltenÄnderungHandeln As Boolean = False

    ''' <summary>
    ''' Set after a row move. The Enter handler of an action control sees it, skips the click it
    ''' would normally simulate and resets it, so the next Enter does not run ZelleGeklickt.
    ''' </summary>
    Private Property ZeileGeradeVerschoben As Boolean = False


#End Region

    ''' <summary>
    ''' Vertical scrollbar for the whole grid, created in code. Its Maximum is Zeilenhoehe times the
    ''' number of shown rows, and one SmallChange or LargeChange normally equals one row.
    ''' </summary>
    Public WithEvents Sbar As New VScrollBar

    ''' <summary>
    ''' Scrollbar wrappers for the plain TextBox cells of Arbeitsbereich, Arbeitsumgebung,
    ''' Teilbereich and Kommentar, filled by ZeilenControlsErzeugen. The three rich text columns use
    ''' their own vertical scrollbars.
    ''' </summary>
    Private TextBoxScrollbars As New List(Of TextBoxScollbar)

    ''' <summary>
    ''' Set by Initialisieren in Redaktion mode. Until then, size changes, resizes, column width
    ''' saving and the quick-filter relayout do nothing.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    Private Property HandleEvents As Boolean = False

#End Region

#Region "Initialisierung"

    ''' <summary>
    ''' InitializeComponent must run before AddHandlers, because the handlers attach to
    ''' designer-created controls such as ZeilenSchnellfilter1, BtnLeerInfo, ColsContainer and the
    ''' column panels. No row controls exist yet; Initialisieren creates them.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.

        InitializeComponent()

        NLogger.Log.Trace("")

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu

        AddHandlers()

        'Einzug der Scrolleiste am rechten Rand, um Platz für die X-Scroleiste der Detailbereiche zu schaffen
        PnlScrollbarYsbar.Controls.Add(Sbar)
        ' Sbar is only added and shown here; Me_SizeChanged sets its position and height.
        Sbar.Visible = True

        Dim tooltip As New ToolTip
        ' With JV_DEBUG_DEV set, the scrollbar, its panels and each column get their names as
        ' tooltips. For a column the tooltip goes on the first child of its first control if there
        ' is one, else on the first control, else on the panel itself.
        If JV_DEBUG_DEV = True Then
            tooltip.SetToolTip(Sbar, "Sbar")
            tooltip.SetToolTip(PnlScrollbarY, "PnlKopfScrollbarYplatzhalter")
            tooltip.SetToolTip(PnlScrollbarYsbar, "PnlInhaltScrollbarYsbar")
            If ColsContainer Is Nothing = False AndAlso ColsContainer.Panels Is Nothing = False Then
                If ColsContainer.Panels.Count > 0 Then
                    For Each colcontainer As Global.C1.Win.C1SplitContainer.C1SplitterPanel In ColsContainer.Panels
                        If colcontainer.Controls.Count > 0 Then
                            If colcontainer.Controls(0).Controls.Count > 0 Then
                                tooltip.SetToolTip(colcontainer.Controls(0).Controls(0), colcontainer.Name)
                            Else
                                tooltip.SetToolTip(colcontainer.Controls(0), colcontainer.Name)
                            End If

                        Else
                            tooltip.SetToolTip(colcontainer, colcontainer.Name)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does anything only in Redaktion mode. IstInitialisiert is set first, so later size changes
    ''' rebuild and refresh the grid. Then the colour scheme is applied to the existing cells, and
    ''' the row controls for the current height are created; these take their colours from the
    ''' scheme as they are built. Errors are logged, not rethrown.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If IstInitialisiert = False Then
                    IstInitialisiert = True
                End If

                FarbschemaAnwenden()

                TlpInhalt_Initialisieren()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
#End Region

    Private Sub handleKeyPress(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
        End Select
    End Sub

    ''' <summary>
    ''' Reacts to the empty-state button according to LeerInfo. With no rows at all it asks how to
    ''' create the first row, adding a Kopie option only while KopierteZeile is set. The returned
    ''' label is matched against the same strings, so the option texts and the Case values must stay
    ''' identical. An empty group selection switches the quick filter back to all rows, and a state
    ''' caused by the filter collapses the filter panel of the main window.
    ''' </summary>
    Private Sub LeerAktion()
        Select Case LeerInfo
            Case LeerZustand.AllesLeer
                Dim LeerText As String = "Eine neue Zeile aus Katalog auswählen" & vbNewLine &
                                         "oder eine leere Zeile einfügen"
                Dim ZeilenauswahlListe As List(Of String)
                If KopierteZeile IsNot Nothing Then
                    LeerText &= vbNewLine & "oder die zuletzt kopierte Zeile einfügen?"
                    ZeilenauswahlListe = New List(Of String) From {
                        "Katalog",
                        "Leer",
                        "Kopie",
                        "Abbrechen"}
                Else
                    LeerText &= "?"
                    ZeilenauswahlListe = New List(Of String) From {
                         "Katalog",
                         "Leer",
                         "Abbrechen"}
                End If

                Dim ZeilenauswahlErgebnis As String =
                    AuswahlDialog.SingleUse(LeerText,
                                            ZeilenauswahlListe,
                                            "Neue Zeile einfügen", "", "")
                Select Case ZeilenauswahlErgebnis
                    Case "Leer"
                        ' An empty ID list selects the branch of ZeileNeuAnlegen that saves one
                        ' blank row.
                        ZeileNeuAnlegen(Me, New ZeileNeuAngelegtEventArgs(New List(Of Integer)))
                    Case "Katalog"
                        ' Opens the catalog search. The chosen template rows are inserted after
                        ' the marked row, or after the last row when nothing is marked.
                        ZeileNeuAusKatalog(Nothing)
                    Case "Kopie"
                        ' Without event data, ZeileKopieEinfuegen anchors the copy at the marked
                        ' row or the last row. In an empty version there is no anchor, and the
                        ' copy goes to index 0.
                        ZeileKopieEinfuegen(Me, Nothing)
                    Case Else
                        '   Nichts tun
                End Select
            Case LeerZustand.GewaehltLeer
                ZeilenSchnellfilter1.SelectedIndex = 0
            Case LeerZustand.AllesLeerGefiltert, LeerZustand.GewaehltLeerGefiltert
                Hauptfenster.BereichBeurteilungen1.PnlFilter.Collapsed = True
        End Select
    End Sub

    ''' <summary>
    ''' Maps the clicked cell to its row: GetRow on the cell's own table gives the grid row, and the
    ''' action control in the same row of column 0 carries the KatalogZeile in its Tag. A right
    ''' click always selects the row and a left click toggles it. The MouseButtons.None call from an
    ''' action control's Enter selects the row without toggling. ZeileMarkieren then clears every
    ''' other selection and repaints, so a left click on an already selected row leaves no row
    ''' selected.
    ''' </summary>
    Private Sub ZelleGeklickt(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            Dim rowIndex =
                DirectCast(sender.Parent, TableLayoutPanel).GetRow(sender)
            Dim zeile As KatalogZeile = DirectCast(ColsContainer.Panels(0).Controls(0), TableLayoutPanel).GetControlFromPosition(0, rowIndex).Tag
            Dim AnzeigePositionVonSender As Boolean = True
            If e.Button = MouseButtons.Right Then
                zeile.AnzeigeZeileAusgewaehlt = True
                AnzeigePositionVonSender = True
            ElseIf e.Button = MouseButtons.Left Then
                If zeile.AnzeigeZeileAusgewaehlt Then
                    zeile.AnzeigeZeileAusgewaehlt = False
                    AnzeigePositionVonSender = False
                Else
                    zeile.AnzeigeZeileAusgewaehlt = True
                    AnzeigePositionVonSender = True
                End If
            End If
            If AnzeigePositionVonSender Then
                ZeileMarkieren(rowIndex)
            Else
                ZeileMarkieren(-1)
            End If

            ' The stored horizontal offset is reapplied after repainting, before a right click
            ' opens the row menu.
            HorizontalScrollen()
            If e.Button = MouseButtons.Right Then
                ZelleRechtsGeklickt(sender, e)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the action menu of the row's KatalogAktionControl at the current screen position of
    ''' the mouse, in the current BearbeitungsModus. The row is found the same way as in
    ''' ZelleGeklickt.
    ''' </summary>
    Private Sub ZelleRechtsGeklickt(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            If e.Button = MouseButtons.Right Then
                Dim rowIndex =
                DirectCast(sender.Parent, TableLayoutPanel).GetRow(sender)
                DirectCast(DirectCast(ColsContainer.Panels(0).Controls(0), TableLayoutPanel).GetControlFromPosition(0, rowIndex), KatalogAktionControl).AktionsMenuAnzeigen(
                MousePosition, BearbeitungsModus)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the edit dialog for the double-clicked row. The cell itself is passed as sender, and
    ''' ZeileBearbeiten hands its Name to the dialog, for example col04_Gefaehrdung_row3 as built in
    ''' ZeilenControlsErzeugen.
    ''' </summary>
    Private Sub ZelleDoppeltGeklickt(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            Dim rowIndex =
                DirectCast(sender.Parent, TableLayoutPanel).GetRow(sender)
            Dim zeile As KatalogZeile = DirectCast(ColsContainer.Panels(0).Controls(0), TableLayoutPanel).GetControlFromPosition(0, rowIndex).Tag
            ZeileBearbeiten(sender, New ZeileBearbeitenEventArgs(zeile))
            ' Zeile bearbeiten
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves at most one row selected and repaints. All selection flags in the catalog version are
    ''' cleared first. A grid row index above -1 (1 is the top display row, 0 the header) then
    ''' selects the row whose object sits in that row's action Tag. Display rows are repainted in
    ''' normal or inactive colours and the action column in the header colour. Finally the chosen
    ''' grid row is painted in the selection colour across the visible data columns, except that a
    ''' hidden row keeps its inactive colour.
    ''' </summary>
    Public Sub ZeileMarkieren(Optional zeileTlpRowIndex As Integer = -1)
        NLogger.Log.Trace("")
        Dim aktzeile As KatalogZeile = Nothing
        Dim contpanel As C1.Win.C1SplitContainer.C1SplitterPanel
        Dim zeilenTlp As TableLayoutPanel
        Try
            For Each Zeile As KatalogZeile In AktuelleKatalogversion.KatalogZeilen
                Zeile.AnzeigeZeileAusgewaehlt = False
            Next

            aktzeile = Nothing
            contpanel = Me.ColsContainer.Panels(0)
            zeilenTlp = Nothing

            If zeileTlpRowIndex > -1 Then
                zeilenTlp = DirectCast(ColsContainer.Panels(0).Controls(0), TableLayoutPanel)
                aktzeile = zeilenTlp.GetControlFromPosition(0, zeileTlpRowIndex).Tag
                aktzeile.AnzeigeZeileAusgewaehlt = True
            End If

            ' j runs from 0 to the display row count, rowIndex is one higher, and the check below
            ' drops the last pass. So grid rows 1 to N are repainted; with N = 3 these are rows 1,
            ' 2 and 3.
            For j = 0 To AnzahlDarstellbarerZeilen
                Dim rowIndex = j + 1
                Dim Zeile As KatalogZeile = Nothing
                zeilenTlp = DirectCast(contpanel.Controls(0), TableLayoutPanel)
                ' Grid rows without a control, or with a Tag of Nothing, are painted as normal
                ' rows.
                If (Not zeilenTlp Is Nothing) AndAlso (Not zeilenTlp.GetControlFromPosition(0, rowIndex) Is Nothing) Then
                    Zeile = zeilenTlp.GetControlFromPosition(0, rowIndex).Tag
                End If
                If rowIndex <= AnzahlDarstellbarerZeilen Then
                    For Each ColKatalog As ColsKatalog In [Enum].GetValues(GetType(ColsKatalog))
                        contpanel = Me.ColsContainer.Panels(ColKatalog)
                        If contpanel.Visible Then
                            zeilenTlp = DirectCast(contpanel.Controls(0), TableLayoutPanel)

                            If ColKatalog = ColsKatalog.col00_ZeilenAktion Then
                                zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
                                zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                            Else

                                If Zeile IsNot Nothing AndAlso Zeile.IstAusgeblendet Then
                                    zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                                    zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                                Else
                                    zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                    zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                                End If
                            End If
                            zeilenTlp.GetControlFromPosition(0, rowIndex).Refresh()
                        End If
                    Next
                End If
            Next
            If zeileTlpRowIndex > -1 Then
                For Each ColKatalog As ColsKatalog In [Enum].GetValues(GetType(ColsKatalog))
                    contpanel = Me.ColsContainer.Panels(ColKatalog)
                    If contpanel.Visible AndAlso
                        ColKatalog <> ColsKatalog.col00_ZeilenAktion Then
                        Dim rowIndex = zeileTlpRowIndex
                        zeilenTlp = DirectCast(contpanel.Controls(0), TableLayoutPanel)

                        If aktzeile IsNot Nothing AndAlso aktzeile.IstAusgeblendet Then
                            zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                            zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                        Else
                            zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                            zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                        End If

                    End If
                Next

            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Scans the whole version, not only the shown rows; if several rows are flagged, the last one
    ''' in list order wins. With the fallback flag and nothing selected it returns the last row. For
    ''' an empty list Last throws, the catch logs it and the result stays Nothing.
    ''' </summary>
    Public Function MarkierteZeileErmitteln(Optional LetzteZeileFallsKeineZeileMarkiert As Boolean = False) As KatalogZeile
        NLogger.Log.Trace("")
        Dim markierteZeile As KatalogZeile = Nothing
        Try
            If AktuelleKatalogversion IsNot Nothing Then
                For Each Zeile As KatalogZeile In AktuelleKatalogversion.KatalogZeilen
                    If Zeile.AnzeigeZeileAusgewaehlt Then
                        markierteZeile = Zeile
                    End If
                Next
                If LetzteZeileFallsKeineZeileMarkiert AndAlso markierteZeile Is Nothing Then
                    markierteZeile = AktuelleKatalogversion.KatalogZeilen.Last()
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return markierteZeile
    End Function

    ''' <summary>
    ''' Shows the modal edit dialog for the row. On OK the edited row is saved as an existing row,
    ''' which also saves the catalog version. On success it replaces the list entry and stays
    ''' selected; on failure an error dialog appears and the list is left alone. On cancel the
    ''' original row is reselected. In every case the grid is refreshed with the usual sequence, and
    ''' the Using block disposes the dialog.
    ''' </summary>
    Public Sub ZeileBearbeiten(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            Using zeileErfassen As New KatalogzeileErfassen(e.ZeileGeklickt, sender.Name, BearbeitungsModus)
                Me.Cursor = Cursors.Default
                If zeileErfassen.ShowDialog() = DialogResult.OK Then
                    Dim ergebnis As ReturnValue = ZeileSpeichern(zeileErfassen.ZeileBearbeitet, False)
                    If ergebnis.Success Then
                        ' The entry is located by ID and replaced by the dialog's ZeileBearbeitet,
                        ' so the list holds the object that was just saved.
                        Dim index As Integer = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x.ID = zeileErfassen.ZeileBearbeitet.ID).FirstOrDefault)
                        AktuelleKatalogversion.KatalogZeilen(index) = zeileErfassen.ZeileBearbeitet
                        AktuelleKatalogversion.KatalogZeilen(index).AnzeigeZeileAusgewaehlt = True
                    Else
                        AuswahlDialog.SingleUse("Fehler beim Bearbeiten der Zeile: " & vbNewLine & ergebnis.Message, MsgBoxStyle.Exclamation, "Fehler")
                    End If
                Else
                    e.ZeileGeklickt.AnzeigeZeileAusgewaehlt = True
                End If
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handles the ZeileBearbeitet event of an action control. The row object from the event
    ''' replaces the list entry with the same ID and the grid is refreshed; nothing is written to
    ''' the database here.
    ''' </summary>
    Friend Sub ZeileBearbeitet(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            Dim index As Integer = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x.ID = e.ZeileGeklickt.ID).FirstOrDefault)
            AktuelleKatalogversion.KatalogZeilen(index) = e.ZeileGeklickt
            ZeilenAnzeigen(-1)
            HorizontalScrollen()
            VerticalScrollen()
            RTFZoomen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Recolours every existing cell after the base scheme is applied. Row 0 of each column table
    ''' gets the header colours; every other row gets the normal colours. Selection and hidden-row
    ''' colours are not considered here; ZeilenAnzeigen and ZeileMarkieren paint those on their next
    ''' run.
    ''' </summary>
    Protected Overrides Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")
        Try
            MyBase.FarbschemaAnwenden()
            If ColsContainer IsNot Nothing AndAlso
                  ColsContainer.Panels IsNot Nothing AndAlso
                      ColsContainer.Panels.Count > 0 Then
                For Each contpanel As C1.Win.C1SplitContainer.C1SplitterPanel In ColsContainer.Panels
                    If contpanel.Controls.Count > 0 Then
                        Dim zeilenTlp As TableLayoutPanel = DirectCast(contpanel.Controls(0), TableLayoutPanel)
                        For i = 0 To zeilenTlp.RowCount - 1
                            Dim zelle As Control =
                                    zeilenTlp.GetControlFromPosition(0, i)
                            If i = 0 Then
                                zelle.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
                                zelle.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
                            Else
                                zelle.BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                zelle.ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub TlpInhalt_Initialisieren()
        ZeilenControlsErzeugen()
    End Sub

    ''' <summary>
    ''' Wires the events that are not declared with Handles: the quick filter, the empty-state
    ''' button (click, and Enter on key up), right clicks on the bare column container, and the
    ''' saving of user column widths.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        AddHandler ZeilenSchnellfilter1.SchnellfilterGeaendert, AddressOf ZeilenGefiltertAnzeigen
        AddHandler BtnLeerInfo.MouseClick,
            Sub()
                LeerAktion()
            End Sub
        AddHandler BtnLeerInfo.KeyUp,
            Sub(sender As Object, e As KeyEventArgs)
                ' Enter on the button does the same as a click.
                If e.KeyValue = Keys.Enter Then
                    LeerAktion()
                End If
            End Sub
        AddHandler Me.VisibleChanged,
            Sub()
            End Sub

        ' Any click on the container arms width saving. A right click outside the cells marks the
        ' lowest grid row whose action control is visible and opens that row's menu. With rows 1
        ' to 3 visible and rows 4 and 5 hidden, row 3 is chosen; with none visible the index stays
        ' 0, the header.
        AddHandler ColsContainer.MouseClick, Sub(sender As Object, e As MouseEventArgs)
                                                 SpaltenÄnderungHandeln = True
                                                 If e.Button = MouseButtons.Right Then
                                                     Dim zeilenTlp As TableLayoutPanel = DirectCast(ColsContainer.Panels(0).Controls(0), TableLayoutPanel)
                                                     Dim rowIndex = 0
                                                     For j = zeilenTlp.RowCount - 1 To 0 Step -1
                                                         If zeilenTlp.GetControlFromPosition(0, j).Visible Then
                                                             rowIndex = j
                                                             Exit For
                                                         End If
                                                     Next
                                                     ZeileMarkieren(rowIndex)

                                                     ZelleRechtsGeklickt(zeilenTlp.GetControlFromPosition(0, rowIndex), e)
                                                 End If
                                             End Sub
        ' Stores the user's width for this column, but only after initialisation, after a click on
        ' the container, in Benutzerdefiniert mode and while the stored width is above 0. A stored
        ' 0 marks the column as hidden and must not be overwritten. The other six handlers below
        ' follow the same rule for their columns.
        AddHandler col01_Arbeitsbereich.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                         If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenArbeitsbereich > 0 Then
                                                             ConfigurationManager.SpalteAnzeigenArbeitsbereich = col01_Arbeitsbereich.Width
                                                         End If
                                                     End Sub
        AddHandler col02_Arbeitsumgebung.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                          If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenArbeitsumgebung > 0 Then
                                                              ConfigurationManager.SpalteAnzeigenArbeitsumgebung = col02_Arbeitsumgebung.Width
                                                          End If
                                                      End Sub
        AddHandler col03_Teilbereich.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                      If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenTeilbereich > 0 Then
                                                          ConfigurationManager.SpalteAnzeigenTeilbereich = col03_Teilbereich.Width
                                                      End If
                                                  End Sub
        AddHandler col04_Gefaehrdung.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                      If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenGefaehrdung > 0 Then
                                                          ConfigurationManager.SpalteAnzeigenGefaehrdung = col04_Gefaehrdung.Width
                                                      End If
                                                  End Sub
        AddHandler col05_Massnahme.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                    If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenSchutzmassnahmen > 0 Then
                                                        ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = col05_Massnahme.Width
                                                    End If
                                                End Sub
        AddHandler col06_Zusatzinfo.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                     If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenInfotexte > 0 Then
                                                         ConfigurationManager.SpalteAnzeigenInfotexte = col06_Zusatzinfo.Width
                                                     End If
                                                 End Sub
        AddHandler col07_Kommentar.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                    If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenKommentar > 0 Then
                                                        ConfigurationManager.SpalteAnzeigenKommentar = col07_Kommentar.Width
                                                    End If
                                                End Sub
    End Sub

    ''' <summary>
    ''' Keeps Sbar at the full height of its host panel, on its right edge. Once initialised, a new
    ''' size may need more row controls, so these are created first. Then the rows are refilled
    ''' keeping the current top row, both scroll positions are reapplied, and the zoom is set on all
    ''' cells, including new ones. Skalieren also calls this handler directly with empty arguments.
    ''' </summary>
    Private Sub Me_SizeChanged(sender As Object, e As EventArgs) _
Handles Me.SizeChanged
        NLogger.Log.Trace("")
        Sbar.Top = 0
        Sbar.Height() = PnlScrollbarYsbar.Height
        Sbar.Left = PnlScrollbarYsbar.Width - Sbar.Width
        If IstInitialisiert Then
            ZeilenControlsErzeugen()

            ZeilenAnzeigen(-1)
            HorizontalScrollen()
            VerticalScrollen()

            RTFZoomen()
        End If
    End Sub

    ''' <summary>
    ''' Fügt mehrere neue Zeilen-Controls ein,
    ''' um die Anzahl auf die Anzahl darstellbarer (AnzahlDarstellbarerZeilen) zu erweitern
    ''' </summary>
    Public Sub ZeilenControlsErzeugen()
        NLogger.Log.Trace("")

        ' Creates grid rows from the action table's current RowCount up to the display row count,
        ' inclusive. With only the header (RowCount 1) and 3 display rows it builds rows 1, 2 and
        ' 3; after growing to 5 display rows it builds only rows 4 and 5. Rows are never removed
        ' here when the height shrinks. A height that gives 0 display rows returns at once.
        If AnzahlDarstellbarerZeilen = 0 Then Return

        For zeile = pnl00_ZeilenAktion.RowCount To AnzahlDarstellbarerZeilen
            NLogger.Log.Debug("Zeile " & zeile & " erzeugen...")

            Try
                Dim loopZeile As Integer = zeile

                ' *********** col00_ZeilenAktion

                Dim zlact As New KatalogAktionControl() With {
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Height = Zeilenhoehe,
                    .MinimumSize = New Size(0, Zeilenhoehe),
                    .Margin = Rahmen0,
                    .Name = ColsKatalog.col00_ZeilenAktion.ToString() + "_row" & loopZeile,
                    .TabIndex = 100 + loopZeile
                }
                ' An action control gets focus when tabbed to or clicked, and this handler then
                ' simulates a click with no button so its row becomes selected. Right after a
                ' move, the flag suppresses this once.
                AddHandler zlact.Enter,
                    Sub(sender As Object, e As EventArgs)
                        If Not ZeileGeradeVerschoben Then
                            ZelleGeklickt(sender, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                        Else
                            ZeileGeradeVerschoben = False
                        End If
                    End Sub
                ' The action control's menu commands are routed to this control's row methods.
                ' Deletion goes through a lambda that passes ohneNachfrage as False, so the user
                ' is always asked first.
                AddHandler zlact.NeueZeileAngelegt, AddressOf ZeileNeuAnlegen

                AddHandler zlact.ZeileBearbeiten, AddressOf ZeileBearbeiten
                AddHandler zlact.ZeileBearbeitet, AddressOf ZeileBearbeitet
                AddHandler zlact.ZeileLoeschen,
                    Sub(sender, e)
                        ZeileLoeschen(sender, e, False)
                    End Sub

                AddHandler zlact.ZeileHochschieben, AddressOf ZeileVerschiebenHoch
                AddHandler zlact.ZeileRunterschieben, AddressOf ZeileVerschiebenRunter
                AddHandler zlact.ZeileKopieren, AddressOf ZeileKopieren
                AddHandler zlact.ZeileEinfuegenKopiert, AddressOf ZeileKopieEinfuegen
                AddHandler zlact.ZeileMarkieren,
                    Sub(sender, e)
                        ' The event's sender is the action control, so its grid row in the column
                        ' table is the row to mark.
                        Dim rowIndex As Integer = CType(sender.Parent, TableLayoutPanel).GetRow(sender)
                        ZeileMarkieren(rowIndex)
                    End Sub

                ' Every column table gets one more absolute row of Zeilenhoehe, with its cell at
                ' column 0 in the same row index. The click handlers and ZeilenAnzeigen rely on
                ' row n meaning the same display row in all eight tables. Control names follow
                ' <column enum name>_row<n>, e.g. col00_ZeilenAktion_row3, and action controls get
                ' TabIndex 100 + n.
                Dim tlp As TableLayoutPanel = CType(ColsContainer.Panels(0).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    NLogger.Log.Debug("ZeilenAktion setzen: 0 / " & loopZeile & " (rowCount: " & tlp.RowCount & ")")
                    .Controls.Add(zlact, 0, loopZeile)
                End With

                ' *********** col01_Arbeitsbereich
                TextBoxScrollbars = New List(Of TextBoxScollbar)

                ' Plain text columns use read-only multiline TextBoxes without tab stops. A mouse
                ' down selects through ZelleGeklickt, a double click opens the editor, and the
                ' wheel also goes to Zelle_MouseWheel, which moves the whole grid by one row.
                Dim txt01Arbeitsbereich As New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = ColsKatalog.col01_Arbeitsbereich.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .TabStop = False
                }
                AddHandler txt01Arbeitsbereich.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt01Arbeitsbereich.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt01Arbeitsbereich.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(1).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt01Arbeitsbereich, 0, loopZeile)
                End With
                ' Registered with a scrollbar wrapper. The same is done for Arbeitsumgebung,
                ' Teilbereich and Kommentar, but not for the rich text columns.
                TextBoxScrollbars.Add(New TextBoxScollbar(txt01Arbeitsbereich))

                ' *********** col02_Arbeitsumgebung
                Dim txt02Arbeitsumgebung As New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = ColsKatalog.col02_Arbeitsumgebung.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .TabStop = False
                }
                AddHandler txt02Arbeitsumgebung.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt02Arbeitsumgebung.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt02Arbeitsumgebung.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(2).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt02Arbeitsumgebung, 0, loopZeile)
                End With
                TextBoxScrollbars.Add(New TextBoxScollbar(txt02Arbeitsumgebung))

                ' *********** col03_Teilbereich
                Dim txt03Teilbereich As New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = ColsKatalog.col03_Teilbereich.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .TabStop = False
                }
                AddHandler txt03Teilbereich.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt03Teilbereich.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt03Teilbereich.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(3).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt03Teilbereich, 0, loopZeile)
                End With
                TextBoxScrollbars.Add(New TextBoxScollbar(txt03Teilbereich))

                ' *********** col04_Gefaehrdung
                Dim rtbx04Gefaerdung As New RTBNoFlicker With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Arrow,
                    .Dock = DockStyle.Fill,
                    .Margin = Rahmen2,
                    .Name = ColsKatalog.col04_Gefaehrdung.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
                }
                AddHandler rtbx04Gefaerdung.DoubleClick, AddressOf ZelleDoppeltGeklickt
                ' Hier muss wie in Telerik beschrieben ohne AddressOf gearbeitet werden
                ' Bei einem Handler mit AddressOf geht es nicht (Rückgabewert leer)
                AddHandler rtbx04Gefaerdung.LinkClicked,
                    Sub(sender As Object, e As LinkClickedEventArgs)
                        LinkOeffnen(e.LinkText)
                    End Sub
                AddHandler rtbx04Gefaerdung.MouseDown, AddressOf ZelleGeklickt
                AddHandler rtbx04Gefaerdung.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(4).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(rtbx04Gefaerdung, 0, loopZeile)
                End With

                ' *********** col05_Massnahme
                Dim txt05Massnahme As New RTBNoFlicker With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Margin = Rahmen2,
                    .Name = ColsKatalog.col05_Massnahme.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
                }
                AddHandler txt05Massnahme.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt05Massnahme.LinkClicked,
                    Sub(sender As Object, e As LinkClickedEventArgs)
                        LinkOeffnen(e.LinkText)
                    End Sub
                AddHandler txt05Massnahme.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt05Massnahme.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(5).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt05Massnahme, 0, loopZeile)
                End With

                ' *********** col06_Zusatzinformationen
                Dim txt06Zusatzinformationen As New RTBNoFlicker With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Margin = Rahmen2,
                    .Name = ColsKatalog.col06_Zusatzinformationen.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
                }
                AddHandler txt06Zusatzinformationen.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt06Zusatzinformationen.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt06Zusatzinformationen.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(6).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt06Zusatzinformationen, 0, loopZeile)
                End With

                ' *********** col07_Kommentar
                Dim txt07Kommentar As New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = ColsKatalog.col07_Kommentar.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .TabStop = False
                }
                AddHandler txt07Kommentar.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt07Kommentar.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt07Kommentar.MouseWheel, AddressOf Zelle_MouseWheel
                TextBoxScrollbars.Add(New TextBoxScollbar(txt07Kommentar))

                tlp = CType(ColsContainer.Panels(7).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt07Kommentar, 0, loopZeile)
                End With

                ' Each created row docks the container to fill again. ZeilenAnzeigen later sets
                ' LeerInfo, which docks it to the top when an empty state is shown.
                ColsContainer.Dock = DockStyle.Fill

            Catch ex As Exception
                ' A failure while building one row is logged, and the loop moves on to the next
                ' row index.
                NLogger.Log.Error(ex)
            End Try

            NLogger.Log.Debug("... Zeile " & zeile & " erzeugt.")

        Next

    End Sub

    ''' <summary>
    ''' Öffnet einen angeklickten Web- oder Mail-Link mit dem Standardprogramm
    ''' </summary>
    Private Shared Sub LinkOeffnen(linkText As String)
        If String.IsNullOrWhiteSpace(linkText) Then Return
        Dim ziel As Uri = Nothing
        Dim text As String = linkText.Trim()
        If Not Uri.TryCreate(text, UriKind.Absolute, ziel) AndAlso
           text.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then
            Uri.TryCreate(Uri.UriSchemeHttp & Uri.SchemeDelimiter & text, UriKind.Absolute, ziel)
        End If
        If ziel Is Nothing Then Return
        If ziel.Scheme = Uri.UriSchemeHttp OrElse
           ziel.Scheme = Uri.UriSchemeHttps OrElse
           ziel.Scheme = Uri.UriSchemeMailto Then
            Process.Start(ziel.AbsoluteUri)
        End If
    End Sub

    ''' <summary>
    ''' Getter and setter pass the list reference through unchanged. Callers share the same list
    ''' object.
    ''' VerticalScrollen reads Count from this list, which starts empty.
    ''' </summary>
    Protected Friend Property AnzuzeigendeZeilen As List(Of KatalogZeile)
        Get
            Return _AnzuzeigendeZeilen
        End Get
        Set(value As List(Of KatalogZeile))
            _AnzuzeigendeZeilen = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the display rows from the filtered list; the argument picks the top row. A value of 0
    ''' or more is an index into the filtered list and ends the call early when that row is already
    ''' on top. -2, the default, starts at 0. -1 keeps the current top row, or starts at 0 when none
    ''' is shown yet. Along the way the method sets LeerInfo, the scrollbar range and step, and for
    ''' each display row the texts, Tag, visibility and colours.
    ''' </summary>
    Public Sub ZeilenAnzeigen(Optional ersteAnzuzeigendeZeileIndex As Integer = -2)

        NLogger.Log.Trace("")
        ' Nothing happens while the control has no parent form, for example during construction.
        If Not Me.ParentForm Is Nothing Then

            Dim GeseheneGesamtzahlZeilen As Integer = 0
            Dim GeseheneGewaehlteZeilen As Integer = 0
            Dim GeseheneFilterkonformeZeilen As Integer = 0

            ' The Integer count is used as a condition, so 0 display rows, which any height up to
            ' KopfzeilenHoehe gives, skip all work.
            If AnzahlDarstellbarerZeilen Then

                If Globales.AktuelleKatalogversion Is Nothing Then
                    NLogger.Log.Warn("AktuelleKatalogversion Is NOTHING")
                    Exit Sub
                End If

                ' No controls in the action table means ZeilenControlsErzeugen has not created the
                ' row controls yet.
                If pnl00_ZeilenAktion.Controls.Count < 1 Then
                    NLogger.Log.Warn("PnlZeilenkopf hat (noch) keine Controls (mehr).")
                    Exit Sub
                End If

                ' The empty state is first taken from the total row count. The checks after
                ' filtering only refine an AllesOK result, so AllesLeer is never replaced by a
                ' filter state.
                GeseheneGesamtzahlZeilen = Globales.AktuelleKatalogversion.KatalogZeilen.Count
                If GeseheneGesamtzahlZeilen > 0 Then
                    LeerInfo = LeerZustand.AllesOK
                Else
                    LeerInfo = LeerZustand.AllesLeer
                End If

                ' index der obersten zeile
                If ersteAnzuzeigendeZeileIndex >= 0 Then
                    ' Wert kann als übergeben werden
                    If ersteAnzuzeigendeZeileIndex = AktuellObersteZeileIndex Then
                        ' ist bereits aktuell
                        Exit Sub
                    End If
                Else
                    ' Negative arguments choose the top row here. The early return for an explicit
                    ' index happens after LeerInfo is set but before any cell is touched, so a
                    ' scroll that keeps the same top row costs almost nothing.
                    If ersteAnzuzeigendeZeileIndex = -2 Then
                        ' üblich: -2 heisst: nur Zeilen anzeigen (egal welcher Index oben, wenn der noch gültig ist).
                        ersteAnzuzeigendeZeileIndex = 0
                    Else
                        If AktuellObersteZeileIndex > -1 Then
                            ' falls schon so etwas wie ein Scrollen stattgefunden hat: bitte weiter so
                            ersteAnzuzeigendeZeileIndex = AktuellObersteZeileIndex
                        Else
                            ' falls beim ersten Aufruf:
                            ersteAnzuzeigendeZeileIndex = 0
                        End If
                    End If
                End If
                ColsContainer.SuspendLayout()
                ' Clear empties the list object that earlier readers of AnzuzeigendeZeilen may
                ' still hold; a new list then replaces it.
                AnzuzeigendeZeilen.Clear()
                ' hier wird festlegt, ob alle Zeilen oder nur eine Gruppe (bspw. Anlage oder Kapitel) angezeigt werden sollen.
                If AlleZeilenAngezeigt Then
                    ' immer skippen (also nie die Überschriften anzeigen), wenn nicht "alle angezeigt", sondern zwischen Kopf und Fuss in einem Block gescrollt wird.
                    AnzuzeigendeZeilen = Globales.AktuelleKatalogversion.KatalogZeilen.ToList()
                Else
                    ' Group view keeps only rows whose MarkierungCode equals the quick filter's
                    ' SelectedValue. Their count before KatalogFilter runs decides between
                    ' GewaehltLeer and GewaehltLeerGefiltert.
                    AnzuzeigendeZeilen = Globales.AktuelleKatalogversion.KatalogZeilen.Where(Function(g) g.MarkierungCode = ZeilenSchnellfilter1.SelectedValue).ToList
                    GeseheneGewaehlteZeilen = AnzuzeigendeZeilen.Count
                End If
                ' nun noch filtern ...
                ' Übertragung in separate Liste, da NICHT KatalogZeilen via Filter verändert werden darf.
                AnzuzeigendeZeilen = KatalogFilter.KatalogZeilenFiltern(AnzuzeigendeZeilen)
                ' Rows that pass KatalogFilter. A count of 0 here while rows existed before
                ' filtering means the filter alone empties the view.
                GeseheneFilterkonformeZeilen = AnzuzeigendeZeilen.Count

                ' Examples: 10 rows in the all-rows view with a filter that matches none give
                ' AllesLeerGefiltert. In group view, 0 rows with the chosen marking give
                ' GewaehltLeer, and 3 marked rows that are all filtered out give
                ' GewaehltLeerGefiltert.
                If AlleZeilenAngezeigt Then
                    If GeseheneGesamtzahlZeilen = 0 Then
                        ' KatalogZeilen leer
                        If LeerInfo = LeerZustand.AllesOK Then LeerInfo = LeerZustand.AllesLeer
                    ElseIf GeseheneFilterkonformeZeilen = 0 Then
                        ' ALLE KatalogZeilen sind durch Filter ausgeblendet.
                        If LeerInfo = LeerZustand.AllesOK Then LeerInfo = LeerZustand.AllesLeerGefiltert
                    End If
                Else ' Gruppenanzeige
                    If GeseheneGewaehlteZeilen = 0 Then
                        ' KatalogZeilen leer
                        If LeerInfo = LeerZustand.AllesOK Then LeerInfo = LeerZustand.GewaehltLeer
                    ElseIf GeseheneFilterkonformeZeilen = 0 Then
                        ' ALLE KatalogZeilen sind durch Filter ausgeblendet.
                        If LeerInfo = LeerZustand.AllesOK Then LeerInfo = LeerZustand.GewaehltLeerGefiltert
                    End If
                End If

                ' Buttonbar anpassen
                BtnLeerInfo.Enabled = If(BearbeitungsModus <> Globales.Bearbeitungsmodus.Anzeigen, True, False)

                ' Bildlauf anpassen
                If Sbar.Maximum <> Zeilenhoehe * AnzuzeigendeZeilen.Count Then Sbar.Maximum = Zeilenhoehe * AnzuzeigendeZeilen.Count
                ' The scrollbar covers Zeilenhoehe pixels per shown row, and one step equals one
                ' row: 12 rows give Maximum 2508 and LargeChange 2508 / 12 = 209. With no rows
                ' both steps become 0. VerticalScrollen recomputes the step later when it has to
                ' clamp.
                If AnzuzeigendeZeilen.Count > 0 Then
                    Sbar.LargeChange = CInt(Sbar.Maximum / AnzuzeigendeZeilen.Count)
                Else
                    Sbar.LargeChange = 0
                End If
                Sbar.SmallChange = Sbar.LargeChange

                ' *******************************************
                ' hier alle Ausgaben des Katalogs definieren
                For anzeigeWerteIndex As Integer = 0 To AnzahlDarstellbarerZeilen - 1
                    ' Display row k (0-based) shows list item top + k in grid row k + 1. Example:
                    ' with top index 5, 3 display rows and 6 filtered rows, grid row 1 shows item
                    ' 5. Grid rows 2 and 3 fall past the end of the list and are hidden in the
                    ' else branch.
                    Dim zeilenIndex As Integer = ersteAnzuzeigendeZeileIndex + anzeigeWerteIndex
                    Dim uiZeilenindex As Integer = anzeigeWerteIndex + 1

                    ' nur auffüllen, wenn Zeilenindex <= Anzahl der Zeilen:
                    If zeilenIndex <= AnzuzeigendeZeilen.Count - 1 Then
                        Dim akZeile As KatalogZeile = AnzuzeigendeZeilen.Item(zeilenIndex)
                        ' Stored on the row so that AktuellObersteZeileIndex can later read the
                        ' current top index back from grid row 1.
                        akZeile.AnzeigeZeileIndex = zeilenIndex

                        Dim zeile As Control

                        'Aktion
                        zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.col00_ZeilenAktion)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                        If zeile IsNot Nothing Then
                            Dim aktion As KatalogAktionControl = CType(zeile, KatalogAktionControl)
                            ' The cell handlers find a row through this Tag. The action control is
                            ' shown only for rows with an Id above 0.
                            aktion.Tag = akZeile
                            aktion.AnzeigeAktualisieren()
                            aktion.AnzeigeUmschalten(BearbeitungsModus)
                            aktion.Visible = If(akZeile.Id > 0, True, False)
                            aktion = Nothing
                        End If

                        ' A data column is skipped only when Benutzerdefiniert mode hides it with
                        ' a stored width of 0. In Kompakt and Vollständig every column is filled,
                        ' including those whose panel is hidden.
                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0) Then
                            'Arbeitsbereichcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.col01_Arbeitsbereich)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                zeile.Text = akZeile.Arbeitsbereich
                                zeile.Visible = True
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0) Then
                            'Arbeitsumgebungcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.col02_Arbeitsumgebung)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                zeile.Text = akZeile.Arbeitsumgebung
                                zeile.Visible = True
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenTeilbereich = 0) Then
                            'Teilbereichcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.col03_Teilbereich)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                zeile.Text = akZeile.Teilbereich
                                zeile.Visible = True
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenGefaehrdung = 0) Then
                            'Gefährdungcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.col04_Gefaehrdung)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                Dim ed As RichTextBox = CType(zeile, RichTextBox)
                                Try
                                    ' Leading whitespace is trimmed before the content is set as
                                    ' RTF. If the rich text box rejects the content as RTF, the
                                    ' cell falls back to a minimal empty RTF document with an
                                    ' Arial font table, followed by the plain text of the row. The
                                    ' same pattern repeats for Schutzmaßnahmen and
                                    ' Zusatzinformationen.
                                    ed.Rtf = akZeile.Gefaehrdung.TrimStart()
                                Catch ex As Exception
                                    ed.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                                  "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                    ed.Text = akZeile.GefaehrdungTEXT
                                End Try
                                ' The current Zoomfaktor is applied on every fill, so refilled
                                ' cells match the zoom of the rest of the grid.
                                ed.ZoomFactor = Zoomfaktor
                                ed.Visible = True
                                ed.Refresh()
                                ed = Nothing
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0) Then
                            'Schutzmassnahmencontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.col05_Massnahme)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                Dim ed As RichTextBox = CType(zeile, RichTextBox)
                                Try
                                    ed.Rtf = akZeile.Schutzmassnahmen.TrimStart()
                                Catch ex As Exception
                                    ed.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                                  "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                    ed.Text = akZeile.SchutzmassnahmenTEXT
                                End Try
                                ed.ZoomFactor = Zoomfaktor
                                ed.Visible = True
                                ed.Refresh()
                                ed = Nothing
                            End If
                        End If

                        ' hier wurde schon immer EINE(,) TextBox(,) angenommen - falsch/falsch/falsch/schlecht!
                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenInfotexte = 0) Then
                            'Infotextecontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.col06_Zusatzinformationen)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                Dim ed As RichTextBox = CType(zeile, RichTextBox)
                                Try
                                    ed.Rtf = akZeile.Infotexte.TrimStart()
                                Catch ex As Exception
                                    ed.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                                  "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                    ed.Text = akZeile.InfotexteTEXT
                                End Try
                                ed.ZoomFactor = Zoomfaktor
                                ed.Visible = True
                                ed.Refresh()
                                ed = Nothing
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenKommentar = 0) Then
                            'Kommentarcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.col07_Kommentar)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                ' Kommentar is a plain TextBox and receives plain text.
                                With CType(zeile, TextBox)
                                    .Text = akZeile.Kommentar
                                    .Visible = True
                                    .Refresh()
                                End With
                            End If
                        End If

                        ' bei allen Zellen: Hintergrund gemäß Farbschema ...
                        For Each spaltenIndex As ColsKatalog In [Enum].GetValues(GetType(ColsKatalog))
                            zeile = CType(ColsContainer.Panels(CInt(spaltenIndex)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If Not zeile Is Nothing Then
                                If spaltenIndex = ColsKatalog.col00_ZeilenAktion Then             ' dieser einzige Header bleibt grau!
                                    zeile.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                                    zeile.ForeColor = Color.Black
                                ElseIf ColsContainer.Panels(CInt(spaltenIndex)).Visible Then
                                    If akZeile IsNot Nothing AndAlso akZeile.IstAusgeblendet Then
                                        zeile.BackColor = Globales.AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                                        zeile.ForeColor = Color.Black
                                    Else
                                        zeile.BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                        zeile.ForeColor = Color.Black
                                    End If
                                    If akZeile IsNot Nothing AndAlso akZeile.AnzeigeZeileAusgewaehlt Then
                                        zeile.BackColor = Globales.AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                                        zeile.ForeColor = Color.Black
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' ist zeilenindex > anzahl der zeilen:
                        Try
                            ' Display rows beyond the end of the filtered list are hidden in every
                            ' visible column. This clears leftovers, and the rows they held, from
                            ' a longer list shown before.
                            For index As Integer = 0 To ColsContainer.Panels.Count - 1
                                If ColsContainer.Panels(index).Visible Then
                                    With CType(ColsContainer.Panels(index).Controls(0), TableLayoutPanel)
                                        If uiZeilenindex < .Controls.Count Then
                                            With .GetControlFromPosition(0, uiZeilenindex)
                                                .Visible = False
                                                .Tag = Nothing
                                            End With
                                        End If
                                    End With
                                End If
                            Next
                        Catch ex1 As Exception
                            NLogger.Log.Error(ex1)
                        End Try
                    End If ' If zeilenIndex <= AnzuzeigendeZeilen.Count - 1 Then
                Next
            End If

        End If 'existierende Form
    End Sub

    ''' <summary>
    ''' Applies the column view mode to the splitter panels. Width saving is switched off first, so
    ''' widths set here are not stored as user choices. In Benutzerdefiniert mode the data columns
    ''' that are already visible become resizable; in other modes they become fixed. The action
    ''' column is 61 px, and the others get fixed shares or stored widths; then the rows are
    ''' refilled and the fonts scaled.
    ''' </summary>
    Public Sub SpaltenAnzeigeUmstellen()
        NLogger.Log.Trace("")
        Try
            SpaltenÄnderungHandeln = False
            For Each col As ColsKatalog In [Enum].GetValues(GetType(ColsKatalog))
                Dim pnl As C1.Win.C1SplitContainer.C1SplitterPanel = ColsContainer.Panels(col)
                If pnl.Visible = True Then
                    If col <> ColsKatalog.col00_ZeilenAktion Then
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert Then
                            pnl.Resizable = True
                        Else
                            pnl.Resizable = False
                        End If
                    End If
                End If
            Next

            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case Globales.GefbuInhalteAnsichtmodus.Kompakt
                    ColsContainer.SuspendLayout()
                    ' Kompakt shares the width left after the 61 px action column as 7/7/7/39/40
                    ' percent and hides the last two columns. At a container width of 1061 that
                    ' gives 70, 70, 70, 390 and 400 px.
                    ColsContainer.Panels(0).Width = 61
                    ColsContainer.Panels(1).Width = CInt((ColsContainer.Width - 61) * 0.07)
                    ColsContainer.Panels(2).Width = CInt((ColsContainer.Width - 61) * 0.07)
                    ColsContainer.Panels(3).Width = CInt((ColsContainer.Width - 61) * 0.07)
                    ColsContainer.Panels(4).Width = CInt((ColsContainer.Width - 61) * 0.39)
                    ColsContainer.Panels(5).Width = CInt((ColsContainer.Width - 61) * 0.4)
                    For i = 6 To 7
                        ColsContainer.Panels(i).Visible = False
                    Next
                    ColsContainer.ResumeLayout()

                Case Globales.GefbuInhalteAnsichtmodus.Vollständig
                    ColsContainer.SuspendLayout()
                    ' Vollständig shows all columns, with shares of 10/10/10/20/20/15/15 percent
                    ' of the width after the action column. At 1061 px that gives 100, 100, 100,
                    ' 200, 200, 150 and 150.
                    ColsContainer.Panels(0).AutoSize = False
                    ColsContainer.Panels(0).Width = 61
                    ColsContainer.Panels(0).Visible = True
                    ColsContainer.Panels(1).AutoSize = False
                    ColsContainer.Panels(1).Width = CInt((ColsContainer.Width - 61) * 0.1)
                    ColsContainer.Panels(1).Visible = True
                    ColsContainer.Panels(2).AutoSize = False
                    ColsContainer.Panels(2).Width = CInt((ColsContainer.Width - 61) * 0.1)
                    ColsContainer.Panels(2).Visible = True
                    ColsContainer.Panels(3).AutoSize = False
                    ColsContainer.Panels(3).Width = CInt((ColsContainer.Width - 61) * 0.1)
                    ColsContainer.Panels(3).Visible = True
                    ColsContainer.Panels(4).AutoSize = False
                    ColsContainer.Panels(4).Width = CInt((ColsContainer.Width - 61) * 0.2)
                    ColsContainer.Panels(4).Visible = True
                    ColsContainer.Panels(5).AutoSize = False
                    ColsContainer.Panels(5).Width = CInt((ColsContainer.Width - 61) * 0.2)
                    ColsContainer.Panels(5).Visible = True
                    ColsContainer.Panels(6).AutoSize = False
                    ColsContainer.Panels(6).Width = CInt((ColsContainer.Width - 61) * 0.15)
                    ColsContainer.Panels(6).Visible = True
                    ColsContainer.Panels(7).AutoSize = False
                    ColsContainer.Panels(7).Width = CInt((ColsContainer.Width - 61) * 0.15)
                    ColsContainer.Panels(7).Visible = True
                    ColsContainer.ResumeLayout()

                Case Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    ColsContainer.SuspendLayout()
                    ColsContainer.Panels(0).Width = 61
                    ' In Benutzerdefiniert mode a stored width of 0 hides the column, and a width
                    ' of at least the panel's MinWidth is used as is. Any other width gets the
                    ' default share (10 percent here), and that width is written back, so the next
                    ' call finds a valid setting. The remaining columns follow the same rule with
                    ' 10, 20 or 15 percent.
                    If ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then
                        ColsContainer.Panels(1).Visible = False
                    Else
                        ColsContainer.Panels(1).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenArbeitsbereich >= col01_Arbeitsbereich.MinWidth Then
                            ColsContainer.Panels(1).Width = ConfigurationManager.SpalteAnzeigenArbeitsbereich
                        Else
                            ColsContainer.Panels(1).Width = CInt((ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenArbeitsbereich = ColsContainer.Panels(1).Width
                        End If
                        ColsContainer.Panels(1).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then
                        ColsContainer.Panels(2).Visible = False
                    Else
                        ColsContainer.Panels(2).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenArbeitsumgebung >= col02_Arbeitsumgebung.MinWidth Then
                            ColsContainer.Panels(2).Width = ConfigurationManager.SpalteAnzeigenArbeitsumgebung
                        Else
                            ColsContainer.Panels(2).Width = CInt((ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenArbeitsumgebung = ColsContainer.Panels(2).Width
                        End If
                        ColsContainer.Panels(2).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then
                        ColsContainer.Panels(3).Visible = False
                    Else
                        ColsContainer.Panels(3).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenTeilbereich >= col03_Teilbereich.MinWidth Then
                            ColsContainer.Panels(3).Width = ConfigurationManager.SpalteAnzeigenTeilbereich
                        Else
                            ColsContainer.Panels(3).Width = CInt((ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenTeilbereich = ColsContainer.Panels(3).Width
                        End If
                        ColsContainer.Panels(3).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then
                        ColsContainer.Panels(4).Visible = False
                    Else
                        ColsContainer.Panels(4).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenGefaehrdung >= col04_Gefaehrdung.MinWidth Then
                            ColsContainer.Panels(4).Width = ConfigurationManager.SpalteAnzeigenGefaehrdung
                        Else
                            ColsContainer.Panels(4).Width = CInt((ColsContainer.Width - 61) * 0.2)
                            ConfigurationManager.SpalteAnzeigenGefaehrdung = ColsContainer.Panels(4).Width
                        End If
                        ColsContainer.Panels(4).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0 Then
                        ColsContainer.Panels(5).Visible = False
                    Else
                        ColsContainer.Panels(5).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen >= ColsContainer.Panels(5).MinWidth Then
                            ColsContainer.Panels(5).Width = ConfigurationManager.SpalteAnzeigenSchutzmassnahmen
                        Else
                            ColsContainer.Panels(5).Width = CInt((ColsContainer.Width - 61) * 0.2)
                            ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = ColsContainer.Panels(5).Width
                        End If
                        ColsContainer.Panels(5).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenInfotexte = 0 Then
                        ColsContainer.Panels(6).Visible = False
                    Else
                        ColsContainer.Panels(6).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenInfotexte >= ColsContainer.Panels(6).MinWidth Then
                            ColsContainer.Panels(6).Width = ConfigurationManager.SpalteAnzeigenInfotexte
                        Else
                            ColsContainer.Panels(6).Width = CInt((ColsContainer.Width - 61) * 0.15)
                            ConfigurationManager.SpalteAnzeigenInfotexte = ColsContainer.Panels(6).Width
                        End If
                        ColsContainer.Panels(6).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenKommentar = 0 Then
                        ColsContainer.Panels(7).Visible = False
                    Else
                        ColsContainer.Panels(7).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenKommentar >= ColsContainer.Panels(7).MinWidth Then
                            ColsContainer.Panels(7).Width = ConfigurationManager.SpalteAnzeigenKommentar
                        Else
                            ColsContainer.Panels(7).Width = CInt((ColsContainer.Width - 61) * 0.15)
                            ConfigurationManager.SpalteAnzeigenKommentar = ColsContainer.Panels(7).Width
                        End If
                        ColsContainer.Panels(7).Visible = True
                    End If

                    Dim sizeableCount = 0
                    Dim NotSizeableCount = 0
                    Dim VisibleCount = 0
                    For i = 1 To 7
                        If ColsContainer.Panels(i).Visible Then
                            If ColsContainer.Panels(i).Resizable Then
                                sizeableCount += 1
                                VisibleCount += 1
                            Else
                                NotSizeableCount += 1
                                VisibleCount += 1
                            End If
                        End If
                    Next

                    Dim NotSizeableContainerSize = 0
                    If sizeableCount > 0 Then
                        NotSizeableContainerSize = CInt(100 / sizeableCount)
                    End If

                    If sizeableCount > 0 And sizeableCount < (VisibleCount - NotSizeableCount) Then
                        'Wenn nicht alle anderen SpaltinContainer sichtbar sind, können Splitoverlays fehlen, da deren breite zu klein ist.
                        'Darum werden alle Sichtbaren auf eine kleinere breite gezwungen als sie wirklich sind, damit der Effekt ausgelöst wird
                        For i = 1 To 7
                            If ColsContainer.Panels(i).Visible Then
                                If ColsContainer.Panels(i).Resizable Then
                                    If ColsContainer.Panels(i).Width < NotSizeableContainerSize Then
                                        ColsContainer.Panels(i).AutoSize = False
                                        ColsContainer.Panels(i).Width = NotSizeableContainerSize
                                    End If
                                End If
                            End If
                        Next
                    End If

                    If sizeableCount < 2 Then
                        'Mindestens eine Spalte ist immer resizable, wenn wenigerals 2 Spalten dies eingesztellt ist kann es sein,
                        'dass keine größenveränderung möglich ist, darum wird bei nur einer Einstellung die letzte Spalte resizable gestellt
                        Dim LastVisible = 0
                        ' Walks from column 7 downwards. Each visible panel becomes the candidate,
                        ' and the walk stops at the first visible panel that is not resizable; the
                        ' chosen panel gets AutoSize. With visible columns 2, 5 and 7 where only 7
                        ' is resizable, the walk stops at 5. When every visible panel is
                        ' resizable, the candidate ends at the lowest-numbered visible column.
                        For i = 7 To 1 Step -1
                            If ColsContainer.Panels(i).Visible Then
                                LastVisible = i
                                If (Not ColsContainer.Panels(i).Resizable) Then
                                    Exit For
                                End If
                            End If
                        Next
                        If LastVisible > 0 Then
                            ColsContainer.Panels(LastVisible).AutoSize = True
                        End If
                    End If
                    ColsContainer.ResumeLayout()
            End Select

            ZeilenAnzeigen(-1) 'Zum berechnen der Anazahl der Anzuzeigenden Zeilen und um die Anzeigenden ein zu Skalieren
            Skalieren() 'Für noch nicht angezeigte Controls
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the rows of the current catalog version and shows them from the top. Sbar is reset
    ''' before loading, and the new mode is stored for later fills. ZeilenAnzeigen(-2) starts at row
    ''' 0, and both scroll positions are reset to 0 before the zoom is applied. Finally resets the
    ''' cursor only if a parent form still exists.
    ''' </summary>
    Public Sub ZeilenFuerAktuelleKatalogversionLadenUndAnzeigen(Optional bearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        NLogger.Log.Trace("")
        Try
            ParentForm.Cursor = Cursors.WaitCursor
            Sbar.Value = 0
            Me.BearbeitungsModus = bearbeitungsModus
            Globales.AktuelleKatalogversion.KatalogZeilenLaden()
            ZeilenAnzeigen(-2)
            HorizontalAuf0Scrollen()
            VerticalAuf0Scrollen()
            RTFZoomen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            If ParentForm IsNot Nothing Then
                ParentForm.Cursor = Cursors.Default
            End If
        End Try
    End Sub

    Private Sub ZeilenLeeren()
        NLogger.Log.Trace("")
        For Each sc In ColsContainer.Panels
            For Each ctrl As Control In sc.Controls
                ControlsDisposen(ctrl)
            Next
        Next
    End Sub

    Private Sub ControlsDisposen(ByVal ctl As Control)
        NLogger.Log.Trace("")
        If ctl.Controls.Count > 0 Then
            For Each childControl As Control In ctl.Controls
                ControlsDisposen(childControl)
            Next
        End If
        ctl.Dispose()
        ctl = Nothing
    End Sub

    ''' <summary>
    ''' Moves the requested position by whole steps of LargeChange before applying it: -2 with a
    ''' step of 209 lowers it by 418.
    ''' </summary>
    Protected Friend Sub VerticalScrollen(ByVal verschiebung As Integer)
        NLogger.Log.Trace("")
        verschiebung *= Sbar.LargeChange
        LastVerticalScrollPostion += verschiebung
        VerticalScrollen()
    End Sub

    ''' <summary>
    ''' Applies the requested position to Sbar, clamped into its range; the stored request itself
    ''' stays unclamped. Setting Value does not raise the Scroll event, so this does not refill
    ''' rows, and callers run ZeilenAnzeigen before it. When the request was out of range, the step
    ''' is recomputed as Maximum divided by (rows - 1): 12 rows and Maximum 2508 give 228, and a
    ''' single row gives 0.
    ''' </summary>
    Protected Friend Sub VerticalScrollen()
        NLogger.Log.Trace("")
        Try
            Dim InkrementNeu = False
            If LastVerticalScrollPostion < Sbar.Minimum Then
                Sbar.Value = Sbar.Minimum
                InkrementNeu = True
            ElseIf LastVerticalScrollPostion > Sbar.Maximum Then
                Sbar.Value = Sbar.Maximum
                InkrementNeu = True
            Else
                Sbar.Value = LastVerticalScrollPostion
                Sbar.Value = LastVerticalScrollPostion
            End If

            If InkrementNeu And AnzuzeigendeZeilen.Count > 0 Then
                If AnzuzeigendeZeilen.Count > 1 Then
                    Sbar.LargeChange = CInt(Sbar.Maximum / (AnzuzeigendeZeilen.Count - 1))
                Else
                    Sbar.LargeChange = 0
                End If
                Sbar.SmallChange = Sbar.LargeChange
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the requested vertical position to 0 and applies it.
    ''' </summary>
    Private Sub VerticalAuf0Scrollen()
        NLogger.Log.Trace("")
        Try
            LastVerticalScrollPostion = 0
            VerticalScrollen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies the stored horizontal offset to PnlScrollbarX, clamped into the panel's scroll
    ''' range, and lays the panel out again.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Friend Sub HorizontalScrollen()
        NLogger.Log.Trace("")
        Try
            If LastHorizontalScrollPostion < PnlScrollbarX.HorizontalScroll.Minimum Then
                PnlScrollbarX.HorizontalScroll.Value = PnlScrollbarX.HorizontalScroll.Minimum
            ElseIf LastHorizontalScrollPostion > PnlScrollbarX.HorizontalScroll.Maximum Then
                PnlScrollbarX.HorizontalScroll.Value = PnlScrollbarX.HorizontalScroll.Maximum
            Else
                PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
                PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
            End If
            PnlScrollbarX.PerformLayout()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets horizontal scrolling to the left edge and clears the stored offset.
    ''' </summary>
    Private Sub HorizontalAuf0Scrollen()
        NLogger.Log.Trace("")
        Try
            LastHorizontalScrollPostion = 0
            PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
            PnlScrollbarX.PerformLayout()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves one row and, for an existing row, the catalog version too. The row's SpeichernInDB
    ''' receives the negation of zeileIstNeu. A failed row save and a failed version save each add
    ''' their own German prefix to the message. An exception becomes a failed result that carries
    ''' the exception text. The ReturnValue is compared directly with True and False.
    ''' </summary>
    Private Function ZeileSpeichern(ByRef zeile As KatalogZeile, zeileIstNeu As Boolean) As ReturnValue
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(False, "")
        Try
            result = zeile.SpeichernInDB(Not zeileIstNeu)
            If result = True Then
                If Not zeileIstNeu Then
                    If Globales.AktuelleKatalogversion IsNot Nothing Then
                        result = Globales.AktuelleKatalogversion.SpeichernInDB(False)
                        If result = False Then
                            result.Message = "Die Beurteilung konnte nicht aktualisiert werden!" & vbNewLine & result.Message
                        End If
                    End If
                End If
            Else
                result.Message = "Die Zeile konnte nicht gespeichert werden!" & vbNewLine & result.Message
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            result.Message = "Der Datensatz konnte nicht aktualisiert werden!" & vbNewLine & ex.Message
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Lets the user pick template rows in the catalog search dialog and inserts them. The wizard
    ''' window, if shown, is hidden while the modal dialog is open and shown again in Finally, even
    ''' on errors. When rows were taken, their IDs go into new or existing event data. Without a
    ''' clicked row, the marked row, or else the last row, becomes the anchor for ZeileNeuAnlegen.
    ''' </summary>
    Friend Function ZeileNeuAusKatalog(Optional neueZeilen As ZeileNeuAngelegtEventArgs = Nothing) As ReturnValue
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False, "")
        Try
            If ConfigurationManager.WizardAnzeigen = True Then
                If Globales.Wizard IsNot Nothing Then Globales.Wizard.Visible = False
            End If
            Dim sf As KatalogSucheFormular = KatalogSucheFormular.CreateInstance
            sf.NurAnzeigen = False
            sf.KiSucheAnzeigen = True
            If ParentForm IsNot Nothing Then sf.ShowDialog(ParentForm) Else sf.ShowDialog()

            If sf.ZeilenUebernommen AndAlso sf.GewaehlteZeilenIds.Count > 0 Then
                If neueZeilen Is Nothing Then
                    neueZeilen = New ZeileNeuAngelegtEventArgs(sf.GewaehlteZeilenIds)
                Else
                    neueZeilen.KatalogzeilenIds = sf.GewaehlteZeilenIds
                End If
                If neueZeilen.ZeileGeklickt Is Nothing Then
                    neueZeilen.ZeileGeklickt = MarkierteZeileErmitteln(True)
                End If
                ret = ZeileNeuAnlegen(Me, neueZeilen)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        Finally
            If ConfigurationManager.WizardAnzeigen = True Then
                If Globales.Wizard IsNot Nothing Then Globales.Wizard.Visible = True
            End If
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Inserts either one blank row (empty ID list) or copies of catalog template rows (IDs given).
    ''' Each new row is saved first and only then inserted into KatalogZeilen, and the new order is
    ''' saved with KatalogZeilenSortierungSpeichernInDB. A failed save shows an error and returns
    ''' the failed result at once. The cursor is reset in Finally, also on those early returns.
    ''' </summary>
    Friend Function ZeileNeuAnlegen(sender As Object, e As ZeileNeuAngelegtEventArgs) As ReturnValue
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False, "")
        Try
            ParentForm.Cursor = System.Windows.Forms.Cursors.WaitCursor

            If e.KatalogzeilenIds.Count = 0 Then
                'Eine neue, noch leere Zeile anlegen
                '------------------------------------------
                Dim neueZeile As New KatalogZeile With {
                    .KatalogVersionId = AktuelleKatalogversion.Id
                }
                ret = ZeileSpeichern(neueZeile, True)
                If ret.Success.IsFalse Then
                    ret.Message = "Fehler beim Speichern der Zeile: " & vbCrLf & ret.Message
                    Call AuswahlDialog.SingleUse(ret.Message, MsgBoxStyle.Exclamation, "Fehler")
                    Return ret
                End If
                'Position ermitteln
                If e.ZeileGeklickt IsNot Nothing Then 'Angeklickte Zeile einfügen, die neue Zeile *unter* die geklickte Zeile einfügen
                    ' The blank row goes directly below the clicked row, which is found by
                    ' reference. If that row is not in the list, IndexOf gives -1 and the new row
                    ' lands at index 0.
                    AktuelleKatalogversion.KatalogZeilen.Insert(AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault) + 1, neueZeile)
                Else 'Keine Zeile angeklickt, neue Zeile an Ende der Gliederung anfügen
                    AktuelleKatalogversion.KatalogZeilen.Add(neueZeile)
                End If
                AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            Else
                'Eine oder mehrere vorgefertigte Vorlagezeilen aus dem Katalog kopieren und anfügen
                '--------------------------------------------------------------------------------------
                'Position ermitteln
                Dim position As Integer = 0

                'Zeile(n) anlegen:
                '-----------------
                Dim dv As New DataView(Katalog.Daten)
                ' Works on a copy of the catalog data with every Katalog_ and KatalogVersion_
                ' column removed. The loop walks backwards, so removing a column does not shift
                ' the columns still to be checked.
                Dim tabelle = dv.ToTable
                For i = tabelle.Columns.Count - 1 To 0 Step -1
                    Dim column = tabelle.Columns(i)
                    If column.ColumnName.StartsWith("Katalog_") Or column.ColumnName.StartsWith("KatalogVersion_") Then
                        tabelle.Columns.Remove(column)
                    End If
                Next
                dv = New DataView(tabelle)
                If e.KatalogzeilenIds.Count > 0 Then
                    For i = 0 To e.KatalogzeilenIds.Count - 1
                        ' The filter selects the template row with this ID, and dv(0) is its first
                        ' match. An ID that is not in the table makes dv(0) fail, and the outer
                        ' catch reports the error.
                        dv.RowFilter = "KatalogZeile_Id=" & e.KatalogzeilenIds(i)
                        'Die neue Katalogzeile aus der Datenbank laden: Begründung
                        '- Das DataRowView-Objekt dv[0] allein ist nur eine vorläufige Repräsentation, in der zum Beispiel auch
                        '  Metafelder wie Katalog_Liste noch unformatiert sind.
                        '- Da das Anfügen der Zeile und Zellen an die Gliederung bzw. einzelne Zellen-Elmente erst auf Basis der Repräsentation
                        '  aus der Datenbank erfolgt, gehören die neuen Elemente dann ja auch zu ihrer neuen Gliederung
                        Dim neueZeile As New KatalogZeile(dv(0).Row) With {
                            .KatalogVersionId = AktuelleKatalogversion.Id
                        }
                        ret = ZeileSpeichern(neueZeile, True)
                        If ret.Success.IsFalse Then
                            ret.Message = "Fehler beim Speichern der Zeile: " & vbCrLf & ret.Message
                            Call AuswahlDialog.SingleUse(ret.Message, MsgBoxStyle.Exclamation, "Fehler")
                            Return ret
                        End If
                        'Position ermitteln
                        If i = 0 AndAlso e.ZeileGeklickt IsNot Nothing Then 'Nur die erste Vorlagezeile an die Position einfügen, die kopierte untere Zeilen werden beliebig positioniert
                            ' Only the first template row is anchored below the clicked row; the
                            ' rest follow it in order. With the clicked row at index 4 and IDs a,
                            ' b, c, the copies land at 5, 6 and 7. Without a clicked row they go
                            ' to 0, 1 and 2.
                            position = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault) + 1 ' Die Vorlagezeile *unter* die angeklickte Zeile einfügen
                        End If
                        AktuelleKatalogversion.KatalogZeilen.Insert(position, neueZeile)
                        position += 1
                    Next
                    AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                End If
                'Eine etwaig für die Kopierfunktion neu angelegte leere Zeile wieder löschen
                '--------------------------------------------------------------------------
                If e.ZeileGeklickt IsNot Nothing AndAlso CType(e.ZeileGeklickt, KatalogZeile).IstEigentlichLeer Then
                    ' If the anchor row counts as empty, it is deleted without asking, and
                    ' ZeileLoeschen refreshes the grid on that path.
                    ZeileLoeschen(sender, New ZeileBearbeitenEventArgs(e.ZeileGeklickt), True)
                Else
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                End If
                ' A reminder that copied templates need adapting is shown unless the user chose
                ' not to see it again.
                If ConfigurationManager.DialogVerbergen(Globales.DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString) = False Then
                    Dim Dialog As New HinweisMitNichtMehrAnzeigen("Die gewählten Zeilen wurden eingefügt." & vbCrLf & vbCrLf & "Bitte beachten Sie:" & vbCrLf & "Sie müssen die Inhalte der soeben kopierten Vorlagen noch an die individuellen Gegebenheiten in Ihrem Unternehmen anpassen!", Globales.DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString, "Anpassung erforderlich") With {
                        .StartPosition = FormStartPosition.CenterScreen
                    }
                    Dialog.ShowDialog()
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Einfügen der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            ParentForm.Cursor = System.Windows.Forms.Cursors.Default
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Flips the row's hidden flag and saves the row as an existing row. On success the grid is
    ''' refreshed; on failure an error dialog appears.
    ''' </summary>
    Friend Sub ZeileAusblendenEinblenden(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            Dim ausgeblendet As Boolean = CType(e.ZeileGeklickt, KatalogZeile).IstAusgeblendet
            CType(e.ZeileGeklickt, KatalogZeile).IstAusgeblendet = Not ausgeblendet
            Dim ret As ReturnValue = ZeileSpeichern(e.ZeileGeklickt, False)
            If ret = True Then
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            Else
                Call AuswahlDialog.SingleUse("Fehler beim Aktualisieren der ausgeblendeten/eingeblendeten Zeile: " & vbCrLf & ret.Message, MsgBoxStyle.Exclamation, "Fehler")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Ausblenden/Einblenden der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' Decides whether to delete. With ohneNachfrage the row is deleted at once. A base-catalog row
    ''' that is still visible is offered hiding instead: Ja hides, Nein deletes, anything else does
    ''' nothing. An already hidden base row needs one more confirmation. Any other row needs a plain
    ''' confirmation, which under JV_DEBUG_DEV also shows its Id. Deletion removes the row in the
    ''' database first, then from the list by reference, then saves the order and refreshes.
    ''' </summary>
    Friend Sub ZeileLoeschen(sender As Object, e As ZeileBearbeitenEventArgs, Optional ohneNachfrage As Boolean = False)
        NLogger.Log.Trace("")
        Try
            Dim lg As Boolean = False
            If ohneNachfrage = True Then
                lg = True
            ElseIf CType(e.ZeileGeklickt, KatalogZeile).IstBasiszeile = True Then
                If Not CType(e.ZeileGeklickt, KatalogZeile).IstAusgeblendet Then 'Noch nicht ausgeblendet, was tun?
                    Dim ad = New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie die Zeile lieber nur ausblenden statt sie zu löschen?", New List(Of String) From {"Ja", "Nein", "Abbrechen"}, "Ja", "Abbrechen", "Zeile ausblenden?")
                    ad.ShowDialog()
                    Select Case ad.SelectedOption
                        Case "Ja"
                            Call ZeileAusblendenEinblenden(sender, e)
                        Case "Nein"
                            lg = True
                        Case Else    'Abbrechen, Closebutton, ESC
                            'tu nichts
                    End Select
                Else 'Bereits ausgebledet, jetzt nocheinmal löschen?
                    'Nochmalige Sicherheitsfrage, ob Löschen gewünscht ist
                    '-----------------------------------------------------
                    Dim ad = New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie diese Zeile wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Zeil löschen?")
                    ad.ShowDialog()
                    Select Case ad.SelectedOption
                        Case "Ja"
                            lg = True
                        Case Else    'Abbrechen, Closebutton, ESC
                            'tu nichts
                    End Select
                End If
            Else
                'Nochmalige Sicherheitsfrage, ob Löschen gewünscht ist
                '-----------------------------------------------------
                If AuswahlDialog.SingleUse("Möchten Sie diese Zeile " & If(JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & CType(e.ZeileGeklickt, KatalogZeile).Id & ") ", "") & "wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen?") = "Ja" Then
                    lg = True
                End If
            End If
            If lg Then
                Dim ret As ReturnValue = CType(e.ZeileGeklickt, KatalogZeile).LoeschenInDB
                If ret = True Then
                    AktuelleKatalogversion.KatalogZeilen.RemoveAt(AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault))
                    AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                Else
                    Call AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbCrLf & ret.Message, MsgBoxStyle.Exclamation, "Fehler")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Friend Sub ZeileVerschiebenHoch(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        ' Up is -1 and down is +1. ZeileVerschieben may widen the step past rows whose hidden
        ' state differs.
        Call ZeileVerschieben(CType(e.ZeileGeklickt, KatalogZeile), -1)
    End Sub
    Friend Sub ZeileVerschiebenRunter(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Call ZeileVerschieben(CType(e.ZeileGeklickt, KatalogZeile), 1)
    End Sub
    ''' <summary>
    ''' Moves a row one place among rows of its own hidden state, skipping neighbours whose
    ''' IstAusgeblendet differs. Example list: A (visible), B (hidden), C (visible). Moving C up
    ''' skips B, removes C and inserts it at 0, giving C, A, B. Moving A down skips B and gives B,
    ''' C, A. If no neighbour of the same state exists in that direction, nothing moves. After a
    ''' move, the Enter suppression flag is set.
    ''' </summary>
    Private Sub ZeileVerschieben(zeile As KatalogZeile, position As Integer)
        NLogger.Log.Trace("")
        Try
            Dim zeilenIndex = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is zeile).FirstOrDefault)
            'Nach Möglichkeit keine ausgeblendete Zeile in die Map der einzublendeden Zeilen einsortieren
            While (zeilenIndex + position >= 0) AndAlso (zeilenIndex + position < AktuelleKatalogversion.KatalogZeilen.Count) AndAlso (((Not zeile.IstAusgeblendet) And (AktuelleKatalogversion.KatalogZeilen(zeilenIndex + position).IstAusgeblendet)) Or (zeile.IstAusgeblendet And (Not AktuelleKatalogversion.KatalogZeilen(zeilenIndex + position).IstAusgeblendet)))
                If position < 0 Then
                    position -= 1
                Else
                    position += 1
                End If
            End While
            If (zeilenIndex + position >= 0) AndAlso (zeilenIndex + position < AktuelleKatalogversion.KatalogZeilen.Count) Then
                AktuelleKatalogversion.KatalogZeilen.RemoveAt(zeilenIndex)
                AktuelleKatalogversion.KatalogZeilen.Insert(zeilenIndex + position, zeile)
                AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
                ZeileGeradeVerschoben = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Verschieben der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Friend Sub ZeileKopieren(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            ' Keeps the result of the row's Copy as the paste source and refreshes the grid.
            KopierteZeile = CType(e.ZeileGeklickt.Copy, KatalogZeile)
            ZeilenAnzeigen(-1)
            HorizontalScrollen()
            VerticalScrollen()
            RTFZoomen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Kopieren der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' Pastes a new copy of KopierteZeile directly below the anchor row: the clicked row, else the
    ''' marked row, else the last row. The copy gets the current version's id and no selection. It
    ''' is saved before it enters the list, and the order is saved afterwards. With no anchor, as in
    ''' an empty version, IndexOf gives -1 and the copy lands at index 0.
    ''' </summary>
    Friend Sub ZeileKopieEinfuegen(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            If KopierteZeile IsNot Nothing Then
                If e Is Nothing OrElse e.ZeileGeklickt Is Nothing Then
                    e = New ZeileBearbeitenEventArgs(MarkierteZeileErmitteln(True))
                End If
                Dim positionAnger As Integer = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault)
                Dim neueZeile As KatalogZeile = CType(KopierteZeile.Copy(True), KatalogZeile)
                neueZeile.KatalogVersionId = AktuelleKatalogversion.Id
                neueZeile.AnzeigeZeileAusgewaehlt = False
                Dim ret As ReturnValue = neueZeile.SpeichernInDB(True)
                If ret = True Then
                    'Neue Zeile einfügen
                    '-------------------
                    AktuelleKatalogversion.KatalogZeilen.Insert(positionAnger + 1, neueZeile)
                    AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                Else
                    Call AuswahlDialog.SingleUse("Eine Kopie der Zeile konnte nicht erstellt werden." & vbCrLf & ret.Message, MsgBoxStyle.Exclamation, "Fehler")
                End If
            Else
                Call AuswahlDialog.SingleUse("Bitte kopieren Sie zuerst eine Zeile.", MsgBoxStyle.Information, "Einfügen")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Einfügen der kopierte Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the zoom from the column zoom mode. Eingepasst fits the visible default widths to the
    ''' control width: 1250 px in Vollständig gives 1250 / 1666 ≈ 0.75, with no horizontal
    ''' scrolling. Benutzerdefiniert takes the stored percent and sets the scroll area to the zoomed
    ''' width: Kompakt at 150 % gives (1666 - 392) × 1.5 = 1911 px. The size handler then rebuilds
    ''' and refills the grid with the new zoom.
    ''' </summary>
    Public Sub Skalieren()
        NLogger.Log.Trace("")

        Try
            PnlScrollbarX.SuspendLayout()

            Dim mango = ConfigurationManager.SpaltenZoommodus
            Select Case mango
                Case Globales.GefbuInhalteZoommodus.Eingepasst
                    Zoomfaktor = Me.Width / (BreiteTabelle100Prozent - BreiteAllerAusgeblendeteSpalten100Prozent)
                    PnlScrollbarX.AutoScrollMinSize = New System.Drawing.Size(0, 0)
                Case Globales.GefbuInhalteZoommodus.Benutzerdefiniert
                    ZoomfaktorProzent = ConfigurationManager.SpaltenZoomfaktor
                    Dim pixelbreite As Single = (BreiteTabelle100Prozent - BreiteAllerAusgeblendeteSpalten100Prozent) * Zoomfaktor
                    PnlScrollbarX.AutoScrollMinSize = New System.Drawing.Size(pixelbreite, 0)
            End Select

            Call Me_SizeChanged(Nothing, Nothing)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            PnlScrollbarX.ResumeLayout()
        End Try

    End Sub
    ''' <summary>
    ''' Applies Zoomfaktor to every cell. Header cells get an Arial Narrow bold font of 10 pt times
    ''' the zoom, except plain RichTextBoxes, which get the zoom factor. Body cells of type
    ''' RTBNoFlicker get the zoom factor; all other body cells get an Arial regular font of the same
    ''' scaled size, e.g. 7.5 pt at zoom 0.75. The type checks compare exact types, so subclasses do
    ''' not match.
    ''' </summary>
    Protected Friend Sub RTFZoomen()
        NLogger.Log.Trace("")
        Dim fnt As New System.Drawing.Font("Arial Narrow", StandardSchriftgroesse * Zoomfaktor, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Dim fntRtb As New System.Drawing.Font("Arial", StandardSchriftgroesse * Zoomfaktor, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        If ColsContainer IsNot Nothing AndAlso ColsContainer.Panels IsNot Nothing AndAlso ColsContainer.Panels.Count > 0 Then
            For Each panel As C1SplitterPanel In ColsContainer.Panels
                If panel.Controls.Count > 0 Then
                    Dim tlpnl As TableLayoutPanel = CType(panel.Controls(0), TableLayoutPanel)
                    For r = 0 To tlpnl.RowCount - 1
                        Dim c As Control = tlpnl.GetControlFromPosition(0, r)
                        If c IsNot Nothing Then
                            If r = 0 Then
                                Try
                                    If c.GetType Is GetType(RichTextBox) Then
                                        CType(c, RichTextBox).ZoomFactor = Zoomfaktor
                                    Else
                                        c.Font = fnt
                                    End If
                                    Continue For
                                Catch ex As Exception
                                    NLogger.Log.Error(ex)
                                    Continue For
                                End Try
                            Else
                                Try
                                    If c.GetType Is GetType(RTBNoFlicker) Then
                                        CType(c, RTBNoFlicker).ZoomFactor = Zoomfaktor
                                        ' The zoom is written once more when the value read back
                                        ' differs from the requested one at three decimals.
                                        If Math.Round(CType(c, RTBNoFlicker).ZoomFactor, 3) <> Math.Round(Zoomfaktor, 3) Then
                                            CType(c, RTBNoFlicker).ZoomFactor = Zoomfaktor
                                        End If
                                    Else
                                        c.Font = fntRtb
                                    End If
                                Catch ex As Exception
                                    NLogger.Log.Error(ex)
                                End Try
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Only Eingepasst zoom depends on the width, so only that mode rescales on resize; Skalieren
    ''' then runs the size handler as well.
    ''' </summary>
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        NLogger.Log.Trace("")
        Try
            If IstInitialisiert AndAlso ConfigurationManager.SpaltenZoommodus = GefbuInhalteZoommodus.Eingepasst Then
                Call Skalieren()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each wheel event moves Sbar by one SmallChange, normally one row, whatever the size of the
    ''' delta. A negative delta moves down, any other moves up, and the value is clamped to the
    ''' range. Setting Value raises no Scroll event, so Sbar_Scroll is called directly to refill the
    ''' rows.
    ''' </summary>
    Protected Friend Sub Zelle_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            If e.Delta < 0 Then
                If Sbar.Value + Sbar.SmallChange > Sbar.Maximum Then
                    Sbar.Value = Sbar.Maximum
                Else
                    Sbar.Value += Sbar.SmallChange
                End If
            Else
                If Sbar.Value - Sbar.SmallChange < Sbar.Minimum Then
                    Sbar.Value = Sbar.Minimum
                Else
                    Sbar.Value -= Sbar.SmallChange
                End If
            End If
            If e.Delta <> 0 Then
                Call Sbar_Scroll(Me, New ScrollEventArgs(ScrollEventType.ThumbTrack, Sbar.Value, ScrollOrientation.VerticalScroll))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub Sbar_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Sbar.MouseWheel
        NLogger.Log.Trace("")
    End Sub
    ''' <summary>
    ''' Turns a vertical scroll into a top row. The new value is stored and divided by Zeilenhoehe,
    ''' rounding up, so 300 gives Ceiling(1.44) = 2. The rows are refilled only when that index lies
    ''' inside the shown list. The horizontal offset and the zoom are reapplied on every call.
    ''' </summary>
    Private Sub Sbar_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles Sbar.Scroll
        NLogger.Log.Trace("")
        Dim anzeigeZeilenAnzahl As Integer = AnzuzeigendeZeilen.Count
        Dim zl As Integer = AnzahlDarstellbarerZeilen
        ' Sbar is vertical; Mono's VScrollBar reports its own scrolls as horizontal.
        If e.ScrollOrientation = ScrollOrientation.VerticalScroll OrElse sender Is Sbar Then
            LastVerticalScrollPostion = e.NewValue
            Dim erste As Integer = Math.Ceiling(e.NewValue / Zeilenhoehe)
            If erste < AnzuzeigendeZeilen.Count Then
                Call ZeilenAnzeigen(erste)
            End If
        End If
        Call HorizontalScrollen()
        Call RTFZoomen()
    End Sub
    Private Sub ColsContainer_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ColsContainer.MouseWheel
        NLogger.Log.Trace("")
        ' OnMouseWheel is not public on the scrollbar, so it is called through reflection.
        ' Setting Handled stops the container from also handling the wheel itself; Mono passes
        ' the wheel without that flag.
        Sbar.GetType.GetMethod("OnMouseWheel", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Sbar, New Object() {e})
        If TypeOf e Is System.Windows.Forms.HandledMouseEventArgs Then CType(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub
    ''' <summary>
    ''' Only horizontal scrolls update the stored offset that HorizontalScrollen restores later.
    ''' </summary>
    Private Sub PnlInhaltScrollbarXauto_Scroll(sender As Object, e As ScrollEventArgs) Handles PnlScrollbarX.Scroll
        NLogger.Log.Trace("")
        Try
            If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
                LastHorizontalScrollPostion = e.NewValue
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Values 0 to 7 double as indexes into ColsContainer.Panels, and the names are parsed as
    ''' ColsKatalogBreiten members. Order and names must therefore stay in line with both.
    ''' </summary>
    Public Enum ColsKatalog
        <System.ComponentModel.Description("Zeilen")> col00_ZeilenAktion = 0

        <System.ComponentModel.Description("Arbeitsbereich / Anwendungsbereich")> col01_Arbeitsbereich = 1

        <System.ComponentModel.Description("Arbeitsumgebung / " & vbCrLf & "-mittel / -bedingung")> col02_Arbeitsumgebung

        <System.ComponentModel.Description("Teilbereich / Betrachtungs-" & vbCrLf & "gegenstand / Tätigkeit")> col03_Teilbereich

        <System.ComponentModel.Description("Gefährdung / Belastung")> col04_Gefaehrdung
        <System.ComponentModel.Description("Schutzmaßnahmen")> col05_Massnahme
        <System.ComponentModel.Description("Zusatzinformationen")> col06_Zusatzinformationen
        <System.ComponentModel.Description("Redaktioneller Kommentar")> col07_Kommentar

    End Enum

    ''' <summary>
    ''' Default column widths in pixels at zoom 1, summing to 1666. BreiteTabelle100Prozent reads
    ''' them by name, and the literal widths in BreiteAllerAusgeblendeteSpalten100Prozent repeat the
    ''' same figures.
    ''' </summary>
    Public Enum ColsKatalogBreiten
        col00_ZeilenAktion = 61
        col01_Arbeitsbereich = 160
        col02_Arbeitsumgebung = 160
        col03_Teilbereich = 160
        col04_Gefaehrdung = 368
        col05_Massnahme = 365
        col06_Zusatzinformationen = 196
        col07_Kommentar = 196
    End Enum

    ''' <summary>
    ''' AllesOK must stay the first member, with value 0, because the LeerInfo setter tests the
    ''' state against 0. The Description texts become the text of BtnLeerInfo.
    ''' </summary>
    Private Enum LeerZustand
        <System.ComponentModel.Description("-")> AllesOK
        <System.ComponentModel.Description("In dieser Beurteilung sind noch keine Inhalte erfasst." & vbCrLf & vbCrLf & "Klicken Sie HIER um eine erste Zeile zu erstellen." & vbCrLf & vbCrLf & "Weitere Zeilen können über [ Beurteilung > Inhalt > ...] erstellt werden.")> AllesLeer
        <System.ComponentModel.Description("Es sind keine Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & vbCrLf & "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")> AllesLeerGefiltert
        <System.ComponentModel.Description("Es sind keine gewählten Zeilen vorhanden." & vbCrLf & vbCrLf & "Klicken Sie HIER um alle Zeilen anzuzeigen.")> GewaehltLeer
        <System.ComponentModel.Description("Es sind keine gewählten Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & "Evtl. finden Sie die gesuchten Informationen auf der Kopfzeile." & vbCrLf & vbCrLf & "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")> GewaehltLeerGefiltert
    End Enum

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub TlpInhalt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        NLogger.Log.Trace("")
        HorizontalScrollen()
        VerticalScrollen()
        Sbar.Select()
    End Sub

    ''' <summary>
    ''' Applies a quick filter change. Index 0 switches to all rows and the selected marking is
    ''' stored. The rows are refilled from the top, and the vertical scroll position is reset to 0.
    ''' </summary>
    Private Sub ZeilenSchnellfilter1_SchnellfilterGeaendert()
        AlleZeilenAngezeigt = (0 = ZeilenSchnellfilter1.SelectedIndex)
        ConfigurationManager.ZeilenAnzeigenMarkierung = ZeilenSchnellfilter1.SelectedValue
        ZeilenAnzeigen(-2)
        Sbar.Value = 0
        LastVerticalScrollPostion = 0
        VerticalScrollen()
    End Sub

    ' Ereignishandler für ZeilenSchnellfilter1.SchnellfilterGeaendert (AddHandlers)
    Private Sub ZeilenGefiltertAnzeigen()
        ZeilenSchnellfilter1_SchnellfilterGeaendert()
    End Sub

    Private Sub ZeilenSchnellfilter1_AngezeigteZeilenGeaendert()
        LeerAktion()
    End Sub

    Private Sub ResizeNachSchnellfilterGeaendert()
        If Me.Visible = True And IstInitialisiert Then
            AlleZeilenAngezeigt = (0 = ZeilenSchnellfilter1.SelectedIndex)
            SpaltenAnzeigeUmstellen()
        End If
    End Sub

End Class
