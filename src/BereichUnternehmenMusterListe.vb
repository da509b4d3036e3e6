''' <summary>
''' Shows loaded organisation units in a filterable grid and offers opening, copying, importing and
''' exporting of patterns from buttons and menus. Initialisieren and DatenLaden fill the branch
''' combo box, then the grid, then set which buttons and menu items are enabled from the current
''' user's rights and branch roles. UnternehmensListe keeps the full loaded list, while the grid
''' shows only entries passing the branch, date and active filters. The selected grid row is the
''' source for opening, copying and single export. The HandleEvents flag blocks selection handling
''' while the grid is rebuilt, and event handlers are attached once, after the first load.
''' </summary>
Public Class BereichUnternehmenMusterListe


#Region "Eigenschaften & Member"

    ''' <summary>
    ''' Eigenschaft auf Änderungen im Steuerelement
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Replaced as a whole on each grid load with every entry read from the database, including
    ''' those the filters keep out of the grid; copying and the export of all current patterns read
    ''' from it, not from the grid.
    ''' </summary>
    Public UnternehmensListe As New List(Of Organisationseinheit)

#End Region

#Region "Events"

    ''' <summary>
    ''' Event, das ausgelöst wird, wenn ein Unternehmen geöffnet werden soll
    ''' </summary>
    ''' <param name="id">Id des zu öffnenden Unternehmens</param>
    Public Event UnternehmenOeffnen(id As Integer)

#End Region

#Region "Methoden"

#Region "Initialisierung/Deinitialisierung"


    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    Sub New()
        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        CtlExtender.SetOriginalAutoScrollMinSize(Me, Me.AutoScrollMinSize)

    End Sub

    ''' <summary>
    ''' Initialisiert das Steuerelement
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            ' Init runs only on the first call; later calls reload the branch list and the grid
            ' and recompute the enabled menu items.
            If Not IstInitialisiert Then
                Init()
            End If
            BranchenAuswahlLaden()
            UnternehmenslisteLaden()

            ' Menüfunktionen einrichten
            AnzeigeUmschalten()
            ' Handlers are attached only after the first load, so filling the combo box and grid
            ' does not fire them. They are attached only once, since attaching a handler again
            ' would run it twice per event.
            If Not IstInitialisiert Then
                AddHandlers()
                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Eigenschaft, die den Status der Initialisierung liefert
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    ''' <summary>
    ''' False while UnternehmenslisteLaden rebuilds the grid, so selection changes caused by
    ''' clearing and adding rows do not recompute the menu rights; that method's Finally block sets
    ''' it back to True.
    ''' </summary>
    Private Property HandleEvents As Boolean = False

#End Region

#Region "EventHandler"

    ''' <summary>
    ''' Opening and copying share one handler for button and menu item, and the grid's
    ''' SelectionChanged goes to DgvUnternehmen_RowEnter. This must run only once per instance.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler Me.VisibleChanged, AddressOf Me_VisibleChanged
        AddHandler CboFilterBranche.SelectedIndexChanged, AddressOf CboBranche_Changed
        AddHandler DtpFilterBearbeitetDatum.SelectedDateChanged, AddressOf DtpFilterBearbeitetDatum_SelectedDateChanged
        AddHandler ChkFilterAktiv.CheckedChanged, AddressOf ChkFilterAktiv_CheckedChanged
        AddHandler DgvUnternehmen.Enter, AddressOf DgvUnternehmen_Activated
        AddHandler DgvUnternehmen.SelectionChanged, AddressOf Me.DgvUnternehmen_RowEnter
        AddHandler DgvUnternehmen.KeyDown, AddressOf Me.DgvUnternehmen_PreventEnter
        AddHandler DgvUnternehmen.KeyUp, AddressOf Me.DgvUnternehmen_KeyUp
        AddHandler DgvUnternehmen.CellDoubleClick, AddressOf Me.DgvUnternehmen_CellDoubleClick
        AddHandler BtnMuOeffnen.Click, AddressOf Me.BtnMuOeffnen_Click
        AddHandler BtnMuKopieren.Click, AddressOf Me.BtnMuKopieren_Click
        AddHandler MiUebersicht_Aktualisieren.Click, AddressOf Me.BtnUNListAktualisieren_Click
        AddHandler MiUebersicht_Import_Musterdatei.Click, AddressOf Me.MiUebersicht_Import_Musterdatei_Click
        AddHandler MiUebersicht_Export_Pruefen.Click, AddressOf Me.MiUebersicht_Export_Pruefen_Click
        AddHandler MiUebersicht_Export_KommentareAusgeben.Click, AddressOf Me.MiUebersicht_Export_KommentareAusgeben_Click
        AddHandler MiUebersicht_Export_AlleAktiven.Click, AddressOf Me.MiUebersicht_Export_AlleAktiven_Click
        AddHandler MiUebersicht_Export_Auswahl.Click, AddressOf Me.MiUebersicht_Export_Auswahl_Click
        AddHandler MiUebersicht_Export_AlleAngezeigten.Click, AddressOf Me.MiUebersicht_Export_AlleAngezeigten_Click
        AddHandler MiMuster_Oeffnen.Click, AddressOf Me.BtnMuOeffnen_Click
        AddHandler MiMuster_Kopieren.Click, AddressOf Me.BtnMuKopieren_Click
    End Sub

