' Lets the user tick risk assessments in a grid, choose which parts to include, and send them to
' preview, printer, PDF file or report design. Assigning DatensaetzeAngezeigt fills the grid, and
' DatensaetzeAusgewaehlt reads or sets the tick boxes by matching Ids. Preview, print and design
' first rebuild the report list and a DataSet of company, organisation structure, assessments,
' rows, images and documents in BerichtDatenBereitstellenUndBinden. Each then sets the report
' flags and calls BerichteAusgeben. Preview and print check the user's choices in
' AuswahlUeberpruefen first. The Berichte list, the displayed records and the option checkboxes
' are the state these steps share.
Imports GefBu.Komponenten
Imports combit.Reporting

Public Class Druckdialog

    Inherits BasisForm

    ''' <summary>
    ''' Rebuilt on every BerichtDatenBereitstellenUndBinden call: the old reports are disposed, the
    ''' list is emptied and exactly one new report is added. The loops in Vorschau, Drucken and
    ''' Design set flags on every entry, but BerichteAusgeben only outputs Item(0).
    ''' </summary>
    Property Berichte() As List(Of Report) = New List(Of Report)
    ''' <summary>
    ''' Backing list for the grid. Each grid row keeps only the record's Id in ColZeileId, and
    ''' DatensaetzeAusgewaehlt turns ticked rows back into objects by looking that Id up here.
    ''' </summary>
    Private Property _DatensaetzeAngezeigt() As List(Of GefaehrdungsBeurteilung) = New List(Of GefaehrdungsBeurteilung)
    ''' <summary>
    ''' Assigning a list replaces the backing list and rebuilds the grid at once, clearing all
    ''' ticks. Changing the returned list in place does not refresh the grid.
    ''' </summary>
    Public Property DatensaetzeAngezeigt() As List(Of GefaehrdungsBeurteilung)
        Get
            Return _DatensaetzeAngezeigt
        End Get
        Set(datensaetze As List(Of GefaehrdungsBeurteilung))
            _DatensaetzeAngezeigt = datensaetze
            DatensaetzeAnzeigen()
        End Set
    End Property
    ''' <summary>
    ''' Builds a new list on every read by walking the grid rows in their current display order, so
    ''' a user sort changes the output order. Ticked rows whose Id is not in the displayed list are
    ''' skipped. If an exception occurs it is logged and the records collected so far are returned.
    ''' </summary>
    Public Property DatensaetzeAusgewaehlt() As List(Of GefaehrdungsBeurteilung)
        Get
            Dim result As List(Of GefaehrdungsBeurteilung) = New List(Of GefaehrdungsBeurteilung)
            Try
                Dim wert As GefaehrdungsBeurteilung
                For zeilenindex = 0 To DgvDatensatzAuswahl.Rows.Count - 1
                    ' The cell holds the Id as text (see DatensaetzeAnzeigen), and the assignment
                    ' to Integer converts it, e.g. "42" becomes 42.
                    Dim DatensatzId As Integer = DgvDatensatzAuswahl.Rows(zeilenindex).Cells(ColZeileId.Name).Value
                    If CType(DgvDatensatzAuswahl.Rows(zeilenindex).Cells(ColAuswahl.Name).Value, Boolean) = True Then
                        ' With duplicate Ids in the displayed list, FirstOrDefault means only the
                        ' first matching object is returned for every ticked row carrying that Id.
                        wert = _DatensaetzeAngezeigt.Where(Function(b) b.Id = DatensatzId).FirstOrDefault
                        If wert IsNot Nothing Then
                            result.Add(wert)
                        End If
                    End If
                Next
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            Return result
        End Get
        Set(value As List(Of GefaehrdungsBeurteilung))
            ' The setter stores nothing; it only rewrites the tick column, so the next read
            ' reflects the ticks it set.
            DatensaetzeAuswaehlen(value)
        End Set
    End Property

