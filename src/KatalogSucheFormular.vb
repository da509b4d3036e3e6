' Implements a catalog search dialog, kept as one shared instance, that filters a private copy of
' the catalog rows and lets the user tick rows whose ids are handed back to the caller.
' Initialisieren builds the copy, a DataView and the catalog picker once, then wires the event
' handlers. A search runs either Filtern, which marks matching rows with 'j' in a helper column
' and filters the view on that mark plus a catalog clause, or FilternMitKI, which marks the rows
' whose UUIDs the KI service returns. Checkbox handlers keep GewaehlteZeilenIds in step with the
' grid. NurAnzeigen switches the form between a read-only display mode and a selection mode.
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Public Class KatalogSucheFormular
    Inherits BasisForm

    'verwaltung
    Shared KatalogDurchsuchenFenster As KatalogSucheFormular
    ''' <summary>
    ''' The wizard window for step 8, created on demand by KatalogSucheWizardAnzeigen and closed,
    ''' disposed and cleared again when hidden.
    ''' </summary>
    Shared KatalogDurchsuchenWizzard As WizardForm
    Public Property KatalogFilterId As Integer
        Get
            ' Alias of KatalogSucheId, so reads and writes go through the picker row lookup and
            ' yield -1 before initialisation.
            Return KatalogSucheId
        End Get
        Set(value As Integer)
            KatalogSucheId = value
        End Set
    End Property
    Public Property SuchText As String
        Get
            Return TxtSucheText.Text
        End Get
        Set(value As String)
            TxtSucheText.Text = value
        End Set
    End Property
    Public Property SuchenMitKI() As Boolean
        Get
            Return ChkKISuche.Checked
        End Get
        Set(value As Boolean)
            ' Setting this also re-evaluates checkbox visibility, so the KI checkbox is shown only
            ' when KI is active in the configuration.
            KiSucheAnzeigen = ConfigurationManager.KI_IstAktiv
            ChkKISuche.Checked = value
        End Set
    End Property
    Public Property KiSucheAnzeigen() As Boolean
        Get
            Return ChkKISuche.Visible
        End Get
        Set(value As Boolean)
            ' Asking to show the checkbox is overruled by the configuration, while hiding it
            ' always succeeds.
            If value Then
                ChkKISuche.Visible = ConfigurationManager.KI_IstAktiv
            Else
                ChkKISuche.Visible = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set only by AuswahlUebernehmen; CreateInstance resets it to False on every hand-out so a
    ''' caller can tell whether this showing ended with a takeover.
    ''' </summary>
    Public Property ZeilenUebernommen As Boolean = False

    ''' <summary>
    ''' Guards Initialisieren, which runs from both the constructor and Katalog_Load, so the grid
    ''' and picker are built only once.
    ''' </summary>
    Dim IstInitialisiert As Boolean = False
    ''' <summary>
    ''' Private copy of the catalog rows with two added columns; only this copy is marked during
    ''' searches.
    ''' </summary>
    Dim DtSuche As DataTable
    Dim DvSuche As DataView

    ''' <summary>
    ''' Picker row that was current before a selection change, restored when the user picks a
    ''' heading row.
    ''' </summary>
    Dim oldCboSucheKatalogC1Index As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        NLogger.Log.Trace("")
        Initialisieren()
    End Sub
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then

                DgvKatalogDaten.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect

                SucheKatalogFuellen()


                ' Copying keeps the 'j'/'n' marks and the extra columns out of the shared catalog
                ' data.
                DtSuche = Katalog.Daten.Copy
                DtSuche.Columns.Add(New DataColumn("KatalogTypTEXT", GetType(String)))
                For Each drowSuche As DataRow In DtSuche.Rows
                    Dim idstr As String = IstDBNull(drowSuche("Katalog_KatalogTypCode"), "0")
                    Dim katalogid As KatalogTyp = KatalogTyp.Keiner
                    ' The fallback to Keiner applies only when parsing the code fails and the
                    ' resulting value is also not a defined member.
                    If Not [Enum].TryParse(idstr, True, katalogid) AndAlso
                   Not [Enum].IsDefined(GetType(KatalogTyp), katalogid) Then
                        katalogid = KatalogTyp.Keiner
                    End If
                    drowSuche("KatalogTypTEXT") = katalogid.ToDescription()
                Next
                ' Holds 'j' or 'n' per row; both search methods set it and then filter the view
                ' with SuchbegriffGefunden = 'j'.
                DtSuche.Columns.Add(New DataColumn("SuchbegriffGefunden", GetType(Char)))
                DvSuche = New DataView(DtSuche)

                ' Rows are grouped by catalog type code and then by catalog name in every filtered
                ' result.
                DvSuche.Sort = "Katalog_KatalogTypCode ASC, Katalog_Bezeichnung ASC"

                DgvKatalogDaten.AutoGenerateColumns = False
                DgvKatalogDaten.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

                ' The view, not the table, is bound, so RowFilter changes show up in the grid and
                ' grid row indexes refer to the filtered view.
                DgvKatalogDaten.DataSource = DvSuche
                DgvKatalogDaten.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                DgvKatalogDaten.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
                DgvKatalogDaten.AllowUserToResizeColumns = True
                DgvKatalogDaten.AllowUserToResizeRows = True

                CboSucheMethode.SelectedItem = "beliebiges Auftreten"
                CboSucheMethode.SelectedItem = ConfigurationManager.LetzteKatalogsuchmethode
                TxtSucheText.Select(TxtSucheText.Text.Length, 0)
                TxtSucheText.Select()
                If DgvKatalogDaten.DisplayedRowCount(True) > 0 Then DgvKatalogDaten.FirstDisplayedScrollingRowIndex = 0
                ' Before any search the count shows every row of the copy.
                VorhandeneZeilenIdsAnzahl = DvSuche.Count
                DgvKatalogDaten.CurrentCell = Nothing
                DgvKatalogDaten.ClearSelection()
                GewaehlteZeilenIds.Clear()
                ' Assigning the property to itself runs its setter, which refreshes the selection
                ' label and the enabled state of the take-over button from the now empty list.
                GewaehlteZeilenIdsAnzahl = GewaehlteZeilenIdsAnzahl
                BtnUebernehmen.Enabled = False
                FelderZurücksetzen()

                ' These are set before AddHandlers, so the KI notice dialog is not raised during
                ' setup.
                ChkKISuche.Checked = False
                ChkKISuche.Visible = ConfigurationManager.KI_IstAktiv
                BtnKiSucheFeedbackText.Visible = False

                ' Handlers are attached only after all initial values are set, so none of the
                ' setup changes above saves the search method, opens the KI dialog or reacts to
                ' grid events.
                AddHandlers()

                IstInitialisiert = True

            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the default filter state: all four catalog types and all columns except catalog
    ''' name are searched, and the picker goes back to its first row, "Alle Kataloge". Passing False
    ''' keeps the typed text, which the KI toggle relies on.
    ''' </summary>
    Public Sub FelderZurücksetzen(Optional auchSuchtextLeeren As Boolean = True)
        ChkKatalogeAllgemein.Checked = True
        ChkKatalogeBasis.Checked = True
        ChkKatalogeBranche.Checked = True
        ChkKatalogeThema.Checked = True
        ChkSpalteArbeitsbereich.Checked = True
        ChkSpalteArbeitsumgebung.Checked = True
        ChkSpalteGefaehrdung.Checked = True
        ChkSpalteKatalogbezeichnung.Checked = False
        ChkSpalteSchutzmassnahmen.Checked = True
        ChkSpalteTeilbereich.Checked = True
        If auchSuchtextLeeren Then
            TxtSucheText.Text = ""
        End If
        CboSucheMethode.SelectedItem = "beliebiges Auftreten"
        CboSucheKatalog.SelectedIndex = 0 'alle Kataloge
    End Sub

    ''' <summary>
    ''' Puts the filter controls into KI mode or back: in KI mode the method, catalog and column
    ''' choices are locked because the KI search ignores them, and setting KatalogSucheId to -1
    ''' selects the "Alle Kataloge" row.
    ''' </summary>
    Private Sub FelderUmstellenKiSuche()
        ChkSpalteKatalogbezeichnung.Checked = ChkKISuche.Checked
        CboSucheKatalog.Enabled = Not ChkKISuche.Checked
        CboSucheMethode.Enabled = Not ChkKISuche.Checked
        GrpKataloge.Enabled = Not ChkKISuche.Checked
        GrpSpalten.Enabled = Not ChkKISuche.Checked
        ChkKISuche.Enabled = ConfigurationManager.KI_IstAktiv
        If ChkKISuche.Checked = True Then
            BtnSuche.Text = "Mit KI suchen"
            KatalogSucheId = -1
        Else
            BtnSuche.Text = "Suchen"
        End If
    End Sub

    ''' <summary>
    ''' The three search triggers (button click, Enter on the button, Enter in the text box) each
    ''' choose the KI search only when KI is active and the checkbox is ticked.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler Shown, AddressOf Me.Katalog_Shown
        AddHandler FormClosing, AddressOf Me.Katalog_FormClosing

        AddHandler BtnSuche.MouseClick, AddressOf BtnSuche_Click
        AddHandler BtnSuche.KeyUp, AddressOf BtnSuche_PreviewKeyDown
        AddHandler BtnUebernehmen.MouseClick, AddressOf BtnUebernehmen_Click
        AddHandler BtnUebernehmen.KeyUp, AddressOf btnUebernehmen_KeyPreviewDown

        AddHandler CboSucheMethode.SelectedValueChanged, AddressOf Me.CboSucheMethode_SelectedValueChanged
        AddHandler LblSucheBegriff.Click, AddressOf lblSucheText_Click
        AddHandler LblSucheMethode.Click, AddressOf Me.lblSucheMethode_Click
        AddHandler TxtSucheText.KeyUp, AddressOf TxtSucheText_PreviewKeyDown
        AddHandler ChkKISuche.CheckedChanged, AddressOf ChkKISuche_CheckedChanged
        AddHandler BtnKiSucheFeedbackText.Click, AddressOf BtnKiSucheFeedbackText_Click

        ' Shared by the two lambdas below: CellBeginEdit fills it with the row's values, and
        ' CellEndEdit writes them back.
        Dim rowOriginal As New DataGridViewRow
        AddHandler DgvKatalogDaten.DataBindingComplete, AddressOf DgvKatalogDaten_BindingComplete
        AddHandler DgvKatalogDaten.Leave, AddressOf DgvKatalogDaten_Leave
        AddHandler DgvKatalogDaten.Enter, AddressOf DgvKatalogDaten_Enter
        AddHandler DgvKatalogDaten.CellValueChanged, AddressOf DgvKatalogDaten_CellValueChanged
        AddHandler DgvKatalogDaten.CellClick, AddressOf DgvKatalogDaten_CellClick
        AddHandler DgvKatalogDaten.CellDoubleClick, AddressOf DgvKatalogDaten_CellDoubleClick
        AddHandler DgvKatalogDaten.CellMouseDown, AddressOf DgvKatalogDaten_CellMouseDown
        ' Copies each cell value into a cloned row, since cloning a grid row does not carry the
        ' values along.
        AddHandler DgvKatalogDaten.CellBeginEdit, Sub(sender, e)
                                                      Try
                                                          rowOriginal = DgvKatalogDaten.Rows(e.RowIndex).Clone()
                                                          For c As Integer = 0 To DgvKatalogDaten.Rows(e.RowIndex).Cells.Count - 1
                                                              rowOriginal.Cells(c).Value = DgvKatalogDaten.Rows(e.RowIndex).Cells(c).Value
                                                          Next
                                                      Catch ex As Exception
                                                          NLogger.Log.Error(ex)
                                                      End Try
                                                  End Sub
        ' Restoring the snapshot means any typed change is discarded when editing ends; editing
        ' serves only to get at the text, for example to select and copy part of it.
        AddHandler DgvKatalogDaten.CellEndEdit, Sub(sender, e)
                                                    Try
                                                        ' Verwerfen, Daten wiederherstellen
                                                        Dim row As DataGridViewRow = DgvKatalogDaten.Rows(e.RowIndex)
                                                        row.SetValues(rowOriginal.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value).ToArray())
                                                    Catch ex As Exception
                                                        NLogger.Log.Error(ex)
                                                    End Try
                                                End Sub
        AddHandler KontextMenü_Kopieren.Click, AddressOf DgvKatalogDaten_KontextMenü_Kopieren_Click
        AddHandler ChkAlleWaehlen.CheckedChanged, AddressOf chkAlleWählen_CheckedChanged
        AddHandler CboSucheKatalog.SelectionChanging, AddressOf CboSucheKatalog_SelectionChanging
        AddHandler CboSucheKatalog.SelectionChangeCommitted, AddressOf CboSucheKatalog_SelectionChangeCommitted
        AddHandler Me.VisibleChanged, AddressOf Me.KatalogDurchsuchen_VisibleChanged

    End Sub

    ''' <summary>
    ''' Returns the shared form, creating it on first use; the explicit Katalog_Load call also loads
    ''' the info text, while Initialisieren inside it does nothing because the constructor has
    ''' already run it.
    ''' </summary>
    Public Shared Function CreateInstance()
        If KatalogDurchsuchenFenster Is Nothing Then
            KatalogDurchsuchenFenster = New KatalogSucheFormular
            KatalogDurchsuchenFenster.Katalog_Load(Nothing, Nothing)
        End If
        KatalogDurchsuchenFenster.ZeilenUebernommen = False
        Return KatalogDurchsuchenFenster
    End Function

    ''' <summary>
    ''' Only the shared reference is cleared; the form itself is neither closed nor disposed here.
    ''' </summary>
    Public Shared Sub DestroyInstance()
        KatalogDurchsuchenFenster = Nothing
    End Sub

    Private Sub Katalog_Load(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")
        Try
            Initialisieren()

            RtfInfo.Rtf = Infotexte.KatalogDurchsuchen
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' True shows wizard step 8 owned by the shared search form, but only when both the step flag
    ''' and the wizard setting allow it; False closes and disposes any open wizard and clears the
    ''' reference, so the next showing creates a new one.
    ''' </summary>
    Public Shared Sub KatalogSucheWizardAnzeigen(ByVal anzeigen As Boolean)
        NLogger.Log.Trace("")
        Try

            If anzeigen Then
                If WizardSchritt8Anzeigen AndAlso ConfigurationManager.WizardAnzeigen Then
                    If KatalogDurchsuchenWizzard Is Nothing Then KatalogDurchsuchenWizzard = New WizardForm
                    KatalogDurchsuchenWizzard.SchrittAnzeigen(8)
                    KatalogDurchsuchenWizzard.Visible = False
                    KatalogDurchsuchenWizzard.Show(KatalogDurchsuchenFenster)
                    KatalogDurchsuchenWizzard.Visible = True
                End If
            Else
                If Not KatalogDurchsuchenWizzard Is Nothing Then
                    KatalogDurchsuchenWizzard.Close()
                    KatalogDurchsuchenWizzard.Dispose()
                    KatalogDurchsuchenWizzard = Nothing
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the form to the main window, placed at the working area origin of the main window's
    ''' screen, then clamps it to the working area of the screen under the new location; on any
    ''' error the form is maximised instead.
    ''' </summary>
    Private Sub AnzeigeAnpassen()
        NLogger.Log.Trace("")
        Try
            Location = New Point(Screen.FromControl(Hauptfenster).WorkingArea.Location)
            Width = Hauptfenster.Width
            Height = Hauptfenster.Height

            Dim objBasisScreen = Screen.FromPoint(Location).WorkingArea
            If Width > objBasisScreen.Width Then
                Width = objBasisScreen.Width
            End If
            If Height > objBasisScreen.Height Then
                Height = objBasisScreen.Height
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Try
                Me.WindowState = FormWindowState.Maximized
            Catch ex2 As Exception
                NLogger.Log.Error(ex2)
            End Try

        End Try

        ' In display mode the info panel is forced open and cannot be collapsed.
        If NurAnzeigen Then
            PnlInfo.Collapsed = False
            PnlInfo.Collapsible = False
        Else
            PnlInfo.Collapsible = True
        End If

        GewaehlteZeilenIds.Clear()
        ' Unticking "all" runs chkAlleWählen_CheckedChanged, which unticks every grid row, but
        ' only if the box was ticked before.
        ChkAlleWaehlen.Checked = False
        Me.GewaehlteZeilenIdsAnzahl = GewaehlteZeilenIdsAnzahl

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Backing store of the hit count shown in LblAnzahlTreffer.
    ''' </summary>
    Private Property _VorhandeneZeilenIdsAnzahl As Integer = 0
    Public Property VorhandeneZeilenIdsAnzahl() As Integer
        Get
            Return _VorhandeneZeilenIdsAnzahl
        End Get
        Set(value As Integer)
            ' Negative counts are clamped to 0 before they are stored and shown.
            If value < 0 Then
                value = 0
            End If
            _VorhandeneZeilenIdsAnzahl = value
            LblAnzahlTreffer.Text = "Einträge: " & value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Reads the id column of the current picker row. Every negative id, including the heading rows
    ''' -2 and -3, comes back as -1, and so does every read before initialisation.
    ''' </summary>
    Public Property KatalogSucheId() As Integer
        Get
            If Me.IstInitialisiert Then
                If CboSucheKatalog.Columns(1).CellValue(CboSucheKatalog.Row) > -1 Then
                    Return CboSucheKatalog.Columns(1).CellValue(CboSucheKatalog.Row)
                Else
                    Return -1
                End If
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If Me.IstInitialisiert Then
                ' Scans all picker rows and selects the matching one; with several matches the
                ' last wins, and with none the current row stays.
                For i As Integer = 0 To CboSucheKatalog.ListCount - 1
                    If CboSucheKatalog.Columns(1).CellValue(i) = value Then
                        CboSucheKatalog.Row = i
                    End If
                Next
            End If
        End Set
    End Property

    Public Property NurAnzeigen As Boolean = False

    ''' <summary>
    ''' Ids from the grid's ColZeileId column for the ticked rows, kept without duplicates by
    ''' DgvKatalogDaten_CellValueChanged.
    ''' </summary>
    Public Property GewaehlteZeilenIds As New List(Of Integer)

    ''' <summary>
    ''' The getter is the list size; the setter only uses the value it is given to refresh the label
    ''' and button, so assigning the property to itself is how callers resync the UI.
    ''' </summary>
    Public Property GewaehlteZeilenIdsAnzahl() As Integer
        Get
            Return Me.GewaehlteZeilenIds.Count
        End Get
        Set(value As Integer)
            If value <= 0 Then
                value = 0
                BtnUebernehmen.Enabled = False
            Else
                ' With rows selected the take-over button stays disabled in display mode.
                BtnUebernehmen.Enabled = Not Me.NurAnzeigen
            End If
            Me.LblAnzahlAuswahl.Text = "Auswahl: " & value.ToString
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Search text of the last successful KI search, passed to the feedback window; Filtern clears
    ''' it.
    ''' </summary>
    Private Property KiLetzterSuchtext As String = ""

    'Suchanfrage Katalogeinträge ausführen