#End Region

#Region "Auslesen und Setzen der als Steuerelement benötigten Daten"

    ''' <summary>
    ''' Eigenschaft, die die Id des aktuell ausgewählten Unternehmens enthält
    ''' </summary>
    Private Property AusgewaehlteUnternehmenId As Integer
        Get
            ' Reads the id from the first selected row. Returns 0 when no row is selected and -1
            ' when reading fails, so callers that test Id > 0 treat both as no selection.
            Dim id As Integer = 0
            Try
                If DgvUnternehmen.SelectedRows.Count > 0 AndAlso DgvUnternehmen.SelectedRows(0).Index >= 0 Then
                    id = CInt(DgvUnternehmen.Item(Col_MU_Id.Index, DgvUnternehmen.SelectedRows(0).Index).Value)
                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
                id = -1
            End Try

            Return id
        End Get
        Set(id As Integer)
            ' Walks rows in order: rows before the match are deselected, the first row whose id
            ' cell equals the value is selected, and rows after it are left as they were. Cells
            ' hold the id as text because rows are added from a String array, so the comparison
            ' converts between text and number.
            For Each row As DataGridViewRow In DgvUnternehmen.Rows
                If row.Cells(Col_MU_Id.Index).Value = id Then
                    row.Selected = True
                    Return
                End If
                row.Selected = False
            Next
        End Set
    End Property

#Region "Name der Datengrid-Spalten"

#End Region

#End Region

#Region "Daten"


#Region "Laden und Speichern"

    Private Sub DatenAendern(aendern As Boolean)

        DatenGeaendert = aendern
    End Sub

    ''' <summary>
    ''' Reloads the branch combo box, which resets the branch filter to '(alle)', then the grid and
    ''' the enabled menu items, under a wait cursor that Finally restores. Both load methods report
    ''' their own errors by dialog, so the failure result here largely carries exceptions from
    ''' AnzeigeUmschalten.
    ''' </summary>
    Public Function DatenLaden() As ReturnValue
        NLogger.Log.Trace("")
        Dim retval As New ReturnValue(True, "")

        Me.Cursor = Cursors.WaitCursor

        Try

            ' Branchenauswahl laden
            BranchenAuswahlLaden()
            UnternehmenslisteLaden()

            ' Menüfunktionen einrichten
            AnzeigeUmschalten()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            retval.SetValues(False, ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Returns a success result with an empty message without writing anything.
    ''' </summary>
    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        Dim retval As New ReturnValue(True, "")

        Return retval
    End Function

