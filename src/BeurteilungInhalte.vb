' Shows the GefaehrdungsZeilen of Globales.AktuelleBeurteilung as a scrollable, zoomable grid of
' column panels, and routes row actions (add, edit, copy, move, hide, delete) back into that list
' and through the SpeichernInDB calls. ZeilenControlsErzeugen builds one fixed set of cell
' controls per screen row in every column panel. ZeilenAnzeigen then fills those reused controls
' from a filtered window of AnzuzeigendeZeilen that starts at a top index, so scrolling changes
' the content of the controls rather than moving them. The vertical scrollbar Sbar spans
' Zeilenhoehe per shown row, and its value maps back to that top index. SpaltenAnzeigeUmstellen
' and Skalieren set column widths and Zoomfaktor from the ConfigurationManager view and zoom
' modes. Initialisieren must run first, and each change to the list is followed by the same
' refresh: ZeilenAnzeigen(-1), restoring both scroll positions, then RTFZoomen.
Imports System.ComponentModel
Imports System.Net.Mail
Imports C1.Win.C1SuperTooltip
Imports Telerik.WinControls
Imports Telerik.WinControls.Primitives
Imports Telerik.WinControls.UI
Imports C1.Win.C1SplitContainer
Imports System.Drawing
Imports System.Drawing.Design
Imports C1.Win.C1Command
Imports GefBU_ALLEVAN.clsAktionszusammenfuehrung
Imports System.Configuration
Imports GefBU_ALLEVAN.Globales
Imports System.Reflection
Imports GefBU_ALLEVAN.My.Resources
Imports C1.Win.C1List
Imports GefBU_ALLEVAN.Glossar_NS
Imports Telerik.WinControls.Data


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BeurteilungInhalte
    Inherits Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components holds only designer-created components; the row controls added at run time
        ' sit in the column tables' Controls collections, which the base Dispose handles.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer


    Friend WithEvents PnlScrollbarYsbar As AllevanPanel
    Friend WithEvents BtnLeerInfo As AllevanButton
    Friend WithEvents PnlScrollbarY As AllevanPanel
    ''' <summary>
    ''' Each colNN panel is one column of ColsContainer. Its index in Panels equals the matching
    ''' Cols value, and its first child is the TableLayoutPanel whose row 0 is the header and whose
    ''' rows 1..n hold the controls created per screen row.
    ''' </summary>
    Friend WithEvents col01_Arbeitsbereich As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Arbeitsbereich As Label
    Friend WithEvents col02_Arbeitsumgebung As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Arbeitsumgebung As Label
    Friend WithEvents col03_Teilbereich As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Teilbereich As Label
    Friend WithEvents col04_Gefaehrdung As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Gefaehrdung As Label
    Friend WithEvents col05_Anhaenge As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Anhaenge As PictureBox
    Friend WithEvents col06_Risiko As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents col07_Massnahme As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Massnahme As Label
    Friend WithEvents col08_MassnahmeWerWannWie As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents MassnahmeWerWannWie As Label
    Friend WithEvents col09_WirksamkeitWerWannWie As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents WirksamkeitWerWannWie As Label
    Friend WithEvents col10_Kommentar As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Kommentar As Label
    ''' <summary>
    ''' The row count of pnl00_ZeilenAktion decides where ZeilenControlsErzeugen starts adding rows.
    ''' ZeilenAnzeigen refuses to fill rows while this table has no controls.
    ''' </summary>
    Friend WithEvents pnl00_ZeilenAktion As TableLayoutPanel
    Friend WithEvents pnl01_Arbeitsbereich As TableLayoutPanel
    Friend WithEvents pnl02_Arbeitsumgebung As TableLayoutPanel
    Friend WithEvents pnl03_Teilbereich As TableLayoutPanel
    Friend WithEvents pnl04_Gefaehrdung As TableLayoutPanel
    Friend WithEvents pnl05_Anhaenge As TableLayoutPanel
    Friend WithEvents pnl07_Massnahme As TableLayoutPanel
    Friend WithEvents pnl08_MassnahmeWerWannWie As TableLayoutPanel
    Friend WithEvents pnl09_WirksamkeitWerWannWie As TableLayoutPanel
    Friend WithEvents pnl10_Kommentar As TableLayoutPanel
    Friend WithEvents pnl06_Risiko As TableLayoutPanel
    Friend WithEvents Risiko As Label
    Friend WithEvents PnlScrollbarYspacer As AllevanPanel
    Friend WithEvents PnlScrollbarX As AllevanPanel
    ''' <summary>
    ''' AnzeigenAlle of the quick filter mirrors AlleZeilenAngezeigt: the constructor sets it and
    ''' ZeilenSchnellfilter1_SchnellfilterGeaendert reads it back. Its AnzeigenWahl decides in
    ''' ZeileVerschieben whether a move skips rows of the other hidden state.
    ''' </summary>
    Friend WithEvents ZeilenSchnellfilter1 As BeurteilungZeilenSchnellfilter

#Region "Instanzvariablen"

#End Region