#Region "Katalogdaten"

    ''' <summary>
    ''' Fills the picker with three columns: display text, catalog id and a selectable flag. Layout:
    ''' "Alle Kataloge" (-1), heading "Branchenkataloge" (-2, flag 0), the current branch catalogs,
    ''' heading "Themenkataloge" (-3, flag 0), the current theme catalogs. Only the text column is
    ''' visible.
    ''' </summary>
    Private Sub SucheKatalogFuellen()
        NLogger.Log.Trace("")
        Try
            CboSucheKatalog.AddItemCols = 3
            CboSucheKatalog.Splits(0).DisplayColumns(1).Visible = False
            CboSucheKatalog.Splits(0).DisplayColumns(2).Visible = False
            CboSucheKatalog.Splits(0).DisplayColumns(0).Width = CboSucheKatalog.Width
            CboSucheKatalog.AddItem("Alle Kataloge" & "|" & "-1" & "|" & "1")

            CboSucheKatalog.AddItem("Branchenkataloge" & "|" & "-2" & "|" & "0")
            For Each KatalogEintrag As Katalog In Katalog.Kataloge.Where(Function(kk As Katalog) kk.AktivStatus = AktivStatus.Aktuell And kk.KatalogTyp = KatalogTyp.Branche).ToList()
                ' The leading space indents catalog entries under their heading.
                CboSucheKatalog.AddItem(" " & KatalogEintrag.Bezeichnung &
                    "|" & KatalogEintrag.Id &
                    "|" & "1")
            Next
            CboSucheKatalog.AddItem("Themenkataloge" & "|" & "-3" & "|" & "0")
            For Each KatalogEintrag As Katalog In Katalog.Kataloge.Where(Function(kk As Katalog) kk.AktivStatus = AktivStatus.Aktuell And kk.KatalogTyp = KatalogTyp.Thema).ToList()
                CboSucheKatalog.AddItem(" " & KatalogEintrag.Bezeichnung &
                    "|" & KatalogEintrag.Id &
                    "|" & "1")
            Next

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Die Liste der Kataloge konnte nicht geladen werden: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Rows with flag 0, which are the two headings, are drawn bold italic; all other rows keep the
    ''' default style.
    ''' </summary>
    Private Sub CboSucheKatalogC1_FetchRowStyle(ByVal sender As Object, ByVal e As C1.Win.C1List.FetchRowStyleEventArgs)
        Dim KatalogStammTyp = CboSucheKatalog.Columns(2).CellValue(e.Row)
        Select Case KatalogStammTyp
            Case 0
                e.CellStyle.Font = New Font(e.CellStyle.Font, FontStyle.Italic Or FontStyle.Bold)
            Case 1

        End Select
    End Sub

    ''' <summary>
    ''' Asks whether to tick or untick all rows; the answer "Abbrechen" leaves everything unchanged,
    ''' and any other answer starting with "Ja" ticks.
    ''' </summary>
    Private Sub AlleZeilenWaehlen()
        Dim Antwort As String = AuswahlDialog.SingleUse("Möchten Sie alle angezeigten Einträge auswählen?",
                                                    New List(Of String) From {"Ja, auswählen", "Nein, alle abwählen", "Abbrechen"}, "Ja, auswählen", "Abbrechen", "Auswahl")
        If Antwort = "Abbrechen" Then
            Exit Sub
        End If
        AlleZeilenWaehlen(Antwort.StartsWith("Ja"))
    End Sub

    Private Sub AlleZeilenWaehlen(ByVal gewaehlt As Boolean)
        Try
            ' Only rows of the filtered view are in the grid; each assignment raises
            ' CellValueChanged, which adds the row id to the list.
            For i As Integer = 0 To DgvKatalogDaten.Rows.Count - 1
                DgvKatalogDaten.Rows(i).Cells(colAuswahl.Name).Value = gewaehlt
            Next
            If Not gewaehlt Then
                ' Unticking also empties the id list completely, including ids of ticked rows that
                ' the current filter hides.
                GewaehlteZeilenIds.Clear()
            End If
            Me.GewaehlteZeilenIdsAnzahl = GewaehlteZeilenIdsAnzahl
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that a search method is selected, that a catalog or at least one catalog type is
    ''' chosen, and that at least one column is ticked; the first failure found sets the message,
    ''' and Exit Try skips the remaining checks.
    ''' </summary>
    Private Function FilterOptionenPruefen() As ReturnValue
        NLogger.Log.Trace("")
        Dim Ergebnis As New ReturnValue(True, "")
        Try
            If CboSucheMethode.SelectedItem Is Nothing Then
                Ergebnis.SetValues(False, "Bitte wählen Sie eine Suchmethode aus.")
                Exit Try
            End If
            ' The catalog type check applies only when no picker row is selected at all.
            If CboSucheKatalog.Row < 0 _
                AndAlso (Not ChkKatalogeAllgemein.Checked _
                And Not ChkKatalogeBasis.Checked _
                And Not ChkKatalogeBranche.Checked _
                And Not ChkKatalogeThema.Checked) _
                Then
                Ergebnis.SetValues(False, "Bitte wählen Sie einen Katalog oder eine Katalogart aus, auf die gefiltert werden soll.")
            End If
            ' ReturnValue is compared with False to test whether a check above failed.
            If Ergebnis = False Then
                Exit Try
            End If
            If (Not ChkSpalteArbeitsbereich.Checked _
                And Not ChkSpalteArbeitsumgebung.Checked _
                And Not ChkSpalteGefaehrdung.Checked _
                And Not ChkSpalteKatalogbezeichnung.Checked _
                And Not ChkSpalteSchutzmassnahmen.Checked _
                And Not ChkSpalteTeilbereich.Checked) _
                Then
                Ergebnis.SetValues(False, "Bitte wählen Sie mindestens eine Spalte aus, die durchsucht werden soll.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Marks every row of the copy as hit or miss with a regex built from the search text, then
    ''' filters the view on the mark plus a catalog clause. Validation failures return before the
    ''' grid refresh at the end; an invalid pattern clears the filter and shows all rows.
    ''' </summary>
    Public Sub Filtern()
        NLogger.Log.Trace("")

        Dim SucheWort As String = TxtSucheText.Text
        Dim strSearchPattern As String = "*"
        Try
            Me.Cursor = Cursors.WaitCursor

            ChkAlleWaehlen.Checked = False
            ' Exit Sub inside the Try still runs Finally, so the cursor is reset even when
            ' validation fails.
            Dim OptionenPruefen As ReturnValue = FilterOptionenPruefen()
            If OptionenPruefen = False Then
                AuswahlDialog.SingleUse(OptionenPruefen.Message, MsgBoxStyle.Exclamation, "Fehler")
                Exit Sub
            Else
                'Suchpattern erstellen
                Select Case CboSucheMethode.SelectedItem
                    Case "nur ganzes Wort"
                        ' The search text is placed unescaped, so regex characters in it take
                        ' effect, and an invalid pattern raises the ArgumentException handled
                        ' below.
                        strSearchPattern = "\b(" & SucheWort & ")\b"  'sucht im gesamten String nach SucheWort, als ganzes Wort
                    Case "am Wortanfang"
                        ' Example: text "Lärm" gives \b(Lärm), which matches "Lärmschutz" but not
                        ' "Fluglärm".
                        strSearchPattern = "\b(" & SucheWort & ")"            'sucht im gesamten String nach SucheWort am Anfang eines Worts
                    Case "am Wortende"
                        strSearchPattern = "(" & SucheWort & ")\b"            'sucht im gesamten String nach SucheWort am Ende eines Worts
                    Case "beliebiges Auftreten"
                        ' An empty search text yields an empty pattern, which matches every row.
                        strSearchPattern = SucheWort       'sucht im gesamten String nach SucheWort an beliebiger Stelle
                End Select
            End If

            ' Cleared first so the view does not re-filter on the half-updated marks while the
            ' loop runs.
            DvSuche.RowFilter = ""


            Dim dr As DataRow
            For Each dr In DtSuche.Rows
                dr("SuchbegriffGefunden") = "n"

                ' The ElseIf chain stops at the first ticked column that matches; the columns are
                ' tested in the order they appear here.
                If ChkSpalteArbeitsbereich.Checked AndAlso Regex.IsMatch(IstDBNull(dr("Arbeitsbereich"), ""), strSearchPattern, RegexOptions.IgnoreCase) Then
                    dr("SuchbegriffGefunden") = "j"
                ElseIf ChkSpalteArbeitsumgebung.Checked AndAlso Regex.IsMatch(IstDBNull(dr("Arbeitsumgebung"), ""), strSearchPattern, RegexOptions.IgnoreCase) Then
                    dr("SuchbegriffGefunden") = "j"
                ElseIf ChkSpalteGefaehrdung.Checked AndAlso Regex.IsMatch(IstDBNull(dr("GefaehrdungTEXT"), ""), strSearchPattern, RegexOptions.IgnoreCase) Then
                    dr("SuchbegriffGefunden") = "j"
                ElseIf ChkSpalteKatalogbezeichnung.Checked AndAlso Regex.IsMatch(IstDBNull(dr("Katalog_Bezeichnung"), ""), strSearchPattern, RegexOptions.IgnoreCase) Then
                    dr("SuchbegriffGefunden") = "j"
                ElseIf ChkSpalteSchutzmassnahmen.Checked AndAlso Regex.IsMatch(IstDBNull(dr("SchutzmassnahmenTEXT"), ""), strSearchPattern, RegexOptions.IgnoreCase) Then
                    dr("SuchbegriffGefunden") = "j"
                ElseIf ChkSpalteTeilbereich.Checked AndAlso Regex.IsMatch(IstDBNull(dr("Teilbereich"), ""), strSearchPattern, RegexOptions.IgnoreCase) Then
                    dr("SuchbegriffGefunden") = "j"
                End If

            Next

            Dim ListCriteriasStrings As New List(Of String)
            ' The three negative ids add no catalog clause; a real catalog id restricts the result
            ' to that catalog.
            Select Case KatalogSucheId
                Case -3
                    'Themenkataloge
                Case -2
                    'Branchenkataloge
                Case -1
                    'alle Kataloge
                Case Else
                    'ein bestimmter Katalog
                    ListCriteriasStrings.Add("Katalog_Id = " & KatalogSucheId)
            End Select

            ' The type checkboxes count only when no single catalog is chosen. Example: catalog 12
            ' picked gives SuchbegriffGefunden = 'j' AND (Katalog_Id = 12); with all catalogs and
            ' Basis plus Thema ticked the clause becomes two Katalog_KatalogTypCode tests joined
            ' by OR, each using the enum's numeric code.
            If KatalogSucheId <= 0 Then
                If ChkKatalogeAllgemein.Checked Then
                    ListCriteriasStrings.Add("Katalog_KatalogTypCode = " & KatalogTyp.Allgemein)
                End If
                If ChkKatalogeBasis.Checked Then
                    ListCriteriasStrings.Add("Katalog_KatalogTypCode = " & KatalogTyp.Basis)
                End If
                If ChkKatalogeBranche.Checked Then
                    ListCriteriasStrings.Add("Katalog_KatalogTypCode = " & KatalogTyp.Branche)
                End If
                If ChkKatalogeThema.Checked Then
                    ListCriteriasStrings.Add("Katalog_KatalogTypCode = " & KatalogTyp.Thema)
                End If
            End If

            Dim FilterString As String = "SuchbegriffGefunden = 'j'"

            If ListCriteriasStrings.Count > 0 Then
                FilterString &= " AND (" & String.Join(" OR ", ListCriteriasStrings.ToArray()) & ")"
            End If

            DvSuche.RowFilter = FilterString


        Catch ArgEx As ArgumentException
            NLogger.Log.Error(ArgEx)
            DvSuche.RowFilter = ""
            AuswahlDialog.SingleUse("Der Suchbegriff enthält ungültige Zeichen. Bitte verwenden Sie nur Buchstaben und Zahlen.", MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try

        ' Runs after both a successful search and a rejected pattern, and resets the scroll
        ' position, hit count, current cell and selection.
        If DgvKatalogDaten.DisplayedRowCount(True) > 0 Then DgvKatalogDaten.FirstDisplayedScrollingRowIndex = 0
        VorhandeneZeilenIdsAnzahl = DvSuche.Count
        DgvKatalogDaten.CurrentCell = Nothing
        DgvKatalogDaten.ClearSelection()
        GewaehlteZeilenIds.Clear()
        GewaehlteZeilenIdsAnzahl = GewaehlteZeilenIdsAnzahl
        ' A normal search hides the KI feedback button and forgets the last KI text.
        KiLetzterSuchtext = ""
        BtnKiSucheFeedbackText.Visible = False
    End Sub

    ''' <summary>
    ''' Asks the KI service for matching row UUIDs and marks exactly the rows whose
    ''' KatalogZeile_Uuid is in that result; the method, catalog and column filters play no part.
    ''' Any failure, including a service error, is logged and reported, and the filter is left as it
    ''' was at that point.
    ''' </summary>
    Public Sub FilternMitKI()
        NLogger.Log.Trace("")

        Try

            Me.Cursor = Cursors.WaitCursor
            ' Returns without searching when the checkbox is not ticked; Finally still restores
            ' the cursor.
            If Not ChkKISuche.Checked Then
                Exit Sub
            End If

            Dim SucheWort As String = TxtSucheText.Text
            Dim IdList = KiApi.SEARCH_GetUUIDs(SucheWort, "")


            DvSuche.RowFilter = ""


            Dim dr As DataRow
            For Each dr In DtSuche.Rows
                dr("SuchbegriffGefunden") = "n"

                ' Every row of the copy must hold a Guid in KatalogZeile_Uuid, or the cast throws
                ' and the catch below reports the failure.
                Dim KatalogZeileUuid = CType(dr("KatalogZeile_Uuid"), Guid)
                If IdList.Contains(KatalogZeileUuid) Then
                    dr("SuchbegriffGefunden") = "j"
                End If
            Next


            Dim FilterString As String = "SuchbegriffGefunden = 'j'"

            DvSuche.RowFilter = FilterString
            If DgvKatalogDaten.DisplayedRowCount(True) > 0 Then DgvKatalogDaten.FirstDisplayedScrollingRowIndex = 0
            VorhandeneZeilenIdsAnzahl = DvSuche.Count
            DgvKatalogDaten.CurrentCell = Nothing
            DgvKatalogDaten.ClearSelection()
            GewaehlteZeilenIds.Clear()
            GewaehlteZeilenIdsAnzahl = GewaehlteZeilenIdsAnzahl
            ' Remembered for the feedback window, which is offered only after a KI search has
            ' completed.
            KiLetzterSuchtext = SucheWort
            BtnKiSucheFeedbackText.Visible = True

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Ausführen der KI-Suche: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region

    'Katalog zuweisen

    Private Sub LeerzeileUebernehmen()
        ' Clearing the list first makes the takeover report no selected rows.
        GewaehlteZeilenIds.Clear()
        AuswahlUebernehmen()
    End Sub

    Private Sub AuswahlUebernehmen()
        NLogger.Log.Trace("")
        ZeilenUebernommen = True
        ' Setting DialogResult on a modal form ends ShowDialog, which goes through
        ' Katalog_FormClosing and hides the form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


#Region "Ereignishandler"

    ''' <summary>
    ''' Opens wizard step 8 in selection mode and makes sure it is closed in display mode.
    ''' </summary>
    Private Sub Katalog_Shown()
        NLogger.Log.Trace("")
        If NurAnzeigen Then
            KatalogSucheWizardAnzeigen(False)
        Else
            KatalogSucheWizardAnzeigen(True)
        End If
    End Sub

    Private Sub Katalog_FormClosing(sender As Object, e As CancelEventArgs)
        NLogger.Log.Trace("")
        ' The window is only hidden; closing is cancelled when it was shown non-modal (a modal
        ' dialog is hidden, not disposed, anyway, and a cancelled modal close leaves the other
        ' windows disabled under Mono). The shared instance keeps its data and filters, and the
        ' old search text is left selected for the next showing.
        KatalogSucheWizardAnzeigen(False)
        ' EditBox belongs to the search text control; selecting all of it lets the next typed text
        ' replace the old search.
        TxtSucheText.EditBox.Select()
        TxtSucheText.EditBox.SelectAll()
        Me.Visible = False
        e.Cancel = Not Me.Modal
    End Sub

#Region "Katalogdaten filtern"

    ''' <summary>
    ''' KI search needs both the configuration switch and the ticked checkbox; otherwise the regular
    ''' search runs.
    ''' </summary>
    Private Sub BtnSuche_Click()
        If ConfigurationManager.KI_IstAktiv And ChkKISuche.Checked Then
            FilternMitKI()
        Else
            Filtern()
        End If
    End Sub


    Private Sub BtnSuche_PreviewKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            If ConfigurationManager.KI_IstAktiv And ChkKISuche.Checked Then
                FilternMitKI()
            Else
                Filtern()
            End If
        End If
    End Sub

    Private Sub BtnUebernehmen_Click()
        AuswahlUebernehmen()
    End Sub

    Private Sub btnUebernehmen_KeyPreviewDown(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            AuswahlUebernehmen()
        End If
    End Sub

    Private Sub CboSucheMethode_SelectedValueChanged()
        ' Saves the chosen method in the configuration, from where Initialisieren reads it on the
        ' next build of the form.
        ConfigurationManager.LetzteKatalogsuchmethode = CboSucheMethode.SelectedItem
    End Sub

    Private Sub lblSucheText_Click()
        TxtSucheText.Select(TxtSucheText.Text.Length, 0)
        TxtSucheText.Select()
    End Sub

    Private Sub lblSucheMethode_Click()
        CboSucheMethode.Select()
    End Sub

    Private Sub TxtSucheText_PreviewKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            If ConfigurationManager.KI_IstAktiv And ChkKISuche.Checked Then
                FilternMitKI()
            Else
                Filtern()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ticking the KI box first shows a data transfer notice; choosing "Abbrechen" unticks it,
    ''' which re-enters this handler with the box unticked and restores the normal filter controls.
    ''' After confirmation the filters are reset, keeping the search text, and the form switches to
    ''' KI mode.
    ''' </summary>
    Private Sub ChkKISuche_CheckedChanged(sender As Object, e As EventArgs)
        If ConfigurationManager.KI_IstAktiv Then
            Try
                If ChkKISuche.Checked Then
                    Dim kiHinweis As New HinweisC1_Suche("Achtung, hiermit wird Ihre Suche über das Internet an einen externen Server übertragen.<br>
Dies ist nötig, um Ihre Suchanfrage dort mittels KI auszuwerten.<br>
Die ALLEVAN haftet, gleich aus welchem Rechtsgrund, im Rahmen der gesetzlichen Bestimmungen nur nach Maßgabe der <a href=""https://api.portal.example/terms"">Nutzungsbedingungen</a> und der <a href=""https://api.portal.example/data-privacy/search"">Datenschutzerklärung</a><br><br>
Möchten Sie damit fortfahren?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "KI-Suche starten?")
                    kiHinweis.ShowDialog()
                    Dim auswahl = kiHinweis.SelectedOption
                    kiHinweis.Dispose()

                    Select Case auswahl
                        Case "Abbrechen"
                            If ChkKISuche.Checked Then ChkKISuche.Checked = False
                        Case "Ja, nicht mehr nachfragen"

                        Case Else
                    End Select

                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try

            ' Checked again because the dialog may have unticked the box in the meantime.
            If ChkKISuche.Checked Then
                FelderZurücksetzen(False)
            End If


            FelderUmstellenKiSuche()
            TxtSucheText.Select(TxtSucheText.Text.Length, 0)
            TxtSucheText.Select()
        End If
    End Sub

    Private Sub BtnKiSucheFeedbackText_Click()
        ' Opens the feedback window at the button's top-left screen corner and passes it the text
        ' of the last KI search.
        Dim btn_location = BtnKiSucheFeedbackText.PointToScreen(Point.Empty)
        Dim feedback = New KiFeedback(True) With {
            .StartPosition = FormStartPosition.Manual,
            .Location = btn_location,
            .SuchText = KiLetzterSuchtext
        }
        feedback.ShowDialog()
        feedback.Dispose()
    End Sub

#End Region

#Region "Datagrid Katalogdaten"

    ''' <summary>
    ''' Keeps any row from looking preselected after binding or a new filter.
    ''' </summary>
    Private Sub DgvKatalogDaten_BindingComplete()
        DgvKatalogDaten.CurrentCell = Nothing
        DgvKatalogDaten.ClearSelection()
    End Sub

    Private Sub DgvKatalogDaten_Leave()
        DgvKatalogDaten.ClearSelection()
    End Sub

    Private Sub DgvKatalogDaten_Enter()
        DgvKatalogDaten.ClearSelection()
    End Sub

    ''' <summary>
    ''' Reacts only to the tick column of real rows: ticking adds the row's ColZeileId value unless
    ''' it is already in the list, and unticking removes it; both then refresh the label and button.
    ''' </summary>
    Private Sub DgvKatalogDaten_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        NLogger.Log.Debug("CellValueChanged")
        If e.ColumnIndex = colAuswahl.Index And e.RowIndex > -1 Then
            If CType(DgvKatalogDaten.Item(e.ColumnIndex, e.RowIndex), DataGridViewCheckBoxCell).Value = True Then
                Dim neueZeilenId As Integer = DgvKatalogDaten.Item(Me.ColZeileId.Index, e.RowIndex).Value
                If Not GewaehlteZeilenIds.Contains(neueZeilenId) Then
                    GewaehlteZeilenIds.Add(neueZeilenId)
                    Me.GewaehlteZeilenIdsAnzahl = GewaehlteZeilenIdsAnzahl
                End If
            Else
                GewaehlteZeilenIds.Remove(DgvKatalogDaten.Item(Me.ColZeileId.Index, e.RowIndex).Value)
                Me.GewaehlteZeilenIdsAnzahl = GewaehlteZeilenIdsAnzahl
            End If
        End If
    End Sub

    ''' <summary>
    ''' In selection mode, a click on the tick cell flips its value itself; RefreshEdit and
    ''' NotifyCurrentCellDirty push the new value into the grid so CellValueChanged runs at once,
    ''' not only when the cell is left.
    ''' </summary>
    Private Sub DgvKatalogDaten_CellClick(sender As Object, e As DataGridViewCellEventArgs)
        NLogger.Log.Debug("DgvKatalogDaten.CellClick")
        Try
            If Not NurAnzeigen Then
                If e.RowIndex > -1 Then
                    If e.ColumnIndex = colAuswahl.Index Then
                        CType(DgvKatalogDaten.Item(colAuswahl.Index, e.RowIndex), DataGridViewCheckBoxCell).Value =
                            Not (CType(DgvKatalogDaten.Item(colAuswahl.Index, e.RowIndex), DataGridViewCheckBoxCell).Value)
                        DgvKatalogDaten.RefreshEdit()
                        DgvKatalogDaten.NotifyCurrentCellDirty(True)
                    End If
                    CType(DgvKatalogDaten.Item(colAuswahl.Index, e.RowIndex), DataGridViewCheckBoxCell).Selected = True
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A double click on any column other than the tick column flips that row's tick, since single
    ''' clicks on the tick column are already handled in CellClick.
    ''' </summary>
    Private Sub DgvKatalogDaten_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        NLogger.Log.Debug("CellDoubleClick")
        Try
            If Not NurAnzeigen Then
                If e.RowIndex > -1 Then
                    If e.ColumnIndex = colAuswahl.Index Then
                    Else
                        CType(DgvKatalogDaten.Item(colAuswahl.Index, e.RowIndex), DataGridViewCheckBoxCell).Value =
                        Not (CType(DgvKatalogDaten.Item(colAuswahl.Index, e.RowIndex), DataGridViewCheckBoxCell).Value)
                        CType(DgvKatalogDaten.Item(colAuswahl.Index, e.RowIndex), DataGridViewCheckBoxCell).Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub


    ''' <summary>
    ''' In display mode a right click makes the clicked cell current, so the context menu copy takes
    ''' that cell; header clicks with index -1 are ignored.
    ''' </summary>
    Private Sub DgvKatalogDaten_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs)
        NLogger.Log.Debug("DgvKatalogDaten.CellMouseDown")
        Try
            If NurAnzeigen Then
                If e.Button = MouseButtons.Right Then
                    If Not e.RowIndex < 0 And Not e.ColumnIndex < 0 Then
                        DgvKatalogDaten.CurrentCell = DgvKatalogDaten.Rows(e.RowIndex).Cells(e.ColumnIndex)
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub DgvKatalogDaten_KontextMenü_Kopieren_Click(sender As Object, e As EventArgs)
        NLogger.Log.Debug("KontextMenü_Kopieren.Click")
        Try
            Dim celltext As String = ""
            Dim zelle As DataGridViewCell = DgvKatalogDaten.CurrentCell
            If zelle IsNot Nothing Then
                ' Copies the whole text of the current cell to the clipboard; with no current cell
                ' nothing is copied.
                celltext = zelle.Value.ToString
                NLogger.Log.Debug("Kopiere:" & celltext)
                Clipboard.SetText(celltext)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The caption always shows the opposite action of the current box state.
    ''' </summary>
    Private Sub chkAlleWählen_CheckedChanged(sender As Object, e As EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            AlleZeilenWaehlen(ChkAlleWaehlen.Checked)
            If ChkAlleWaehlen.Checked Then
                ChkAlleWaehlen.Text = "Alle abwählen"
            Else
                ChkAlleWaehlen.Text = "Alle wählen"
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    Private Sub CboSucheKatalog_SelectionChanging()
        ' Remembers the row before the change so KatalogauswahlAnwenden can restore it when a
        ' heading is picked.
        oldCboSucheKatalogC1Index = CboSucheKatalog.Row
    End Sub

    Private Sub CboSucheKatalog_SelectionChangeCommitted()
        KatalogauswahlAnwenden()
    End Sub

    ''' <summary>
    ''' Runs on both showing and hiding. Display mode hides every selection control and repeats the
    ''' last search when text is present; selection mode shows them again and uses full row
    ''' selection. Layout, selection reset and column editability are applied only while the form is
    ''' visible.
    ''' </summary>
    Private Sub KatalogDurchsuchen_VisibleChanged()
        If NurAnzeigen Then
            PbPfeil.Visible = False
            LblAnzahlAuswahl.Visible = False
            ChkAlleWaehlen.Visible = False
            DgvKatalogDaten.Columns(Me.colAuswahl.Index).Visible = False
            BtnUebernehmen.Visible = False
            CboSucheKatalog.Enabled = False
            If Not (TxtSucheText.Text.Trim = "") Then
                If ChkKISuche.Checked Then
                    FilternMitKI()
                Else
                    Filtern()
                End If
            End If
            DgvKatalogDaten.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            DgvKatalogDaten.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        Else
            PbPfeil.Visible = True
            LblAnzahlAuswahl.Visible = True
            ChkAlleWaehlen.Visible = True
            DgvKatalogDaten.Columns(Me.colAuswahl.Index).Visible = True
            BtnUebernehmen.Visible = True
            CboSucheKatalog.Enabled = True
            DgvKatalogDaten.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End If
        If Not Me.Visible Then Exit Sub
        AnzeigeAnpassen()

        ' Text columns are editable only in display mode, and CellEndEdit reverts any change
        ' there.
        ColKatalogTypTEXT.ReadOnly = Not NurAnzeigen
        ColKatalogBezeichnung.ReadOnly = Not NurAnzeigen
        ColArbeitsbereich.ReadOnly = Not NurAnzeigen
        ColArbeitsumgebung.ReadOnly = Not NurAnzeigen
        ColTeilbereich.ReadOnly = Not NurAnzeigen
        ColGefaehrdung.ReadOnly = Not NurAnzeigen
        ColSchutzmassnahmen.ReadOnly = Not NurAnzeigen
        ColInfotexte.ReadOnly = Not NurAnzeigen
        DgvKatalogDaten.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' A heading row, whose flag is 0 or empty, cannot be chosen and the previous row is restored.
    ''' A single catalog (id 0 or above) unticks and locks the type checkboxes, matching Filtern,
    ''' which ignores them for such an id. Any other row, "Alle Kataloge", ticks and unlocks all
    ''' four.
    ''' </summary>
    Public Sub KatalogauswahlAnwenden()
        NLogger.Log.Trace("")
        Try
            If CboSucheKatalog.Columns(2).CellValue(CboSucheKatalog.Row) = "" _
                OrElse CInt(CboSucheKatalog.Columns(2).CellValue(CboSucheKatalog.Row)) = 0 Then
                'Überschrift
                CboSucheKatalog.Row = oldCboSucheKatalogC1Index
            ElseIf CboSucheKatalog.Columns(1).CellValue(CboSucheKatalog.Row) > -1 Then
                ChkKatalogeAllgemein.Checked = False
                ChkKatalogeBasis.Checked = False
                ChkKatalogeBranche.Checked = False
                ChkKatalogeThema.Checked = False
                GrpKataloge.Enabled = False
            Else
                ChkKatalogeAllgemein.Checked = True
                ChkKatalogeBasis.Checked = True
                ChkKatalogeBranche.Checked = True
                ChkKatalogeThema.Checked = True
                GrpKataloge.Enabled = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
End Class