#Region "Konstruktor"

    ''' <summary>
    ''' Becomes True once grid settings and handlers are in place; the constructor is the only code
    ''' that reads it.
    ''' </summary>
    Private Property IstInitialisiert() As Boolean = False

    ''' <summary>
    ''' Sets up the grid and wires all event handlers exactly once per form instance, after the
    ''' designer has created the controls they refer to.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If Not IstInitialisiert Then

            'Datagrids konfigurieren
            DataGridEinstellungenVornehmen()
            'Steuerelemente mit Methoden bzw. Ereignissen verknüpfen
            AddHandlers()
            'Initialisierung abgeschlossen
            IstInitialisiert = True
        End If

        ' The design button is made visible only when the JV_DEBUG_DEV flag is True; otherwise it
        ' keeps the visibility set in the designer.
        If JV_DEBUG_DEV = True Then BtnDesign.Visible = True

    End Sub

    'Einige Einstellungen für die DataGrid vornehmen
    Private Sub DataGridEinstellungenVornehmen()
        'Basis-Einstellungen
        DgvDatensatzAuswahl.AutoGenerateColumns = False
        ' Full-row selection with MultiSelect off means at most one row is current; the Enter,
        ' Space and click handlers toggle the tick of that row.
        DgvDatensatzAuswahl.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' Cells cannot be edited by typing or by the built-in checkbox click; tick values change
        ' only through the handlers in AddHandlers and through DatensaetzeAuswaehlen.
        DgvDatensatzAuswahl.EditMode = DataGridViewEditMode.EditProgrammatically
        DgvDatensatzAuswahl.MultiSelect = False
        DgvDatensatzAuswahl.StandardTab = True
        ' This None value is replaced further down by DisplayedCells, which is the mode that stays
        ' in effect.
        DgvDatensatzAuswahl.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        ' With no new-row placeholder, Rows.Count equals the number of records, so the loops over
        ' Rows.Count never meet an empty row without an Id.
        DgvDatensatzAuswahl.AllowUserToAddRows = False
        DgvDatensatzAuswahl.AllowUserToDeleteRows = False
        DgvDatensatzAuswahl.AllowUserToResizeColumns = True
        DgvDatensatzAuswahl.AllowUserToResizeRows = True
        DgvDatensatzAuswahl.AllowUserToOrderColumns = False

        'Spezifische Einstellungen vornehmen
        DgvDatensatzAuswahl.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells

    End Sub

    ''' <summary>
    ''' Handlers are additive, so this must run only once per instance; a second call would make
    ''' every click and key fire its action twice.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace()
        Try

            'Ausgabebuttons
            AddHandler BtnDateiausgabe.Click, Sub() Drucken(True)
            ' The print button calls Drucken with the default pdfAusgabe = False, while the file
            ' button above passes True to ask for a PDF target.
            AddHandler BtnDrucken.Click, Sub() Drucken()
            AddHandler BtnVorschau.Click, Sub() Vorschau()
            ' Design's parameters are not read, so Nothing is passed for both.
            AddHandler BtnDesign.Click, Sub() Design(Nothing, Nothing)

            'Esc-Handler
            AddHandler Me.KeyUp,
                Sub(sender As Object, e As KeyEventArgs)
                    If e.KeyCode = Keys.Escape Then Me.Close()
                End Sub

            'Spalten der GridView (richtigen Wert zum Sortieren)
            AddHandler DgvDatensatzAuswahl.Sorted,
                Sub(sender As Object, e As EventArgs)
                    ' Sorting by the tick column is redirected to the hidden index column in the
                    ' same direction, so rows return to their original list order, or its reverse.
                    ' The inner Sort raises Sorted again, but SortedColumn is then ColSortierung,
                    ' so there is no further redirect.
                    If DgvDatensatzAuswahl.SortedColumn.Equals(ColAuswahl) Then
                        If ColAuswahl.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                            DgvDatensatzAuswahl.Sort(ColSortierung, System.ComponentModel.ListSortDirection.Ascending)
                        Else
                            DgvDatensatzAuswahl.Sort(ColSortierung, System.ComponentModel.ListSortDirection.Descending)
                        End If
                    End If
                End Sub

            AddHandler DgvDatensatzAuswahl.SortCompare,
                Sub(sender As Object, e As DataGridViewSortCompareEventArgs)
                    If e.Column.Index = ColSortierung.Index Then
                        ' Cells hold text, so the default comparison would order "10" before "2".
                        ' Parsing both values compares them as numbers: "2" against "10" gives -1.
                        ' The values come from the running index written in DatensaetzeAnzeigen.
                        e.SortResult = Integer.Parse(e.CellValue1.ToString()).CompareTo(Integer.Parse(e.CellValue2.ToString()))
                        ' Handled tells the grid to use SortResult instead of its own comparison;
                        ' other columns keep default sorting.
                        e.Handled = True
                    End If
                End Sub

            'Verlassen des Datagrids => Selektierte Zelle abwählen
            AddHandler Me.DgvDatensatzAuswahl.Leave,
                Sub(sender As Object, e As EventArgs)
                    NLogger.Log.Trace()
                    Try
                        ' When focus leaves the grid, the selection and current cell are removed
                        ' so no row stays highlighted. With CurrentCell cleared, Enter or Space
                        ' does nothing until a cell is current again.
                        Dim senderGrid As DataGridView = TryCast(sender, DataGridView)
                        If senderGrid IsNot Nothing Then
                            senderGrid.ClearSelection()
                            senderGrid.CurrentCell = Nothing
                        End If
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                End Sub

            'Enter-Taste innerhalb des Datagridviews abfangen
            AddHandler Me.DgvDatensatzAuswahl.KeyDown,
                Sub(sender As Object, e As KeyEventArgs)
                    ' Marking Enter as handled on KeyDown stops the grid's default move to the
                    ' next row, so the KeyUp handler toggles the row the user was on.
                    If e.KeyValue = Keys.Enter Then e.Handled = True
                End Sub

            AddHandler DgvDatensatzAuswahl.KeyUp,
                Sub(sender As Object, e As KeyEventArgs)
                    ' Enter or Space flips the tick of the current row; with no current cell the
                    ' key is only marked handled.
                    If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Space Then
                        If DgvDatensatzAuswahl.CurrentCell IsNot Nothing Then
                            DgvDatensatzAuswahl.Rows(DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value = Not DgvDatensatzAuswahl.Rows(DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value
                        End If
                        e.Handled = True
                    End If
                End Sub

            AddHandler DgvDatensatzAuswahl.CellClick,
                Sub(sender As Object, e As DataGridViewCellEventArgs)
                    ' Index -1 is a header row or column, so clicks on headers never toggle
                    ' anything. Only clicks inside the tick column flip the value.
                    If e.RowIndex > -1 And e.ColumnIndex > -1 Then
                        If e.ColumnIndex = ColAuswahl.Index Then
                            DgvDatensatzAuswahl.Rows(e.RowIndex).Cells(ColAuswahl.Name).Value = Not DgvDatensatzAuswahl.Rows(e.RowIndex).Cells(ColAuswahl.Name).Value
                        End If
                    End If
                End Sub

            'Weitere Buttons
            AddHandler BtnAlleAuswaehlen.Click,
                Sub()
                    Try
                        ' The button text is the state: text containing "auswählen" means the next
                        ' click selects all. Because "abwählen" does not contain that word, the
                        ' two texts alternate. Ticking rows by hand does not change the text, so
                        ' it can disagree with the grid.
                        If Me.BtnAlleAuswaehlen.Text.Contains("auswählen") Then
                            'Alle auswählen
                            DatensaetzeAusgewaehlt = DatensaetzeAngezeigt
                            Me.BtnAlleAuswaehlen.Text = "Alle Beurteilungen abwählen"
                        Else
                            'Alle abwählen
                            DatensaetzeAusgewaehlt = New List(Of GefaehrdungsBeurteilung)
                            Me.BtnAlleAuswaehlen.Text = "Alle Beurteilungen auswählen"
                        End If
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                End Sub

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Rebuilds the grid from _DatensaetzeAngezeigt, dropping earlier ticks. Each record gets its
    ''' position in the list as a sort key, and the grid is then sorted by that key. For example,
    ''' records at positions 0, 1 and 2 receive "0", "1" and "2" and appear in list order.
    ''' </summary>
    Private Sub DatensaetzeAnzeigen()
        Try
            DgvDatensatzAuswahl.Rows.Clear()
            Dim index As Integer = 0
            For Each datensatz In _DatensaetzeAngezeigt
                ' Values are placed by position, so their order must match the column order
                ' defined in the designer (AutoGenerateColumns is off). The String array turns
                ' False, the Id and the index into text, e.g. "False", "42", "0".
                DgvDatensatzAuswahl.Rows.Add(New String() {False, datensatz.Bezeichnung, datensatz.Id, datensatz.Brotkrumen, index})
                index += 1
            Next

            'Gridview sortieren
            DgvDatensatzAuswahl.Sort(ColSortierung, System.ComponentModel.ListSortDirection.Ascending)

            'Buttons deaktivieren, wenn keine Beurteilungen im Grid enthalten sind
            If _DatensaetzeAngezeigt.Count = 0 Then
                ' With an empty list, the image and assessment parts are unticked and disabled. A
                ' later non-empty assignment leaves them as they are, since nothing here enables
                ' them again.
                ChkAnlagenBilder.Checked = False : ChkAnlagenBilder.Enabled = False
                ChkBeurteilungen.Checked = False : ChkBeurteilungen.Enabled = False
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' First unticks every row, then ticks each row whose Id cell equals the Id of any given
    ''' record. Records not in the grid are ignored, and duplicates tick the same row again. If the
    ''' argument is Nothing, the reset has already run before For Each fails, so the exception is
    ''' logged and all rows end up unticked.
    ''' </summary>
    Private Sub DatensaetzeAuswaehlen(ausgewaehlt As List(Of GefaehrdungsBeurteilung))
        Try
            'Reset der Auswahl im Grid
            For rowIndex = 0 To DgvDatensatzAuswahl.Rows.Count - 1
                DgvDatensatzAuswahl.Rows(rowIndex).Cells(ColAuswahl.Name).Value = False
            Next
            'Alle ausgewählten anwählen
            For Each auswahl As GefaehrdungsBeurteilung In ausgewaehlt
                For rowIndex = 0 To DgvDatensatzAuswahl.Rows.Count - 1
                    If DgvDatensatzAuswahl.Rows(rowIndex).Cells(ColZeileId.Name).Value = auswahl.Id Then
                        DgvDatensatzAuswahl.Rows(rowIndex).Cells(ColAuswahl.Name).Value = True
                    End If
                Next
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs check, data binding, flag setting and output in that order on the UI thread; each step
    ''' runs only if the previous one reports success. The wait cursor is restored in Finally on
    ''' every path.
    ''' </summary>
    Private Sub Vorschau()
        NLogger.Log.Trace()
        Try

            Me.Cursor = Cursors.WaitCursor

            'Daten noch einmal überprüfen
            If AuswahlUeberpruefen() = True Then

                'Daten aufbereiten und mit den List & Label-Berichten verbinden
                If BerichtDatenBereitstellenUndBinden() = True Then

                    'Parameter setzen
                    For Each bericht In Berichte
                        ' Flags are set after BerichtDatenBereitstellenUndBinden because that call
                        ' creates new report objects, which would not carry flags set earlier.
                        bericht.DesignMode = False
                        bericht.Vorschau = True
                    Next

                    'Ausgabe
                    BerichteAusgeben()
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler bei der Vorschau: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prints directly, or with pdfAusgabe True writes a PDF to a path the user picks. Output runs
    ''' on a separate thread that this method waits for. Check and data binding happen first,
    ''' exactly as in Vorschau.
    ''' </summary>
    Private Sub Drucken(Optional pdfAusgabe As Boolean = False)
        NLogger.Log.Trace()
        Try

            Me.Cursor = Cursors.WaitCursor

            'Daten noch einmal überprüfen
            If AuswahlUeberpruefen() = True Then

                'Daten aufbereiten und mit den List & Label-Berichten verbinden
                If BerichtDatenBereitstellenUndBinden() = True Then

                    'Paramter für die Ausgabe bestimmen
                    Dim istPdfAusgabe As Boolean = pdfAusgabe
                    ' pfad starts empty, so a PDF run always opens the save dialog below.
                    Dim pfad As String = ""
                    Dim destPathNotFound As Boolean = False
                    If pdfAusgabe = True Then
                        istPdfAusgabe = True

                        'Evtl. mehrere Ausdrucke
                        'Jeder Ausdruck (Deckblatt, OE, Einzelbeurteilung) hat seinen eigenen Bericht
                        'Bei Einzelausgaben als PDF sollen aber sämtliche Teilberichte enthalten sein.
                        'Anders als beim Ausdruck am Drucker, dann sollen aber alle Berichte nacheinander
                        'seitenweise ausgegeben werden.

                        For Each bericht In Berichte
                            ' The report objects were just created by
                            ' BerichtDatenBereitstellenUndBinden, so PdfAusgabe set here does not
                            ' carry over to a later printer run.
                            bericht.PdfAusgabe = True
                        Next
                    End If
                    For Each bericht In Berichte
                        bericht.DesignMode = False
                        bericht.Vorschau = False
                    Next


                    'Wenn PDF-Ausgabe aktiviert, dann soll die Möglichkeit bestehen, das Ziel frei anzugeben
                    If istPdfAusgabe = True Then

                        'Noch kein Pfad festgelegt => Speicherort abfragen
                        If pfad = "" Then
                            Using sfd = New SaveFileDialog()
                                With sfd
                                    .DefaultExt = ".pdf"
                                    .Filter = "PDF-Datei|*.pdf"
                                    .Title = "Speicherort angeben"

                                    ' The dialog result is not inspected; cancelling is detected
                                    ' by FileName staying empty.
                                    .ShowDialog()

                                    If .FileName <> "" Then
                                        pfad = .FileName
                                    Else
                                        AuswahlDialog.SingleUse("Die Ausgabe des Berichts wurde abgebrochen.", MessageBoxIcon.Information, "Ausgabe")
                                        ' Returning inside Try still runs Finally, so the cursor
                                        ' is reset. The new reports stay bound but nothing is
                                        ' output.
                                        Return
                                    End If
                                End With
                            End Using
                        End If

                        For Each bericht In Berichte
                            bericht.PdfAusgabe = True
                            bericht.PdfZielpfad = pfad
                        Next
                    End If

                    'Ausgabe in separatem Thread starten (damit das Programm nicht als "Nicht reagierend" eingeordnet wird)
                    Me.Cursor = Cursors.WaitCursor
                    ' Join blocks until the thread has ended. The method therefore returns only
                    ' after output is finished, and the message below follows the actual end.
                    ' BerichteAusgeben receives the worker thread as its current thread.
                    Dim ausgabeThread As New System.Threading.Thread(AddressOf Me.BerichteAusgeben)
                    ausgabeThread.Start()
                    ausgabeThread.Join()
                    Me.Cursor = Cursors.Default

                    'Info-Meldung anzeigen, wenn alles soweit geklappt hat
                    If istPdfAusgabe = True And destPathNotFound = False Then
                        ' The completion message appears only for PDF output; printer output ends
                        ' silently.
                        AuswahlDialog.SingleUse("Die Ausgabe des Berichts ist abgeschlossen.", MessageBoxIcon.Information, "Ausgabe")
                    End If

                    GC.Collect()
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Reset here so the cursor is normal while the error box is shown; Finally repeats it.
            Me.Cursor = Cursors.Default
            AuswahlDialog.SingleUse("Fehler bei der Ausgabe: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Skips AuswahlUeberpruefen, so the designer opens whatever the current checkboxes and ticks
    ''' produce, even with nothing chosen. Afterwards the flags are set back to False on every
    ''' report in the list, whether or not binding succeeded.
    ''' </summary>
    Private Sub Design(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NLogger.Log.Trace()
        Try

            If BerichtDatenBereitstellenUndBinden() = True Then

                For Each bericht In Berichte
                    'Parameter setzen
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

    Private Sub BerichteAusgeben()
        NLogger.Log.Trace()

        ' Only the first report is output, and the calling thread is passed along. Under Drucken
        ' this is the worker thread; under Vorschau and Design it is the UI thread. Berichte must
        ' already hold a report, which BerichtDatenBereitstellenUndBinden ensures on success.
        Berichte.Item(0).Ausgeben(System.Threading.Thread.CurrentThread)

    End Sub

    ''' <summary>
    ''' Success is True on three paths only: a real selection, or the user answering "Ja" to
    ''' printing the cover page alone because the grid is empty or nothing is ticked. Callers
    ''' compare the returned value with True.
    ''' </summary>
    Private Function AuswahlUeberpruefen() As ReturnValue
        NLogger.Log.Trace()
        Dim result As New ReturnValue(False, "")

        Try

            'Wurde überhaupt etwas ausgewählt?
            If ChkDeckblatt.Checked = False And ChkBeurteilungen.Checked = False And ChkAnlagenBilder.Checked = False And ChkAnlagenDokumente.Checked = False And ChkAnlagenZusatzinfos.Checked = False Then
                AuswahlDialog.SingleUse("Bitte wählen Sie aus, welche Teile der Beurteilungen sie ausgeben möchten!", MessageBoxButtons.OK, "Ausgabe")

            Else

                'Wurden die zu druckenden Datensätze ordentlich eingegrenzt? (=> Auswahl aufbereiten)
                Dim DatensaetzeAusgewaehlt As List(Of GefaehrdungsBeurteilung) = Me.DatensaetzeAusgewaehlt

                ' An empty grid is tested before an empty selection, so the user is offered the
                ' cover page on its own. Here only Deckblatt is forced on; the other options keep
                ' their state, although DatensaetzeAnzeigen has already cleared images and
                ' assessments.
                If _DatensaetzeAngezeigt.Count = 0 Then
                    'Keine Datensätze im Grid => Frage ob nur als Deckblatt drucken?
                    If AuswahlDialog.SingleUse("Es stehen keine Beurteilungen zur Auswahl. Möchten Sie nur das Deckblatt ausgeben?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Drucken") = "Ja" Then
                        Me.ChkDeckblatt.Checked = True
                        result.Success = True
                    End If

                ElseIf DatensaetzeAusgewaehlt.Count = 0 Then
                    'Kein Datensatz ausgewählt (=> nichts ausdrucken => Frage ob dann nur das Deckblatt ausdrucken?)
                    If AuswahlDialog.SingleUse("Sie haben keine Beurteilungen ausgewählt. Möchten Sie nur das Deckblatt ausgeben?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Drucken") = "Ja" Then
                        ' With records shown but none ticked, every content option is switched off
                        ' so only the cover page is produced.
                        Me.ChkDeckblatt.Checked = True
                        Me.ChkBeurteilungen.Checked = False
                        Me.ChkAnlagenBilder.Checked = False
                        Me.ChkAnlagenDokumente.Checked = False
                        Me.ChkAnlagenZusatzinfos.Checked = False
                        result.Success = True
                    End If

                Else
                    'Es wurde eine Auswahl getroffen => sie soll ausgegeben werden
                    result.Success = True

                End If

            End If

        Catch ex As Exception
            ' Marks the check as failed with the exception text, so the caller skips data binding
            ' and output.
            result.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Überprüfen der Auswahl: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try

        Return result
    End Function

    'Sämtliche zu druckenden Daten in DataTables aufbereiten und in die benötigten Berichte und Daten einbinden.
    Private Function BerichtDatenBereitstellenUndBinden() As ReturnValue
        ' Builds all report data from scratch on each call: it creates one new report, defines
        ' seven tables, fills them from the current company, checkboxes and ticked assessments,
        ' links them in a DataSet and binds that to every report. Any exception is caught, logged,
        ' shown to the user and turns the result False.
        NLogger.Log.Trace()
        Dim result As New ReturnValue(False, "")

        Try

            '--------------------
            'Berichte festlegen
            'Liste mit dem bzw. den Berichten erzeugen
            Berichte.ForEach(Sub(bericht) bericht.Dispose())
            ' Together with the Dispose call above, the list ends up holding only the report added
            ' next, so flags set by a caller before this method are lost.
            Berichte.Clear()
            ' One layout file covers cover page, organisation structure and assessments; the
            ' Ausgabe variables set below decide which parts appear.
            Berichte.Add(New Report With {.ReportName = "GefaehrdungsBeurteilung_A4quer.lst", .ReportTitel = "Gefährdungsbeurteilung", .MitDruckMenu = True, .Vorschau = True})

            '------------------------------
            'Datentabellen zusammenstellen
            '-----------------------------
            'Für die Ausgabe aufzubereitende Datensätze zusammentragen
            Dim dtUnternehmen As DataTable
            ' Table and column names travel inside the DataSet to each report's DatenBinden call,
            ' so renaming one changes what the report receives.
            dtUnternehmen = New DataTable("Unternehmen")
            dtUnternehmen.Columns.Add("UnternehmenId", GetType(Integer))
            dtUnternehmen.Columns.Add("Bezeichnung1", GetType(String))
            dtUnternehmen.Columns.Add("Bezeichnung2", GetType(String))
            dtUnternehmen.Columns.Add("Bezeichnung3", GetType(String))
            dtUnternehmen.Columns.Add("Anschrift1", GetType(String))
            dtUnternehmen.Columns.Add("Anschrift2", GetType(String))
            dtUnternehmen.Columns.Add("Anschrift3", GetType(String))
            dtUnternehmen.Columns.Add("Kommentar", GetType(String))
            dtUnternehmen.Columns.Add("Logo", GetType(String))
            ' Filled with the result of comparing the company's Branche with BuehnenUndStudios, so
            ' it is True only for that branch.
            dtUnternehmen.Columns.Add("WirksamkeitRisikoAnzeigen", GetType(Boolean))
            'Beurteilungen
            Dim dtBeurteilungen As DataTable
            ' One row per assessment that is output, linked to the single company row through
            ' UnternehmenId.
            dtBeurteilungen = New DataTable("Beurteilungen")
            dtBeurteilungen.Columns.Add("BeurteilungId", GetType(Integer))
            dtBeurteilungen.Columns.Add("UnternehmenId", GetType(Integer))
            dtBeurteilungen.Columns.Add("Bezeichnung", GetType(String))
            dtBeurteilungen.Columns.Add("ErstelltDurch", GetType(String))
            dtBeurteilungen.Columns.Add("Stand", GetType(String))
            dtBeurteilungen.Columns.Add("BearbeitungsStatus", GetType(String))
            dtBeurteilungen.Columns.Add("Brotkrumen", GetType(String))
            dtBeurteilungen.Columns.Add("ErweitertesDeckblatt", GetType(Boolean))
            dtBeurteilungen.Columns.Add("ErweitertBetriebsarzt", GetType(String))
            dtBeurteilungen.Columns.Add("ErweitertBetriebsrat", GetType(String))
            dtBeurteilungen.Columns.Add("ErweitertFasi", GetType(String))
            dtBeurteilungen.Columns.Add("ErweitertFuehrunskraft", GetType(String))
            dtBeurteilungen.Columns.Add("ErweitertMitarbeiter", GetType(String))
            dtBeurteilungen.Columns.Add("ErweitertSicherheitsbeauftragte", GetType(String))
            dtBeurteilungen.Columns.Add("ErweitertWeitere", GetType(String))
            dtBeurteilungen.Columns.Add("ErgaenzendeAngaben", GetType(String))
            'Zeilen
            Dim dtZeilen As DataTable
            ' The WECHSEL columns flag the first row where a value differs from the row before.
            ' SeitenWECHSELrtf carries a page break on the first row of the second and later
            ' assessments.
            dtZeilen = New DataTable("Zeilen")
            dtZeilen.Columns.Add("ZeileId", GetType(Integer))
            dtZeilen.Columns.Add("BeurteilungId", GetType(Integer))
            dtZeilen.Columns.Add("BeurteilungWECHSEL", GetType(Boolean))
            dtZeilen.Columns.Add("SeitenWECHSELrtf", GetType(String))
            ' Declared Integer, though the code below passes the counter as text; the DataTable
            ' converts it back, e.g. "7" to 7.
            dtZeilen.Columns.Add("ZeilennummerGeneriert", GetType(Integer))
            dtZeilen.Columns.Add("Arbeitsbereich", GetType(String))
            dtZeilen.Columns.Add("ArbeitsbereichWECHSEL", GetType(Boolean))
            dtZeilen.Columns.Add("Arbeitsumgebung", GetType(String))
            dtZeilen.Columns.Add("ArbeitsumgebungWECHSEL", GetType(Boolean))
            dtZeilen.Columns.Add("Teilbereich", GetType(String))
            dtZeilen.Columns.Add("TeilbereichWECHSEL", GetType(Boolean))
            dtZeilen.Columns.Add("Brotkrumen", GetType(String))
            dtZeilen.Columns.Add("BrotkrumenWECHSEL", GetType(Boolean))
            dtZeilen.Columns.Add("Gefaehrdung", GetType(String))
            dtZeilen.Columns.Add("Risiko", GetType(String))
            ' Receives the risk's KugelGross value for the row.
            dtZeilen.Columns.Add("RisikoGrafik", GetType(Bitmap))
            dtZeilen.Columns.Add("Anhaenge", GetType(String))
            dtZeilen.Columns.Add("BilderAnzahl", GetType(Integer))
            dtZeilen.Columns.Add("DokumenteAnzahl", GetType(Integer))
            dtZeilen.Columns.Add("Schutzmassnahmen", GetType(String))
            dtZeilen.Columns.Add("MassnahmeWann", GetType(Date))
            dtZeilen.Columns.Add("MassnahmeWer", GetType(String))
            dtZeilen.Columns.Add("MassnahmeWie", GetType(Boolean))
            dtZeilen.Columns.Add("WirksamkeitWann", GetType(Date))
            dtZeilen.Columns.Add("WirksamkeitWer", GetType(String))
            dtZeilen.Columns.Add("WirksamkeitWie", GetType(Boolean))
            dtZeilen.Columns.Add("WirksamkeitRisiko", GetType(String))
            dtZeilen.Columns.Add("WirksamkeitRisikoGrafik", GetType(Bitmap))
            dtZeilen.Columns.Add("Infotexte", GetType(String))
            dtZeilen.Columns.Add("InfotexteBefuellt", GetType(Boolean))
            'ZeilenBilder
            Dim dtZeilenBilder As DataTable
            ' One row per image of an output row, with images larger than 800 by 600 scaled down
            ' first.
            dtZeilenBilder = New DataTable("ZeilenBilder")
            dtZeilenBilder.Columns.Add("BildId", GetType(Integer))
            dtZeilenBilder.Columns.Add("ZeileId", GetType(Integer))
            dtZeilenBilder.Columns.Add("ZeilennummerGeneriert", GetType(Integer))
            dtZeilenBilder.Columns.Add("Bezeichnung", GetType(String))
            dtZeilenBilder.Columns.Add("Hinweise", GetType(String))
            dtZeilenBilder.Columns.Add("Pfad", GetType(String))
            dtZeilenBilder.Columns.Add("Inhalt", GetType(Image))
            'ZeilenDokumente
            Dim dtZeilenDokumente As DataTable
            dtZeilenDokumente = New DataTable("ZeilenDokumente")
            dtZeilenDokumente.Columns.Add("DokumentId", GetType(Integer))
            dtZeilenDokumente.Columns.Add("ZeileId", GetType(Integer))
            dtZeilenDokumente.Columns.Add("ZeilennummerGeneriert", GetType(Integer))
            dtZeilenDokumente.Columns.Add("Bezeichnung", GetType(String))
            dtZeilenDokumente.Columns.Add("Hinweise", GetType(String))
            dtZeilenDokumente.Columns.Add("Pfad", GetType(String))
            'Organisationsstruktur
            Dim dtStruktur As New DataTable("OeStruktur")
            ' A flat list of organisation units with their depth in Ebene: 0 for the company
            ' itself, then 1 to 5 for nested units, in depth-first order.
            dtStruktur.Columns.Add("OrgId", GetType(Integer))
            dtStruktur.Columns.Add("Ebene", GetType(Integer))
            dtStruktur.Columns.Add("Bezeichnung1", GetType(String))
            'OeDokumente
            Dim dtOeDokumente As DataTable
            ' Each document row repeats the name of its unit so the report needs no lookup into
            ' OeStruktur.
            dtOeDokumente = New DataTable("OeDokumente")
            dtOeDokumente.Columns.Add("DokumentId", GetType(Integer))
            dtOeDokumente.Columns.Add("OrgId", GetType(Integer))
            dtOeDokumente.Columns.Add("OrgBezeichnung1", GetType(String))
            dtOeDokumente.Columns.Add("Bezeichnung", GetType(String))
            dtOeDokumente.Columns.Add("Hinweise", GetType(String))
            dtOeDokumente.Columns.Add("Pfad", GetType(String))

            '-------------------------
            'Signifikante Daten laden
            'Unternehmen
            dtUnternehmen.Rows.Add(
                Globales.AktuellesUnternehmen.Id,
                Globales.AktuellesUnternehmen.Bezeichnung1,
                Globales.AktuellesUnternehmen.Bezeichnung2,
                Globales.AktuellesUnternehmen.Bezeichnung3,
                Globales.AktuellesUnternehmen.Anschrift1,
                Globales.AktuellesUnternehmen.Anschrift2,
                Globales.AktuellesUnternehmen.Anschrift3,
                Globales.AktuellesUnternehmen.Kommentar,
                Globales.AktuellesUnternehmen.Logo,
                Globales.AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios)

            'Struktur & Dokumente
            Dim OrgDokumente As List(Of OrganisationsDokument) = Nothing
            ' Documents are only fetched when their option is ticked; otherwise OrgDokumente stays
            ' Nothing and every document step below is skipped, while the structure rows are still
            ' added.
            If ChkOeDokumente.Checked Then
                OrgDokumente = Globales.AktuellesUnternehmen.OrganisationsDokumente
            End If
            If ChkOeStruktur.Checked = True Or ChkOeDokumente.Checked = True Then
                ' The level 0 row joins the three company names with spaces, e.g. "A", "B" and ""
                ' give "A B " with a trailing space.
                dtStruktur.Rows.Add(Globales.AktuellesUnternehmen.Id, 0, Globales.AktuellesUnternehmen.Bezeichnung1 & " " & Globales.AktuellesUnternehmen.Bezeichnung2 & " " & Globales.AktuellesUnternehmen.Bezeichnung3)
                If OrgDokumente IsNot Nothing Then
                    ' Each unit filters the whole document list by its own Id. Documents whose
                    ' OrgId matches neither the company nor any unit in the five levels walked
                    ' here do not appear.
                    For Each dokument In OrgDokumente.Where(Function(d) d.OrgId = Globales.AktuellesUnternehmen.Id).ToList()
                        dtOeDokumente.Rows.Add(dokument.Id, dokument.OrgId, Globales.AktuellesUnternehmen.Bezeichnung1, dokument.Bezeichnung, dokument.Hinweise, dokument.Pfad)
                    Next
                End If
                ' Depth first: each unit is followed by its documents and then its children, e.g.
                ' company (0), unit X (1), X's child Y (2), and only then the next level 1 unit.
                For Each ebene1Element In Globales.AktuellesUnternehmen.Organisationseinheiten
                    dtStruktur.Rows.Add(ebene1Element.Id, 1, ebene1Element.Bezeichnung1)
                    If OrgDokumente IsNot Nothing Then
                        For Each dokument In OrgDokumente.Where(Function(d) d.OrgId = ebene1Element.Id).ToList()
                            dtOeDokumente.Rows.Add(dokument.Id, dokument.OrgId, ebene1Element.Bezeichnung1, dokument.Bezeichnung, dokument.Hinweise, dokument.Pfad)
                        Next
                    End If
                    For Each ebene2Element In ebene1Element.Organisationseinheiten
                        dtStruktur.Rows.Add(ebene2Element.Id, 2, ebene2Element.Bezeichnung1)
                        If OrgDokumente IsNot Nothing Then
                            For Each dokument In OrgDokumente.Where(Function(d) d.OrgId = ebene2Element.Id).ToList()
                                dtOeDokumente.Rows.Add(dokument.Id, dokument.OrgId, ebene2Element.Bezeichnung1, dokument.Bezeichnung, dokument.Hinweise, dokument.Pfad)
                            Next
                        End If
                        For Each ebene3Element In ebene2Element.Organisationseinheiten
                            dtStruktur.Rows.Add(ebene3Element.Id, 3, ebene3Element.Bezeichnung1)
                            If OrgDokumente IsNot Nothing Then
                                For Each dokument In OrgDokumente.Where(Function(d) d.OrgId = ebene3Element.Id).ToList()
                                    dtOeDokumente.Rows.Add(dokument.Id, dokument.OrgId, ebene3Element.Bezeichnung1, dokument.Bezeichnung, dokument.Hinweise, dokument.Pfad)
                                Next
                            End If
                            For Each ebene4Element In ebene3Element.Organisationseinheiten
                                dtStruktur.Rows.Add(ebene4Element.Id, 4, ebene4Element.Bezeichnung1)
                                If OrgDokumente IsNot Nothing Then
                                    For Each dokument In OrgDokumente.Where(Function(d) d.OrgId = ebene4Element.Id).ToList()
                                        dtOeDokumente.Rows.Add(dokument.Id, dokument.OrgId, ebene4Element.Bezeichnung1, dokument.Bezeichnung, dokument.Hinweise, dokument.Pfad)
                                    Next
                                End If
                                ' Level 5 is the deepest walked; units below a level 5 unit are
                                ' not added.
                                For Each ebene5Element In ebene4Element.Organisationseinheiten
                                    dtStruktur.Rows.Add(ebene5Element.Id, 5, ebene5Element.Bezeichnung1)
                                    If OrgDokumente IsNot Nothing Then
                                        For Each dokument In OrgDokumente.Where(Function(d) d.OrgId = ebene5Element.Id).ToList()
                                            dtOeDokumente.Rows.Add(dokument.Id, dokument.OrgId, ebene5Element.Bezeichnung1, dokument.Bezeichnung, dokument.Hinweise, dokument.Pfad)
                                        Next
                                    End If
                                Next
                            Next
                        Next
                    Next
                Next
            End If

            '-----------------
            'Datenquellen laden
            'Variablen
            For Each bericht As Report In Berichte
                ' Each new report gets the company data and every output option as variables; the
                ' Id is passed with the Text type.
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Id", Globales.AktuellesUnternehmen.Id, LlFieldType.Text))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Bezeichnung1", Globales.AktuellesUnternehmen.Bezeichnung1, LlFieldType.Text))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Bezeichnung2", Globales.AktuellesUnternehmen.Bezeichnung2, LlFieldType.Text))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Bezeichnung3", Globales.AktuellesUnternehmen.Bezeichnung3, LlFieldType.Text))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Anschrift1", Globales.AktuellesUnternehmen.Anschrift1, LlFieldType.Text))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Anschrift2", Globales.AktuellesUnternehmen.Anschrift2, LlFieldType.Text))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Anschrift3", Globales.AktuellesUnternehmen.Anschrift3, LlFieldType.Text))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Kommentar", Globales.AktuellesUnternehmen.Kommentar, LlFieldType.Text))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Logo", Globales.AktuellesUnternehmen.Logo, LlFieldType.Text))
                ' The checkbox states are passed as Booleans so the layout can show or hide each
                ' section.
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.Deckblatt", ChkDeckblatt.Checked, LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.OeStruktur", ChkOeStruktur.Checked, LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.OeDokumente", ChkOeDokumente.Checked, LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.Beurteilungen", ChkBeurteilungen.Checked, LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.AnlagenBilder", ChkAnlagenBilder.Checked, LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.AnlagenDokumente", ChkAnlagenDokumente.Checked, LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.AnlagenZusatzinfos", ChkAnlagenZusatzinfos.Checked, LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.ZeilennummerGeneriert", chkZeilennummernGenerieren.Checked, LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.IndividuelleFusszeile", TxtIndividuelleFusszeile.Text, LlFieldType.Text))
                ' Passed as text in day.month.four-digit-year form instead of as a date value.
                bericht.ReportVariablen.Add(New ReportVariable("AusdruckDatum", Format(Today, "dd.MM.yyyy"), LlFieldType.Text))
            Next

            'Variablen für die Verarbeitung
            Dim ersteZeileAusgeben As Boolean = True
            ' Empty except for the first row of the second and later assessments.
            Dim rtfSeitenwechsel As String = ""

            'Fortlaufende Zeilennummerierung
            Dim ZaehlerZeilennummerGeneriert As Integer = 0

            '-------------
            'Datensätze zusammenstellen
            For beurteilungIndex As Integer = 0 To Me.DatensaetzeAusgewaehlt.Count - 1
                Dim beurteilung As GefaehrdungsBeurteilung = Me.DatensaetzeAusgewaehlt(beurteilungIndex)

                '------------- Beurteilung behandeln

                ersteZeileAusgeben = True 'reset für die Beurteilungstexte

                'Ab der zweiten Beurteilung mit einem Seitenwechsel beginnen
                If beurteilungIndex > 0 Then rtfSeitenwechsel = "{\rtf1{\page { }}}"

                'Brotkrumen der Beurteilung merken, um bei Wechsel, nach der ersten Anzeige des Bereichs zu wechseln
                'z.B. bei Teilbereichen mit Leerzeichen usw. überprüfen
                Dim BrotkrumenTaetigkeit As String = ""
                ' Hold the previous row's values for the change flags; they start empty for each
                ' assessment.
                Dim BrotkrumenLeistungseinheitTEXT As String = ""
                Dim BrotkrumenLeistungsortTEXT As String = ""

                '------------- Zeilen durchlaufen

                'Wechsel berechnen
                Dim LeistungsortWechsel As Boolean = True 'Soll beim Ausdruck dieser Zeile ein Wechsel des Leistungsorts vorliegen?
                ' All flags start True, so the first row of every assessment is marked as a change
                ' even if it repeats the previous assessment's last row. After each row they drop
                ' to False and return to True only when a value differs. Arbeitsbereich "Halle",
                ' "Halle", "Lager" gives True, False, True.
                Dim TaetigkeitWechsel As Boolean = True 'Soll beim Ausdruck dieser Zeile ein Wechsel der Tätigkeit vorliegen?
                Dim TeilbereichWechsel As Boolean = True 'Soll beim Ausdruck dieser Zeile ein Wechsel des Teilbereichs vorliegen?
                ' Reused per row to collect the non-empty, cleaned parts of the breadcrumb.
                Dim abschnittsWechselErkennbar As New List(Of String)
                ' The previous row's combined breadcrumb, compared with the current one to set
                ' BrotkrumenWechsel.
                Dim BezugsobjektBrotkrumenAnzeige As String = ""
                Dim BrotkrumenWechsel As Boolean = True

                'Vor dem Durchlaufen der Zeilen der aktuellen Beurteilung die benötigt Anzahl auswählen
                'Je nach Einstellung
                Dim GefaehrdungsZeilen As List(Of GefaehrdungsZeile) = beurteilung.GefaehrdungsZeilen
                ' Number of all rows before hiding and filtering; used only to choose the hint
                ' text below.
                Dim maxIndex As Integer = GefaehrdungsZeilen.Count

                'Zuerst die Zeilen ausblenden, die nicht ausgegeben werden sollen
                GefaehrdungsZeilen = beurteilung.GefaehrdungsZeilen.Where(Function(g) g.IstAusgeblendet = False).ToList()
                ' Number of rows left after removing hidden ones, before the optional filter.
                Dim maxIndexFiltern As Integer = GefaehrdungsZeilen.Count

                'Danach die Filter anwenden (wenn dies über die Checkbox eingestellt wurde)
                If ChkFilterAnwenden.Checked = True Then
                    ' Applied only when ticked; it works on the list with hidden rows already
                    ' removed.
                    GefaehrdungsZeilen = FilterAuswertung.BeurteilungsFilter.ZeilenFiltern(GefaehrdungsZeilen)
                End If

                'Beurteilungen ausgeben, wenn die Beurteilung Zeilen enthält
                If GefaehrdungsZeilen.Count > 0 OrElse ChkFilterLeerzeilenUnterdrücken.Checked = False Then
                    ' The assessment row is written if rows remain, or if suppression of empty
                    ' assessments is off. With suppression on, an assessment without rows gets no
                    ' Beurteilungen row and, as no placeholder is added either, no Zeilen rows.
                    dtBeurteilungen.Rows.Add(
                        beurteilung.Id,
                        Globales.AktuellesUnternehmen.Id,
                        beurteilung.Bezeichnung,
                        Personal.PersonallisteNameZuIdErmitteln(beurteilung.ErstelltDurchPersonalId),
                        beurteilung.Stand,
                        beurteilung.BearbeitungsstatusText,
                        beurteilung.Brotkrumen,
                        beurteilung.ErweitertesDeckblatt,
                        beurteilung.ErweitertBetriebsarzt,
                        beurteilung.ErweitertBetriebsrat,
                        beurteilung.ErweitertFasi,
                        beurteilung.ErweitertFuehrunskraft,
                        beurteilung.ErweitertMitarbeiter,
                        beurteilung.ErweitertSicherheitsbeauftragte,
                        beurteilung.ErweitertWeitere,
                        beurteilung.ErgaenzendeAngaben)
                End If

                'Hinweistext anfügen, wenn die Zeile leer ist (keine oder nur ausgeblendete Zeilen in der Beurteilung vorhanden, keine Zeilen herausgefiltert)
                'ABER nicht bei aktiver Option "Beurteilungen ohne zu druckende Zeilen unterdrücken", weil es ja keine Zeilen gibt.
                If GefaehrdungsZeilen.Count = 0 AndAlso ChkFilterLeerzeilenUnterdrücken.Checked = False Then
                    ' The hint text names the reason, e.g. 4 rows all hidden gives maxIndex 4 and
                    ' maxIndexFiltern 0, and so the hidden-rows text. Every branch replaces the
                    ' starting text.
                    Dim hinweisText As String = "Es können keine Zeilen angezeigt werden."
                    If maxIndex = 0 Then
                        hinweisText = "Diese Beurteilung enthält keine Zeilen."
                    ElseIf maxIndexFiltern = 0 Then
                        hinweisText = "Diese Beurteilung enthält nur ausgeblendete Zeilen."
                    Else
                        hinweisText = "Diese Beurteilung enthält nur Zeilen, die herausgefiltert wurden."
                    End If

                    'Eine Scheinzeile erzeugen, die die Vorgabedaten an die Gridview weitergibt
                    Dim zwangsId As Integer = beurteilung.Id * -1
                    ' A placeholder row so the empty assessment still prints with its hint text in
                    ' Arbeitsbereich. Its Id is the negated assessment Id, e.g. 12 becomes -12.
                    ' The code below reads its text fields, image and document lists and risk
                    ' objects, so a new GefaehrdungsZeile must provide them.
                    GefaehrdungsZeilen.Add(New GefaehrdungsZeile With {.Id = zwangsId, .GefaehrdungsbeurteilungId = beurteilung.Id, .Arbeitsbereich = hinweisText})

                End If

                'Zeilen durchlaufen
                For zeileIndex As Integer = 0 To GefaehrdungsZeilen.Count - 1

                    'Fortlaufende Zeilennummerierung
                    ZaehlerZeilennummerGeneriert += 1

                    'Gefährdungszeile auslesen
                    Dim ZielZeile As GefaehrdungsZeile = GefaehrdungsZeilen(zeileIndex)

                    'Wechsel einer Spalte erkennen und markieren
                    If ZielZeile.Arbeitsbereich <> BrotkrumenLeistungsortTEXT Then LeistungsortWechsel = True
                    ' These comparisons use the raw values, so "Halle " against "Halle" counts as
                    ' a change, unlike the cleaned breadcrumb below.
                    If ZielZeile.Arbeitsumgebung <> BrotkrumenTaetigkeit Then TaetigkeitWechsel = True
                    If ZielZeile.Teilbereich <> BrotkrumenLeistungseinheitTEXT Then TeilbereichWechsel = True

                    'Brotkrumen überprüfen
                    abschnittsWechselErkennbar.Clear()
                    ' Line breaks become spaces, one pass of doubled spaces is collapsed and the
                    ' ends are trimmed. "Halle" CR LF "2" becomes "Halle  2" and then "Halle 2"; a
                    ' run of four spaces becomes two.
                    Dim Brotkrumen_ARBEITSBEREICH As String = ZielZeile.Arbeitsbereich.Replace(vbCr, " ").Replace(vbLf, " ").Replace("  ", " ").Trim
                    If Brotkrumen_ARBEITSBEREICH <> "" Then abschnittsWechselErkennbar.Add(Brotkrumen_ARBEITSBEREICH)
                    Dim Brotkrumen_ARBEITSUMGEBUNG As String = ZielZeile.Arbeitsumgebung.Replace(vbCr, " ").Replace(vbLf, " ").Replace("  ", " ").Trim
                    If Brotkrumen_ARBEITSUMGEBUNG <> "" Then abschnittsWechselErkennbar.Add(Brotkrumen_ARBEITSUMGEBUNG)
                    Dim Brotkrumen_TEILBEREICH As String = ZielZeile.Teilbereich.Replace(vbCr, " ").Replace(vbLf, " ").Replace("  ", " ").Trim
                    If Brotkrumen_TEILBEREICH <> "" Then abschnittsWechselErkennbar.Add(Brotkrumen_TEILBEREICH)
                    ' Empty parts were left out, so "Halle", "" and "Regal" join to "Halle >
                    ' Regal".
                    Dim brotkrumenCombined As String = String.Join(" > ", abschnittsWechselErkennbar.ToArray)
                    If brotkrumenCombined <> BezugsobjektBrotkrumenAnzeige Then BrotkrumenWechsel = True

                    'List & Label-Variablen setzen
                    Dim anhaenge As String = ""
                    ' Builds the attachment summary. With generated numbering off, each image Id
                    ' follows in brackets, e.g. "2 Bilder:" then "[17]" and "[18]". With numbering
                    ' on only "2 Bilder" remains, since images are then matched through
                    ' ZeilennummerGeneriert.
                    If ZielZeile.GefaehrdungsBilder.Count > 0 Then
                        If anhaenge <> "" Then anhaenge = anhaenge & vbNewLine
                        anhaenge = anhaenge & ZielZeile.GefaehrdungsBilder.Count.ToString & " " & If(ZielZeile.GefaehrdungsBilder.Count = 1, "Bild", "Bilder")
                        If chkZeilennummernGenerieren.Checked = False Then anhaenge = anhaenge & ":" & vbNewLine

                        For Each zeilenBild In ZielZeile.GefaehrdungsBilder
                            Dim grafik As Image = zeilenBild.Grafik
                            ' maxBreite is declared inside the loop, so each image starts from 800
                            ' again.
                            Dim maxBreite As Integer = 800
                            If grafik.Width > maxBreite Or grafik.Height > 600 Then
                                ' Images wider than 800 or taller than 600 are scaled by the
                                ' smaller ratio, keeping proportions. For 1600 by 900: min(0.5,
                                ' 0.667) = 0.5 gives 800 by 450.
                                Dim faktor As Double = Math.Min(maxBreite / grafik.Width, 600 / grafik.Height)
                                Dim maxHoehe As Integer = grafik.Height * faktor
                                maxBreite = grafik.Width * faktor
                                grafik.Dispose()
                                grafik = Bild.ResizeImage(zeilenBild.Grafik, maxBreite, maxHoehe)
                                ' If resizing returns Nothing, the row uses the image from
                                ' zeilenBild.Grafik instead.
                                If grafik Is Nothing Then grafik = zeilenBild.Grafik
                            End If

                            dtZeilenBilder.Rows.Add(zeilenBild.Id, ZielZeile.Id, ZaehlerZeilennummerGeneriert.ToString, zeilenBild.Bezeichnung, zeilenBild.Hinweise, zeilenBild.Pfad, grafik)
                            If chkZeilennummernGenerieren.Checked = False Then anhaenge = anhaenge & "[" & zeilenBild.Id.ToString & "]" & vbNewLine
                        Next
                        dtZeilenBilder.DefaultView.Sort = "BildId ASC"
                        ' Sorting through DefaultView and ToTable replaces the variable with a
                        ' sorted copy. The copy is what goes into the DataSet, ordered by BildId
                        ' across all rows rather than by row.
                        dtZeilenBilder = dtZeilenBilder.DefaultView.ToTable
                    End If

                    If ZielZeile.GefaehrdungsDokumente.Count > 0 Then
                        If anhaenge <> "" Then anhaenge = anhaenge & vbNewLine
                        anhaenge = anhaenge & ZielZeile.GefaehrdungsDokumente.Count.ToString & " " & If(ZielZeile.GefaehrdungsDokumente.Count = 1, "Weitere", "Weitere")
                        If chkZeilennummernGenerieren.Checked = False Then anhaenge = anhaenge & ":" & vbNewLine

                        For Each doku In ZielZeile.GefaehrdungsDokumente
                            dtZeilenDokumente.Rows.Add(doku.Id, ZielZeile.Id, ZaehlerZeilennummerGeneriert.ToString, doku.Bezeichnung, doku.Hinweise, doku.Pfad)
                            If chkZeilennummernGenerieren.Checked = False Then anhaenge = anhaenge & "[" & doku.Id.ToString & "]" & vbNewLine
                        Next
                        dtZeilenDokumente.DefaultView.Sort = "DokumentId ASC"
                        ' Same re-sort and copy as for images, ordered by DokumentId.
                        dtZeilenDokumente = dtZeilenDokumente.DefaultView.ToTable
                    End If

                    'Infotexte?
                    If ZielZeile.InfotexteTEXT.Trim <> "" Then
                        If anhaenge <> "" Then anhaenge = anhaenge & vbNewLine
                        anhaenge = anhaenge & "Zusatzinfos"
                        If chkZeilennummernGenerieren.Checked = False Then
                            anhaenge = anhaenge & ":" & vbNewLine
                            anhaenge = anhaenge & "[" & ZielZeile.Id.ToString & "]" & vbNewLine
                        End If
                    End If

                    'Zeile anlegen und mit Inhalten ausfüllen
                    Dim risiko As String = ZielZeile.RisikoRisiko.Bezeichnung
                    ' Risk text is built in layers: the name, then for BuehnenUndStudios the
                    ' Masszahl on a new line, then Wert in parentheses if its trimmed length
                    ' exceeds one. The initial risk also gets "Spez. Verf." after a blank line for
                    ' the specific method. Name "hoch" with Wert "12" gives "hoch", then "(12)"; a
                    ' one-character Wert is left out.
                    Dim wirksamkeitRisiko As String = ZielZeile.WirksamkeitRisikoRisiko.Bezeichnung
                    If Globales.AktuellesUnternehmen IsNot Nothing AndAlso Globales.AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios Then
                        risiko = risiko & vbNewLine & ZielZeile.RisikoRisiko.Masszahl
                        wirksamkeitRisiko = wirksamkeitRisiko & vbNewLine & ZielZeile.WirksamkeitRisikoRisiko.Masszahl
                    End If
                    If ZielZeile.RisikoRisiko.Wert.Trim.Length > 1 Then risiko = risiko & vbNewLine & "(" & ZielZeile.RisikoRisiko.Wert.Trim & ")"
                    If ZielZeile.WirksamkeitRisikoRisiko.Wert.Trim.Length > 1 Then wirksamkeitRisiko = wirksamkeitRisiko & vbNewLine & "(" & ZielZeile.WirksamkeitRisikoRisiko.Wert.Trim & ")"
                    If ZielZeile.RisikoBewertungsmethode = RisikoBewertungsmethode.Spezifisch Then risiko = risiko & vbNewLine & vbNewLine & "Spez. Verf."

                    ' Values are placed by position and must follow the 30 columns of Zeilen in
                    ' order; adding a column means inserting its value at the same place.
                    dtZeilen.Rows.Add(
                        ZielZeile.Id,
                        ZielZeile.GefaehrdungsbeurteilungId,
                        ersteZeileAusgeben,
                        rtfSeitenwechsel,
                        ZaehlerZeilennummerGeneriert.ToString,
                        ZielZeile.Arbeitsbereich,
                        LeistungsortWechsel,
                        ZielZeile.Arbeitsumgebung,
                        TaetigkeitWechsel,
                        ZielZeile.Teilbereich,
                        TeilbereichWechsel,
                        brotkrumenCombined,
                        BrotkrumenWechsel,
                        ZielZeile.Gefaehrdung,
                        risiko,
                        ZielZeile.RisikoRisiko.KugelGross,
                        anhaenge,
                        ZielZeile.GefaehrdungsBilder.Count,
                        ZielZeile.GefaehrdungsDokumente.Count,
                        ZielZeile.Schutzmassnahmen,
                        ZielZeile.MassnahmeWann,
                        ZielZeile.MassnahmeWerPersonal.DisplayMember,
                        ZielZeile.MassnahmeWie,
                        ZielZeile.WirksamkeitWann,
                        ZielZeile.WirksamkeitWerPersonal.DisplayMember,
                        ZielZeile.WirksamkeitWie,
                        wirksamkeitRisiko,
                        ZielZeile.WirksamkeitRisikoRisiko.KugelGross,
                        ZielZeile.Infotexte,
                        Not String.IsNullOrEmpty(ZielZeile.InfotexteTEXT.Trim))

                    'Wechsel-Vergleichswerte setzen
                    BrotkrumenTaetigkeit = ZielZeile.Arbeitsumgebung
                    ' The current row becomes the comparison base for the next one, and all change
                    ' flags are cleared so only a differing value sets them again.
                    BrotkrumenLeistungsortTEXT = ZielZeile.Arbeitsbereich
                    BrotkrumenLeistungseinheitTEXT = ZielZeile.Teilbereich
                    LeistungsortWechsel = False
                    TaetigkeitWechsel = False
                    TeilbereichWechsel = False
                    BezugsobjektBrotkrumenAnzeige = brotkrumenCombined
                    BrotkrumenWechsel = False


                    ' Only the first row of an assessment carries the start marker and the page
                    ' break.
                    ersteZeileAusgeben = False
                    rtfSeitenwechsel = ""
                Next

            Next

            'Hinzufügen zu einem Datenset
            Dim ds As DataSet = New DataSet("ReportDaten")
            ' dtZeilenBilder and dtZeilenDokumente here are the sorted copies whenever any row had
            ' images or documents.
            ds.Tables.AddRange({dtUnternehmen, dtStruktur, dtOeDokumente, dtBeurteilungen, dtZeilen, dtZeilenBilder, dtZeilenDokumente})
            'Beziehungen einrichten
            ds.Relations.Add(New DataRelation("Unternehmen_Beurteilungen", dtUnternehmen.Columns("UnternehmenId"), dtBeurteilungen.Columns("UnternehmenId")))
            ' Adding a relation also creates a unique constraint on the parent column and a
            ' foreign key on the child. A duplicate BeurteilungId or ZeileId, or a child Id with
            ' no parent, makes Add throw, and the catch reports it. OeStruktur and OeDokumente
            ' stay unrelated tables.
            ds.Relations.Add(New DataRelation("Beurteilungen_Zeilen", dtBeurteilungen.Columns("BeurteilungId"), dtZeilen.Columns("BeurteilungId")))
            ds.Relations.Add(New DataRelation("Zeilen_Bilder", dtZeilen.Columns("ZeileId"), dtZeilenBilder.Columns("ZeileId")))
            ds.Relations.Add(New DataRelation("Zeilen_Dokumente", dtZeilen.Columns("ZeileId"), dtZeilenDokumente.Columns("ZeileId")))

            'Berichte an die Datenrelationen anbinden
            For Each bericht In Berichte
                ' Every report in the list receives the same DataSet.
                bericht.DatenBinden(ds, "")
            Next


            'Alles hat geklappt
            result.SetValues(True, Nothing)

        Catch ex As Exception
            ' On failure the list may already hold the new report without data; callers see False
            ' and do not output it.
            result.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Bereitstellen der Daten: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try

        ' Callers compare this value with True before setting report flags and starting output.
        Return result
    End Function

#End Region

End Class
