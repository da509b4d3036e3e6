' Lets the user tick catalog versions in a grid and turns them into a report: a print preview, a
' printout, a PDF file or, in developer debug mode, a .docx table dump. Callers fill
' DatensaetzeAngezeigt, which rebuilds the grid. DatensaetzeAusgewaehlt reads or sets the ticks by
' matching the grid's id column against that list. Every output path first calls
' AuswahlUeberpruefen and then BerichtDatenBereitstellenUndBinden, which recreates the report,
' builds a three-table DataSet from the ticked versions and binds it. Only then are the report's
' mode flags set and BerichteAusgeben called, and the bound DataSet is kept in _berichtDaten for
' the Word export.
Imports System.ComponentModel
Imports GefBU_ALLEVAN.Belegdatenbank


Public Class DruckdialogKatalog
    Inherits BasisForm

    ''' <summary>
    ''' Report objects for the next output. BerichtDatenBereitstellenUndBinden disposes and replaces
    ''' the list content on every data preparation and adds one report, and BerichteAusgeben outputs
    ''' only the first entry.
    ''' </summary>
    Public Property Berichte As New List(Of Report)

    ''' <summary>
    ''' Backing list of the versions shown in the grid; the selection getter resolves grid ids
    ''' against it.
    ''' </summary>
    Private Property _DatensaetzeAngezeigt As New List(Of KatalogVersion)
    ''' <summary>
    ''' Assigning a list immediately rebuilds the grid from it, so previous ticks are lost because
    ''' every new row starts unticked.
    ''' </summary>
    Public Property DatensaetzeAngezeigt As List(Of KatalogVersion)
        Get
            Return _DatensaetzeAngezeigt
        End Get
        Set(value As List(Of KatalogVersion))
            _DatensaetzeAngezeigt = value
            DatensaetzeAnzeigen()
        End Set
    End Property
    ''' <summary>
    ''' Each read builds a new list by scanning the grid in its current sorted row order. It takes
    ''' rows whose tick cell converts to True and whose id cell matches a displayed version; rows
    ''' without a match are skipped. On an exception the entries gathered so far are returned.
    ''' Writing delegates to DatensaetzeAuswaehlen.
    ''' </summary>
    Public Property DatensaetzeAusgewaehlt As List(Of KatalogVersion)
        Get
            Dim _ausgewaehlteDatensaetze As New List(Of KatalogVersion)
            Try
                For i As Integer = 0 To DgvDatensatzAuswahl.Rows.Count - 1
                    ' DatensaetzeAnzeigen stored the id as text, so it is converted back to
                    ' Integer before comparing with the version ids.
                    Dim katalogVersionId As Integer = CInt(DgvDatensatzAuswahl.Rows(i).Cells(ColZeileId.Name).Value)
                    If CBool(DgvDatensatzAuswahl.Rows(i).Cells(ColAuswahl.Name).Value) = True Then
                        Dim _vorgang = (From k In _DatensaetzeAngezeigt Where k.Id = katalogVersionId).FirstOrDefault
                        If _vorgang IsNot Nothing Then
                            _ausgewaehlteDatensaetze.Add(_vorgang)
                        End If
                    End If
                Next
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            Return _ausgewaehlteDatensaetze
        End Get
        Set(value As List(Of KatalogVersion))
            DatensaetzeAuswaehlen(value)
        End Set
    End Property 'Alle aktuell ausgewählten Datensätze lesen
    ''' <summary>
    ''' Guards the one-time grid setup and handler wiring in the constructor.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Wiring the handlers twice would make every click toggle a tick twice and so leave it
        ' unchanged, hence the flag around setup.
        If Not IstInitialisiert = True Then
            DataGridEinstellungenVornehmen()
            AddHandlers()
            IstInitialisiert = True
        End If
        ' The design button, which runs the report with DesignMode set through Design, is only
        ' shown in developer debug mode.
        If Globales.JV_DEBUG_DEV = True Then
            BtnDesign.Visible = True
        End If
    End Sub
    Private Sub DataGridEinstellungenVornehmen()
        ' Rows are filled from value arrays in DatensaetzeAnzeigen, so the grid's predefined
        ' column order must match those arrays.
        DgvDatensatzAuswahl.AutoGenerateColumns = False
        DgvDatensatzAuswahl.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' Because cells can only be edited programmatically, clicking the tick box does not change
        ' it on its own. The MouseClick and KeyUp handlers flip the value explicitly.
        DgvDatensatzAuswahl.EditMode = DataGridViewEditMode.EditProgrammatically
        DgvDatensatzAuswahl.MultiSelect = False
        ' Tab moves focus out of the grid instead of stepping through its cells.
        DgvDatensatzAuswahl.StandardTab = True
        DgvDatensatzAuswahl.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        DgvDatensatzAuswahl.AllowUserToAddRows = False
        DgvDatensatzAuswahl.AllowUserToDeleteRows = False
        DgvDatensatzAuswahl.AllowUserToResizeColumns = True
        DgvDatensatzAuswahl.AllowUserToResizeRows = True
        DgvDatensatzAuswahl.AllowUserToOrderColumns = False
        DgvDatensatzAuswahl.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
    End Sub
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        Try
            AddHandler BtnDateiausgabe.Click, AddressOf BtnDateiausgabeClick
            AddHandler BtnDrucken.Click, AddressOf BtnDruckenClick
            AddHandler BtnVorschau.Click, AddressOf BtnVorschauClick
            AddHandler BtnDesign.Click, AddressOf BtnDesignClick
            ' Escape closes the dialog.
            AddHandler Me.KeyUp,
                Sub(sender As Object, e As KeyEventArgs)
                    If e.KeyCode = Keys.Escape Then
                        Close()
                    End If
                End Sub
            ' When focus leaves the grid, the highlight and current cell are cleared, so no row
            ' looks selected while the ticks remain the actual selection.
            AddHandler DgvDatensatzAuswahl.Leave,
                Sub(sender As Object, e As EventArgs)
                    NLogger.Log.Trace("")
                    Try
                        Dim dgv As DataGridView = TryCast(sender, DataGridView)
                        If dgv IsNot Nothing Then
                            dgv.ClearSelection()
                            dgv.CurrentCell = Nothing
                        End If
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                End Sub
            ' Swallowing Enter on KeyDown stops the grid from jumping to the next row, so the
            ' KeyUp handler toggles the row the user was on.
            AddHandler DgvDatensatzAuswahl.KeyDown,
                Sub(sender As Object, e As KeyEventArgs)
                    If e.KeyValue = Keys.Enter Then
                        e.Handled = True
                    End If
                End Sub
            ' Enter or Space flips the tick of the current row. Nothing happens when there is no
            ' current cell, for example after the Leave handler cleared it.
            AddHandler DgvDatensatzAuswahl.KeyUp,
                Sub(sender As Object, e As KeyEventArgs)
                    If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Space Then
                        If DgvDatensatzAuswahl.CurrentCell IsNot Nothing Then
                            DgvDatensatzAuswahl.Rows(DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value = Not DgvDatensatzAuswahl.Rows(DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value
                        End If
                        e.Handled = True
                    End If
                End Sub
            ' A mouse click toggles a tick only when the current cell lies in the tick column;
            ' clicks elsewhere just move the current row.
            AddHandler DgvDatensatzAuswahl.MouseClick,
                 Sub(sender As Object, e As MouseEventArgs)
                     If DgvDatensatzAuswahl.CurrentCell IsNot Nothing Then
                         If DgvDatensatzAuswahl.CurrentCell.ColumnIndex = ColAuswahl.Index Then
                             DgvDatensatzAuswahl.Rows(DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value = Not DgvDatensatzAuswahl.Rows(DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value
                         End If
                     End If
                 End Sub
            AddHandler BtnAlleAuswaehlen.Click, AddressOf BtnAlleAuswaehlenClick
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Clears and refills the grid from _DatensaetzeAngezeigt with one row per version, then sorts
    ''' ascending by ColSortierung. An exception is logged and can leave the grid partly filled.
    ''' </summary>
    Private Sub DatensaetzeAnzeigen()
        Try
            DgvDatensatzAuswahl.Rows.Clear()
            For Each _vorgang In _DatensaetzeAngezeigt
                Dim _katalog As Katalog = (From k In Katalog.Kataloge Where k.Id = _vorgang.KatalogId).FirstOrDefault
                ' Values are passed as a string array, so the unticked state and the id become
                ' text. The catalog column shows the catalog type description, a space and the
                ' catalog name. It stays empty when no catalog in Katalog.Kataloge has the
                ' version's KatalogId.
                DgvDatensatzAuswahl.Rows.Add(New String() {False, _vorgang.Bezeichnung, _vorgang.Id, If(_katalog IsNot Nothing, _katalog.KatalogTyp.ToDescription & " " & _katalog.Bezeichnung, ""), _vorgang.VersionsNummer, ""})
            Next
            DgvDatensatzAuswahl.Sort(ColSortierung, System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Clears every tick first, then ticks each grid row whose id cell equals the id of a version
    ''' in the given list. Versions not present in the grid are ignored, and an empty list just
    ''' clears all ticks.
    ''' </summary>
    Private Sub DatensaetzeAuswaehlen(ausgewaehlt As List(Of KatalogVersion))
        Try
            For i As Integer = 0 To DgvDatensatzAuswahl.Rows.Count - 1
                DgvDatensatzAuswahl.Rows(i).Cells(ColAuswahl.Name).Value = False
            Next
            For Each _vorgang In ausgewaehlt
                For i As Integer = 0 To DgvDatensatzAuswahl.Rows.Count - 1
                    If DgvDatensatzAuswahl.Rows(i).Cells(ColZeileId.Name).Value = _vorgang.Id Then
                        DgvDatensatzAuswahl.Rows(i).Cells(ColAuswahl.Name).Value = True
                    End If
                Next
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Validation and data binding must both succeed before the report is switched to preview and
    ''' output on the UI thread. The wait cursor is reset in Finally, even after errors.
    ''' </summary>
    Private Sub Vorschau()
        NLogger.Log.Trace("")
        Try
            Cursor = Cursors.WaitCursor
            If AuswahlUeberpruefen() = True Then
                If BerichtDatenBereitstellenUndBinden() = True Then
                    For Each bericht In Berichte
                        bericht.DesignMode = False
                        bericht.Vorschau = True
                    Next
                    BerichteAusgeben()
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler bei der Vorschau: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Printing and file output share this path. For file output a save dialog picks the target;
    ''' cancelling shows a notice and leaves through Exit Sub, with Finally restoring the cursor.
    ''' Choosing .docx skips the report and writes the bound data to Word; otherwise the report is
    ''' output on a separate thread.
    ''' </summary>
    Private Sub Drucken(Optional pdfAusgabe As Boolean = False)
        NLogger.Log.Trace("")
        Try
            If AuswahlUeberpruefen() = True Then
                If BerichtDatenBereitstellenUndBinden() = True Then
                    Dim _pdfAusgabe As Boolean = pdfAusgabe
                    Dim _pdfZielPfad As String = ""
                    Dim _abbruch As Boolean = False
                    ' Clears the flags left by an earlier preview or design run before the flags
                    ' for this output are set.
                    For Each bericht In Berichte
                        bericht.DesignMode = False
                        bericht.Vorschau = False
                        bericht.PdfAusgabe = False
                    Next
                    Dim dataset_ausgeben As Boolean = False
                    If _pdfAusgabe = True Then
                        If _pdfZielPfad = "" Then
                            Using _speicherDlg As New SaveFileDialog
                                With _speicherDlg
                                    .DefaultExt = ".pdf"
                                    .Filter = "PDF-Datei|*.pdf"
                                    .Title = "Speicherort angeben"
                                    ' The Word option is only offered in developer debug mode. It
                                    ' becomes filter index 2, so dataset_ausgeben can only become
                                    ' True there.
                                    If JV_DEBUG_DEV Then
                                        .Filter &= "|Dateiausgabe zur Weiterverarbeitung|*.docx"
                                    End If
                                    .ShowDialog()
                                    ' An empty file name means the dialog was cancelled.
                                    If Not .FileName = "" Then
                                        _pdfZielPfad = .FileName
                                        If .FilterIndex = 2 Then dataset_ausgeben = True
                                    Else
                                        AuswahlDialog.SingleUse("Die Ausgabe des Berichts wurde abgebrochen.", MsgBoxStyle.Information, "Ausgabe")
                                        Exit Sub
                                    End If
                                End With
                            End Using
                        End If
                        ' Every report gets the file flag and the chosen path; for plain printing
                        ' these stay as reset above.
                        For Each bericht In Berichte
                            bericht.PdfAusgabe = True
                            bericht.PdfZielpfad = _pdfZielPfad
                        Next
                    End If
                    If dataset_ausgeben = True Then
                        ' Uses the DataSet just stored by BerichtDatenBereitstellenUndBinden, so
                        ' the Word file holds the same rows the report would show.
                        Dim r As ReturnValue = BerichtDatenBereitstellenUndNachWordAusgeben(_pdfZielPfad)
                        If r.Success = True Then
                            AuswahlDialog.SingleUse("Die Ausgabe der Daten ist abgeschlossen.", MsgBoxStyle.Information, "Ausgabe")
                        Else
                            AuswahlDialog.SingleUse("Fehler bei der Ausgabe der Daten: " & r.Message, MsgBoxStyle.Exclamation, "Ausgabe")
                        End If
                    Else
                        Cursor = Cursors.WaitCursor
                        'Ausgabe in neuem Thread
                        Dim s As New Threading.Thread(AddressOf BerichteAusgeben)
                        s.Start()
                        ' Join blocks until output has finished, so the cursor reset and the
                        ' completion message come afterwards.
                        s.Join()
                        Cursor = Cursors.Default
                        ' A completion notice is shown only for file output, not for printing.
                        If _pdfAusgabe = True AndAlso _abbruch = False Then
                            AuswahlDialog.SingleUse("Die Ausgabe des Berichts ist abgeschlossen.", MsgBoxStyle.Information, "Ausgabe")
                        End If
                        GC.Collect()
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler bei der Ausgabe: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Runs the report with DesignMode and preview set. It then resets both flags to False whether
    ''' or not binding succeeded, so a later Drucken or Vorschau does not inherit design mode. The
    ''' button handler calls it with Nothing for both parameters.
    ''' </summary>
    Private Sub Design(sender As Object, e As KeyEventArgs)
        NLogger.Log.Trace("")
        Try
            If BerichtDatenBereitstellenUndBinden() = True Then
                For Each bericht In Berichte
                    bericht.DesignMode = True
                    bericht.Vorschau = True
                Next
                BerichteAusgeben()
            End If

            For Each bericht In Berichte
                bericht.DesignMode = False
                bericht.Vorschau = False
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Succeeds when at least one version is displayed. With an empty grid it returns failure
    ''' without a message, so the callers do nothing. Exceptions are logged, shown and returned as
    ''' failure.
    ''' </summary>
    Private Function AuswahlUeberpruefen() As ReturnValue
        NLogger.Log.Trace("")
        Dim r As New ReturnValue(False, "")
        Try
            Dim _ausgewaehlt As List(Of KatalogVersion) = DatensaetzeAusgewaehlt
            If _DatensaetzeAngezeigt.Count = 0 Then
                r.Success = False
                Return r
            End If
            r.Success = True
        Catch ex As Exception
            r.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Überprüfen der Auswahl: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
        Return r
    End Function
    ''' <summary>
    ''' Disposes the previous reports, creates the single catalog report and builds a DataSet on
    ''' three levels: catalogs, versions and lines, linked by KatalogId and VersionId. Only ticked
    ''' versions are read, optionally through the active filter. On success the DataSet is bound to
    ''' the report and kept for the Word export; on failure the message is shown and returned.
    ''' </summary>
    Private Function BerichtDatenBereitstellenUndBinden() As ReturnValue
        NLogger.Log.Trace("")
        Dim r As New ReturnValue(False, "")
        Try
            ' Earlier reports are disposed before the list is cleared, so each call starts with
            ' one fresh report.
            Berichte.ForEach(Sub(bericht) bericht.Dispose())
            Berichte.Clear()
            Berichte.Add(New Report With {.ReportName = "Katalog_A4quer.lst", .ReportTitel = "Katalog", .MitDruckMenu = True, .Vorschau = True})

            Dim _dtKatalog As New DataTable("Kataloge")
            _dtKatalog.Columns.Add("KatalogId", GetType(Integer))
            _dtKatalog.Columns.Add("KatalogTyp", GetType(String))
            _dtKatalog.Columns.Add("KatalogBranche", GetType(String))
            _dtKatalog.Columns.Add("KatalogThema", GetType(String))
            _dtKatalog.Columns.Add("Bezeichnung", GetType(String))
            _dtKatalog.Columns.Add("AktivStatus", GetType(String))
            _dtKatalog.Columns.Add("ErstelltAm", GetType(String))
            _dtKatalog.Columns.Add("ErstelltDurch", GetType(String))
            _dtKatalog.Columns.Add("GeaendertAm", GetType(String))
            _dtKatalog.Columns.Add("GeaendertDurch", GetType(String))

            ' Holds one row per ticked version that still has lines after filtering.
            Dim _dtVersionen As New DataTable("Versionen")
            _dtVersionen.Columns.Add("VersionId", GetType(Integer))
            _dtVersionen.Columns.Add("KatalogId", GetType(Integer))
            _dtVersionen.Columns.Add("Bezeichnung", GetType(String))
            _dtVersionen.Columns.Add("Kommentar", GetType(String))
            _dtVersionen.Columns.Add("VersionsNummer", GetType(String))
            _dtVersionen.Columns.Add("BearbeitungsStatus", GetType(String))
            _dtVersionen.Columns.Add("AktivStatus", GetType(String))
            _dtVersionen.Columns.Add("ErstelltAm", GetType(String))
            _dtVersionen.Columns.Add("ErstelltDurch", GetType(String))
            _dtVersionen.Columns.Add("GeaendertAm", GetType(String))
            _dtVersionen.Columns.Add("GeaendertDurch", GetType(String))

            ' Holds one row per line. The …WECHSEL columns are True where a value differs from the
            ' previous line of the same version.
            Dim _dtZeilen As New DataTable("Zeilen")
            _dtZeilen.Columns.Add("ZeileId", GetType(Integer))
            _dtZeilen.Columns.Add("VersionId", GetType(Integer))
            _dtZeilen.Columns.Add("BeurteilungWECHSEL", GetType(Boolean))
            _dtZeilen.Columns.Add("SeitenWECHSELrtf", GetType(String))
            _dtZeilen.Columns.Add("Arbeitsbereich", GetType(String))
            _dtZeilen.Columns.Add("ArbeitsbereichWECHSEL", GetType(Boolean))
            _dtZeilen.Columns.Add("Arbeitsumgebung", GetType(String))
            _dtZeilen.Columns.Add("ArbeitsumgebungWECHSEL", GetType(Boolean))
            _dtZeilen.Columns.Add("Teilbereich", GetType(String))
            _dtZeilen.Columns.Add("TeilbereichWECHSEL", GetType(Boolean))
            _dtZeilen.Columns.Add("Brotkrumen", GetType(String))
            _dtZeilen.Columns.Add("BrotkrumenWECHSEL", GetType(Boolean))
            _dtZeilen.Columns.Add("Gefaehrdung", GetType(String))
            _dtZeilen.Columns.Add("GefaehrdungTEXT", GetType(String))
            _dtZeilen.Columns.Add("Schutzmassnahmen", GetType(String))
            _dtZeilen.Columns.Add("SchutzmassnahmenTEXT", GetType(String))
            _dtZeilen.Columns.Add("Infotexte", GetType(String))
            _dtZeilen.Columns.Add("InfotexteTEXT", GetType(String))
            _dtZeilen.Columns.Add("Kommentar", GetType(String))
            _dtZeilen.Columns.Add("ErstelltAm", GetType(String))
            _dtZeilen.Columns.Add("ErstelltDurch", GetType(String))
            _dtZeilen.Columns.Add("GeaendertAm", GetType(String))
            _dtZeilen.Columns.Add("GeaendertDurch", GetType(String))

            '-Zusätzliche globale Daten feststellen / aufbereiten
            For Each b In Berichte
                ' Every report gets today's date as a text variable in dd.MM.yyyy form. Since the
                ' report list was just rebuilt, the variable is added once per report.
                b.ReportVariablen.Add(New ReportVariable("AusdruckDatum", Format(Today, "dd.MM.yyyy"), combit.Reporting.LlFieldType.Text))
            Next

            ' True only for the first line of each version; it fills BeurteilungWECHSEL.
            Dim _dateninhaltsabhaengigesWECHSELTextFaerben As Boolean = True
            Dim _akt_datensatz As String = ""

            Dim _katalogeDerVersion As New List(Of Katalog)
            ' Each access to DatensaetzeAusgewaehlt rescans the grid, so the list is rebuilt twice
            ' per iteration. The ticks cannot change during this loop, so index and count stay
            ' consistent.
            For index = 0 To DatensaetzeAusgewaehlt.Count - 1
                Dim katalogVersion As KatalogVersion = DatensaetzeAusgewaehlt(index)
                _dateninhaltsabhaengigesWECHSELTextFaerben = True
                '- WECHSEL kennzeichnen
                If index > 0 Then
                    ' From the second version on, the first line gets an RTF page break in
                    ' SeitenWECHSELrtf, and the value is emptied again after that line. For
                    ' example, with version A (3 lines) and version B (2 lines), A's lines carry
                    ' an empty string, B's first line carries the page break and B's second line
                    ' is empty.
                    _akt_datensatz = "{\rtf1{\page { }}}"
                End If
                'Arbeitsbereich/Arbeitsumgebung/Teilbereich ggf. ausschreiben
                Dim _arbeitsbereichWechsel As Boolean = True
                Dim _arbeitsumgebungWechsel As Boolean = True
                Dim _vorg_arbeitsbereich As String = ""
                Dim _vorg_arbeitsumgebung As String = ""
                Dim _teilbereichWechsel As Boolean = True
                Dim _vorg_teilbereich As String = ""
                Dim _brotkrumenTeile As New List(Of String)
                Dim _vorg_brotkrumen As String = ""
                Dim _brotkrumenWechsel As Boolean = True

                Dim _katalogZeilen As List(Of KatalogZeile) = katalogVersion.KatalogZeilen
                ' With the filter checkbox ticked, only the lines passing the current catalog
                ' filter are used. If none remain, the version gets no version row, its catalog is
                ' not collected and the line loop below adds nothing.
                If ChkFilterAnwenden.Checked Then
                    _katalogZeilen = FilterAuswertung.KatalogFilter.KatalogZeilenFiltern(_katalogZeilen)
                End If

                'Katalogversion
                If _katalogZeilen.Count > 0 Then
                    With katalogVersion
                        'Katalogdaten-Table mit gefilterten Datensätzen befüllen
                        _dtVersionen.Rows.Add(.Id,
                                       .KatalogId,
                                       .Bezeichnung,
                                       .Kommentar,
                                       .VersionsNummer,
                                       .Bearbeitungsstatus.ToDescription,
                                       .AktivStatus.ToDescription,
                                       If(Not .ErstelltAm Is Nothing, .ErstelltAm.Value.ToString("dd.MM.yyyy  HH:mm"), ""),
                                       Benutzer.BenutzerlisteNameZuIdErmitteln(.ErstelltDurchBenutzerId),
                                       If(Not .GeaendertAm Is Nothing, .GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm"), ""),
                                       Benutzer.BenutzerlisteNameZuIdErmitteln(.GeaendertDurchBenutzerId))

                        ' Each catalog is collected once even when several ticked versions belong
                        ' to it, so KatalogId stays unique in the catalog table.
                        Dim _bezugsKatalog As Katalog = (From k In Katalog.Kataloge Where k.Id = .KatalogId).FirstOrDefault
                        If Not _katalogeDerVersion.Contains(_bezugsKatalog) Then _katalogeDerVersion.Add(_bezugsKatalog)
                    End With 'katalogVersion
                End If

                For i As Integer = 0 To _katalogZeilen.Count - 1
                    Dim _vorgang As KatalogZeile = _katalogZeilen(i)
                    '- Zunächst die oberen Ebenen auf inhaltliche Zuordnung setzen
                    If Not _vorgang.Arbeitsbereich = _vorg_arbeitsbereich Then
                        _arbeitsbereichWechsel = True
                    End If
                    If Not _vorgang.Arbeitsumgebung = _vorg_arbeitsumgebung Then
                        _arbeitsumgebungWechsel = True
                    End If
                    If Not _vorgang.Teilbereich = _vorg_teilbereich Then
                        _teilbereichWechsel = True
                    End If
                    _brotkrumenTeile.Clear()
                    ' Line breaks become spaces, double spaces are halved in a single pass and the
                    ' ends are trimmed, so "Halle", CR, LF, "A" becomes "Halle A". Empty parts are
                    ' left out of the breadcrumb.
                    Dim aktBrotkrumen As String = _vorgang.Arbeitsbereich.Replace(vbCr, " ").Replace(vbLf, " ").Replace("  ", " ").Trim
                    If Not aktBrotkrumen = "" Then
                        _brotkrumenTeile.Add(aktBrotkrumen)
                    End If
                    aktBrotkrumen = _vorgang.Arbeitsumgebung.Replace(vbCr, " ").Replace(vbLf, " ").Replace("  ", " ").Trim
                    If Not aktBrotkrumen = "" Then
                        _brotkrumenTeile.Add(aktBrotkrumen)
                    End If
                    aktBrotkrumen = _vorgang.Teilbereich.Replace(vbCr, " ").Replace(vbLf, " ").Replace("  ", " ").Trim
                    If Not aktBrotkrumen = "" Then
                        _brotkrumenTeile.Add(aktBrotkrumen)
                    End If
                    ' For example, Arbeitsbereich "Lager", an empty Arbeitsumgebung and
                    ' Teilbereich "Regal" give "Lager > Regal". Unlike the level flags, which use
                    ' the raw values, the breadcrumb change is judged on these normalized texts.
                    Dim _tmp As String = String.Join(" > ", _brotkrumenTeile.ToArray)
                    'Brotkrumen befüllen
                    If Not _tmp = _vorg_brotkrumen Then _brotkrumenWechsel = True
                    ' Values are added by position, so their order must match the column
                    ' definitions of the Zeilen table. Missing dates become empty strings, and
                    ' user ids are turned into names.
                    _dtZeilen.Rows.Add(_vorgang.Id _
                                    , _vorgang.KatalogVersionId _
                                    , _dateninhaltsabhaengigesWECHSELTextFaerben _
                                    , _akt_datensatz _
                                    , _vorgang.Arbeitsbereich _
                                    , _arbeitsbereichWechsel _
                                    , _vorgang.Arbeitsumgebung _
                                    , _arbeitsumgebungWechsel _
                                    , _vorgang.Teilbereich _
                                    , _teilbereichWechsel _
                                    , _tmp _
                                    , _brotkrumenWechsel _
                                    , _vorgang.Gefaehrdung _
                                    , _vorgang.GefaehrdungTEXT _
                                    , _vorgang.Schutzmassnahmen _
                                    , _vorgang.SchutzmassnahmenTEXT _
                                    , _vorgang.Infotexte _
                                    , _vorgang.InfotexteTEXT _
                                    , _vorgang.Kommentar _
                                    , If(Not _vorgang.ErstelltAm Is Nothing, _vorgang.ErstelltAm.Value.ToString("dd.MM.yyyy  HH:mm"), "") _
                                    , Benutzer.BenutzerlisteNameZuIdErmitteln(_vorgang.ErstelltDurchBenutzerId) _
                                    , If(Not _vorgang.GeaendertAm Is Nothing, _vorgang.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm"), "") _
                                    , Benutzer.BenutzerlisteNameZuIdErmitteln(_vorgang.GeaendertDurchBenutzerId))


                    ' Stores this line's values for the comparisons on the next line. It also
                    ' resets all per-line flags, including the first-line marker and the page
                    ' break text.
                    _vorg_arbeitsbereich = _vorgang.Arbeitsbereich
                    _vorg_arbeitsumgebung = _vorgang.Arbeitsumgebung
                    _vorg_teilbereich = _vorgang.Teilbereich
                    _arbeitsbereichWechsel = False
                    _arbeitsumgebungWechsel = False
                    _teilbereichWechsel = False
                    _vorg_brotkrumen = _tmp
                    _brotkrumenWechsel = False
                    _dateninhaltsabhaengigesWECHSELTextFaerben = False
                    _akt_datensatz = ""
                Next

            Next 'VORGANG

            'Kataloge
            For Each katalog In _katalogeDerVersion
                'Katalogdaten-Table mit gefilterten Datensätzen befüllen
                _dtKatalog.Rows().Add(katalog.Id,
                                       katalog.KatalogTyp.ToDescription,
                                       katalog.Branche.ToDescription,
                                       katalog.KatalogThema,
                                       katalog.Bezeichnung,
                                       katalog.AktivStatus.ToDescription,
                                       If(Not katalog.ErstelltAm Is Nothing, katalog.ErstelltAm.Value.ToString("dd.MM.yyyy  HH:mm"), ""),
                                       Benutzer.BenutzerlisteNameZuIdErmitteln(katalog.ErstelltDurchBenutzerId),
                                       If(Not katalog.GeaendertAm Is Nothing, katalog.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm"), ""),
                                       Benutzer.BenutzerlisteNameZuIdErmitteln(katalog.GeaendertDurchBenutzerId))
            Next

            '- Mit den geänderten/gefilterten Datensäzen nun den Bericht binden
            Dim _dataset As New DataSet("ReportDaten")
            ' The relations need all three tables in the same DataSet. This constructor also
            ' creates constraints, which require unique parent keys and a parent row for every
            ' child value; the collection logic above provides both.
            _dataset.Tables.AddRange({_dtKatalog, _dtVersionen, _dtZeilen})
            _dataset.Relations.Add(New DataRelation("Kataloge_Versionen",
                                                          _dtKatalog.Columns("KatalogId"),
                                                          _dtVersionen.Columns("KatalogId")))
            _dataset.Relations.Add(New DataRelation("Versionen_Zeilen",
                                                          _dtVersionen.Columns("VersionId"),
                                                          _dtZeilen.Columns("VersionId")))
            For Each b In Berichte
                ' Each report receives the whole DataSet with an empty second argument.
                b.DatenBinden(_dataset, "")
            Next 'berichte.datenbinden
            ' Kept so that the Word export can reuse exactly this data.
            _berichtDaten = _dataset
            r.SetValues(True, Nothing)
        Catch ex As Exception
            r.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Bereitstellen der Daten: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")

        End Try
        Return r
    End Function
    ''' <summary>
    ''' Zuletzt bereitgestellte Berichtsdaten, für die Dateiausgabe zur Weiterverarbeitung.
    ''' </summary>
    Private _berichtDaten As DataSet

    ''' <summary>
    ''' Schreibt die bereitgestellten Berichtsdaten als Word-Dokument (.docx), je Tabelle eine Word-Tabelle mit Kopfzeile.
    ''' </summary>
    Private Function BerichtDatenBereitstellenUndNachWordAusgeben(zielPfad As String) As ReturnValue
        NLogger.Log.Trace("")
        Dim r As New ReturnValue(False, "")
        Try
            ' Fails with a message when no data has been bound yet in this dialog.
            If _berichtDaten Is Nothing Then Return New ReturnValue(False, "Es wurden keine Daten bereitgestellt.")
            ' Turns any cell into XML-safe text. Nothing and DBNull become an empty string, and
            ' characters such as < and & become entities.
            Dim esc = Function(s As Object) Security.SecurityElement.Escape(If(s Is Nothing OrElse IsDBNull(s), "", s.ToString))
            ' Builds one Word table row with one cell per value; xml:space preserve keeps leading
            ' and trailing spaces of the text.
            Dim zeile = Function(werte As IEnumerable(Of Object)) "<w:tr>" & String.Concat(werte.Select(Function(w) "<w:tc><w:p><w:r><w:t xml:space=""preserve"">" & esc(w) & "</w:t></w:r></w:p></w:tc>")) & "</w:tr>"
            Dim body As New Text.StringBuilder
            For Each dt As DataTable In _berichtDaten.Tables
                ' Nur Textspalten ohne RTF: die Klartextfassungen (…TEXT) stehen daneben.
                Dim spalten = dt.Columns.Cast(Of DataColumn).Where(Function(c) Not dt.Rows.Cast(Of DataRow).Any(Function(dr) dr(c).ToString.StartsWith("{\rtf"))).ToList
                ' Each table appears as a paragraph holding its name, followed by a Word table
                ' whose first row lists the column names.
                body.Append("<w:p><w:r><w:t>" & esc(dt.TableName) & "</w:t></w:r></w:p><w:tbl>")
                body.Append(zeile(spalten.Select(Function(c) CObj(c.ColumnName))))
                For Each dr As DataRow In dt.Rows
                    body.Append(zeile(spalten.Select(Function(c) dr(c))))
                Next
                body.Append("</w:tbl>")
            Next
            ' ZipArchiveMode.Create cannot open an existing file, so any old file at the target is
            ' removed first.
            If IO.File.Exists(zielPfad) Then IO.File.Delete(zielPfad)
            Using zip = IO.Compression.ZipFile.Open(zielPfad, IO.Compression.ZipArchiveMode.Create)
                ' Writes one package part as UTF-8 without a byte order mark.
                Dim eintrag = Sub(name As String, inhalt As String)
                                  Using w As New IO.StreamWriter(zip.CreateEntry(name).Open(), New Text.UTF8Encoding(False))
                                      w.Write(inhalt)
                                  End Using
                              End Sub
                ' Declares the package content types: .rels and .xml parts by default, and the
                ' main document part explicitly.
                eintrag("[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/word/document.xml"" ContentType=""application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml""/></Types>")
                ' The package relationship pointing to word/document.xml, through which Word
                ' locates the document body.
                eintrag("_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""word/document.xml""/></Relationships>")
                eintrag("word/document.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:body>" & body.ToString & "</w:body></w:document>")
            End Using
            r.SetValues(True, "")
        Catch ex As Exception
            r.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return r
    End Function

    Private Sub BerichteAusgeben()
        NLogger.Log.Trace("")
        ' Only the first report is output. It receives the calling thread, which is the worker
        ' thread when started from Drucken and the UI thread from Vorschau or Design.
        Berichte(0).Ausgeben(Threading.Thread.CurrentThread)
    End Sub

    Private Sub BtnDateiausgabeClick(sender As Object, e As EventArgs)
        Drucken(pdfAusgabe:=True)
    End Sub
    Private Sub BtnDruckenClick(sender As Object, e As EventArgs)
        Drucken(pdfAusgabe:=False)
    End Sub
    Private Sub BtnVorschauClick(sender As Object, e As EventArgs)
        Vorschau()
    End Sub
    Private Sub BtnDesignClick(sender As Object, e As EventArgs)
        Design(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The button text doubles as state. While it contains "auswählen", a click ticks every
    ''' displayed version and switches the text to "Alle abwählen"; otherwise all ticks are cleared.
    ''' Changing either text changes this toggle.
    ''' </summary>
    Private Sub BtnAlleAuswaehlenClick(Sender As Object, e As EventArgs)
        Try
            If BtnAlleAuswaehlen.Text.Contains("auswählen") Then
                ' Passing the displayed list through the setter ticks every row whose id is in it.
                DatensaetzeAusgewaehlt = DatensaetzeAngezeigt
                BtnAlleAuswaehlen.Text = "Alle abwählen"
            Else
                DatensaetzeAusgewaehlt = New List(Of KatalogVersion)
                BtnAlleAuswaehlen.Text = "Alle auswählen"
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
End Class