#Region "Properties 1. Teil"
    ''' <summary>
    ''' Starts at 1 (100 %) until Zoomfaktor is set.
    ''' </summary>
    Private _Zoomfaktor As Single = 1

#End Region

    ''' <summary>
    ''' Wrappers for the read-only text boxes of the text columns; the list is created anew for each
    ''' row ZeilenControlsErzeugen builds.
    ''' </summary>
    Private TextBoxScrollbars As List(Of TextBoxScollbar)
    ''' <summary>
    ''' Drag threshold area centred on the last MouseDown in an action control. Rectangle.Empty
    ''' means no press is pending, and MouseUp resets the field to that value.
    ''' </summary>
    Private DragBoxFromMouseDown As Rectangle
    ''' <summary>
    ''' The row being dragged. MouseMove sets it when a drag starts, Drop_AllowDragDrop and the
    ''' DragDrop handler read it, and MouseUp or a successful move clears it.
    ''' </summary>
    Private DragDropZeile As GefaehrdungsZeile
    ''' <summary>
    ''' Reset to Nothing whenever a drag ends or a drop has been handled.
    ''' </summary>
    Private DragScrollTime As DateTime?

    ''' <summary>
    ''' Holds one C1SplitterPanel per Cols value, in index order, so Panels(Cols.xxx) and Panels(n)
    ''' address the same column. Its Dock switches between Fill and Top together with LeerInfo.
    ''' </summary>
    Protected Friend WithEvents ColsContainer As C1.Win.C1SplitContainer.C1SplitContainer
    Protected Friend WithEvents col00_ZeilenAktion As C1.Win.C1SplitContainer.C1SplitterPanel

    ''' <summary>
    ''' Backed by ConfigurationManager.ZeilenAnzeigenAlle rather than a field. The choice between
    ''' all rows and only non-hidden rows is therefore read fresh each time ZeilenAnzeigen runs.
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
    ''' Sum of the ColsBreiten widths of every column in the current operating mode, i.e. the table
    ''' width at 100 % zoom. Redaktion sums the ColsRedaktion names (61 + 3 × 160 + 368 + 365 + 100
    ''' = 1374). All other modes sum the Cols names (1876).
    ''' </summary>
    Private ReadOnly Property BreiteTabelle100Prozent As Integer
        Get
            ' Computed once and cached in _BreiteTabelle100Prozent; a later change of
            ' AktuellerBetriebsmodus does not recompute it.
            If _BreiteTabelle100Prozent = 0 Then
                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    For Each col As ColsRedaktion In [Enum].GetValues(GetType(ColsRedaktion))
                        ' Each enum name is looked up in ColsBreiten. Every name in Cols and
                        ' ColsRedaktion therefore needs a ColsBreiten member of the same name, or
                        ' Enum.Parse throws.
                        _BreiteTabelle100Prozent += CInt([Enum].Parse(GetType(ColsBreiten), col.ToString(), True))
                    Next
                Else
                    For Each col As Cols In [Enum].GetValues(GetType(Cols))
                        _BreiteTabelle100Prozent += CInt([Enum].Parse(GetType(ColsBreiten), col.ToString(), True))
                    Next
                End If
            End If
            Return _BreiteTabelle100Prozent
        End Get
    End Property
    ''' <summary>
    ''' 0 means not yet computed.
    ''' </summary>
    Private Property _BreiteTabelle100Prozent As Integer
    ''' <summary>
    ''' Total 100 % width of the columns that the current view mode hides. Skalieren subtracts it
    ''' from BreiteTabelle100Prozent. Vollständig hides nothing and returns 0.
    ''' </summary>
    Private ReadOnly Property BreiteAllerAusgeblendeteSpalten100Prozent As Integer
        Get
            Dim result As Integer = 0

            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case Globales.GefbuInhalteAnsichtmodus.Kompakt
                    If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                        ' 867 is the sum of the ColsBreiten widths of Anhaenge, Risiko, Massnahme,
                        ' MassnahmeWerWannWie and WirksamkeitWerWannWie (40 + 70 + 365 + 196 +
                        ' 196). In Redaktion this mode subtracts nothing.
                        result = 867
                    End If
                Case Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    ' A stored width of 0 marks a hidden column, and each hidden column
                    ' contributes its ColsBreiten width. For example, hiding Anhaenge and Risiko
                    ' gives 40 + 70 = 110.
                    If ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then result += 160
                    If ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then result += 160
                    If ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then result += 160
                    If ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then result += 368
                    If ConfigurationManager.SpalteAnzeigenAnhaenge = 0 Then result += 40
                    If ConfigurationManager.SpalteAnzeigenRisiko = 0 Then result += 70
                    If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0 Then result += 365
                    If ConfigurationManager.SpalteAnzeigenDurchfuehrung = 0 Then result += 196
                    If ConfigurationManager.SpalteAnzeigenWirksamkeit = 0 Then result += 196
                Case Globales.GefbuInhalteAnsichtmodus.Vollständig
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Screen rows that fit below the header, rounded up so that a partly visible last row counts.
    ''' With Height 600: (600 − 90) / 209 ≈ 2.44, which rounds up to 3. A height of 90 or less
    ''' yields 0, which ZeilenControlsErzeugen and ZeilenAnzeigen treat as nothing to do.
    ''' </summary>
    Private ReadOnly Property AnzahlDarstellbarerZeilen As Integer
        Get
            Dim result As Integer
            Try
                result = CInt(Math.Ceiling((Me.Height - KopfzeilenHoehe) / Zeilenhoehe))
            Catch ex As Exception
                NLogger.Log.Error(ex)
                ' Reached when the quotient cannot be converted: a Zeilenhoehe of 0 gives an
                ' infinite value that CInt rejects. One row is assumed then.
                result = 1
            End Try

            Return result
        End Get
    End Property
    ''' <summary>
    ''' Index in AnzuzeigendeZeilen of the row in the first data row of the table, taken from
    ''' AnzeigeZeileIndex, which ZeilenAnzeigen writes. The result is -1 when that table row has no
    ''' row object in its Tag.
    ''' </summary>
    Public ReadOnly Property AktuellObersteZeileIndex As Integer
        Get
            Dim result As Integer = -1
            Try
                If AktuellObersteZeile IsNot Nothing Then result = AktuellObersteZeile.AnzeigeZeileIndex
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            Return result
        End Get
    End Property
    Private ReadOnly Property AktuellObersteZeile As GefaehrdungsZeile
        Get
            Return ZeileInInhalt(1)
        End Get
    End Property
    ''' <summary>
    ''' Returns the row object stored in the Tag of the action control at the given position of the
    ''' first column's table, where 0 is the header. Every failed step is logged and yields Nothing
    ''' instead of throwing.
    ''' </summary>
    Private Function ZeileInInhalt(rowIndexMitKopfzeile As Integer) As GefaehrdungsZeile
        NLogger.Log.Trace("")
        Dim result As GefaehrdungsZeile = Nothing
        Try
            If Me.ColsContainer IsNot Nothing Then
                Dim col As C1.Win.C1SplitContainer.C1SplitterPanel = Me.ColsContainer.Panels(0)
                If col IsNot Nothing Then
                    If col.Controls.Count > 0 Then
                        Dim container As TableLayoutPanel = col.Controls(0)
                        If container IsNot Nothing Then
                            If container.Controls.Count > rowIndexMitKopfzeile Then
                                ' Controls(index) counts in collection order. It matches the table
                                ' row only while controls are added row by row in ascending order,
                                ' as ZeilenControlsErzeugen does.
                                Dim aktion As BeurteilungAktionControl = container.Controls(rowIndexMitKopfzeile)
                                If aktion IsNot Nothing Then
                                    ' ZeilenAnzeigen clears the Tag of rows it leaves unused, so
                                    ' this returns Nothing for them.
                                    result = aktion.Tag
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
        If result Is Nothing Then NLogger.Log.Error("zeile is nothing")
        Return result

    End Function
    ''' <summary>
    ''' Setting this also changes the layout. AllesOK lets the columns fill the control. Any other
    ''' state docks the columns to the top and shows the notice button with the state's description.
    ''' </summary>
    Private Property LeerInfo As LeerZustand
        Get
            Return _LeerInfo
        End Get
        Set(ByVal value As LeerZustand)
            ' Assigning the same state again still reapplies text, dock and visibility, because
            ' the setter does not compare with the old value.
            _LeerInfo = value
            BtnLeerInfo.Text = Globales.ToDescription(value)
            Select Case value
                Case LeerZustand.AllesOK
                    ColsContainer.Dock = DockStyle.Fill

                    BtnLeerInfo.Visible = False

                Case Else
                    ColsContainer.Dock = DockStyle.Top

                    BtnLeerInfo.Visible = True
                    BtnLeerInfo.BringToFront()
            End Select
        End Set
    End Property
    Private Property _LeerInfo As LeerZustand
    Public Property Zoomfaktor As Single
        Get
            Return _Zoomfaktor
        End Get
        Set(value As Single)
            ' Clamps to just above 1/64 and to at most 64. For example, 0 becomes 0.015626 and 100
            ' becomes 64.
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
    ''' Percent view of Zoomfaktor: setting 150 stores 1.5. The clamp of Zoomfaktor applies, so
    ''' setting 10000 reads back as 6400.
    ''' </summary>
    Public Property ZoomfaktorProzent As Single
        Get
            Return Me.Zoomfaktor * 100
        End Get
        Set(value As Single)
            Me.Zoomfaktor = value / 100
        End Set
    End Property
    ''' <summary>
    ''' Exposes the protected DoubleBuffered property so that code outside the control can switch
    ''' it.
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
    ''' Created in code and placed in PnlScrollbarYsbar by the constructor; Me_SizeChanged aligns it
    ''' to that panel's right edge. Its range is Zeilenhoehe per displayed row, so Value /
    ''' Zeilenhoehe gives the top row index.
    ''' </summary>
    Public WithEvents Sbar As New VScrollBar

    ''' <summary>
    ''' Passed to each action control's AnzeigeUmschalten and checked by ZelleRechtsGeklickt;
    ''' ZeilenFuerAktuelleBeurteilungLadenUndAnzeigen replaces it. In Anzeigen mode the empty-state
    ''' button is disabled.
    ''' </summary>
    Public BearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten

    REM Ungenutzt aber einzustellen in Derived Klasse, als Default-Werte gedacht, aber alles ist pixelzähle schlecht, sonst gibt es Zoomprobleme.
    Public Overridable ReadOnly Property Zeilenhoehe As Integer = 209
    Public Overridable ReadOnly Property KopfzeilenHoehe As Integer = 90
    Public Overridable ReadOnly Property StandardSchriftgroesse As Single = 10
    REM Für mehrere Events brauche ich diese Objekte:
    Protected ReadOnly Property Rahmen0 As New Padding(0)
    Protected ReadOnly Property Rahmen2 As New Padding(2)

    REM Scrollposition der daten-TableLayoutCols:
    Private LastVerticalScrollPostion As Integer = 0
    ''' <summary>
    ''' Last horizontal scroll offset of PnlScrollbarX. Its Scroll handler records it and
    ''' HorizontalScrollen reapplies it.
    ''' </summary>
    Private LastHorizontalScrollPostion As Integer = 0

    REM Wenn man eine Zeile kopiert, wird es hier abgelegt:
    Public KopierteZeile As GefaehrdungsZeile = Nothing

    REM Wenn anderer Control angeklickt und Spalte größer oder kleiner gemacht wurde, kann das jetzt an den Container weitergeleitet werden:
    Private _SpaltenÄnderungHandeln As Boolean = False
    ''' <summary>
    ''' While True, width changes of resizable column panels are written back to
    ''' ConfigurationManager. Mouse entry on a header or any click sets it. SpaltenAnzeigeUmstellen
    ''' clears it before resizing columns itself, so its own widths are not stored as user choices.
    ''' </summary>
    Public Property SpaltenÄnderungHandeln As Boolean
        Get
            Return _SpaltenÄnderungHandeln
        End Get
        Set(value As Boolean)
            _SpaltenÄnderungHandeln = value
        End Set
    End Property
    ''' <summary>
    ''' Set by Initialisieren. Until then, resize, visibility and column width events do no row or
    ''' column layout work.
    ''' </summary>
    Private IstInitialisiert As Boolean = False
    Private HandleEvents As Boolean = False
    Private DragScrollWait As Integer = 250

    ''' <summary>
    ''' Order matters: InitializeComponent creates the controls that AddHandlers wires. The quick
    ''' filter receives the stored flag before its change handler is attached, so no change event
    ''' raised by this assignment is handled here.
    ''' </summary>
    Sub New()
        InitializeComponent()
        NLogger.Log.Trace("")
        REM Delegatenfunktion zuweisen
        ZeilenSchnellfilter1.AnzeigenAlle = AlleZeilenAngezeigt
        AddHandlers()
        ' Sbar lives inside PnlScrollbarYsbar; every SizeChanged sets its position and height.
        PnlScrollbarYsbar.Controls.Add(Sbar)
        Sbar.Visible = True
        ' With JV_DEBUG_DEV set, tooltips name the scrollbar panels and each column's innermost
        ' first control.
        If JV_DEBUG_DEV Then
            Dim tt As New ToolTip
            tt.SetToolTip(Sbar, "[JV_DEBUG_DEV] Sbar")
            tt.SetToolTip(PnlScrollbarY, "[JV_DEBUG_DEV] PnlScrollbarY")
            tt.SetToolTip(PnlScrollbarYsbar, "[JV_DEBUG_DEV] PnlScrollbarYsbar")
            If ColsContainer IsNot Nothing AndAlso ColsContainer.Panels IsNot Nothing AndAlso ColsContainer.Panels.Count > 0 Then
                For Each col In ColsContainer.Panels
                    If col.Controls.Count > 0 Then
                        If col.Controls(0).Controls.Count > 0 Then
                            tt.SetToolTip(col.Controls(0).Controls(0), "[JV_DEBUG_DEV] " & col.Name)
                        Else
                            tt.SetToolTip(col.Controls(0), "[JV_DEBUG_DEV] " & col.Name)
                        End If
                    Else
                        tt.SetToolTip(col, "[JV_DEBUG_DEV] " & col.Name)
                    End If
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Must run once before rows can be shown: it applies the colours, creates row controls for the
    ''' current height and sets IstInitialisiert. If either step throws, the error is only logged
    ''' and IstInitialisiert is not set.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            FarbschemaAnwenden()
            TlpInhalt_Initialisieren()
            If Not IstInitialisiert Then
                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Recolours column 0 of every panel's table, hidden panels included. The header row gets
    ''' TabellenKopf and every other row gets TabellenZeileNormal. ZeilenAnzeigen and ZeileMarkieren
    ''' later reapply the selected and inactive colours.
    ''' </summary>
    Protected Overrides Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")
        Try
            MyBase.FarbschemaAnwenden()
            REM Durch alle Spalten iterieren, die erste ist die besonders:
            If ColsContainer IsNot Nothing AndAlso ColsContainer.Panels IsNot Nothing AndAlso ColsContainer.Panels.Count > 0 Then
                For Each col As C1SplitterPanel In ColsContainer.Panels
                    If col.Controls.Count > 0 Then
                        REM Nur die erste sichtbare Spalte (Hintergrundfarbe muss immer sichtbar sein):
                        Dim sp As TableLayoutPanel = col.Controls(0)
                        ' RowCount includes the header, so rows 0..RowCount-1 cover the header and
                        ' every created row.
                        For iRow = 0 To sp.RowCount - 1
                            Dim ctr As Control = sp.GetControlFromPosition(0, iRow)
                            If iRow = 0 Then
                                ctr.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
                                ctr.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
                            Else
                                ctr.BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                ctr.ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund
                            End If
                        Next iRow
                    End If
                Next col
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub TlpInhalt_Initialisieren()
        Me.ZeilenControlsErzeugen()
    End Sub
    ''' <summary>
    ''' Wires handlers for controls made by the designer; per-row controls get their handlers in
    ''' ZeilenControlsErzeugen.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        AddHandler ZeilenSchnellfilter1.SchnellfilterGeaendert, AddressOf ZeilenSchnellfilter1_SchnellfilterGeaendert

        AddHandler BtnLeerInfo.MouseClick, AddressOf BtnLeerInfo_MouseClick


        ' Enter on the empty-state button does the same as a click.
        AddHandler BtnLeerInfo.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                          If e.KeyValue = Keys.Enter Then LeerAktion()
                                      End Sub

        ' A right click on the container itself, outside any cell, acts on the lowest visible row,
        ' found by scanning column 0 from the bottom. With five created rows of which three are
        ' filled, rows 4 and 5 are hidden, so row 3 is marked and gets the context menu.
        AddHandler ColsContainer.MouseClick, Sub(sender As Object, e As MouseEventArgs)
                                                 REM Wenn Rechtsklick in Zeile, dann immer letzte Zeile nehmen!

                                                 SpaltenÄnderungHandeln = True
                                                 Dim iRow As Integer = 0
                                                 If e.Button = Windows.Forms.MouseButtons.Right Then
                                                     Dim tlp As TableLayoutPanel = ColsContainer.Panels(0).Controls(0)
                                                     For iRow0 As Integer = tlp.RowCount - 1 To 0 Step -1
                                                         If tlp.GetControlFromPosition(0, iRow0).Visible Then
                                                             iRow = iRow0
                                                             Exit For
                                                         End If
                                                     Next iRow0

                                                     ' Marks that row and opens its action menu through
                                                     ' the same path a right click on a cell takes.
                                                     ZeileMarkieren(iRow)
                                                     ZelleRechtsGeklickt(tlp.GetControlFromPosition(0, iRow), e)
                                                 End If


                                             End Sub
        ' Hovering a column header arms SpaltenÄnderungHandeln, so a following splitter drag is
        ' treated as a user resize and stored.
        AddHandler Arbeitsbereich.MouseEnter, Sub(sender As Object, e As EventArgs)
                                                  Arbeitsbereich_MouseEnter()
                                              End Sub
        AddHandler Arbeitsumgebung.MouseEnter, Sub(sender As Object, e As EventArgs)
                                                   Arbeitsumgebung_MouseEnter()
                                               End Sub
        AddHandler Teilbereich.MouseEnter, Sub(sender As Object, e As EventArgs)
                                               Teilbereich_MouseEnter()
                                           End Sub
        AddHandler Gefaehrdung.MouseEnter, Sub(sender As Object, e As EventArgs)
                                               Gefaehrdung_MouseEnter()
                                           End Sub
        AddHandler Massnahme.MouseEnter, Sub(sender As Object, e As EventArgs)
                                             Massnahme_MouseEnter()
                                         End Sub
        AddHandler MassnahmeWerWannWie.MouseEnter, Sub(sender As Object, e As EventArgs)
                                                       MassnahmeWerWannWie_MouseEnter()
                                                   End Sub
        AddHandler WirksamkeitWerWannWie.MouseEnter, Sub(sender As Object, e As EventArgs)
                                                         WirksamkeitWerWannWie_MouseEnter()
                                                     End Sub

        ' Stores the new width only under four conditions: the control is initialised, a user
        ' action armed the flag, the view is Benutzerdefiniert, and the stored width is not 0. The
        ' last condition matters because 0 marks a hidden column and must survive. Anhaenge and
        ' Risiko have fixed widths and no such handler.
        AddHandler col01_Arbeitsbereich.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                         If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                            ConfigurationManager.SpalteAnzeigenArbeitsbereich > 0 Then
                                                             ConfigurationManager.SpalteAnzeigenArbeitsbereich = col01_Arbeitsbereich.Width
                                                         End If
                                                     End Sub
        AddHandler col02_Arbeitsumgebung.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                          If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                             ConfigurationManager.SpalteAnzeigenArbeitsumgebung > 0 Then
                                                              ConfigurationManager.SpalteAnzeigenArbeitsumgebung = col02_Arbeitsumgebung.Width
                                                          End If
                                                      End Sub
        AddHandler col03_Teilbereich.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                      If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                         ConfigurationManager.SpalteAnzeigenTeilbereich > 0 Then
                                                          ConfigurationManager.SpalteAnzeigenTeilbereich = col03_Teilbereich.Width
                                                      End If
                                                  End Sub
        AddHandler col04_Gefaehrdung.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                      If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenGefaehrdung > 0 Then
                                                          ConfigurationManager.SpalteAnzeigenGefaehrdung = col04_Gefaehrdung.Width
                                                      End If
                                                  End Sub
        AddHandler col07_Massnahme.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                    If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                       ConfigurationManager.SpalteAnzeigenSchutzmassnahmen > 0 Then
                                                        ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = col07_Massnahme.Width
                                                    End If
                                                End Sub
        AddHandler col08_MassnahmeWerWannWie.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                              If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                                 ConfigurationManager.SpalteAnzeigenDurchfuehrung > 0 Then
                                                                  ConfigurationManager.SpalteAnzeigenDurchfuehrung = col08_MassnahmeWerWannWie.Width
                                                              End If
                                                          End Sub
        AddHandler col09_WirksamkeitWerWannWie.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                                If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                                   ConfigurationManager.SpalteAnzeigenWirksamkeit > 0 Then
                                                                    ConfigurationManager.SpalteAnzeigenWirksamkeit = col09_WirksamkeitWerWannWie.Width
                                                                End If
                                                            End Sub

        ' Each time the control becomes visible, the column layout is reapplied from
        ' ConfigurationManager.
        AddHandler Me.VisibleChanged, Sub(sender As Object, e As EventArgs)
                                          BeurteilungInhalte_VisibleChanged()
                                      End Sub

    End Sub
    Private Sub WurdeGeklickt()
        SpaltenÄnderungHandeln = True
    End Sub
    REM Schnellfilter geändert: alle oder nur gewählte Zeilen von oben anzeigen
    Private Sub ZeilenSchnellfilter1_SchnellfilterGeaendert()
        ' Persists the quick filter choice, redraws from the first row (-2) and resets the scroll
        ' position to the top to match.
        AlleZeilenAngezeigt = ZeilenSchnellfilter1.AnzeigenAlle
        ZeilenAnzeigen(-2)
        VerticalAuf0Scrollen()
    End Sub
    Private Sub BtnLeerInfo_MouseClick()
        LeerAktion()
    End Sub
    REM Maus über einem Spaltenkopf: eine folgende Breitenänderung der Spalte kommt vom Anwender
    Private Sub Arbeitsbereich_MouseEnter()
        WurdeGeklickt()
    End Sub
    Private Sub Arbeitsumgebung_MouseEnter()
        WurdeGeklickt()
    End Sub
    Private Sub Teilbereich_MouseEnter()
        WurdeGeklickt()
    End Sub
    Private Sub Gefaehrdung_MouseEnter()
        WurdeGeklickt()
    End Sub
    Private Sub Massnahme_MouseEnter()
        WurdeGeklickt()
    End Sub
    Private Sub MassnahmeWerWannWie_MouseEnter()
        WurdeGeklickt()
    End Sub
    Private Sub WirksamkeitWerWannWie_MouseEnter()
        WurdeGeklickt()
    End Sub
    REM Beim Einblenden die Spaltenansicht anwenden
    Private Sub BeurteilungInhalte_VisibleChanged()
        ' SpaltenAnzeigeUmstellen also refreshes rows and zoom, so showing the control brings the
        ' whole grid up to date.
        If Me.Visible AndAlso IstInitialisiert Then SpaltenAnzeigeUmstellen()
    End Sub
    REM Drop nur für eine Zeile, die in diesem Inhalt gezogen wird (DragDropZeile)
    Private Sub Drop_AllowDragDrop(sender As Object, e As DragEventArgs)
        ' Only MouseMove on this control's action cells sets DragDropZeile, so data dragged in
        ' from elsewhere gets no drop effect.
        e.Effect = If(DragDropZeile IsNot Nothing, DragDropEffects.Move, DragDropEffects.None)
    End Sub

    Private Sub handleKeyPress(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F5
            Case Else


        End Select
    End Sub
    ''' <summary>
    ''' Runs the action offered by the empty-state button, chosen by the current LeerInfo. AllesOK
    ''' does nothing here because the button is hidden in that state.
    ''' </summary>
    Private Sub LeerAktion()
        Select Case LeerInfo
            Case LeerZustand.AllesLeer
                Dim msgText As String = "Eine neue Zeile aus Katalog auswählen" & vbCrLf & "oder eine leere Zeile einfügen"
                Dim erg As String
                Dim ButtonList As List(Of String)
                ' The copy option appears only when a row was copied earlier. The dialog returns
                ' the text of the chosen button, which the Select below matches.
                If KopierteZeile IsNot Nothing Then
                    msgText &= vbCrLf & "oder die zuletzt kopierte Zeile einfügen?"
                    ButtonList = New List(Of String) From {"Katalog", "Leer", "Kopie", "Abbrechen"}
                Else
                    msgText &= "?"
                    ButtonList = New List(Of String) From {"Katalog", "Leer", "Abbrechen"}
                End If
                erg = AuswahlDialog.SingleUse(msgText, ButtonList, "Neue Zeile einfügen", "", "")
                Select Case erg
                    Case "Leer"
                        ' An empty id list makes ZeileNeuAnlegen create one blank row.
                        Me.ZeileNeuAnlegen(Me, New ZeileNeuAngelegtEventArgs(New List(Of Integer)))
                    Case "Katalog"
                        Me.ZeileNeuAusKatalog(Nothing)
                    Case "Kopie"
                        ' Without event args, ZeileKopieEinfuegen targets the marked or last row.
                        ' With an empty list that lookup yields Nothing, IndexOf returns -1, and
                        ' the copy goes in at index 0.
                        Me.ZeileKopieEinfuegen(Me, Nothing)
                    Case Else

                End Select
            Case LeerZustand.GewaehltLeer
                ' Shows all rows by switching the quick filter's AnzeigenAlle.
                ZeilenSchnellfilter1.AnzeigenAlle = True
            Case LeerZustand.AllesLeerGefiltert
                REM Filter erweitern (falls Filter-Panel angezeigt)
                Hauptfenster.BereichBeurteilungen1.PnlFilter.Collapsed = True
            Case LeerZustand.GewaehltLeerGefiltert
                REM Filter erweitern (falls Filter-Panel angezeigt)
                Hauptfenster.BereichBeurteilungen1.PnlFilter.Collapsed = True
        End Select

    End Sub

    ''' <summary>
    ''' Handles a click in any content cell. The cell's table row is found first. The row object
    ''' comes from the action control at the same row of column 0, since only that control's Tag
    ''' holds it. A right click always selects, a left click toggles, and MouseButtons.None (from
    ''' Enter or the action control's ZelleGeklickt event) keeps the flag and marks the row.
    ''' </summary>
    Private Sub ZelleGeklickt(sender As Object, e As MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            ' Any cell click counts as user interaction, so later splitter moves are stored as
            ' column widths.
            SpaltenÄnderungHandeln = True
            Dim iRow As Integer = CType(sender.Parent, TableLayoutPanel).GetRow(DirectCast(sender, Control))
            Dim z As GefaehrdungsZeile = DirectCast(ColsContainer.Panels(0).Controls(0), TableLayoutPanel).GetControlFromPosition(0, iRow).Tag
            Dim sel As Boolean = True
            REM Wenn vorher selected war und jetzt ist Rechtsklick, dann auswählen, sonst wird abgewählt
            If e.Button = Windows.Forms.MouseButtons.Right Then
                z.AnzeigeZeileAusgewaehlt = True
                sel = True
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                If z.AnzeigeZeileAusgewaehlt = True Then
                    z.AnzeigeZeileAusgewaehlt = False
                    sel = False
                Else
                    z.AnzeigeZeileAusgewaehlt = True
                    sel = True
                End If
            End If

            ' ZeileMarkieren clears every selection flag first and sets only the given row's flag.
            ' A left click on a selected row therefore leaves no row selected.
            If sel Then
                Me.ZeileMarkieren(iRow)
            Else
                Me.ZeileMarkieren()
            End If

            REM Just to be sure:
            Me.HorizontalScrollen()

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ZelleRechtsGeklickt(sender, e)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the action menu of the row at the sender's table row, at the mouse position. The
    ''' Boolean argument is True unless BearbeitungsModus has the underlying value 0.
    ''' </summary>
    Private Sub ZelleRechtsGeklickt(sender As Object, e As MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim iRow As Integer = CType(sender.Parent, TableLayoutPanel).GetRow(DirectCast(sender, Control))
                Dim BeurteilungAktionControl As BeurteilungAktionControl = DirectCast(Me.ColsContainer.Panels(0).Controls(0), TableLayoutPanel).GetControlFromPosition(0, iRow)
                BeurteilungAktionControl.AktionsMenuAnzeigen(MousePosition, Me.BearbeitungsModus <> 0)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' A double click on any cell opens the row editor via ZeileBearbeiten. The cell is passed as
    ''' sender, so its Name (e.g. col04_Gefaehrdung_row3) reaches the editor.
    ''' </summary>
    Private Sub ZelleDoppeltGeklickt(sender As Object, e As MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            REM Control ermitteln und markieren:
            Dim iRow As Integer = CType(sender.Parent, TableLayoutPanel).GetRow(DirectCast(sender, Control))
            Dim z As GefaehrdungsZeile = DirectCast(ColsContainer.Panels(0).Controls(0), TableLayoutPanel).GetControlFromPosition(0, iRow).Tag
            REM Bearbeiten:
            Me.ZeileBearbeiten(sender, New ZeileBearbeitenEventArgs(z))
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the row at the given table row (1-based, 0 is the header) the only selected row, or
    ''' clears the selection when called without an argument. It then repaints rows
    ''' 1..AnzahlDarstellbarerZeilen of every visible column.
    ''' </summary>
    Public Sub ZeileMarkieren(Optional ByVal zeileTlpRowIndex As Integer = -1)
        NLogger.Log.Trace("")
        Try
            REM Alle unmarkieren:
            For Each grp As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen
                grp.AnzeigeZeileAusgewaehlt = False
            Next
            REM die tlp und ihrer TAG:
            Dim ctl As C1SplitterPanel = ColsContainer.Panels(0)
            Dim tlp As TableLayoutPanel = Nothing
            Dim markZeile As GefaehrdungsZeile = Nothing
            REM Zeile hinzufügen (hervorheben)
            If zeileTlpRowIndex > -1 Then
                tlp = ctl.Controls(0)
                Dim zeile As GefaehrdungsZeile = tlp.GetControlFromPosition(0, zeileTlpRowIndex).Tag
                zeile.AnzeigeZeileAusgewaehlt = True
            End If
            REM Alle möglichen Zeilen auf normal setzen
            For iRow = 0 To AnzahlDarstellbarerZeilen
                Dim iTlpRow As Integer = iRow + 1
                REM iTlpRow muss 1 Überspringen!
                markZeile = Nothing
                ctl = ColsContainer.Panels(0)
                tlp = ctl.Controls(0)
                If tlp IsNot Nothing AndAlso tlp.GetControlFromPosition(0, iTlpRow) IsNot Nothing Then markZeile = tlp.GetControlFromPosition(0, iTlpRow).Tag
                REM Und alle Spalten:
                If iTlpRow <= AnzahlDarstellbarerZeilen Then
                    For Each ncol As BeurteilungInhalte.Cols In System.Enum.GetValues(GetType(Cols)) REM Durch alle Spalten iterieren
                        ctl = ColsContainer.Panels(ncol)
                        If ctl.Visible Then
                            tlp = ctl.Controls(0)
                            ' The action column keeps the header colour on every row, including
                            ' the marked one further down.
                            If ncol = Cols.col00_ZeilenAktion Then
                                tlp.GetControlFromPosition(0, iTlpRow).BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
                                tlp.GetControlFromPosition(0, iTlpRow).ForeColor = Color.Black
                            ElseIf markZeile IsNot Nothing AndAlso markZeile.IstAusgeblendet Then
                                tlp.GetControlFromPosition(0, iTlpRow).BackColor = AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                                tlp.GetControlFromPosition(0, iTlpRow).ForeColor = Color.Black
                            Else
                                tlp.GetControlFromPosition(0, iTlpRow).BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                tlp.GetControlFromPosition(0, iTlpRow).ForeColor = Color.Black
                            End If
                            tlp.GetControlFromPosition(0, iTlpRow).Refresh()
                        End If
                    Next  REM col

                End If
            Next iRow

            REM Markierte Zeile, nicht aus der For-Schleife reinziehen, weil sonst falscher Zustand
            If zeileTlpRowIndex > -1 Then
                ' The marked row is painted after the reset loop, because that loop would
                ' otherwise overwrite its colour. Column 0 keeps the header colour.
                For Each ncol As BeurteilungInhalte.Cols In System.Enum.GetValues(GetType(Cols)) REM Durch alle Spalten iterieren

                    ctl = ColsContainer.Panels(ncol)
                    If ctl.Visible AndAlso ncol <> Cols.col00_ZeilenAktion Then
                        Dim iTlpRow As Integer = zeileTlpRowIndex
                        tlp = ctl.Controls(0)
                        tlp.GetControlFromPosition(0, iTlpRow).BackColor = AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                        tlp.GetControlFromPosition(0, iTlpRow).ForeColor = Color.Black
                    End If
                Next  REM col
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the selected row from the data, not from the screen; if several rows are flagged,
    ''' the last one in list order wins. If the fallback is requested and nothing is flagged, the
    ''' last row is used. On an empty list Last throws, which is logged and yields Nothing.
    ''' </summary>
    Public Function MarkierteZeileErmitteln(Optional LetzteZeileFallsKeineZeileMarkiert As Boolean = False) As GefaehrdungsZeile
        NLogger.Log.Trace("")
        Dim z As GefaehrdungsZeile = Nothing
        Try
            If AktuelleBeurteilung IsNot Nothing Then
                REM markiere Zeile in DATA suchen:
                For Each grp As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen
                    If grp.AnzeigeZeileAusgewaehlt Then
                        z = grp
                    End If
                Next
                REM Wenn gar keine markiert ist, trotzdem die letzte nehmen:
                If LetzteZeileFallsKeineZeileMarkiert AndAlso z Is Nothing Then
                    z = AktuelleBeurteilung.GefaehrdungsZeilen.Last
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return z
    End Function
    ''' <summary>
    ''' MA geklickt, dann bearbeiten
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub ZeileBearbeiten(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor
            Dim auswahl As New AuswahlDialog("TXTextControl oder Telerik oder was?", New List(Of String) From {"TXText", "Telerik", "RTF"}, "RTF", "RTF", "[JV_DEBUG_DEV] Rich Text Feature wählen")
            Dim a As String
            a = auswahl.SelectedOption
            If (a = "TXText") Then
            ElseIf (a = "Telerik") Then
            ElseIf (a = "RTF") Then
                ' The RTF editor is modal. The wait cursor is dropped before it opens, so the user
                ' sees a normal cursor while editing.
                Using bzef As New BeurteilungszeileErfassen_RTF(e.ZeileGeklickt, sender.Name, Me.BearbeitungsModus)
                    Me.ParentForm.Cursor = Cursors.Default
                    REM Änderung erfolgt, nicht hier, in der Zeile:
                    If bzef.ShowDialog() = DialogResult.OK AndAlso bzef.DatenExternNeuLaden Then
                        REM Neu aus DB laden:
                        AktuelleBeurteilung.SpeichernInDB(False)
                        REM Dann Zeile ersetzen:
                        Dim i As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault)
                        ' When the editor reports DatenExternNeuLaden, the assessment is saved
                        ' first. The list entry at the position of the clicked row, found by
                        ' reference, is then replaced by the editor's record.
                        AktuelleBeurteilung.GefaehrdungsZeilen(i) = bzef.AngezeigterDatensatz
                    Else
                        ' When the dialog is cancelled or nothing needs reloading, the clicked row
                        ' stays selected.
                        e.ZeileGeklickt.AnzeigeZeileAusgewaehlt = True
                    End If
                    ' Standard refresh: keep the current top row, restore both scroll positions,
                    ' then reapply the zoom to the refilled rich text boxes.
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                End Using
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            ' Also runs after an exception, so the wait cursor never stays on.
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Handler for the action control's ZeileBearbeitet event. The row was changed elsewhere, so
    ''' only the editing states are stored before the grid refreshes.
    ''' </summary>
    Friend Sub ZeileBearbeitet(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor
            REM Änderung erfolgt:
            REM Die Zeile ersetzen:
            Dim i As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault)
            AktuelleBeurteilung.GefaehrdungsZeilen(i) = e.ZeileGeklickt
            REM NUR die Bearbeitungszustände neue Speicher, sonst wieder Endlosschleife!:
            AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)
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
    ''' Keeps Sbar filling the height of its panel at the right edge. Once initialised, it also adds
    ''' row controls for a taller control, refills the rows and reapplies scroll and zoom. Skalieren
    ''' also calls this directly with Nothing arguments.
    ''' </summary>
    Private Sub Me_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        NLogger.Log.Trace("")

        Sbar.Top = 0
        Sbar.Height = PnlScrollbarYsbar.Height
        Sbar.Left = PnlScrollbarYsbar.Width - Sbar.Width

        If IstInitialisiert Then
            'Anzahl der Zeilen ermitteln und einpassen
            ZeilenControlsErzeugen()
            'Basis für vertikales Scrollen ermitteln (Umbruch)
            ZeilenAnzeigen(-1)
            'Scrollen
            HorizontalScrollen()
            VerticalScrollen()
            'Zoom anpassen
            RTFZoomen()
        End If

    End Sub

    ''' <summary>
    ''' Adds one screen row of cell controls to every column table, for each row from the current
    ''' row count of pnl00_ZeilenAktion up to AnzahlDarstellbarerZeilen. Rows are only added, never
    ''' removed. Shrinking the control leaves surplus rows, which ZeilenAnzeigen hides.
    ''' </summary>
    Public Sub ZeilenControlsErzeugen()
        NLogger.Log.Trace("")

        If Me.AnzahlDarstellbarerZeilen = 0 Then
            Return
        End If

        Dim startZeile As Integer
        startZeile = pnl00_ZeilenAktion.RowCount

        ' The upper bound is inclusive: with N = 3 and a start row of 1, rows 1, 2 and 3 are
        ' created.
        For row As Integer = startZeile To AnzahlDarstellbarerZeilen
            NLogger.Log.Debug("Zeile " & row & " erzeugt.")

            Try
                Dim r As Integer = row
                ' The action control carries the row object in its Tag and is both drag source and
                ' drop target for reordering. Its Name ends in _rowN, where N is the table row.
                Dim aktion As New BeurteilungAktionControl With
                {.BorderStyle = Windows.Forms.BorderStyle.None,
                 .Cursor = System.Windows.Forms.Cursors.Default,
                .Dock = System.Windows.Forms.DockStyle.Fill,
                .Height = Zeilenhoehe,
                .Margin = Rahmen0,
                .Name = Cols.col00_ZeilenAktion.ToString & "_row" & r,
                .TabIndex = 100 + r,
                .AllowDrop = True
                }

                AddHandler aktion.MouseDown, Sub(sender As Object, e As MouseEventArgs)
                                                 NLogger.Log.Trace("")
                                                 Try
                                                     ' Centres a DragSize rectangle on the press point.
                                                     ' With a 4 × 4 size and a press at (10,10), it spans
                                                     ' x and y 8..11, so a move to x = 12 starts the
                                                     ' drag.
                                                     DragBoxFromMouseDown = New Rectangle(New Point(CInt(e.X - SystemInformation.DragSize.Width / 2), CInt(e.Y - SystemInformation.DragSize.Height / 2)), SystemInformation.DragSize)
                                                 Catch ex As Exception
                                                     NLogger.Log.Error(ex)
                                                 End Try
                                             End Sub

                AddHandler aktion.MouseMove, Sub(sender As Object, e As MouseEventArgs)
                                                 NLogger.Log.Trace("")
                                                 Try
                                                     ' A drag starts only when the left button is held, a
                                                     ' press is pending and the pointer has left the
                                                     ' threshold rectangle. DoDragDrop blocks until the
                                                     ' drop ends.
                                                     If e.Button = MouseButtons.Left AndAlso Not (DragBoxFromMouseDown = Rectangle.Empty) AndAlso Not DragBoxFromMouseDown.Contains(e.X, e.Y) Then
                                                         Dim quelle As BeurteilungAktionControl = CType(sender, BeurteilungAktionControl)
                                                         Dim zeile As GefaehrdungsZeile = CType(quelle.Tag, GefaehrdungsZeile)
                                                         DragDropZeile = zeile
                                                         quelle.DoDragDrop(sender, DragDropEffects.Move)
                                                     End If
                                                 Catch ex As Exception
                                                     NLogger.Log.Error(ex)
                                                 End Try
                                             End Sub

                AddHandler aktion.MouseUp, Sub(sender As Object, e As MouseEventArgs)
                                               NLogger.Log.Trace("")
                                               Try
                                                   DragBoxFromMouseDown = Rectangle.Empty
                                                   DragDropZeile = Nothing
                                                   DragScrollTime = Nothing
                                               Catch ex As Exception
                                                   NLogger.Log.Error(ex)
                                               End Try
                                           End Sub

                ' Drag(write) + drop(read) der zeile auf gleichem Teilbereich
                AddHandler aktion.DragOver, AddressOf Drop_AllowDragDrop

                ' Verschieben der Zeile beim Drop
                AddHandler aktion.DragDrop, Sub(sender As Object, e As DragEventArgs)
                                                ' Moves the dragged row to the target's place. The
                                                ' offset is the difference of their
                                                ' AnzeigeZeileIndex values: dragging the row at
                                                ' index 2 onto index 5 gives +3. Dropping a row on
                                                ' itself (same Id) does nothing.
                                                NLogger.Log.Trace("")
                                                Me.Cursor = Cursors.WaitCursor
                                                Try
                                                    Dim zielZeile As GefaehrdungsZeile = CType(CType(sender, BeurteilungAktionControl).Tag, GefaehrdungsZeile)
                                                    Dim quellZeile As GefaehrdungsZeile = DragDropZeile
                                                    If quellZeile IsNot Nothing Then
                                                        If quellZeile.Id = zielZeile.Id Then
                                                            Me.Cursor = Cursors.Default
                                                            Return
                                                        End If
                                                        ZeileVerschieben(quellZeile, zielZeile.AnzeigeZeileIndex - quellZeile.AnzeigeZeileIndex)
                                                        DragDropZeile = Nothing
                                                        DragScrollTime = Nothing
                                                    End If
                                                Catch ex As Exception
                                                    NLogger.Log.Error(ex)
                                                End Try
                                                Me.Cursor = Cursors.Default
                                            End Sub

                ' Keyboard focus on an action control and its own click event both go through
                ' ZelleGeklickt with no button. That marks the row without toggling it.
                AddHandler aktion.Enter, Sub(sender As Object, e As EventArgs)
                                             ZelleGeklickt(sender, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                                         End Sub

                AddHandler aktion.ZelleGeklickt, Sub(sender As Object, e As EventArgs)
                                                     ZelleGeklickt(sender, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                                                 End Sub

                ' The action control's menu commands are routed to the row operations of this
                ' class. The delete command passes ohneNachfrage False, so it always asks first.
                AddHandler aktion.NeueZeileAngelegt, AddressOf ZeileNeuAnlegen
                AddHandler aktion.ZeileBearbeiten, AddressOf ZeileBearbeiten
                AddHandler aktion.ZeileBearbeitet, AddressOf ZeileBearbeitet
                AddHandler aktion.ZeileAusblendenEinblenden, AddressOf ZeileAusblendenEinblenden
                AddHandler aktion.ZeileLoeschen, Sub(sender As Object, e As ZeileBearbeitenEventArgs)
                                                     ZeileLoeschen(sender, e, False)
                                                 End Sub
                AddHandler aktion.ZeileHochschieben, AddressOf ZeileVerschiebenHoch
                AddHandler aktion.ZeileRunterschieben, AddressOf ZeileVerschiebenRunter
                AddHandler aktion.ZeileKopieren, AddressOf ZeileKopieren
                AddHandler aktion.ZeileEinfuegenKopiert, AddressOf ZeileKopieEinfuegen

                Dim tpc As TableLayoutPanel
                Dim tb As TextBox
                Dim rtb As RTBNoFlicker
                Dim rtbgepl As RTBNoFlicker

                ' For every column, the table grows by one row with an absolute height of
                ' Zeilenhoehe, and the control is placed at (0, row). ColumnStyles also grows by
                ' one entry per row.
                tpc = CType(ColsContainer.Panels(0).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(aktion, 0, row)

                Dim zufall As New Random

                TextBoxScrollbars = New List(Of TextBoxScollbar)

                ' Text columns use read-only multiline TextBoxes without tab stops. Keyboard focus
                ' stays off the content cells, and clicks reach ZelleGeklickt through MouseDown.
                tb = New TextBox With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Font = StandardFont,
               .Margin = Rahmen2,
               .Multiline = True,
               .Name = Cols.col01_Arbeitsbereich.ToString & "_row" & row,
                .ReadOnly = True,
                    .TabStop = False
               }
                AddHandler tb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler tb.MouseDown, AddressOf ZelleGeklickt
                AddHandler tb.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(1).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(tb, 0, row)
                TextBoxScrollbars.Add(New TextBoxScollbar(tb))

                tb = New TextBox With {
               .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Font = StandardFont,
               .Margin = Rahmen2,
               .Multiline = True,
               .Name = Cols.col02_Arbeitsumgebung.ToString & "_row" & row,
                .ReadOnly = True,
                    .TabStop = False
               }
                AddHandler tb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler tb.MouseDown, AddressOf ZelleGeklickt
                AddHandler tb.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(2).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(tb, 0, row)
                TextBoxScrollbars.Add(New TextBoxScollbar(tb))

                tb = New TextBox With {
               .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Font = StandardFont,
               .Margin = Rahmen2,
               .Multiline = True,
               .Name = Cols.col03_Teilbereich.ToString & "_row" & row,
                .ReadOnly = True,
                    .TabStop = False
               }
                AddHandler tb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler tb.MouseDown, AddressOf ZelleGeklickt
                AddHandler tb.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(3).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(tb, 0, row)
                TextBoxScrollbars.Add(New TextBoxScollbar(tb))

                ' RichTextBoxes
                rtb = New RTBNoFlicker With {
               .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Margin = Rahmen2,
               .Name = Cols.col04_Gefaehrdung.ToString & "_row" & row,
                .ReadOnly = True,
                .ScrollBars = RichTextBoxScrollBars.Vertical,
                .TabStop = False
               }
                AddHandler rtb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                ' Links in the rich text are opened with Process.Start on the link text, i.e.
                ' through the shell's default handler.
                AddHandler rtb.LinkClicked, Sub(sender As Object, e As LinkClickedEventArgs)
                                                Process.Start(e.LinkText)
                                            End Sub
                AddHandler rtb.MouseDown, AddressOf ZelleGeklickt
                AddHandler rtb.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(4).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(rtb, 0, row)


                ' The attachments and risk columns get row controls only outside Redaktion; in
                ' Redaktion, panels 5 and 6 get none.
                If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                    Dim anhang As New BeurteilungAnhaenge With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                .BorderStyle = BorderStyle.None,
                .Cursor = System.Windows.Forms.Cursors.Arrow,
                .Dock = DockStyle.Fill,
                .Margin = Rahmen2,
                .Name = Cols.col05_Anhaenge.ToString & "_row" & row,
                .TabStop = False
                }
                    AddHandler anhang.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler anhang.Click, AddressOf ZelleGeklickt
                    AddHandler anhang.MouseWheel, AddressOf Zelle_MouseWheel
                    tpc = CType(ColsContainer.Panels(5).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(anhang, 0, row)

                    ' Risk cells use Arial two points below StandardSchriftgroesse. RTFZoomen
                    ' later replaces the font of all non-RTF cells with the zoomed regular font.
                    Dim risiko As New BeurteilungRisiko With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                .BorderStyle = BorderStyle.None,
                .Cursor = System.Windows.Forms.Cursors.Arrow,
                .Dock = DockStyle.Fill,
                .Font = New System.Drawing.Font("Arial", StandardSchriftgroesse - 2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
                .Margin = Rahmen2,
                .Name = Cols.col06_Risiko.ToString & "_row" & row,
                .TabStop = False
                }
                    AddHandler risiko.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler risiko.Click, AddressOf ZelleGeklickt
                    AddHandler risiko.MouseWheel, AddressOf Zelle_MouseWheel

                    tpc = CType(ColsContainer.Panels(6).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(risiko, 0, row)
                End If


                rtbgepl = New RTBNoFlicker With {
               .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Margin = Rahmen2,
               .Name = Cols.col07_Massnahme.ToString & "_row" & row,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
               }
                AddHandler rtbgepl.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler rtbgepl.LinkClicked, Sub(sender As Object, e As LinkClickedEventArgs)
                                                    Process.Start(e.LinkText)
                                                End Sub
                AddHandler rtbgepl.MouseDown, AddressOf ZelleGeklickt
                AddHandler rtbgepl.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(7).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(rtbgepl, 0, row)

                ' In Redaktion the two tracking columns are hidden and receive no controls;
                ' otherwise the Kommentar column is hidden further down.
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    ColsContainer.Panels(8).Visible = False
                    ColsContainer.Panels(9).Visible = False
                Else
                    Dim massnahmeTermin As New Label With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                .AutoEllipsis = True,
                .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Font = StandardFont,
               .Margin = Rahmen2,
                .Name = Cols.col08_MassnahmeWerWannWie.ToString & "_row" & row,
                    .TabStop = False,
                    .TextAlign = System.Drawing.ContentAlignment.TopLeft
               }
                    AddHandler massnahmeTermin.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler massnahmeTermin.MouseDown, AddressOf ZelleGeklickt
                    AddHandler massnahmeTermin.MouseWheel, AddressOf Zelle_MouseWheel
                    tpc = CType(ColsContainer.Panels(8).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(massnahmeTermin, 0, row)

                    Dim restRisiko As New BeurteilungRisikoNachMassnahme With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                .BorderStyle = BorderStyle.None,
                .Cursor = System.Windows.Forms.Cursors.Arrow,
                .Dock = DockStyle.Fill,
                .Font = New System.Drawing.Font("Arial", StandardSchriftgroesse - 2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
                .Margin = Rahmen2,
                .Name = Cols.col09_WirksamkeitWerWannWie.ToString & "_row" & row,
                .TabStop = False
                }
                    AddHandler restRisiko.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler restRisiko.Click, AddressOf ZelleGeklickt
                    AddHandler restRisiko.MouseWheel, AddressOf Zelle_MouseWheel
                    tpc = CType(ColsContainer.Panels(9).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(restRisiko, 0, row)
                End If

                ' Kommentar
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    ' Kommentar cells exist only in Redaktion.
                    tb = New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                        .Cursor = System.Windows.Forms.Cursors.Arrow,
                        .Dock = DockStyle.Fill,
                        .Font = StandardFont,
                        .Margin = Rahmen2,
                        .Multiline = True,
                        .Name = Cols.col10_Kommentar.ToString & "_row" & row,
                        .ReadOnly = True,
                    .TabStop = False
                    }
                    AddHandler tb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler tb.MouseDown, AddressOf ZelleGeklickt
                    AddHandler tb.MouseWheel, AddressOf Zelle_MouseWheel
                    TextBoxScrollbars.Add(New TextBoxScollbar(tb))
                    tpc = CType(ColsContainer.Panels(10).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(tb, 0, row)
                Else
                    ColsContainer.Panels(10).Visible = False
                End If

                ' Docking to Fill is applied after each row; LeerInfo may switch it back to Top
                ' when the grid is empty.
                ColsContainer.Dock = DockStyle.Fill
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
        Next
    End Sub

#Region "Attribute"
    'Binden der Informationen zu den Zellen und GefaehrdungsZeilen
    Protected Friend Property AnzuzeigendeZeilen As New List(Of GefaehrdungsZeile)
#End Region

#Region "Methoden"

    ''' <summary>
    ''' Fills the reused row controls from AnzuzeigendeZeilen, with the argument selecting the top
    ''' row. A value ≥ 0 is an index into the filtered list, and -2 means the first row. Any other
    ''' negative value keeps the current top row, or uses 0 if there is none. ZeilenAnzeigen(5)
    ''' while row 5 is already on top returns right after updating LeerInfo.
    ''' </summary>
    Public Sub ZeilenAnzeigen(Optional ersteAnzuzeigendeZeileIndex As Integer = -2)
        NLogger.Log.Trace("")

        Try
            ' Without a parent form there is no cursor to switch, so the call is skipped.
            If Me.ParentForm Is Nothing Then
                Exit Sub
            End If

            Me.ParentForm.Cursor = Cursors.WaitCursor

            Dim AnzahlZeilen As Integer = 0
            Dim AnzahlZeilenVorgabe As Integer = 0
            Dim AnzahlZeilenGefiltert As Integer = 0

            'Die Anzahl darstellbarer Zeilen muss > 0 sein
            If Me.AnzahlDarstellbarerZeilen = 0 Then
                Exit Sub
            End If

            'Der Kopf der Zeilen muss generiert sein und Controls enthalten
            If Globales.AktuelleBeurteilung Is Nothing Then
                NLogger.Log.Warn("AktuelleBeurteilung Is NOTHING")
                Exit Sub
            End If
            If Me.pnl00_ZeilenAktion.Controls.Count < 1 Then
                NLogger.Log.Warn("PnlZeilenkopf hat (noch) keine Controls (mehr).")
                Exit Sub
            End If

            'Die vorhandenen Zeilenanzahl ermitteln und Leerinfo entsprechend belegen
            AnzahlZeilen = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Count
            ' A first, coarse state from the unfiltered count; it is refined below once the
            ' filters are applied.
            If AnzahlZeilen > 0 Then
                LeerInfo = LeerZustand.AllesOK
            Else
                LeerInfo = LeerZustand.AllesLeer
            End If

            'Die absolut oberste Zeile anzeigen
            If ersteAnzuzeigendeZeileIndex >= 0 Then
                If ersteAnzuzeigendeZeileIndex = Me.AktuellObersteZeileIndex Then
                    'Wenn keine Änderung des "aktuellen" ersten Indexes anliegt, dann die Routine verlassen und ggf. Leerlauf vermeiden
                    Exit Sub
                End If
            ElseIf ersteAnzuzeigendeZeileIndex = -2 Then
                'Eine absolut oberste Zeile wird angezeigt
                ersteAnzuzeigendeZeileIndex = 0
            Else
                'Die aktuell oberste Zeile bleibt bestehen, alle anzuzeigenden Zeilen werden markiert
                If Me.AktuellObersteZeileIndex > -1 Then
                    ersteAnzuzeigendeZeileIndex = Me.AktuellObersteZeileIndex
                Else
                    ersteAnzuzeigendeZeileIndex = 0
                End If
            End If

            'Die Spalten Layoutpanel aussetzen, um eine Darstellung zu verhindern
            Me.ColsContainer.SuspendLayout()

            'Die anzuzeigenden Zeilen vorbereiten 
            Me.AnzuzeigendeZeilen.Clear()
            ' AnzahlZeilenVorgabe stays 0 in all-rows mode and is only used in selection mode.
            If Me.AlleZeilenAngezeigt Then
                Me.AnzuzeigendeZeilen = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.ToList
            Else
                Me.AnzuzeigendeZeilen = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(g) g.IstAusgeblendet = False).ToList
                AnzahlZeilenVorgabe = Me.AnzuzeigendeZeilen.Count
            End If

            'Die anzuzeigenden Zeilen bei Bedarf noch Filtern
            Me.AnzuzeigendeZeilen = FilterAuswertung.BeurteilungsFilter.ZeilenFiltern(Me.AnzuzeigendeZeilen)
            ' FilterAuswertung.BeurteilungsFilter applies the user filter on top of the
            ' all/selection choice.
            AnzahlZeilenGefiltert = Me.AnzuzeigendeZeilen.Count

            'Falls keine Zeilen vorhanden sind den Leerinfostatus auf Leer setzen
            If Me.AlleZeilenAngezeigt Then
                ' In all-rows mode the state becomes AllesLeer (no rows) or AllesLeerGefiltert
                ' (the filter left none). In selection mode it becomes GewaehltLeer (no non-hidden
                ' rows) or GewaehltLeerGefiltert. Example: five rows, all hidden, in selection
                ' mode. AnzahlZeilen 5 set AllesOK, and AnzahlZeilenVorgabe 0 turns it into
                ' GewaehltLeer. With zero rows in total, the earlier AllesLeer stays in every
                ' mode.
                If AnzahlZeilen = 0 Then
                    If Me.LeerInfo = LeerZustand.AllesOK Then
                        Me.LeerInfo = LeerZustand.AllesLeer
                    End If
                Else
                    If AnzahlZeilenGefiltert = 0 Then
                        If Me.LeerInfo = LeerZustand.AllesOK Then
                            Me.LeerInfo = LeerZustand.AllesLeerGefiltert
                        End If
                    End If
                End If
            Else
                If AnzahlZeilenVorgabe = 0 Then
                    If Me.LeerInfo = LeerZustand.AllesOK Then
                        Me.LeerInfo = LeerZustand.GewaehltLeer
                    End If
                Else
                    If AnzahlZeilenGefiltert = 0 Then
                        If Me.LeerInfo = LeerZustand.AllesOK Then
                            Me.LeerInfo = LeerZustand.GewaehltLeerGefiltert
                        End If
                    End If
                End If
            End If

            'Die LeerInfo Schaltfläche aktivieren oder deaktivieren
            Me.BtnLeerInfo.Enabled = (Not Me.BearbeitungsModus = Globales.Bearbeitungsmodus.Anzeigen)

            'Die Scrollbar entsprechend anpassen
            If Me.Sbar.Maximum <> Me.Zeilenhoehe * Me.AnzuzeigendeZeilen.Count Then
                Me.Sbar.Maximum = Me.Zeilenhoehe * Me.AnzuzeigendeZeilen.Count
            End If

            If Me.AnzuzeigendeZeilen.Count > 0 Then
                ' LargeChange therefore equals Zeilenhoehe (2508 / 12 = 209). SmallChange is set
                ' to the same value, so one wheel step or arrow click moves one row. With no rows,
                ' both become 0.
                Me.Sbar.LargeChange = Me.Sbar.Maximum / Me.AnzuzeigendeZeilen.Count
            Else
                Me.Sbar.LargeChange = 0
            End If

            Me.Sbar.SmallChange = Me.Sbar.LargeChange

            'Die entsprechenden Zeilen darstellen
            For iRow = 0 To (Me.AnzahlDarstellbarerZeilen - 1)
                ' ZeilenIndex is the list index shown in screen row iRow; Zeilennummer is the
                ' table row, offset by one for the header. A top index of 4 puts list row 4 into
                ' table row 1.
                Dim ZeilenIndex As Integer = ersteAnzuzeigendeZeileIndex + iRow
                Dim Zeilennummer As Integer = iRow + 1

                If ZeilenIndex <= (Me.AnzuzeigendeZeilen.Count - 1) Then
                    'Die Informationen zur Gefaehrdungszeile designmäßig verknüpfen bzw. weitergeben
                    Dim Zeile As GefaehrdungsZeile = Me.AnzuzeigendeZeilen.Item(ZeilenIndex)
                    ' AnzeigeZeileIndex records the row's index in the filtered list.
                    ' AktuellObersteZeileIndex, ZeileVerschieben and the drag-drop handler read
                    ' it.
                    Zeile.AnzeigeZeileIndex = ZeilenIndex

                    Dim ActControl As Control = CType(Me.ColsContainer.Panels.Item(Cols.col00_ZeilenAktion).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                    If ActControl IsNot Nothing Then
                        Dim ZeilenAktionControl As BeurteilungAktionControl = CType(ActControl, BeurteilungAktionControl)
                        ZeilenAktionControl.Tag = Zeile
                        ZeilenAktionControl.AnzeigeAktualisieren()
                        ZeilenAktionControl.AnzeigeUmschalten(Me.BearbeitungsModus)
                        ' Rows with an Id of 0 or less hide their action control, so they offer no
                        ' row menu and no drag.
                        If Zeile.Id > 0 Then
                            ZeilenAktionControl.Visible = True
                        Else
                            ZeilenAktionControl.Visible = False
                        End If
                        ZeilenAktionControl = Nothing
                    End If

                    ' In Benutzerdefiniert a stored width of 0 hides the column, so its cells are
                    ' not refilled. In Kompakt and Vollständig, columns 1 to 4 are always filled.
                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then
                        'Als ausgeblendet signalisierte Spalten müssen nicht aktualisiert werden
                    Else
                        Dim ActTextBox As Control = CType(Me.ColsContainer.Panels.Item(Cols.col01_Arbeitsbereich).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActTextBox IsNot Nothing Then
                            Dim WertTextbox As TextBox = CType(ActTextBox, TextBox)
                            WertTextbox.Text = Zeile.Arbeitsbereich
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                        End If
                    End If

                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then
                        'Als ausgeblendet signalisierte Spalten müssen nicht aktualisiert werden
                    Else
                        Dim ActTextbox As Control = CType(Me.ColsContainer.Panels.Item(Cols.col02_Arbeitsumgebung).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActTextbox IsNot Nothing Then
                            Dim WertTextbox As TextBox = CType(ActTextbox, TextBox)
                            WertTextbox.Text = Zeile.Arbeitsumgebung
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                        End If
                    End If

                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then
                        'Als ausgeblendet signalisierte Spalten müssen nicht aktualisiert werden
                    Else
                        Dim ActTextbox As Control = CType(Me.ColsContainer.Panels.Item(Cols.col03_Teilbereich).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActTextbox IsNot Nothing Then
                            Dim WertTextbox As TextBox = CType(ActTextbox, TextBox)
                            WertTextbox.Text = Zeile.Teilbereich
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                        End If
                    End If

                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then
                        'Als ausgeblendet signalisierte Spalten müssen nicht aktualisiert werden
                    Else
                        Dim ActRichtTextBox As Control = CType(Me.ColsContainer.Panels.Item(Cols.col04_Gefaehrdung).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActRichtTextBox IsNot Nothing Then
                            Dim WertTextbox As RichTextBox = CType(ActRichtTextBox, RichTextBox)
                            Try
                                ' Leading whitespace is trimmed before assigning, because
                                ' RichTextBox.Rtf rejects text that does not start as valid RTF.
                                WertTextbox.Rtf = Zeile.Gefaehrdung.TrimStart()
                            Catch ex As Exception
                                ' If the stored text is not accepted as RTF, a minimal RTF
                                ' document is set first to fix the formatting. The plain-text
                                ' version of the field is then shown instead.
                                WertTextbox.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf & "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                WertTextbox.Text = Zeile.GefaehrdungTEXT
                            End Try
                            ' The zoom is applied after the content, so each box shows at the
                            ' current Zoomfaktor.
                            WertTextbox.ZoomFactor = Me.Zoomfaktor
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                            WertTextbox = Nothing
                        End If
                    End If

                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        'Im Redaktionsmodul keine Anhaenge und kein Risiko darstellen
                    Else
                        ' Columns 5 to 9 are filled only in Vollständig, or in Benutzerdefiniert
                        ' when their stored width is non-zero.
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenAnhaenge > 0) Then
                            Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.col05_Anhaenge).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                            If ActControl2 IsNot Nothing Then
                                Dim WertControl As BeurteilungAnhaenge = CType(ActControl2, BeurteilungAnhaenge)
                                WertControl.AnzahlBilder = Zeile.GefaehrdungsBilder.Count
                                WertControl.AnzahlDokumente = Zeile.GefaehrdungsDokumente.Count
                                WertControl.Bilder = Zeile.GefaehrdungsBilder
                                WertControl.Dokumente = Zeile.GefaehrdungsDokumente
                                WertControl.Visible = True
                                WertControl.Refresh()
                            End If
                        End If

                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenRisiko > 0) Then
                            Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.col06_Risiko).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                            If ActControl2 IsNot Nothing Then
                                Dim WertControl As BeurteilungRisiko = CType(ActControl2, BeurteilungRisiko)
                                WertControl.AnzuzeigendesRisiko = Zeile.RisikoRisiko
                                WertControl.AnzuzeigendeBewertungsmethode = Zeile.RisikoBewertungsmethode
                                WertControl.Visible = True
                                WertControl.Refresh()
                            End If
                        End If
                    End If

                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenSchutzmassnahmen > 0) Then
                        Dim ActRichtTextBox As Control = CType(Me.ColsContainer.Panels.Item(Cols.col07_Massnahme).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActRichtTextBox IsNot Nothing Then
                            Dim WertTextbox As RichTextBox = CType(ActRichtTextBox, RichTextBox)
                            Try
                                WertTextbox.Rtf = Zeile.Schutzmassnahmen.TrimStart()
                            Catch ex As Exception
                                WertTextbox.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf & "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                WertTextbox.Text = Zeile.SchutzmassnahmenTEXT
                            End Try
                            WertTextbox.ZoomFactor = Me.Zoomfaktor
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                            WertTextbox = Nothing
                        End If
                    End If

                    'Die Moduldetails im Redaktionsmodul nicht anzeigen
                    If Not Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenDurchfuehrung > 0) Then
                            Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.col08_MassnahmeWerWannWie).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                            If ActControl2 IsNot Nothing Then
                                Dim WertLabel As Label = CType(ActControl2, Label)
                                Dim TextString As String

                                ' Builds a three-part label: the responsible person (resolved by
                                ' Personal.PersonallisteNameZuIdErmitteln), the due date as
                                ' dd.MM.yyyy, and done as Ja or Nein. A missing person or date
                                ' leaves that part empty after its caption.
                                TextString = "Verantwortlich: " & vbNewLine
                                If Zeile.MassnahmeWer.HasValue Then
                                    TextString += Personal.PersonallisteNameZuIdErmitteln(Zeile.MassnahmeWer)
                                Else
                                    'nichts anzeigen
                                End If

                                TextString += vbNewLine & vbNewLine & "Bis: " & vbNewLine
                                If Zeile.MassnahmeWann.HasValue Then
                                    TextString += Zeile.MassnahmeWann.Value.ToString("dd.MM.yyyy")
                                Else
                                    'nichts anzeigen
                                End If

                                TextString += vbNewLine & vbNewLine & "Durchgeführt: " & vbNewLine
                                If Zeile.MassnahmeWie Then
                                    TextString += "Ja"
                                Else
                                    TextString += "Nein"
                                End If

                                WertLabel.Text = TextString
                                WertLabel.Visible = True
                                WertLabel.Refresh()
                            End If
                        End If

                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenWirksamkeit > 0) Then
                            Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.col09_WirksamkeitWerWannWie).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                            If ActControl2 IsNot Nothing Then
                                Dim WertControl As BeurteilungRisikoNachMassnahme = CType(ActControl2, BeurteilungRisikoNachMassnahme)
                                Dim TextString As String

                                TextString = "Beurteilt von: " & vbNewLine
                                If Zeile.WirksamkeitWer.HasValue Then
                                    TextString += Personal.PersonallisteNameZuIdErmitteln(Zeile.WirksamkeitWer)
                                Else
                                    'nichts anzeigen
                                End If
                                TextString += vbNewLine & vbNewLine & "Am: " & vbNewLine
                                If Zeile.WirksamkeitWann.HasValue Then
                                    TextString += Zeile.WirksamkeitWann.Value.ToString("dd.MM.yyyy")
                                Else
                                    'nichts anzeigen
                                End If

                                ' For the Branche BuehnenUndStudios, the cell shows its
                                ' residual-risk panel with AnzuzeigendesRisiko, and the text has
                                ' no Wirksam line. Otherwise the panel is hidden and Wirksam is
                                ' appended: no value gives Geplant, True gives Ja and False gives
                                ' Nein.
                                If Globales.AktuellesUnternehmen IsNot Nothing _
                                   AndAlso Globales.AktuellesUnternehmen.Branche = Globales.Branche.BuehnenUndStudios Then
                                    WertControl.PnlRisikoNachMassnahme.Visible = True
                                    WertControl.AnzuzeigendesRisiko = Zeile.WirksamkeitRisikoRisiko
                                    WertControl.AnzuzeigenderTextWerWann = TextString
                                Else
                                    WertControl.PnlRisikoNachMassnahme.Visible = False
                                    TextString += vbNewLine & vbNewLine & "Wirksam: " & vbNewLine
                                    If Not Zeile.WirksamkeitWie.HasValue Then
                                        TextString += "Geplant"
                                    Else
                                        If Zeile.WirksamkeitWie = True Then
                                            TextString += "Ja"
                                        Else
                                            TextString += "Nein"
                                        End If
                                    End If
                                    WertControl.AnzuzeigenderTextWerWann = TextString
                                End If

                                WertControl.Visible = True
                                WertControl.Refresh()
                                WertControl = Nothing
                            End If
                        End If
                    End If

                    ' Kommentar is filled only in Redaktion, where its cells exist.
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.col10_Kommentar).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActControl2 IsNot Nothing Then
                            ActControl2.Text = Zeile.Kommentar
                            ActControl2.Visible = True
                            ActControl2.Refresh()
                        End If
                    End If

                    'Den Hintergrund aller Spalten ermitteln und anpassen
                    For Each Spalte As Cols In [Enum].GetValues(GetType(Cols))
                        ' Background pass after filling. Column 0 keeps the header colour. In
                        ' visible columns, hidden rows get the inactive colour and the others the
                        ' normal one, and a selected row overrides both.
                        Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Spalte).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActControl2 IsNot Nothing Then
                            If Spalte = Cols.col00_ZeilenAktion Then
                                'in der Spalte ZeilenAktion gibt es ein spezielles UserControl ohne die Hintergruenge usw. diesem Spalten-Panel wird TabellenKopf zugeordnet
                                ActControl2.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                                ActControl2.ForeColor = Color.Black
                            Else
                                If Me.ColsContainer.Panels.Item(Spalte).Visible Then
                                    If Not Zeile Is Nothing AndAlso Zeile.IstAusgeblendet Then
                                        ActControl2.BackColor = Globales.AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                                        ActControl2.ForeColor = Color.Black
                                    Else
                                        ActControl2.BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                        ActControl2.ForeColor = Color.Black
                                    End If
                                    If Not Zeile Is Nothing AndAlso Zeile.AnzeigeZeileAusgewaehlt Then
                                        ActControl2.BackColor = Globales.AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                                        ActControl2.ForeColor = Color.Black
                                    End If
                                End If
                            End If
                        End If
                    Next
                Else
                    'Die nicht benötigte Zeile in den Spalten ausblenden
                    Try
                        ' Screen rows past the end of the list are hidden and their Tag cleared,
                        ' so ZeileInInhalt and ZeileMarkieren find no row there. The count check
                        ' skips tables that have fewer controls than the row number.
                        For iCol = 0 To (Me.ColsContainer.Panels.Count - 1)
                            If Me.ColsContainer.Panels.Item(iCol).Visible Then
                                Dim ActTableCol As TableLayoutPanel = CType(Me.ColsContainer.Panels.Item(iCol).Controls.Item(0), TableLayoutPanel)
                                If Zeilennummer < ActTableCol.Controls.Count Then
                                    ActTableCol.GetControlFromPosition(0, Zeilennummer).Visible = False
                                    ActTableCol.GetControlFromPosition(0, Zeilennummer).Tag = Nothing
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                End If
            Next

            Me.ColsContainer.ResumeLayout()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Errors are shown to the user as well as logged; the cursor is reset in Finally.
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Zeilen: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            If Not Me.ParentForm Is Nothing Then
                Me.ParentForm.Cursor = Cursors.Default
            Else
                NLogger.Log.Debug("System.NullReferenceException  verhindert")
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Sets column widths, visibility and resizability from
    ''' ConfigurationManager.SpaltenAnsichtmodus, then refreshes the rows and the zoom.
    ''' </summary>
    Public Sub SpaltenAnzeigeUmstellen(Optional doppelteAusführung As Boolean = False)
        NLogger.Log.Trace("")
        Try
            ' Cleared first so that the SizeChanged handlers do not store the widths set below as
            ' user widths.
            SpaltenÄnderungHandeln = False


            For Each itt As Cols In [Enum].GetValues(GetType(Cols))
                Dim panel As C1.Win.C1SplitContainer.C1SplitterPanel = Me.ColsContainer.Panels(CInt(itt))
                If panel.Visible Then
                    ' Outside Benutzerdefiniert, visible columns other than the action column,
                    ' Anhaenge and Risiko lose their splitter handle.
                    If CInt(itt) <> 0 And Not itt = Cols.col05_Anhaenge And Not itt = Cols.col06_Risiko Then
                        If ConfigurationManager.SpaltenAnsichtmodus <> Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert Then
                            panel.Resizable = False
                        End If
                    End If
                End If

            Next

            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case Globales.GefbuInhalteAnsichtmodus.Kompakt

                    Me.ColsContainer.SuspendLayout()
                    ' Kompakt: the action column is 61 px and the rest of the width is split by
                    ' fixed shares. Outside Redaktion, a container of 1061 px leaves 1000 px,
                    ' giving 200, 200, 200 and 400 px to columns 1–4. Columns 5–10 are hidden.
                    Me.ColsContainer.Panels(0).Width = 61
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        Me.ColsContainer.Panels(1).Width = CInt((Me.ColsContainer.Width - 61) * 0.07)
                        Me.ColsContainer.Panels(2).Width = CInt((Me.ColsContainer.Width - 61) * 0.07)
                        Me.ColsContainer.Panels(3).Width = CInt((Me.ColsContainer.Width - 61) * 0.07)
                        Me.ColsContainer.Panels(4).Width = CInt((Me.ColsContainer.Width - 61) * 0.39)
                        Me.ColsContainer.Panels(7).Width = CInt((Me.ColsContainer.Width - 61) * 0.4)
                        Me.ColsContainer.Panels(10).Visible = False
                    Else
                        Me.ColsContainer.Panels(1).Width = CInt((Me.ColsContainer.Width - 61) * 0.2)
                        Me.ColsContainer.Panels(1).Visible = True
                        Me.ColsContainer.Panels(2).Width = CInt((Me.ColsContainer.Width - 61) * 0.2)
                        Me.ColsContainer.Panels(2).Visible = True
                        Me.ColsContainer.Panels(3).Width = CInt((Me.ColsContainer.Width - 61) * 0.2)
                        Me.ColsContainer.Panels(3).Visible = True
                        Me.ColsContainer.Panels(4).Width = CInt((Me.ColsContainer.Width - 61) * 0.4)
                        Me.ColsContainer.Panels(4).Visible = True
                        For i = 5 To 10
                            Me.ColsContainer.Panels(i).Visible = False
                        Next
                    End If
                    Me.ColsContainer.ResumeLayout()
                Case Globales.GefbuInhalteAnsichtmodus.Vollständig
                    Me.ColsContainer.SuspendLayout()

                    ' Vollständig: MaxWidth is the width left after the fixed action column (61
                    ' px) and, outside Redaktion, the fixed Anhaenge (40 px) and Risiko (70 px)
                    ' columns, each with its margins. With 1271 px and zero margins, 1271 − 61 −
                    ' 40 − 70 = 1100. That gives 110, 110, 110, 165, 341, 132 and 132 px for
                    ' columns 1, 2, 3, 4, 7, 8 and 9.
                    Dim MaxWidth As Integer = 0
                    MaxWidth = Me.ColsContainer.Width
                    MaxWidth -= 61
                    MaxWidth -= (Me.ColsContainer.Panels(0).Margin.Left + Me.ColsContainer.Panels(0).Margin.Right)

                    If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                        MaxWidth -= 40
                        MaxWidth -= (Me.ColsContainer.Panels(5).Margin.Left + Me.ColsContainer.Panels(5).Margin.Right)
                        MaxWidth -= 70
                        MaxWidth -= (Me.ColsContainer.Panels(6).Margin.Left + Me.ColsContainer.Panels(6).Margin.Right)
                    End If

                    Dim PNL As C1.Win.C1SplitContainer.C1SplitterPanel = Nothing
                    Dim Abstand As Integer = 0
                    PNL = Me.ColsContainer.Panels(0)
                    PNL.AutoSize = False
                    PNL.Width = 61
                    PNL.Visible = True

                    PNL = Me.ColsContainer.Panels(1)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.1)
                    PNL.Visible = True

                    PNL = Me.ColsContainer.Panels(2)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.1)
                    PNL.Visible = True

                    PNL = Me.ColsContainer.Panels(3)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.1)
                    PNL.Visible = True

                    PNL = Me.ColsContainer.Panels(4)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.15)
                    PNL.Visible = True

                    If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                        PNL = Me.ColsContainer.Panels(5)
                        PNL.AutoSize = False
                        PNL.Width = 40
                        PNL.Visible = True

                        PNL = Me.ColsContainer.Panels(6)
                        PNL.AutoSize = False
                        PNL.Width = 70
                        PNL.Visible = True
                    End If

                    PNL = Me.ColsContainer.Panels(7)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.31)
                    PNL.Visible = True

                    ' Redaktion shows Kommentar instead of the two tracking columns.
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        PNL = Me.ColsContainer.Panels(10)
                        PNL.AutoSize = False
                        Abstand = PNL.Margin.Left + PNL.Margin.Right
                        PNL.Width = CInt((MaxWidth - Abstand) * 0.27)
                        PNL.Visible = True
                    Else
                        PNL = Me.ColsContainer.Panels(8)
                        PNL.AutoSize = False
                        Abstand = PNL.Margin.Left + PNL.Margin.Right
                        PNL.Width = CInt((MaxWidth - Abstand) * 0.12)
                        PNL.Visible = True

                        PNL = Me.ColsContainer.Panels(9)
                        PNL.AutoSize = False
                        Abstand = PNL.Margin.Left + PNL.Margin.Right
                        PNL.Width = CInt((MaxWidth - Abstand) * 0.12)
                        PNL.Visible = True
                    End If

                    Me.ColsContainer.ResumeLayout()
                ' Benutzerdefiniert: each text column uses its stored width when that reaches the
                ' panel's MinWidth. A smaller non-zero value is replaced by a share of the width
                ' after the action column, and the share is stored back. Example: container 1061
                ' px with Arbeitsbereich stored below MinWidth gives (1061 − 61) × 0.1 = 100 px,
                ' and 100 becomes the stored width.
                Case Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    Dim PNL As C1.Win.C1SplitContainer.C1SplitterPanel = Nothing
                    Me.ColsContainer.Panels(0).Width = 61

                    PNL = Me.ColsContainer.Panels(1)
                    If ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then
                        PNL.Visible = False
                    Else
                        PNL.AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenArbeitsbereich >= col01_Arbeitsbereich.MinWidth Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenArbeitsbereich
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenArbeitsbereich = PNL.Width
                        End If

                        PNL.Resizable = True
                        PNL.Visible = True
                    End If

                    PNL = Me.ColsContainer.Panels(2)
                    If ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then
                        PNL.Visible = False
                    Else

                        PNL.AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenArbeitsumgebung >= Me.col02_Arbeitsumgebung.MinWidth Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenArbeitsumgebung
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenArbeitsumgebung = PNL.Width
                        End If

                        PNL.Resizable = True
                        PNL.Visible = True
                    End If
                    PNL = Me.ColsContainer.Panels(3)
                    If ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then
                        PNL.Visible = False
                    Else
                        PNL.AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenTeilbereich >= col03_Teilbereich.MinWidth Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenTeilbereich
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenTeilbereich = PNL.Width
                        End If

                        PNL.Resizable = True
                        PNL.Visible = True
                    End If
                    PNL = Me.ColsContainer.Panels(4)
                    If ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then
                        PNL.Visible = False
                    Else
                        PNL.AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenGefaehrdung >= col04_Gefaehrdung.MinWidth Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenGefaehrdung
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.15)
                            ConfigurationManager.SpalteAnzeigenGefaehrdung = PNL.Width
                        End If


                        PNL.Resizable = True
                        PNL.Visible = True
                    End If
                    ' Anhaenge and Risiko are fixed at 40 and 70 px and cannot be resized; their
                    ' stored value only decides visibility.
                    If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                        PNL = Me.ColsContainer.Panels(5)
                        If ConfigurationManager.SpalteAnzeigenAnhaenge = 0 Then
                            PNL.Visible = False
                        Else
                            PNL.AutoSize = False
                            PNL.Width = 40
                            PNL.Resizable = False
                            PNL.Visible = True
                        End If
                        PNL = Me.ColsContainer.Panels(6)
                        If ConfigurationManager.SpalteAnzeigenRisiko = 0 Then
                            PNL.Visible = False
                        Else
                            PNL.AutoSize = False
                            PNL.Width = 70
                            PNL.Resizable = False
                            PNL.Visible = True
                        End If
                    End If
                    PNL = Me.ColsContainer.Panels(7)
                    If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0 Then
                        PNL.Visible = False
                    Else
                        PNL.AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen >= CInt(PNL.MinWidth) Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenSchutzmassnahmen
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.31)
                            ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = PNL.Width
                        End If
                        PNL.Resizable = True
                        PNL.Visible = True
                    End If
                    ' In Redaktion, Kommentar is always shown at 24 % of the width after the
                    ' action column, regardless of the stored settings.
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        PNL = Me.ColsContainer.Panels(10)
                        PNL.AutoSize = False
                        PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.24)
                        PNL.Visible = True
                    Else
                        PNL = Me.ColsContainer.Panels(8)
                        If ConfigurationManager.SpalteAnzeigenDurchfuehrung = 0 Then
                            PNL.Visible = False
                        Else
                            PNL.AutoSize = False
                            If ConfigurationManager.SpalteAnzeigenDurchfuehrung >= CInt(PNL.MinWidth) Then
                                PNL.Width = ConfigurationManager.SpalteAnzeigenDurchfuehrung
                            Else
                                PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.12)
                                ConfigurationManager.SpalteAnzeigenDurchfuehrung = PNL.Width
                            End If
                            PNL.Resizable = True
                            PNL.Visible = True
                        End If

                        PNL = Me.ColsContainer.Panels(9)
                        If ConfigurationManager.SpalteAnzeigenWirksamkeit = 0 Then
                            PNL.Visible = False
                        Else
                            PNL.AutoSize = False
                            If ConfigurationManager.SpalteAnzeigenWirksamkeit >= CInt(PNL.MinWidth) Then
                                PNL.Width = ConfigurationManager.SpalteAnzeigenWirksamkeit
                            Else
                                PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.12)
                                ConfigurationManager.SpalteAnzeigenWirksamkeit = PNL.Width
                            End If
                            PNL.Resizable = True
                            PNL.Visible = True
                        End If
                    End If

                    ' Counts the visible panels 1–10. AnzAutoScaleable counts the resizable ones,
                    ' AnzInvisible those that are visible but fixed, and AnzSichtbareSpalten both.
                    Dim AnzAutoScaleable As Integer = 0
                    Dim AnzSichtbareSpalten As Integer = 0
                    Dim AnzInvisible As Integer = 0
                    For i = 1 To 10
                        If Me.ColsContainer.Panels(i).Visible Then
                            If Me.ColsContainer.Panels(i).Resizable Then
                                AnzAutoScaleable += 1
                                AnzSichtbareSpalten += 1
                            Else
                                AnzInvisible += 1
                                AnzSichtbareSpalten += 1
                            End If
                        End If
                    Next

                    Dim AutoWidth As Integer = 0
                    If AnzAutoScaleable > 0 Then AutoWidth = CInt(100 / AnzAutoScaleable)
                    If AnzAutoScaleable > 0 And AnzAutoScaleable < (AnzSichtbareSpalten - AnzInvisible) Then

                        For i = 1 To 10
                            If Me.ColsContainer.Panels(i).Visible Then
                                If Me.ColsContainer.Panels(i).Resizable Then
                                    If Me.ColsContainer.Panels(i).Width < AutoWidth Then
                                        Me.ColsContainer.Panels(i).AutoSize = False
                                        Me.ColsContainer.Panels(i).Width = AutoWidth
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' With fewer than two resizable columns, one panel is set to AutoSize. The
                    ' scan from column 10 downwards stops at the first visible fixed column; if
                    ' there is none, it ends at the lowest visible column. With columns 1, 5 and 6
                    ' visible, the scan stops at 6.
                    If AnzAutoScaleable < 2 Then
                        Dim LetztSichtbareSpalte As Integer = 0
                        For i = 10 To 1 Step -1
                            If Me.ColsContainer.Panels(i).Visible Then
                                LetztSichtbareSpalte = i
                                If Not Me.ColsContainer.Panels(i).Resizable Then Exit For
                            End If
                        Next
                        If LetztSichtbareSpalte > 0 Then
                            Me.ColsContainer.Panels(LetztSichtbareSpalte).AutoSize = True
                        End If
                    End If

                    Me.ColsContainer.ResumeLayout()
            End Select
            ' The rows are refilled, and Skalieren recomputes the zoom from the new set of visible
            ' columns.
            ZeilenAnzeigen(-1)
            Skalieren()
            ' In Vollständig the routine runs once more with doppelteAusführung True. The second
            ' pass recomputes the shares from the container width as the first pass and Skalieren
            ' left it, and the flag prevents further recursion.
            If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Then
                If doppelteAusführung = False Then
                    SpaltenAnzeigeUmstellen(True)
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the rows of Globales.AktuelleBeurteilung, sets the editing mode and shows the rows
    ''' from the top, with both scroll positions at 0.
    ''' </summary>
    Public Sub ZeilenFuerAktuelleBeurteilungLadenUndAnzeigen(Optional neuerBearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        NLogger.Log.Trace("")
        Try
            If Me.ParentForm IsNot Nothing Then Me.ParentForm.Cursor = Cursors.WaitCursor

            ' Starts the scrollbar at the top before the new row count sets its range.
            Me.Sbar.Value = 0
            Me.BearbeitungsModus = neuerBearbeitungsModus

            Globales.AktuelleBeurteilung.GefaehrdungsZeilenLaden()
            ZeilenAnzeigen(-2)

            HorizontalAuf0Scrollen()
            Me.VerticalAuf0Scrollen()


            RTFZoomen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            If Me.ParentForm IsNot Nothing Then Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Disposes every control inside each column panel, tables included. The ToList copy lets the
    ''' loop continue while disposing removes controls from the panel.
    ''' </summary>
    Private Sub ZeilenLeeren()
        NLogger.Log.Trace("")
        For Each elm In Me.ColsContainer.Panels
            For Each ctl As Control In elm.Controls.Cast(Of Control)().ToList()
                ControlsDisposen(ctl)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Children are disposed before their parent.
    ''' </summary>
    Private Sub ControlsDisposen(ctl As Control)
        NLogger.Log.Trace("")
        If ctl.Controls.Count > 0 Then
            For Each itt As Control In ctl.Controls
                ControlsDisposen(itt)
            Next
        End If
        ctl.Dispose()
        ctl = Nothing
    End Sub

    ''' <summary>
    ''' Scrolls by whole rows: the step count is multiplied by LargeChange, which ZeilenAnzeigen set
    ''' to one Zeilenhoehe. A step of -1 with 209 moves the stored position up by 209, and the
    ''' clamped value is then applied.
    ''' </summary>
    Protected Friend Sub VerticalScrollen(ByVal verschiebung As Integer)
        NLogger.Log.Trace("")

        verschiebung *= (Me.Sbar.LargeChange)

        LastVerticalScrollPostion += verschiebung

        VerticalScrollen()
    End Sub
    ''' <summary>
    ''' Applies LastVerticalScrollPostion to Sbar, clamped to the scrollbar's range. Only the thumb
    ''' moves; the rows shown come from the caller's ZeilenAnzeigen call. The stored position itself
    ''' is not clamped.
    ''' </summary>
    Protected Friend Sub VerticalScrollen()
        NLogger.Log.Trace("")
        Try

            Dim UeberScrollen As Boolean = False
            If LastVerticalScrollPostion < Me.Sbar.Minimum Then
                Me.Sbar.Value = Me.Sbar.Minimum
                UeberScrollen = True
            ElseIf LastVerticalScrollPostion > Me.Sbar.Maximum Then
                Me.Sbar.Value = Me.Sbar.Maximum
                UeberScrollen = True
            Else
                Me.Sbar.Value = LastVerticalScrollPostion
                Me.Sbar.Value = LastVerticalScrollPostion
            End If

            ' After clamping, LargeChange is recomputed as Maximum / (count − 1). With 12 rows and
            ' Maximum 2508 that gives 228, and SmallChange follows it.
            If UeberScrollen And AnzuzeigendeZeilen.Count > 0 Then
                If AnzuzeigendeZeilen.Count > 0 Then
                    Me.Sbar.LargeChange = CInt(Me.Sbar.Maximum / (AnzuzeigendeZeilen.Count - 1))
                Else
                    Me.Sbar.LargeChange = 0
                End If

                Me.Sbar.SmallChange = Me.Sbar.LargeChange
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the stored vertical position to 0 and applies it to Sbar.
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
    ''' Counterpart of VerticalScrollen for PnlScrollbarX: applies LastHorizontalScrollPostion
    ''' clamped to the panel's scroll range. It then lays the panel out again so the columns move to
    ''' that offset.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Friend Sub HorizontalScrollen()
        NLogger.Log.Trace("")
        Try

            If LastHorizontalScrollPostion < Me.PnlScrollbarX.HorizontalScroll.Minimum Then
                Me.PnlScrollbarX.HorizontalScroll.Value = Me.PnlScrollbarX.HorizontalScroll.Minimum
            ElseIf LastHorizontalScrollPostion > Me.PnlScrollbarX.HorizontalScroll.Maximum Then
                Me.PnlScrollbarX.HorizontalScroll.Value = Me.PnlScrollbarX.HorizontalScroll.Maximum
            Else
                Me.PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
                Me.PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
            End If

            Me.PnlScrollbarX.PerformLayout()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the stored horizontal offset and the panel to the left edge.
    ''' </summary>
    Private Sub HorizontalAuf0Scrollen()
        NLogger.Log.Trace("")
        Try

            LastHorizontalScrollPostion = 0
            Me.PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion

            Me.PnlScrollbarX.PerformLayout()


        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the assessment's default who, when and how values for measure and effectiveness onto
    ''' a new row before its first save. Without a current assessment, the row is left unchanged and
    ''' a message is returned. The callers here do not evaluate the result.
    ''' </summary>
    Private Function ZeileStandardwerteSetzen(ByRef zeile As GefaehrdungsZeile) As ReturnValue
        NLogger.Log.Trace("")
        Dim rueck As New ReturnValue(False, "")
        Try
            If Globales.AktuelleBeurteilung IsNot Nothing Then
                zeile.MassnahmeWer = Globales.AktuelleBeurteilung.StandardMassnahmeWer
                zeile.MassnahmeWann = Globales.AktuelleBeurteilung.StandardMassnahmeWann
                zeile.MassnahmeWie = Globales.AktuelleBeurteilung.StandardMassnahmeWie
                zeile.WirksamkeitWer = Globales.AktuelleBeurteilung.StandardWirksamkeitWer
                zeile.WirksamkeitWann = Globales.AktuelleBeurteilung.StandardWirksamkeitWann
                zeile.WirksamkeitWie = Globales.AktuelleBeurteilung.StandardWirksamkeitWie
            Else
                rueck.SetValues(False, "Keine Standardwerte zum Übertragen auf die Zeile gefunden")
            End If
        Catch ex As Exception
            rueck.SetValues(False, "Fehler beim Übertragen der Standardwerte auf die Zeile: " & ex.Message)
        End Try
        Return rueck
    End Function

#Region "Objekte"

    ''' <summary>
    ''' Each value is the index of the column's panel in ColsContainer.Panels. The name is used for
    ''' the cell control names (with the _rowN suffix) and for looking up ColsBreiten.
    ''' </summary>
    Public Enum Cols
        <Description("Zeilen")>
        col00_ZeilenAktion = 0
        <Description("Arbeitsbereich / Anwendungsbereich")>
        col01_Arbeitsbereich = 1
        <Description("Arbeitsumgebung / " & vbCrLf & "-mittel / -bedingung")>
        col02_Arbeitsumgebung = 2
        <Description("Teilbereich / Betrachtungs-" & vbCrLf & "gegenstand / Tätigkeit")>
        col03_Teilbereich = 3
        <Description("Gefährdung / Belastung")>
        col04_Gefaehrdung = 4
        <Description("Anhänge")>
        col05_Anhaenge = 5
        <Description("Risiko")>
        col06_Risiko = 6
        <Description("Schutzmaßnahmen")>
        col07_Massnahme = 7
        <Description("Durchführung der Maßnahmen")>
        col08_MassnahmeWerWannWie = 8
        <Description("Wirksamkeitskontrolle")>
        col09_WirksamkeitWerWannWie = 9
        <Description("Kommentar")>
        col10_Kommentar = 10
    End Enum

    ''' <summary>
    ''' Column widths in pixels at 100 % zoom, matched to Cols and ColsRedaktion by name.
    ''' BreiteTabelle100Prozent sums them, and Skalieren divides by that sum.
    ''' </summary>
    Public Enum ColsBreiten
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
    ''' Columns present in Redaktion. Only the names are used, to look up ColsBreiten; the values
    ''' 0–6 are not panel indices.
    ''' </summary>
    Public Enum ColsRedaktion
        <Description("Zeilen")>
        col00_ZeilenAktion = 0
        <Description("Arbeitsbereich / Anwendungsbereich")>
        col01_Arbeitsbereich = 1
        <Description("Arbeitsumgebung / " & vbCrLf & "-mittel / -bedingung")>
        col02_Arbeitsumgebung = 2
        <Description("Teilbereich / Betrachtungs-" & vbCrLf & "gegenstand / Tätigkeit")>
        col03_Teilbereich = 3
        <Description("Gefährdung / Belastung")>
        col04_Gefaehrdung = 4
        <Description("Schutzmaßnahmen")>
        col07_Massnahme = 5
        <Description("Kommentar")>
        col10_Kommentar = 6
    End Enum

    ''' <summary>
    ''' Empty states of the grid. LeerInfo shows the Description text on BtnLeerInfo, and LeerAktion
    ''' picks the button's action from the value.
    ''' </summary>
    Private Enum LeerZustand
        <Description("-")>
        AllesOK
        <Description("In dieser Beurteilung sind noch keine Inhalte erfasst." & vbCrLf & vbCrLf & "Klicken Sie HIER um eine erste Zeile zu erstellen." & vbCrLf & vbCrLf & "Weitere Zeilen können über [ Beurteilung > Inhalt > ...] erstellt werden.")>
        AllesLeer
        <Description("Es sind keine Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & vbCrLf & "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        AllesLeerGefiltert
        <Description("Es sind keine gewählten Zeilen vorhanden." & vbCrLf & vbCrLf & "Klicken Sie HIER um alle Zeilen anzuzeigen.")>
        GewaehltLeer
        <Description("Es sind keine gewählten Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & "Evtl. finden Sie die gesuchten Informationen auf der Kopfzeile." & vbCrLf & vbCrLf & "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        GewaehltLeerGefiltert
    End Enum

#End Region

#Region "Zellen Events"

    ''' <summary>
    ''' The wheel over any cell scrolls by one SmallChange (one row), downwards for a negative
    ''' Delta, clamped to the scrollbar range. It then runs the same path as a thumb drag. From
    ''' Value 418 with 209 per row, a downward step gives 627, and Sbar_Scroll shows rows from index
    ''' 3.
    ''' </summary>
    Protected Friend Sub Zelle_MouseWheel(sender As Object, e As MouseEventArgs)
        NLogger.Log.Trace("")
        Try

            If e.Delta < 0 Then
                If (Sbar.Value + Sbar.SmallChange) > Sbar.Maximum Then
                    Sbar.Value = Sbar.Maximum
                Else
                    Sbar.Value += Sbar.SmallChange
                End If
            Else
                If (Sbar.Value - Sbar.SmallChange) < Sbar.Minimum Then
                    Sbar.Value = Sbar.Minimum
                Else
                    Sbar.Value -= Sbar.SmallChange
                End If
            End If

            If Not e.Delta = 0 Then
                Sbar_Scroll(Me, New ScrollEventArgs(ScrollEventType.ThumbTrack, Sbar.Value, ScrollOrientation.VerticalScroll))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub Sbar_MouseWheel(sender As Object, e As MouseEventArgs) Handles Sbar.MouseWheel
        NLogger.Log.Trace("")
    End Sub

    ''' <summary>
    ''' Turns the scroll value into the top row index as Ceiling(Value / Zeilenhoehe) and redraws
    ''' from there, unless that index is past the last row. Example: 627 / 209 = 3 gives
    ''' ZeilenAnzeigen(3), and 628 rounds up to 4. At Maximum 2508 with 12 rows, the index 12 is not
    ''' shown.
    ''' </summary>
    Private Sub Sbar_Scroll(sender As Object, e As ScrollEventArgs) Handles Sbar.Scroll
        NLogger.Log.Trace("")
        Dim anzahlZeilenGefiltert As Integer = AnzuzeigendeZeilen.Count
        Dim anzahlDarstellbar As Integer = AnzahlDarstellbarerZeilen

        ' Sbar is vertical; Mono's VScrollBar reports its own scrolls as horizontal.
        If e.ScrollOrientation = ScrollOrientation.VerticalScroll OrElse sender Is Sbar Then
            ' The position is recorded so VerticalScrollen can restore it later.
            LastVerticalScrollPostion = e.NewValue
            Dim dargestellteZeilen As Integer = CInt(Math.Ceiling(e.NewValue / Zeilenhoehe))

            If dargestellteZeilen < AnzuzeigendeZeilen.Count Then
                ZeilenAnzeigen(dargestellteZeilen)
            End If
        End If

        ' The stored horizontal offset and the zoom are reapplied after every scroll, including
        ' after the rows were refilled.
        HorizontalScrollen()

        RTFZoomen()
    End Sub

    Private Sub ColsContainer_MouseWheel(sender As Object, e As MouseEventArgs) Handles ColsContainer.MouseWheel
        NLogger.Log.Trace("")
        ' Invokes the scrollbar's non-public OnMouseWheel, so the wheel over the column area
        ' scrolls the rows as if it were over the scrollbar. Marking the event handled keeps the
        ' container from scrolling itself as well; Mono passes the wheel without that flag.
        Dim method As MethodInfo = Sbar.[GetType]().GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance)
        method.Invoke(Sbar, New Object() {e})
        If TypeOf e Is HandledMouseEventArgs Then DirectCast(e, HandledMouseEventArgs).Handled = True
    End Sub

    ''' <summary>
    ''' Records the user's horizontal position so that refreshes can restore it through
    ''' HorizontalScrollen.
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
    ''' Restores both scroll positions and hands the focus to Sbar.
    ''' </summary>
    <DebuggerStepThrough>
    Private Sub TlpInhalt_GotFocus(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")

        HorizontalScrollen()
        VerticalScrollen()

        Sbar.Select()

    End Sub

#End Region

#Region "Zeilen Objekte"

#End Region

    ''' <summary>
    ''' Saves one row; for an existing row (zeileIstNeu False) the assessment is saved as well. A
    ''' failure message is prefixed with the step that failed. Exceptions are logged and reported in
    ''' the message instead of propagating.
    ''' </summary>
    Private Function ZeileSpeichern(ByRef zeile As GefaehrdungsZeile, zeileIstNeu As Boolean) As ReturnValue
        NLogger.Log.Trace()

        Dim retval As New ReturnValue(False)

        Try
            retval = zeile.SpeichernInDB(Not zeileIstNeu)
            If retval = True Then
                If Not zeileIstNeu AndAlso AktuelleBeurteilung IsNot Nothing Then
                    retval = AktuelleBeurteilung.SpeichernInDB(False)
                    If retval = False Then
                        retval.Message = "Die Beurteilung konnte nicht aktualisiert werden!" & vbNewLine & retval.Message
                    End If
                End If
            Else
                retval.Message = "Die Zeile konnte nicht gespeichert werden!" & vbNewLine & retval.Message
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            retval.Message = "Der Datensatz konnte nicht aktualisiert werden!" & vbNewLine & ex.Message
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Opens the catalog search modally and inserts the chosen catalog rows through
    ''' ZeileNeuAnlegen. The wizard window is hidden during the dialog and shown again in Finally.
    ''' Returns a failed ReturnValue when nothing was taken over.
    ''' </summary>
    Friend Function ZeileNeuAusKatalog(Optional neueZeilen As ZeileNeuAngelegtEventArgs = Nothing) As ReturnValue
        NLogger.Log.Trace()

        Dim retVal As New ReturnValue(False)

        Try
            If ConfigurationManager.WizardAnzeigen AndAlso Globales.Wizard IsNot Nothing Then
                Globales.Wizard.Visible = False
            End If

            Dim SucheFormular As KatalogSucheFormular = KatalogSucheFormular.CreateInstance()
            SucheFormular.NurAnzeigen = False
            SucheFormular.KiSucheAnzeigen = True
            If Me.ParentForm IsNot Nothing Then
                SucheFormular.ShowDialog(Me.ParentForm)
            Else
                SucheFormular.ShowDialog()
            End If

            If SucheFormular.ZeilenUebernommen AndAlso Not SucheFormular.GewaehlteZeilenIds.Count = 0 Then
                If neueZeilen Is Nothing Then
                    neueZeilen = New ZeileNeuAngelegtEventArgs(SucheFormular.GewaehlteZeilenIds)
                Else
                    neueZeilen.KatalogzeilenIds = SucheFormular.GewaehlteZeilenIds
                End If
                ' Without a target, the rows go after the selected row, or after the last row when
                ' none is selected.
                If neueZeilen.ZeileGeklickt Is Nothing Then
                    neueZeilen.ZeileGeklickt = MarkierteZeileErmitteln(True)
                End If
                retVal = ZeileNeuAnlegen(Me, neueZeilen)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            retVal.SetValues(False, ex.Message)
        Finally
            If ConfigurationManager.WizardAnzeigen AndAlso Globales.Wizard IsNot Nothing Then
                Globales.Wizard.Visible = True
            End If
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Creates rows and inserts them into the assessment's list. An empty id list creates one blank
    ''' row; otherwise one row is created per catalog id. Each new row gets the default values and
    ''' is saved before it enters the list. A save error is shown and ends the method, keeping the
    ''' rows inserted so far.
    ''' </summary>
    Friend Function ZeileNeuAnlegen(sender As Object, e As ZeileNeuAngelegtEventArgs) As ReturnValue
        NLogger.Log.Trace()

        Dim retval As New ReturnValue(False)

        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor
            Dim neueZeile As GefaehrdungsZeile
            If e.KatalogzeilenIds.Count = 0 Then
                neueZeile = New GefaehrdungsZeile() With {.GefaehrdungsbeurteilungId = AktuelleBeurteilung.Id}
                ZeileStandardwerteSetzen(neueZeile)
                retval = ZeileSpeichern(neueZeile, True)
                If retval.Success = False Then
                    retval.Message = "Fehler beim Speichern der Zeile: " & vbNewLine & retval.Message
                    AuswahlDialog.SingleUse(retval.Message, MsgBoxStyle.Exclamation, "Fehler")
                    Return retval
                End If

                ' The blank row goes right after the clicked row, found by reference; without one
                ' it is appended at the end.
                If e.ZeileGeklickt IsNot Nothing Then
                    AktuelleBeurteilung.GefaehrdungsZeilen.Insert(AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is e.ZeileGeklickt).FirstOrDefault) + 1, neueZeile)
                Else
                    AktuelleBeurteilung.GefaehrdungsZeilen.Add(neueZeile)
                End If

                ' Order and editing state are stored after the list change. The grid is then
                ' refreshed, keeping the current top row.
                AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
                AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)

                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            Else
                ' Works on a copy of the catalog data. The Katalog_ and KatalogVersion_ columns
                ' are removed, iterating backwards so that removals do not shift the indices still
                ' to be visited.
                Dim dv As New DataView(Katalog.Daten)

                Dim dvTable As DataTable = dv.ToTable

                For i As Integer = dvTable.Columns.Count - 1 To 0 Step -1
                    Dim c As DataColumn = dvTable.Columns.Item(i)
                    If c.ColumnName.StartsWith("Katalog_") Or c.ColumnName.StartsWith("KatalogVersion_") Then
                        dvTable.Columns.Remove(c)
                    End If
                Next

                dv = New DataView(dvTable)

                If e.KatalogzeilenIds.Count > 0 Then
                    Dim index = 0
                    For i As Integer = 0 To e.KatalogzeilenIds.Count - 1
                        Dim row As DataRowView

                        ' Each id is looked up with a RowFilter and the first match is taken. An
                        ' id without a match makes dv.Item(0) throw, which the outer Catch reports
                        ' in an error dialog.
                        dv.RowFilter = "KatalogZeile_Id=" & e.KatalogzeilenIds(i)
                        row = dv.Item(0)
                        Dim neueGefaehrdungsZeile As New GefaehrdungsZeile(New KatalogZeile(row.Row)) With {.GefaehrdungsbeurteilungId = AktuelleBeurteilung.Id}
                        ZeileStandardwerteSetzen(neueGefaehrdungsZeile)
                        retval = ZeileSpeichern(neueGefaehrdungsZeile, True)
                        If retval.Success = False Then
                            retval.Message = "Fehler beim Speichern der Zeile: " & vbNewLine & retval.Message
                            AuswahlDialog.SingleUse(retval.Message, MsgBoxStyle.Exclamation, "Fehler")
                            Return retval
                        End If
                        ' The insert position is computed once from the clicked row and then
                        ' incremented, so the rows keep the selection order. With the clicked row
                        ' at index 4 and three ids, they land at 5, 6 and 7. Without a clicked row
                        ' they go to 0, 1 and 2 at the top.
                        If i = 0 AndAlso e.ZeileGeklickt IsNot Nothing Then
                            index = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is e.ZeileGeklickt).FirstOrDefault) + 1
                        End If
                        AktuelleBeurteilung.GefaehrdungsZeilen.Insert(index, neueGefaehrdungsZeile)
                        index += 1
                    Next
                    AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
                    AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)
                End If

                ' If the row the catalog rows were inserted after is effectively empty, it is
                ' deleted without asking, and ZeileLoeschen then does the refresh.
                If e.ZeileGeklickt IsNot Nothing AndAlso CBool(e.ZeileGeklickt.IstEigentlichLeer) Then
                    ZeileLoeschen(sender, New ZeileBearbeitenEventArgs(e.ZeileGeklickt), True)
                Else
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                End If

                ' A hint to adapt the inserted texts is shown unless the user has suppressed it
                ' through its do-not-show-again option.
                If ConfigurationManager.DialogVerbergen(DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString) = False Then
                    Dim Dialog As New HinweisMitNichtMehrAnzeigen("Die gewählten Zeilen wurden eingefügt." & vbNewLine & vbNewLine & "Bitte beachten Sie:" & vbNewLine & "Sie müssen die Inhalte der soeben kopierten Vorlagen noch an die individuellen Gegebenheiten in Ihrem Unternehmen anpassen!", DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString, "Anpassung erforderlich")
                    Dialog.StartPosition = FormStartPosition.CenterScreen
                    Dialog.ShowDialog()
                End If

            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Toggles IstAusgeblendet, then saves the row as an existing row, which also saves the
    ''' assessment. On success the grid refreshes; otherwise an error dialog is shown.
    ''' </summary>
    Friend Sub ZeileAusblendenEinblenden(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        Try
            Dim Ausgeblendet As Boolean = e.ZeileGeklickt.IstAusgeblendet
            e.ZeileGeklickt.IstAusgeblendet = Not Ausgeblendet
            Dim retval = ZeileSpeichern(e.ZeileGeklickt, False)
            If retval = True Then
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            Else
                AuswahlDialog.SingleUse("Fehler beim Aktualisieren der ausgeblendeten/eingeblendeten Zeile: " & vbNewLine & retval.Message, MsgBoxStyle.Exclamation, "Fehler")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Ausblenden/Einblenden der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a row after confirmation; ohneNachfrage skips every question. Rows from a
    ''' Basiskatalog that are not hidden offer hiding instead: Ja hides, Nein deletes, Abbrechen
    ''' does nothing. Already hidden Basiskatalog rows get a plain yes/cancel question, as do all
    ''' other rows.
    ''' </summary>
    Friend Sub ZeileLoeschen(sender As Object, e As ZeileBearbeitenEventArgs, Optional ohneNachfrage As Boolean = False)
        NLogger.Log.Trace()

        Try
            Dim Antwort As Boolean = False

            If ohneNachfrage Then
                Antwort = True
            Else
                If CBool(e.ZeileGeklickt.IstBasiszeile) Then
                    If Not CBool(e.ZeileGeklickt.IstAusgeblendet) Then
                        Dim Hinweis As New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie die Zeile lieber nur ausblenden statt sie zu löschen?", New List(Of String) From {"Ja", "Nein", "Abbrechen"}, "Ja", "Abbrechen", "Zeile ausblenden?")
                        Hinweis.ShowDialog()
                        Select Case Hinweis.SelectedOption
                            Case "Ja"
                                ZeileAusblendenEinblenden(sender, e)
                            Case "Nein"
                                Antwort = True
                        End Select
                    Else
                        Dim Hinweis As New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie diese Zeile wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Zeil löschen?")
                        Hinweis.ShowDialog()
                        Select Case Hinweis.SelectedOption
                            Case "Ja"
                                Antwort = True
                        End Select
                    End If
                Else
                    If AuswahlDialog.SingleUse("Möchten Sie diese Zeile " & If(JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & e.ZeileGeklickt.Id & ") ", "") & "wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen?") = "Ja" Then
                        Antwort = True
                    End If
                End If
            End If
            ' The row is deleted in the database first. Only on success is it removed from the
            ' list (found by reference) and the order and editing state saved.
            If Antwort Then
                Dim retval As ReturnValue = e.ZeileGeklickt.LoeschenInDB
                If retval = True Then
                    AktuelleBeurteilung.GefaehrdungsZeilen.RemoveAt(AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is e.ZeileGeklickt).FirstOrDefault))
                    AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
                    AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                Else
                    AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbNewLine & retval.Message, MsgBoxStyle.Exclamation, "Fehler")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Moves by one position up (-1) or down (+1); ZeileVerschieben may widen the step to skip
    ''' rows.
    ''' </summary>
    Friend Sub ZeileVerschiebenHoch(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        ZeileVerschieben(e.ZeileGeklickt, -1)
    End Sub

    Friend Sub ZeileVerschiebenRunter(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        ZeileVerschieben(e.ZeileGeklickt, 1)
    End Sub

    ''' <summary>
    ''' Moves a row by position places within the full list of the assessment, then stores the order
    ''' and adjusts the view. A target beyond either end leaves everything unchanged.
    ''' </summary>
    Private Sub ZeileVerschieben(zeile As GefaehrdungsZeile, position As Integer)
        NLogger.Log.Trace()

        Try
            Dim zeilenPosition As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is zeile).FirstOrDefault)

            ' In selection mode the step grows past rows whose hidden state differs from the moved
            ' row. Example: [A, h1, h2, B] with h1 and h2 hidden, moving A down. Steps +1 and +2
            ' hit hidden rows, +3 reaches B, and A is reinserted at 3, giving [h1, h2, B, A].
            If ZeilenSchnellfilter1.AnzeigenWahl Then 'Verschiebt die eigene Zeile bis zur nächsten Zeile, die in der Anzeige sichtbar ist
                While zeilenPosition + position >= 0 AndAlso zeilenPosition + position < AktuelleBeurteilung.GefaehrdungsZeilen.Count AndAlso
                (Not zeile.IstAusgeblendet And AktuelleBeurteilung.GefaehrdungsZeilen.Item(zeilenPosition + position).IstAusgeblendet Or
                 zeile.IstAusgeblendet And Not AktuelleBeurteilung.GefaehrdungsZeilen.Item(zeilenPosition + position).IstAusgeblendet)
                    If position < 0 Then
                        position -= 1
                    Else
                        position += 1
                    End If
                End While
            End If
            If zeilenPosition + position < 0 Then
                Exit Sub
            ElseIf zeilenPosition + position >= AktuelleBeurteilung.GefaehrdungsZeilen.Count Then
                Exit Sub
            End If
            ' Remove first, then insert at the old index plus the step. The removal shifts later
            ' rows up, so insert index 3 lands after B in the example above.
            AktuelleBeurteilung.GefaehrdungsZeilen.RemoveAt(zeilenPosition)
            AktuelleBeurteilung.GefaehrdungsZeilen.Insert(zeilenPosition + position, zeile)
            AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
            ' If the new display position leaves the screen, the view scrolls one row in that
            ' direction; otherwise the rows are redrawn in place.
            If (zeile.AnzeigeZeileIndex + position) < AktuellObersteZeileIndex Then
                ZeilenAnzeigen(AktuellObersteZeileIndex - 1)
                VerticalScrollen(-1)
            ElseIf (zeile.AnzeigeZeileIndex + position) >= AktuellObersteZeileIndex + AnzahlDarstellbarerZeilen Then
                ZeilenAnzeigen(AktuellObersteZeileIndex + 1)
                VerticalScrollen(1)
            Else
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
            End If

            RTFZoomen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Verschieben der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Stores a copy of the clicked row as the clipboard for ZeileKopieEinfuegen and the
    ''' empty-state dialog; the original row is not changed.
    ''' </summary>
    Friend Sub ZeileKopieren(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        Try
            KopierteZeile = e.ZeileGeklickt.Copy
            ZeilenAnzeigen(-1)
            HorizontalScrollen()
            VerticalScrollen()
            RTFZoomen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a copy of KopierteZeile right after the target row, which defaults to the selected
    ''' or last row. Each paste makes a fresh copy, so the same row can be pasted repeatedly.
    ''' </summary>
    Friend Sub ZeileKopieEinfuegen(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        Try
            If KopierteZeile IsNot Nothing Then
                If e Is Nothing OrElse e.ZeileGeklickt Is Nothing Then
                    e = New ZeileBearbeitenEventArgs(MarkierteZeileErmitteln(True))
                End If
                Dim vorgaengerIndex As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is e.ZeileGeklickt).FirstOrDefault)
                Dim neueZeile As GefaehrdungsZeile = KopierteZeile.Copy(True)
                neueZeile.GefaehrdungsbeurteilungId = AktuelleBeurteilung.Id
                ' A copy from an assessment with another risk matrix gets this assessment's
                ' matrix. Both of its risk values are reset to the matrix result for "0".
                If neueZeile.RisikoMatrix.Id <> AktuelleBeurteilung.Matrix.Id Then 'Kopierte Zeile aus einer anderen Matrix besitzt nicht die selben Eigenschaften
                    neueZeile.RisikoMatrixAusBeurteilungLaden(Nothing)
                    neueZeile.RisikoRisiko = neueZeile.RisikoMatrix.RisikoErmitteln("0")
                    neueZeile.WirksamkeitRisikoRisiko = neueZeile.RisikoMatrix.RisikoErmitteln("0")
                End If
                ' The copy starts unselected and is saved before it is inserted; if the save
                ' fails, the list is not changed.
                neueZeile.AnzeigeZeileAusgewaehlt = False
                Dim retval = neueZeile.SpeichernInDB(True)
                If retval = True Then
                    AktuelleBeurteilung.GefaehrdungsZeilen.Insert(vorgaengerIndex + 1, neueZeile)
                    AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
                    AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                Else
                    AuswahlDialog.SingleUse("Eine Kopie der Zeile konnte nicht erstellt werden." & vbNewLine & retval.Message, MsgBoxStyle.Exclamation, "Fehler")
                End If
            Else
                AuswahlDialog.SingleUse("Bitte kopieren Sie zuerst eine Zeile.", MsgBoxStyle.Information, "Einfügen")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen der kopierte Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Sets Zoomfaktor from ConfigurationManager.SpaltenZoommodus, then rebuilds the grid through
    ''' Me_SizeChanged. Eingepasst fits the visible columns to the control width without horizontal
    ''' scrolling. Benutzerdefiniert uses the stored percentage and sizes the scroll area to the
    ''' zoomed table.
    ''' </summary>
    Public Sub Skalieren()
        NLogger.Log.Trace()

        Try
            Me.PnlScrollbarX.SuspendLayout()
            Select Case ConfigurationManager.SpaltenZoommodus
                Case GefbuInhalteZoommodus.Eingepasst
                    ' Example: the full view outside Redaktion sums to 1876 px, so a control 938
                    ' px wide gives 0.5. In Kompakt the width is 1876 − 867 = 1009, so a 1009 px
                    ' control gives 1.0.
                    Me.Zoomfaktor = Me.Width / (BreiteTabelle100Prozent - Me.BreiteAllerAusgeblendeteSpalten100Prozent)
                    PnlScrollbarX.AutoScrollMinSize = New Drawing.Size(0, 0)
                Case GefbuInhalteZoommodus.Benutzerdefiniert
                    Me.ZoomfaktorProzent = ConfigurationManager.SpaltenZoomfaktor
                    ' At 150 % the full table is 1876 × 1.5 = 2814 px wide, which becomes the
                    ' minimum scroll width.
                    Dim tmpWidth As Single = (BreiteTabelle100Prozent - BreiteAllerAusgeblendeteSpalten100Prozent) * Me.Zoomfaktor
                    PnlScrollbarX.AutoScrollMinSize = New Drawing.Size(CInt(tmpWidth), 0)
            End Select

            ' Rebuilds rows, scroll positions and zoom for the new factor.
            Me_SizeChanged(Nothing, Nothing)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            PnlScrollbarX.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Applies Zoomfaktor to every content cell except those of the action column. Rich text boxes
    ''' get ZoomFactor; all other controls get a regular Arial font of StandardSchriftgroesse ×
    ''' Zoomfaktor, e.g. 10 × 0.5 = 5 pt.
    ''' </summary>
    Protected Friend Sub RTFZoomen()
        NLogger.Log.Trace()

        Dim zeilenInhaltFontBold As New System.Drawing.Font("Arial Narrow", StandardSchriftgroesse * Zoomfaktor, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Dim zeilenInhaltFont As New System.Drawing.Font("Arial", StandardSchriftgroesse * Zoomfaktor, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        If ColsContainer IsNot Nothing AndAlso ColsContainer.Panels IsNot Nothing AndAlso ColsContainer.Panels.Count > 0 Then
            For Each panelLoop As C1.Win.C1SplitContainer.C1SplitterPanel In ColsContainer.Panels
                ' The action column is recognised by panel name, so that panel's Name must equal
                ' the enum name col00_ZeilenAktion.
                If panelLoop.Name <> Cols.col00_ZeilenAktion.ToString AndAlso panelLoop.Controls.Count > 0 Then
                    Dim tlp = CType(panelLoop.Controls(0), TableLayoutPanel)
                    For i As Integer = 0 To tlp.RowCount - 1
                        Dim c = tlp.GetControlFromPosition(0, i)
                        If c IsNot Nothing Then
                            Try
                                ' The exact type is compared, so a subclass of RTBNoFlicker would
                                ' get a font instead of a zoom.
                                If c.GetType Is GetType(RTBNoFlicker) Then
                                    TryCast(c, RTBNoFlicker).ZoomFactor = Zoomfaktor
                                    ' If the box reports a different factor after the first
                                    ' assignment (compared to three decimals), the factor is
                                    ' assigned once more.
                                    If Math.Round(CType(c, RTBNoFlicker).ZoomFactor, 3) <> Math.Round(Zoomfaktor, 3) Then
                                        TryCast(c, RTBNoFlicker).ZoomFactor = Zoomfaktor
                                    End If
                                Else
                                    c.Font = zeilenInhaltFont
                                End If
                            Catch ex As Exception
                                NLogger.Log.Error(ex)
                            End Try
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' In Eingepasst each resize recomputes the zoom, because the factor depends on the width.
    ''' </summary>
    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        NLogger.Log.Trace()

        Try
            If Me.IstInitialisiert AndAlso ConfigurationManager.SpaltenZoommodus = GefbuInhalteZoommodus.Eingepasst Then
                Me.Skalieren()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

End Class