#End Region

    ''' <summary>
    ''' Raises UnternehmenOeffnen only for a positive id, so no selection (0) and a failed read (-1)
    ''' do nothing; subscribers decide what opening means.
    ''' </summary>
    Public Sub AusgewaehltesUntenehmenOeffnen()
        NLogger.Log.Trace("")
        Dim Id = AusgewaehlteUnternehmenId
        Try
            If Id > 0 Then
                ' Bereich um Unternehmen zu bearbeiten anzeigen 
                RaiseEvent UnternehmenOeffnen(Id)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Public Sub AusgewaehltesUntenehmenKopieren()
        NLogger.Log.Trace("")
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim Id = AusgewaehlteUnternehmenId
            If Id > 0 Then
                ' The entry is looked up in UnternehmensListe and must be flagged as a company; if
                ' it is not found there, nothing happens and no message is shown.
                Dim Unternehmen = UnternehmensListe.Where(Function(o) o.Id = Id And o.IstUnternehmen).FirstOrDefault
                If Unternehmen IsNot Nothing Then
                    Dim copy = Unternehmen.Copy(True, True, True, True, False)
                    ' The copy gets its creation, change and lock stamps cleared, so it carries
                    ' none of the source's audit or lock data.
                    copy.ErstelltAm = Nothing
                    copy.ErstelltDurchBenutzerId = Nothing
                    copy.GeaendertAm = Nothing
                    copy.GeaendertDurchBenutzerId = Nothing
                    copy.GesperrtAm = Nothing
                    copy.GesperrtDurchBenutzerId = Nothing
                    ' The new Stand is the old numeric one plus 1, at least 2. Examples: "3" gives
                    ' "4"; "0" is raised to 1 and gives "2"; "abc" is not numeric and gives "2";
                    ' "2.5" is numeric but TryParse fails and sets v to 0, raised to 1, giving
                    ' "2".
                    Dim v As Integer = 1
                    If IsNumeric(copy.Stand) Then
                        Integer.TryParse(copy.Stand, v)
                        If v < 1 Then v = 1
                    End If
                    copy.Stand = CStr(v + 1)
                    ' Appends two line breaks and a note with time, source version (only if
                    ' non-blank) and user name (only if known). The outer Trim drops the leading
                    ' breaks when the original comment was empty.
                    copy.Kommentar = (copy.Kommentar.Trim & vbCrLf & vbCrLf & "Kopiert am " & Now.ToString("dd.MM.yyyy  HH:mm") & If(Unternehmen.Stand.Trim <> "", " von Version '" & Unternehmen.Stand.Trim & "'", "") & If(AktuellerBenutzer IsNot Nothing, " durch " & AktuellerBenutzer.Benutzername, "") & ".").Trim
                    ' The copy is marked new and handed to the master data area of the main
                    ' window, which is then shown via UnterbereichAnzeigen. The caret is placed
                    ' after the name text before that box gets focus, so typing extends the
                    ' existing name.
                    copy.AktivStatus = Globales.AktivStatus.Neu
                    Hauptfenster.BereichUnternehmen1.BereichUnternehmenStammdaten1.NeuesUnternehmenKopieAnlegen(copy)
                    Hauptfenster.BereichUnternehmen1.UnterbereichAnzeigen(Hauptfenster.BereichUnternehmen1.MiStammdaten)
                    Hauptfenster.BereichUnternehmen1.BereichUnternehmenStammdaten1.TxtBezeichnung1.Select(Hauptfenster.BereichUnternehmen1.BereichUnternehmenStammdaten1.TxtBezeichnung1.Text.Length, 0)
                    Hauptfenster.BereichUnternehmen1.BereichUnternehmenStammdaten1.TxtBezeichnung1.Select()
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren des Unternehmens: " & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Import/Export"
    Private Sub ImportierenAusDatei()
        NLogger.Log.Trace("")
        ' ImportPfad is shared state: it points at the chosen file during the import calls and is
        ' put back to its previous value in Finally, even after an error.
        Dim _importPfad = ImportPfad
        Try
            Dim pi As New PathInfo()
            pi.OpenFileDialog("", "", "Datei auswählen", Nothing)
            ' Cancelling the dialog, choosing a path that is not an existing file, or finding no
            ' importable pattern ends the import without any message.
            If pi.IsExistingFile Then
                ImportPfad = pi.FullPath
                Dim importDateien = MusterZumImportVerfuegbar(True)
                If importDateien.Count > 0 Then
                    ' Runs with the VorhandeneDeaktivieren option. A failed result shows its
                    ' message; success shows a completion note.
                    Dim retval As ReturnValue = MusterImportieren(importDateien, ImportAbgleichOption.VorhandeneDeaktivieren)
                    If retval = False Then
                        AuswahlDialog.SingleUse("Fehler beim Import der Muster: " & vbCrLf & retval.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
                    Else
                        AuswahlDialog.SingleUse("Import abgeschlossen.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Import")
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Import: " & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
        Finally
            ImportPfad = _importPfad
        End Try
    End Sub

    Private Sub ExportPruefen()
        NLogger.Log.Trace("")
        Try
            ' ExportPruefen and ExportKommentareAusgeben open the same modal dialog and differ
            ' only in which tab is preselected.
            Dim dlg As New MusterExportVorbereiten()
            dlg.Tabs.SelectedTab = dlg.TabExportPruefen
            dlg.ShowDialog()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Prüfen der Muster zum Export: " & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    Private Sub ExportKommentareAusgeben()
        NLogger.Log.Trace("")
        Try
            Dim dlg As New MusterExportVorbereiten()
            dlg.Tabs.SelectedTab = dlg.TabKommentareAusgeben
            dlg.ShowDialog()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler bei der Ausgabe der Muster-Kommentare zum Export: " & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    Private Sub ExportAlleAktive()
        NLogger.Log.Trace("")
        Me.Cursor = Cursors.WaitCursor
        Try
            ' A failed check does not block the export by itself: the user is asked whether to
            ' cancel, the default answer is 'Ja', and only 'Nein' continues. The early Return
            ' still passes through Finally, so the cursor is restored.
            If Not MusterZumExportPruefen().Success Then
                If AuswahlDialog.SingleUse("Es sind mögliche Probleme beim Export erkannt worden. Bitte führen Sie vor dem Export die Funktion 'Export-Daten prüfen' aus, um Fehler zu finden und sie ggf. zu beseitigen." & vbCrLf &
                                                       "Wollen Sie den Export abbrechen?",
                                                       New List(Of String) From {"Ja", "Nein"}, "Ja", "Ja", "Export abbrechen?") = "Ja" Then
                    Return
                End If
            End If

            Dim exportDefinitionen As New List(Of ImExportDateiDefinition)
            Dim def As ImExportDateiDefinition
            ' Candidates come from UnternehmensListe, so everything loaded is considered
            ' regardless of the grid filters. An entry is kept when flagged as pattern with status
            ' Aktuell. With no candidates, no export runs and no message appears.
            For Each unternehmen In UnternehmensListe
                If unternehmen.IstMuster And unternehmen.AktivStatus = AktivStatus.Aktuell Then
                    def = New ImExportDateiDefinition(unternehmen)
                    exportDefinitionen.Add(def)
                End If
            Next

            If exportDefinitionen.Count > 0 Then
                ' On success, the result message holds the export location that is shown to the
                ' user.
                Dim retval As ReturnValue = MusterExportieren(exportDefinitionen)
                If retval = False Then
                    AuswahlDialog.SingleUse("Fehler beim Export der Muster: " & retval.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Export")
                Else
                    AuswahlDialog.SingleUse("Export abgeschlossen. Muster exportiert nach: " & vbCrLf & retval.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Export")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Exportieren der Muster: " & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ExportAuswahl()
        NLogger.Log.Trace("")
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim Id = AusgewaehlteUnternehmenId
            If Id > 0 Then
                ' The selected entry is reloaded from its id and exported as is, without the
                ' pattern and status test the other two exports apply. No selection or a failed
                ' read (-1) shows a hint instead.
                Dim Unternehmen = New Organisationseinheit(Id)
                Dim def As New ImExportDateiDefinition(Unternehmen)
                Dim retval As ReturnValue = MusterExportieren(New List(Of ImExportDateiDefinition) From {def})
                If retval = False Then
                    AuswahlDialog.SingleUse("Fehler beim Export der Muster: " & retval.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Export")
                Else
                    AuswahlDialog.SingleUse("Export abgeschlossen. Muster exportiert nach: " & vbCrLf & retval.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Export")
                End If
            Else
                AuswahlDialog.SingleUse("Es ist aktuell kein Muster gewählt.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Auswahl nötig")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Exportieren der Muster: " & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ExportAlleAngezeigten()
        NLogger.Log.Trace("")
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim ID As Integer = 0
            ' Unlike ExportAlleAktive, this goes through the grid rows, so only entries passing
            ' the current filters are considered. Each one is reloaded from its id before the
            ' pattern and Aktuell test.
            If DgvUnternehmen.Rows.Count > 0 Then
                Dim exportDefinitionen As New List(Of ImExportDateiDefinition)
                Dim def As ImExportDateiDefinition
                For Each row As DataGridViewRow In DgvUnternehmen.Rows
                    ID = CInt(row.Cells(Col_MU_Id.Index).Value)
                    If ID > 0 Then
                        Dim Unternehmen = New Organisationseinheit(ID)
                        If Unternehmen.IstMuster And Unternehmen.AktivStatus = AktivStatus.Aktuell Then
                            def = New ImExportDateiDefinition(Unternehmen)
                            exportDefinitionen.Add(def)
                        End If
                    End If
                Next
                ' Runs even when no row qualified, passing an empty list.
                Dim retval As ReturnValue = MusterExportieren(exportDefinitionen)
                If retval = False Then
                    AuswahlDialog.SingleUse("Fehler beim Export der Muster: " & retval.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Export")
                Else
                    AuswahlDialog.SingleUse("Export abgeschlossen. Muster exportiert nach: " & vbCrLf & retval.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Export")
                End If
            Else
                AuswahlDialog.SingleUse("Es ist aktuell keine Muster angezeigt.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Auswahl nötig")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Exportieren der Muster: " & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Anzeige und Datengrid-Handling"


    Public Sub BranchenAuswahlLaden()
        NLogger.Log.Trace("")
        Try
            ' Builds the list as: '(alle)' with -1, the Keine entry with 0, every other branch
            ' sorted by its description, and the Sonstige entry last with 999. -1 is the value the
            ' grid filter and AnzeigeUmschalten read as no branch chosen.
            Dim BrancheList As New List(Of KeyValuePair(Of String, Integer))
            For Each br As Globales.Branche In [Enum].GetValues(GetType(Globales.Branche))
                If br <> Globales.Branche.Keine And br <> Globales.Branche.Sonstige Then
                    BrancheList.Add(New KeyValuePair(Of String, Integer)(Globales.ToDescription(CType(br, System.Enum)), br))
                End If
            Next
            BrancheList = BrancheList.OrderBy(Function(kvp) kvp.Key).ToList

            BrancheList.Insert(0, New KeyValuePair(Of String, Integer)(Globales.ToDescription(Globales.Branche.Keine), 0))
            ' Inserting '(alle)' at index 0 after Keine moves Keine to index 1.
            BrancheList.Insert(0, New KeyValuePair(Of String, Integer)("(alle)", -1))

            BrancheList.Add(New KeyValuePair(Of String, Integer)(Globales.ToDescription(Globales.Branche.Sonstige), 999))

            ' Daten an Combobox binden und Anzeige-Element setzen
            CboFilterBranche.DisplayMember = "Key"
            CboFilterBranche.ValueMember = "Value"
            ' Selecting index 0 resets the filter to '(alle)' on every call. Once AddHandlers has
            ' run, replacing the source and the index can raise SelectedIndexChanged and so reload
            ' the grid through CboBranche_Changed.
            CboFilterBranche.DataSource = New BindingSource(BrancheList, Nothing)
            CboFilterBranche.SelectedIndex = 0
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Die Branchen konnten nicht geladen werden", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    Public Sub UnternehmenslisteLaden()
        NLogger.Log.Trace("")
        Try
            HandleEvents = False
            DgvUnternehmen.Rows.Clear()

            ' Datengrid so einstellen, dass es programmatisch gefüllt werden
            DgvUnternehmen.AutoGenerateColumns = False          ' die Spalten dürfen beim Laden nicht automatisch erzeugt werden
            DgvUnternehmen.SelectionMode = DataGridViewSelectionMode.FullRowSelect  ' jede Zeile einzeln anwählbar, aber nur eine
            DgvUnternehmen.MultiSelect = False
            DgvUnternehmen.StandardTab = True                   ' Tab soll doch normales Element weitergehen, nicht in Tabelle gehen
            DgvUnternehmen.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None  ' Beim Initialisieren die Reihenhöhe absolut lassen (sonst zu langsam)
            DgvUnternehmen.AllowUserToAddRows = False
            DgvUnternehmen.AllowUserToDeleteRows = False
            DgvUnternehmen.AllowUserToResizeColumns = True
            DgvUnternehmen.AllowUserToResizeRows = True
            DgvUnternehmen.AllowUserToOrderColumns = False      ' Das Sortieren der Spalten wollen wir verhindern

            ' Unternehmen laden - auch die Mustervorlagen
            UnternehmensListe = Organisationseinheit.ListeLadenAusDB(0, 1, False, False)
            For Each o In UnternehmensListe
                ' Wenn eine Branche gewählt ist, nur die Muster der gewählten Branche anzeigen
                If CboFilterBranche.SelectedValue > -1 AndAlso o.Branche <> CboFilterBranche.SelectedValue Then Continue For
                ' Wenn ein Bearbeitungsdatum angegeben ist, muss die letzte Bearbeitung nach dem Datum erfolgt sein, ansonsten ignorieren (Select nicht fortsetzen)
                If DtpFilterBearbeitetDatum.SelectedDate.HasValue AndAlso o.GeaendertAm.HasValue AndAlso o.GeaendertAm.Value.Date <= DtpFilterBearbeitetDatum.SelectedDate.Value.Date Then Continue For
                ' Wenn Aktiv gefiltert wird, nur die aktiven Muster anzeigen
                If ChkFilterAktiv.Checked AndAlso o.AktivStatus <> AktivStatus.Aktuell Then Continue For
                ' Unternehmen zur Liste hinzufügen
                Dim Bezeichnung1 As String = o.Bezeichnung1
                ' A blank name is replaced by a placeholder holding the id, so the next check lets
                ' the entry through and it still gets a row.
                If Bezeichnung1.Trim = "" Then Bezeichnung1 = "(kein Namen [ID " & o.Id.ToString & "])"
                ' Columns in order: id, branch description, name, Stand, status description and
                ' the name of the user holding the lock.
                If Bezeichnung1.Trim <> "" Then DgvUnternehmen.Rows.Add(New String() {CStr(o.Id), ToDescription(o.Branche), Bezeichnung1, o.Stand, ToDescription(o.AktivStatus), Benutzer.BenutzerlisteNameZuIdErmitteln(o.GesperrtDurchBenutzerId)})
            Next

            ' The empty-list label is hidden first and shown only when no row was added. With
            ' rows, the selection moves to AktuellesUnternehmen's id when one is set; otherwise,
            ' assigning 0 runs the setter over all rows, deselecting each row whose id is not 0.
            LblUnternehmenslisteLeer.Visible = False
            If DgvUnternehmen.Rows.Count = 0 Then
                LblUnternehmenslisteLeer.BringToFront()
                LblUnternehmenslisteLeer.Visible = True
            ElseIf AktuellesUnternehmen IsNot Nothing Then
                AusgewaehlteUnternehmenId = AktuellesUnternehmen.Id
            Else
                AusgewaehlteUnternehmenId = 0
            End If

            ' Größe der Reihen initialisieren nach erfolgtem Laden (beim Laden dauert dies viel zu lange)
            DgvUnternehmen.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells

        Catch ex As Exception
            ' On failure the grid is emptied so it does not show a partial list; HandleEvents is
            ' restored in Finally either way.
            NLogger.Log.Error(ex)
            ' Datengrid löschen
            DgvUnternehmen.Rows.Clear()
            AuswahlDialog.SingleUse("Fehler beim Laden der Unternehmensliste: " & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Fehler")
        Finally
            HandleEvents = True
        End Try
    End Sub

    Public Sub AnzeigeUmschaltenAusgewaehltesUnternehmen()
        NLogger.Log.Trace("")
        ' Menüfunktionen einrichten
        Dim BrancheCode As Integer = -1
        Dim Id = AusgewaehlteUnternehmenId
        If Id > 0 Then
            Dim unternehmen As New Organisationseinheit(Id)
            If unternehmen.BrancheCode.HasValue Then
                BrancheCode = unternehmen.BrancheCode.Value
            End If
        End If
        AnzeigeUmschalten(BrancheCode)
    End Sub
    Public Sub AnzeigeUmschalten(Optional branchenCode As Integer = -1)
        NLogger.Log.Trace("")

        ' Was darf der Benutzer sonst noch so?

        ' Standard: Kann alles anzeigen und hat zunächst keine Berechtigungen
        Dim AnzeigeOperator As Boolean = True
        Dim AnzeigeChefredakteur As Boolean = False
        Dim AnzeigeAdmin As Boolean = False
        Dim AnzeigeSuperuser As Boolean = False

        ' Superusers skip all checks and get every flag through AnzeigeAdmin. For others, a
        ' missing user or a Berechtigung below 1 removes operator rights, and the remaining flags
        ' are only set for operators.
        If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung <> BenutzerBerechtigung.SuperUser Then
            If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung < 1 Then AnzeigeOperator = False

            ' The -1 default means the caller gave no branch, so the filter's value is used; with
            ' '(alle)' selected it stays -1 and grants no Chefredakteur flag.
            If branchenCode = -1 Then
                branchenCode = CInt(CboFilterBranche.SelectedValue)
            End If
            If AnzeigeOperator Then

                ' Wenn keine gültige Branche gewählt: keine Rechte
                If branchenCode > -1 Then
                    ' Wenn unterschiedliche Rechte bestehen, je nach Branche entscheiden
                    If AktuellerBenutzer IsNot Nothing Then
                        ' Redakteur and Chefredakteur roles in the chosen branch both set
                        ' AnzeigeChefredakteur; other roles leave it False.
                        Select Case AktuellerBenutzer.BranchenRollen.RolleErmitteln(CType(branchenCode, Branche))
                            Case BenutzerRolle.Keine
                                AnzeigeChefredakteur = False
                            Case BenutzerRolle.Redakteur, BenutzerRolle.Chefredakteur
                                AnzeigeChefredakteur = True
                        End Select
                    End If
                Else
                    AnzeigeChefredakteur = False
                End If

                ' Nur wenn es Chefredakteur-Rechte geben darf, prüft das einzelne Rolle
                If AktuellerBenutzer IsNot Nothing Then
                    ' AnzeigeSuperuser is set when the user is Chefredakteur in any branch,
                    ' independent of the chosen one.
                    For Each br As Branche In [Enum].GetValues(GetType(Branche))
                        If AktuellerBenutzer.BranchenRollen.RolleErmitteln(br) = BenutzerRolle.Chefredakteur Then
                            AnzeigeSuperuser = True
                            Exit For
                        End If
                    Next
                End If
            End If
        Else
            AnzeigeAdmin = True
        End If
        If AnzeigeAdmin Then
            AnzeigeOperator = True
            AnzeigeChefredakteur = True
            AnzeigeSuperuser = True
            AnzeigeAdmin = True
        End If

        ' Generelle Selektierbarkeit je nach Suchergebnis prüfen
        BtnMuOeffnen.Enabled = True
        BtnMuNeu.Enabled = AnzeigeOperator
        BtnMuKopieren.Enabled = AnzeigeOperator

        MiMuster_Oeffnen.Enabled = True
        MiMuster_Neu.Enabled = AnzeigeOperator
        MiMuster_Kopieren.Enabled = AnzeigeOperator And AnzeigeChefredakteur

        MiUebersicht.Enabled = True
        MiUebersicht_Aktualisieren.Enabled = True
        MiUebersicht_Import.Enabled = True
        MiUebersicht_Export.Enabled = True

        MiUebersicht_Import_Musterdatei.Enabled = AnzeigeAdmin

        MiUebersicht_Export_AlleAktiven.Enabled = AnzeigeSuperuser
        MiUebersicht_Export_AlleAngezeigten.Enabled = AnzeigeSuperuser
        MiUebersicht_Export_Auswahl.Enabled = AnzeigeSuperuser
        MiUebersicht_Export_Pruefen.Enabled = True
        MiUebersicht_Export_KommentareAusgeben.Enabled = True

    End Sub

#End Region

#End Region


#Region "Eventhandler"

#Region "Events durch Panel, Tabcontrol, Datensteuerelement"


    ''' <summary>
    ''' Hiding the control does nothing. Showing it reloads the grid and then takes the menu rights
    ''' from the selected entry's branch rather than from the filter.
    ''' </summary>
    Private Sub Me_VisibleChanged(sender As Object, e As System.EventArgs)
        ' Nur aktualisieren, wenn das Element angezeigt wird und die Netzwerk-Fassung oder der Redaktionsmodus aktiv ist
        If Me.Visible AndAlso (ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Or AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion) Then
            UnternehmenslisteLaden()
            AnzeigeUmschaltenAusgewaehltesUnternehmen()
        End If
    End Sub

    ''' <summary>
    ''' Full reload, which also resets the branch filter to '(alle)'.
    ''' </summary>
    Private Sub BtnUNListAktualisieren_Click(sender As Object, e As EventArgs)
        DatenLaden()
    End Sub

    ''' <summary>
    ''' Filter changes rebuild the grid and recompute rights from the filter's branch.
    ''' </summary>
    Private Sub CboBranche_Changed(sender As Object, e As EventArgs)
        UnternehmenslisteLaden()
        AnzeigeUmschalten()

    End Sub
    Private Sub DtpFilterBearbeitetDatum_SelectedDateChanged(sender As Object, e As EventArgs)
        ' Only clearing the date or picking a day before today reloads; picking today or a later
        ' day leaves the grid unchanged.
        If Not DtpFilterBearbeitetDatum.SelectedDate.HasValue OrElse DtpFilterBearbeitetDatum.SelectedDate.Value.Date < Today Then
            UnternehmenslisteLaden()
            AnzeigeUmschalten()
        End If
    End Sub

    Private Sub ChkFilterAktiv_CheckedChanged(sender As Object, e As EventArgs)
        UnternehmenslisteLaden()
        AnzeigeUmschalten()
    End Sub

    Private Sub DgvUnternehmen_Activated(sender As Object, e As EventArgs)
        'Zeilenauswahl erzwingen wenn Fokus unklar und Zeilen vorhanden
        If DgvUnternehmen.Rows.Count > 0 Then DgvUnternehmen.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Hooked to SelectionChanged, not RowEnter; skipped while HandleEvents is False during a
    ''' reload.
    ''' </summary>
    Private Sub DgvUnternehmen_RowEnter(sender As Object, e As EventArgs)
        If HandleEvents Then
            AnzeigeUmschaltenAusgewaehltesUnternehmen()
        End If
    End Sub

    ''' <summary>
    ''' KeyDown swallows Enter so the grid does not act on it, such as moving to the next row. KeyUp
    ''' then opens the entry still selected on the row the user chose.
    ''' </summary>
    Private Sub DgvUnternehmen_PreventEnter(sender As Object, e As KeyEventArgs)
        ' Verhindern, dass bei Enter dieser Tastendruck an die Datengridview weitergegeben wird
        If e.KeyValue = Keys.Enter Then e.Handled = True
    End Sub
    Private Sub DgvUnternehmen_KeyUp(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            e.Handled = True
            AusgewaehltesUntenehmenOeffnen()
        End If
    End Sub
    Private Sub DgvUnternehmen_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        AusgewaehltesUntenehmenOeffnen()
    End Sub

    Private Sub BtnMuOeffnen_Click(sender As Object, e As EventArgs)
        AusgewaehltesUntenehmenOeffnen()
    End Sub
    Private Sub BtnMuKopieren_Click(sender As Object, e As EventArgs)
        AusgewaehltesUntenehmenKopieren()
    End Sub

    ''' <summary>
    ''' The grid is reloaded after the import attempt, even when it was cancelled or failed.
    ''' </summary>
    Private Sub MiUebersicht_Import_Musterdatei_Click(sender As Object, e As EventArgs)
        ImportierenAusDatei()
        DatenLaden()
    End Sub
    Private Sub MiUebersicht_Export_Pruefen_Click(sender As Object, e As EventArgs)
        ExportPruefen()
    End Sub
    Private Sub MiUebersicht_Export_KommentareAusgeben_Click(sender As Object, e As EventArgs)
        ExportKommentareAusgeben()
    End Sub
    Private Sub MiUebersicht_Export_AlleAktiven_Click(sender As Object, e As EventArgs)
        ExportAlleAktive()
    End Sub
    Private Sub MiUebersicht_Export_Auswahl_Click(sender As Object, e As EventArgs)
        ExportAuswahl()
    End Sub
    Private Sub MiUebersicht_Export_AlleAngezeigten_Click(sender As Object, e As EventArgs)
        ExportAlleAngezeigten()
    End Sub

#End Region

#End Region


End Class
