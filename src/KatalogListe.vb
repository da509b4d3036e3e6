''' <summary>
''' A user control that lists catalogs and the versions of the selected catalog in two linked grids,
''' and enables or disables catalog and version actions by the current user's rights. Initialisieren
''' fills both grids from the in-memory Katalog.Kataloge and attaches the grid and button handlers
''' once. Selecting a catalog rebuilds the version grid and recomputes button and menu states in
''' AnzeigeUmschalten. Selecting a version updates AktuelleKatalogversion. Create, edit and copy
''' actions open a modal BasisForm around a master-data control; afterwards DatenLaden reloads and
''' the edited item is reselected. HandleEvents keeps the selection handlers quiet while DatenLaden
''' rebuilds the grids.
''' </summary>
Public Class KatalogListe
    Inherits Basiselement

    ''' <summary>
    ''' Public change flag; within this class it is written only through DatenAendern.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Versions currently shown in the version grid. KatalogVersionen_ListeAnzeigen creates the
    ''' list when it is Nothing and refills it on every call, so its contents always match the last
    ''' rebuild.
    ''' </summary>
    Public Property AngezeigteKatalogversionen As List(Of KatalogVersion) = Nothing

#Region "Events"
    'Events
    Public Event KatalogGewaehlt(sender As Object, e As KatalogEventArgs)
    Public Event KatalogStammdatenAnzeigen(sender As Object, e As KatalogVersionEventArgs)
    Public Event KatalogVersionGewaehlt(sender As Object, e As KatalogVersionEventArgs)
    Public Event KatalogVersionStammdatenAnzeigen(sender As Object, e As KatalogVersionEventArgs)
    ''' <summary>
    ''' Raised by KatalogVersion_Gewaehlt_ZeilenBearbeiten (version double-click, Enter, or the rows
    ''' button). It carries a new KatalogVersion constructed from the selected version id.
    ''' </summary>
    Public Event KatalogVersionInhalteAnzeigen(sender As Object, e As KatalogVersionEventArgs)
#End Region

    ''' <summary>
    ''' Guards AddHandlers so handlers are attached only on the first Initialisieren call. If
    ''' Initialisieren ran again without it, every grid and button action would fire once per
    ''' attached copy. The VisibleChanged handler also checks it, so nothing is recomputed before
    ''' the first load.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    ''' <summary>
    ''' Starts False and becomes True only at the end of Initialisieren. DatenLaden sets it False
    ''' while rebuilding and then restores the previous value. The Enter and SelectionChanged
    ''' handlers check it, so clearing and refilling rows does not trigger selection-driven reloads.
    ''' </summary>
    Public Property HandleEvents As Boolean = False

#Region "Initialisierung"

    ''' <summary>
    ''' Only builds the designer controls; the grids stay empty until Initialisieren is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Must be called before the control is used. The order matters: the grids are filled first,
    ''' handlers are attached afterwards, and HandleEvents is switched on last.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Init()
        If IstInitialisiert = False Then

            Init()
        End If
        ' False skips Katalog.DatenLaden, so the grids show the catalogs already in memory without
        ' reloading them from the store.
        DatenLaden(False)
        If Not IstInitialisiert Then
            AddHandlers()
            IstInitialisiert = True
        End If
        ' Switched on last, so neither the initial fill nor the handler attachment triggers the
        ' selection handlers.
        Me.HandleEvents = True
    End Sub
    ''' <summary>
    ''' Wires the grids, the buttons and the control's VisibleChanged event. Each button is attached
    ''' to both MouseClick and an Enter KeyUp, so mouse and keyboard reach the same method.
    ''' </summary>
    Private Sub AddHandlers()
        ' When the grid gains focus with rows but no selected id (the getter returns 0), the first
        ' row is selected so keyboard actions have a target.
        AddHandler DgvKataloge.Enter, Sub()
                                          If HandleEvents AndAlso DgvKataloge.Rows.Count > 0 And KatalogIdGewaehlt <= 0 Then
                                              DgvKataloge.Rows(0).Selected = True
                                          End If
                                      End Sub
        ' Double-clicking a catalog row opens the catalog master-data dialog for the selected
        ' catalog.
        AddHandler DgvKataloge.CellDoubleClick, Sub(a, b) Katalog_StammdatenAnzeigen_Gewaehlt()

        ' Marking Enter as handled on KeyDown stops the DataGridView's default Enter behaviour of
        ' moving to the next row. The KeyUp handler therefore acts on the row the user was on.
        AddHandler DgvKataloge.KeyDown, Sub(sender, e)
                                            If e.KeyValue = Keys.Enter Then e.Handled = True
                                        End Sub
        ' Enter hat Doppelclick eine Etage höher geführt.
        AddHandler DgvKataloge.KeyUp, Sub(sender, e)
                                          If e.KeyValue = Keys.Enter Then
                                              e.Handled = True
                                              Katalog_StammdatenAnzeigen_Gewaehlt()
                                          End If
                                      End Sub
        ' A new catalog selection rebuilds the version list and refreshes the enabled states.
        ' HandleEvents blocks this during DatenLaden, where rows are cleared and selected
        ' programmatically.
        AddHandler DgvKataloge.SelectionChanged, Sub()
                                                     If HandleEvents Then
                                                         Katalog_Gewaehlt_ListeAnzeigen_AnzeigeUmschalten()

                                                     End If
                                                 End Sub


        ' Same first-row selection on focus as for the catalog grid, using the version id.
        AddHandler DgvKatalogVersionen.Enter, Sub()
                                                  If HandleEvents AndAlso DgvKatalogVersionen.Rows.Count > 0 And KatalogVersionIdGewaehlt <= 0 Then
                                                      DgvKatalogVersionen.Rows(0).Selected = True
                                                  End If
                                              End Sub
        ' Unlike the catalog grid, a double-click on a version opens its contents through the
        ' KatalogVersionInhalteAnzeigen event, not its master data.
        AddHandler DgvKatalogVersionen.CellDoubleClick, Sub(a, b)
                                                            KatalogVersion_Gewaehlt_ZeilenBearbeiten()
                                                        End Sub
        ' Suppresses the default move to the next row, so the KeyUp handler below works on the
        ' version the user was on.
        AddHandler DgvKatalogVersionen.KeyDown, Sub(sender, e)
                                                    If e.KeyValue = Keys.Enter Then e.Handled = True
                                                End Sub
        ' Enter hat Doppelclick eine Etage höher geführt.
        AddHandler DgvKatalogVersionen.KeyUp, Sub(sender, e)
                                                  If e.KeyValue = Keys.Enter Then
                                                      KatalogVersion_Gewaehlt_ZeilenBearbeiten()
                                                  End If
                                              End Sub
        ' Sets AktuelleKatalogversion from the selected version and refreshes the button states.
        AddHandler DgvKatalogVersionen.SelectionChanged, Sub()
                                                             If HandleEvents Then

                                                                 KatalogVersion_Gewaehlt_ListeAnzeigen_AnzeigeUmschalten()

                                                             End If
                                                         End Sub
        ' Catalog master-data button; it opens the same dialog as a double-click on a catalog row.
        AddHandler BtnKatalogBasisdatenBearbeiten.MouseClick, Sub(a, b) Katalog_StammdatenAnzeigen_Gewaehlt()
        AddHandler BtnKatalogBasisdatenBearbeiten.KeyUp, Sub(sender, e)
                                                             If e.KeyValue = Keys.Enter Then Katalog_StammdatenAnzeigen_Gewaehlt()
                                                         End Sub
        ' Opens the master-data dialog for a new, empty Katalog.
        AddHandler BtnKatalogNeu.MouseClick, Sub(a, b) Katalog_StammdatenAnzeigen_Neu()
        AddHandler BtnKatalogNeu.KeyUp, Sub(sender, e)
                                            If e.KeyValue = Keys.Enter Then Katalog_StammdatenAnzeigen_Neu()
                                        End Sub
        ' Opens the master-data dialog for the selected version.
        AddHandler BtnVersionBasisdatenBearbeiten.MouseClick, Sub(a, b) KatalogVersion_StammdatenAnzeigen_Gewaehlt()
        AddHandler BtnVersionBasisdatenBearbeiten.KeyUp, Sub(sender, e)
                                                             If e.KeyValue = Keys.Enter Then KatalogVersion_StammdatenAnzeigen_Gewaehlt()
                                                         End Sub
        ' Copies the selected version and opens the copy in the version dialog.
        AddHandler BtnVersionKopieren.MouseClick, Sub(a, b) KatalogVersion_Gewaehlt_Kopieren()
        AddHandler BtnVersionKopieren.KeyUp, Sub(sender, e)
                                                 If e.KeyValue = Keys.Enter Then KatalogVersion_Gewaehlt_Kopieren()
                                             End Sub
        ' Creates a new version of the selected catalog with the next version number and opens it
        ' in the version dialog.
        AddHandler BtnVersionNeu.MouseClick, Sub(a, b) KatalogVersion_StammdatenAnzeigen_Neu()
        AddHandler BtnVersionNeu.KeyUp, Sub(sender, e)
                                            If e.KeyValue = Keys.Enter Then KatalogVersion_StammdatenAnzeigen_Neu()
                                        End Sub
        ' Same action as a double-click on a version row: raises KatalogVersionInhalteAnzeigen.
        AddHandler BtnVersionZeilenBearbeiten.MouseClick, Sub(a, b) KatalogVersion_Gewaehlt_ZeilenBearbeiten()
        AddHandler BtnVersionZeilenBearbeiten.KeyUp, Sub(sender, e)
                                                         If e.KeyValue = Keys.Enter Then KatalogVersion_Gewaehlt_ZeilenBearbeiten()
                                                     End Sub

        ' In Redaktion mode, when the already initialised control becomes visible, the version
        ' selection is re-evaluated. This makes AktuelleKatalogversion and the button states match
        ' the grid again.
        AddHandler VisibleChanged, Sub()
                                       If AktuellerBetriebsmodus = Betriebsmodus.Redaktion AndAlso Me.Visible And IstInitialisiert Then
                                           KatalogVersion_Gewaehlt_ListeAnzeigen_AnzeigeUmschalten()
                                       End If
                                   End Sub
    End Sub


#End Region

#Region "Eigenschaften: *Gewaehlt * Geaendert"

    ''' <summary>
    ''' The getter reads the Id cell of the first selected row and returns 0 when nothing is
    ''' selected or the conversion throws (the exception is logged). The setter does nothing on an
    ''' empty grid. Otherwise it selects the row with a matching Id, falling back to row 0 when the
    ''' value is 0 or less or not found, and scrolls that row to the top. Example: ids 5, 9, 12 with
    ''' value 9 selects index 1; value 99 selects index 0.
    ''' </summary>
    Public Property KatalogIdGewaehlt As Integer
        Get
            Dim lResult As Integer = 0
            Try
                If DgvKataloge.SelectedRows.Count > 0 AndAlso DgvKataloge.SelectedRows(0).Index >= 0 Then
                    lResult = CInt(DgvKataloge.Item(Col_K_Id.Index, DgvKataloge.SelectedRows(0).Index).Value)
                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            Return lResult
        End Get
        Set(value As Integer)
            If DgvKataloge.Rows.Count > 0 Then
                Dim lRowIdx As Integer = -1
                ' Zero and negative values skip the search and go straight to the row-0 fallback.
                If value > 0 Then
                    For Each r As DataGridViewRow In DgvKataloge.Rows
                        If r.Cells(Col_K_Id.Index).Value = value Then
                            r.Selected = True
                            lRowIdx = r.Index
                            Exit For
                        Else
                            r.Selected = False
                        End If
                    Next
                End If
                If lRowIdx < 0 Then
                    lRowIdx = 0
                    DgvKataloge.Rows(0).Selected = True
                End If
                ' Scrolls the chosen row to the top of the visible area so the reselected row is
                ' in view after a rebuild.
                DgvKataloge.FirstDisplayedScrollingRowIndex = lRowIdx
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same contract as KatalogIdGewaehlt, applied to the version grid and its Id column: the
    ''' getter returns 0 without a selection, and the setter falls back to row 0.
    ''' </summary>
    Public Property KatalogVersionIdGewaehlt As Integer
        Get
            Dim lResult As Integer = 0
            Try
                If DgvKatalogVersionen.SelectedRows.Count > 0 AndAlso DgvKatalogVersionen.SelectedRows(0).Index >= 0 Then
                    lResult = CInt(DgvKatalogVersionen.Item(Col_KV_Id.Index, DgvKatalogVersionen.SelectedRows(0).Index).Value)

                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            Return lResult
        End Get
        Set(value As Integer)
            If DgvKatalogVersionen.Rows.Count > 0 Then

                Dim lRowIdx As Integer = -1
                ' Zero and negative values skip the search and go straight to the row-0 fallback.
                If value > 0 Then
                    For Each r As DataGridViewRow In DgvKatalogVersionen.Rows
                        If r.Cells(Col_KV_Id.Index).Value = value Then
                            r.Selected = True
                            lRowIdx = r.Index
                            Exit For
                        Else
                            r.Selected = False
                        End If
                    Next
                End If
                If lRowIdx < 0 Then
                    lRowIdx = 0
                    DgvKatalogVersionen.Rows(0).Selected = True
                End If
                ' Scrolls the chosen version row to the top of the visible area.
                DgvKatalogVersionen.FirstDisplayedScrollingRowIndex = lRowIdx
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the public DatenGeaendert flag.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        DatenGeaendert = aendern
    End Sub
#End Region

#Region "Daten"

    ''' <summary>
    ''' Optionally reloads all catalogs from the store, then rebuilds the catalog grid and the
    ''' version grid. Failures are reported in the returned ReturnValue rather than thrown. The
    ''' method needs the control to sit on a form, because ParentForm's cursor is set outside the
    ''' Try.
    ''' </summary>
    Public Function DatenLaden(Optional auchKatalogDatenLaden As Boolean = True) As ReturnValue
        NLogger.Log.Trace("")
        Dim lResult As New ReturnValue(True)

        Me.ParentForm.Cursor = Cursors.WaitCursor
        ' Saves the caller's HandleEvents value and restores it afterwards. Before Initialisieren
        ' finishes it therefore stays False, and after that it returns to True.
        Dim HandleEventsValueBucket As Boolean = HandleEvents
        Try
            HandleEvents = False

            ' If the store reload fails, the message is prefixed with a German explanation. Both
            ' grids are still rebuilt from whatever is in memory.
            If auchKatalogDatenLaden Then lResult = Katalog.DatenLaden(True)
            If lResult = False Then lResult.Message = "Kataloge konnten nicht neu geladen werden: " & vbCrLf & lResult.Message
            ' Catalogs are rebuilt before versions because the version list is built for the
            ' catalog that KatalogIdGewaehlt reports after the catalog grid has been refilled.
            Kataloge_ListeAnzeigen()
            KatalogVersionen_ListeAnzeigen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
            lResult.SetValues(False, ex.Message)
        Finally
            ' Restored in Finally so an exception cannot leave the selection handlers switched
            ' off.
            HandleEvents = HandleEventsValueBucket
        End Try
        ' Exceptions are caught above, so the cursor reset is reached on the error path too.
        Me.ParentForm.Cursor = Cursors.Default
        Return lResult
    End Function

    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        Dim lResult As New ReturnValue(True)
        Return lResult
    End Function

#End Region

#Region "Anzeige"
    ''' <summary>
    ''' Rebuilds the catalog grid. It remembers the current selection and sort, clears the rows,
    ''' adds a row for each catalog the filter does not exclude, restores the selection and
    ''' re-sorts. It is called only from DatenLaden, where HandleEvents is False, so the selection
    ''' changes here do not trigger the selection handlers.
    ''' </summary>
    Private Sub Kataloge_ListeAnzeigen()
        NLogger.Log.Trace("")
        Try
            Dim lSavedIdGewaehlt As Integer = KatalogIdGewaehlt

            ' Default sort when the user has not sorted: Bezeichnung, ascending. Otherwise the
            ' user's column and direction are kept across the rebuild.
            Dim lSortColumn As DataGridViewColumn = Col_K_Bezeichnung
            Dim lSortOrder As SortOrder = SortOrder.Ascending
            If DgvKataloge.SortedColumn IsNot Nothing Then
                lSortColumn = DgvKataloge.SortedColumn
                lSortOrder = DgvKataloge.SortOrder
            End If

            DgvKataloge.Rows.Clear()

            DgvKataloge.AutoGenerateColumns = False
            DgvKataloge.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DgvKataloge.MultiSelect = False
            DgvKataloge.StandardTab = True
            DgvKataloge.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            DgvKataloge.AllowUserToAddRows = False
            DgvKataloge.AllowUserToDeleteRows = False
            DgvKataloge.AllowUserToResizeColumns = True
            DgvKataloge.AllowUserToResizeRows = True

            DgvKataloge.AllowUserToOrderColumns = False

            ' Temporarily allowing added rows gives the grid a template row at NewRowIndex.
            ' Cloning it yields a row with the grid's column cells, ready for Rows.Add. It is
            ' switched off again after the loop so no blank editable row remains.
            DgvKataloge.AllowUserToAddRows = True

            For Each k In Katalog.Kataloge
                ' KatalogFiltern returns True for catalogs that must be hidden, so only those it
                ' rejects are listed.
                If Not FilterAuswertung.KatalogFilter.KatalogFiltern(k) Then
                    Dim r As DataGridViewRow = DgvKataloge.Rows(DgvKataloge.NewRowIndex).Clone
                    With r
                        .Cells(Col_K_Id.Index).Value = k.Id
                        .Cells(Col_K_Bezeichnung.Index).Value = k.Bezeichnung
                        .Cells(Col_K_Typ.Index).Value = Globales.ToDescription(k.KatalogTyp)
                        .Cells(Col_K_Thema.Index).Value = k.KatalogThema
                        ' Shows the name of the user holding the lock, resolved from the stored
                        ' user id.
                        .Cells(Col_K_GesperrtDurchBenutzerId.Index).Value = Benutzer.BenutzerlisteNameZuIdErmitteln(k.GesperrtDurchBenutzerId)

                        .Cells(Col_K_AktivStatus.Index).Value = Globales.ToDescription(k.AktivStatus)

                        DgvKataloge.Rows.Add(r)
                    End With
                End If
            Next
            DgvKataloge.AllowUserToAddRows = False
            ' The "list empty" label is hidden first and brought to the front only when no catalog
            ' passed the filter.
            LblKatalogListeLeer.Visible = False
            ' Kataloge
            If DgvKataloge.Rows.Count = 0 Then
                LblKatalogListeLeer.BringToFront()
                LblKatalogListeLeer.Visible = True

            Else
                ' The catalog of the currently open version takes precedence over the previous
                ' grid selection. This keeps the two grids consistent with AktuelleKatalogversion.
                If AktuelleKatalogversion IsNot Nothing Then
                    KatalogIdGewaehlt = AktuelleKatalogversion.KatalogId
                Else
                    KatalogIdGewaehlt = lSavedIdGewaehlt
                End If
            End If
            ' Automatic row sizing is enabled only after filling, so rows are not resized for each
            ' added row.
            DgvKataloge.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            Dim lListSortDirection As System.ComponentModel.ListSortDirection
            ' Converts the grid's SortOrder into the ListSortDirection that Sort needs;
            ' SortOrder.None becomes Ascending.
            If lSortOrder = SortOrder.Descending Then lListSortDirection = System.ComponentModel.ListSortDirection.Descending Else lListSortDirection = System.ComponentModel.ListSortDirection.Ascending
            DgvKataloge.Sort(lSortColumn, lListSortDirection)


        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the version grid for the currently selected catalog. It remembers the selected
    ''' catalog, the selected version and the sort, then lists the versions of that catalog that
    ''' pass the version filter. When it is called from the catalog selection handler, HandleEvents
    ''' is True, so the version selection made at the end fires the version SelectionChanged handler
    ''' and updates AktuelleKatalogversion.
    ''' </summary>
    Private Sub KatalogVersionen_ListeAnzeigen()
        NLogger.Log.Trace("")
        Try
            Dim lSavedIdGewaehlt As Integer = KatalogIdGewaehlt
            Dim lSavedVersionIdGewaehlt As Integer = KatalogVersionIdGewaehlt

            ' Default sort when the user has not sorted: Bezeichnung, ascending.
            Dim lSortColumn As DataGridViewColumn = Col_KV_Bezeichnung
            Dim lSortOrder As SortOrder = SortOrder.Ascending
            If DgvKatalogVersionen.SortedColumn IsNot Nothing Then
                lSortColumn = DgvKatalogVersionen.SortedColumn
                lSortOrder = DgvKatalogVersionen.SortOrder
            End If



            DgvKatalogVersionen.Rows.Clear()

            DgvKatalogVersionen.AutoGenerateColumns = False
            DgvKatalogVersionen.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DgvKatalogVersionen.MultiSelect = False
            DgvKatalogVersionen.StandardTab = True
            DgvKatalogVersionen.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            DgvKatalogVersionen.AllowUserToAddRows = False
            DgvKatalogVersionen.AllowUserToDeleteRows = False
            DgvKatalogVersionen.AllowUserToResizeColumns = True
            DgvKatalogVersionen.AllowUserToResizeRows = True


            DgvKatalogVersionen.AllowUserToOrderColumns = False


            If lSavedIdGewaehlt = -1 AndAlso KatalogIdGewaehlt > 0 Then
                lSavedIdGewaehlt = KatalogIdGewaehlt

            End If
            ' The list is reused, not replaced, so holders of the same list instance see the new
            ' contents.
            If AngezeigteKatalogversionen Is Nothing Then AngezeigteKatalogversionen = New List(Of KatalogVersion)
            AngezeigteKatalogversionen.Clear()
            ' Without a selected catalog (id 0), no versions are added and the empty label is
            ' shown below.
            If lSavedIdGewaehlt > 0 Then


                ' Scans every catalog and keeps the versions of the one whose Id matches, provided
                ' KatalogVersionFiltern(kv, Nothing) does not hide them.
                For Each k In Katalog.Kataloge
                    For Each kv In k.KatalogVersionen
                        If k.Id = lSavedIdGewaehlt Then
                            If Not FilterAuswertung.KatalogFilter.KatalogVersionFiltern(kv, Nothing) Then
                                AngezeigteKatalogversionen.Add(kv)
                            End If
                        End If
                    Next
                Next

                ' Same template-row technique as in the catalog grid: rows are cloned from
                ' NewRowIndex and the template is switched off after the loop.
                DgvKatalogVersionen.AllowUserToAddRows = True

                For Each v As KatalogVersion In AngezeigteKatalogversionen
                    Dim r As DataGridViewRow = DgvKatalogVersionen.Rows(DgvKatalogVersionen.NewRowIndex).Clone
                    With r
                        .Cells(Col_KV_Id.Index).Value = v.Id
                        .Cells(Col_KV_Bezeichnung.Index).Value = v.Bezeichnung
                        .Cells(Col_KV_VersionsNummer.Index).Value = v.VersionsNummer

                        .Cells(Col_KV_AktivStatus.Index).Value = Globales.ToDescription(v.AktivStatus)
                        .Cells(Col_KV_GesperrtDurchBenutzerId.Index).Value = Benutzer.BenutzerlisteNameZuIdErmitteln(v.GesperrtDurchBenutzerId)

                        DgvKatalogVersionen.Rows.Add(r)
                    End With
                Next
                DgvKatalogVersionen.AllowUserToAddRows = False
            End If
            LblKatalogVersionListeLeer.Visible = False
            ' Shows the empty label both when no catalog is selected and when the filter hid every
            ' version.
            If DgvKatalogVersionen.Rows.Count = 0 Then
                LblKatalogVersionListeLeer.BringToFront()
                LblKatalogVersionListeLeer.Visible = True

            Else
                ' The open version wins over the previous grid selection. When it is not in this
                ' grid, the setter falls back to row 0.
                If AktuelleKatalogversion IsNot Nothing Then

                    KatalogVersionIdGewaehlt = AktuelleKatalogversion.Id
                Else
                    KatalogVersionIdGewaehlt = lSavedVersionIdGewaehlt
                End If
            End If
            DgvKatalogVersionen.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            Dim lListSortDirection As System.ComponentModel.ListSortDirection
            ' Same SortOrder-to-ListSortDirection conversion as for catalogs.
            If lSortOrder = SortOrder.Descending Then lListSortDirection = ComponentModel.ListSortDirection.Descending Else lListSortDirection = ComponentModel.ListSortDirection.Ascending
            DgvKatalogVersionen.Sort(lSortColumn, lListSortDirection)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles a change of catalog selection. Any nonzero id counts as True in the If. The contents
    ''' button is disabled first because the version list is about to be rebuilt. The version
    ''' handler re-enables it once a version is selected.
    ''' </summary>
    Private Sub Katalog_Gewaehlt_ListeAnzeigen_AnzeigeUmschalten()
        NLogger.Log.Trace("")
        Try
            Dim lKatalogIdgewaehlt As Integer = KatalogIdGewaehlt
            Dim lKatalog As Katalog = Nothing
            If lKatalogIdgewaehlt Then
                GefBU_ALLEVAN.Hauptfenster.BereichKataloge1.Steuerungsmenu.BtnInhalte.Enabled = False
                KatalogVersionen_ListeAnzeigen()
                ' The catalog object is looked up only to get its BrancheCode for the rights
                ' check.
                lKatalog = Katalog.Kataloge.Where(Function(k) k.Id = lKatalogIdgewaehlt).FirstOrDefault
            End If
            ' With no selected catalog, or no match in Katalog.Kataloge, -1 is passed.
            ' AnzeigeUmschalten then denies version creation for non-super users.
            AnzeigeUmschalten(If(lKatalog?.BrancheCode, -1))

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles a change of version selection. It searches all catalogs for the selected version id,
    ''' takes the first match, and records both the version and its catalog.
    ''' </summary>
    Private Sub KatalogVersion_Gewaehlt_ListeAnzeigen_AnzeigeUmschalten()
        NLogger.Log.Trace("")
        Dim lKatalog As Katalog = Nothing

        Try
            Dim lKatalogVersionGewaehlt As KatalogVersion = Nothing
            Dim lKatalogIdgewaehlt As Integer = KatalogVersionIdGewaehlt
            ' Comparing an Integer with Nothing compares it with 0, so the search runs only when a
            ' version is selected.
            If lKatalogIdgewaehlt <> Nothing Then
                For Each k In Katalog.Kataloge
                    lKatalogVersionGewaehlt = k.KatalogVersionen.Where(Function(v) v.Id = lKatalogIdgewaehlt).FirstOrDefault
                    If lKatalogVersionGewaehlt IsNot Nothing Then
                        lKatalog = k
                        Exit For
                    End If
                Next
            End If
            ' Set to Nothing when no version is selected or the id is not found. The contents
            ' button is enabled only for a found version.
            AktuelleKatalogversion = lKatalogVersionGewaehlt
            GefBU_ALLEVAN.Hauptfenster.BereichKataloge1.Steuerungsmenu.BtnInhalte.Enabled = AktuelleKatalogversion IsNot Nothing

            AnzeigeUmschalten(If(lKatalog?.BrancheCode, -1))

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the catalog master-data dialog for a new Katalog instance constructed from the
    ''' selected id. Nothing happens when the id is 0.
    ''' </summary>
    Protected Friend Sub Katalog_StammdatenAnzeigen_Gewaehlt()
        NLogger.Log.Trace("")
        Try
            Dim lKatalogId As Integer = KatalogIdGewaehlt
            If lKatalogId <> Nothing Then
                Katalog_StammdatenAnzeigen(New Katalog(lKatalogId))
            End If


        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the master-data dialog with an empty Katalog for creating a new catalog.
    ''' </summary>
    Protected Friend Sub Katalog_StammdatenAnzeigen_Neu()
        NLogger.Log.Trace("")
        Katalog_StammdatenAnzeigen(New Katalog())
    End Sub
    ''' <summary>
    ''' Shows the catalog master-data control in a modal BasisForm that is disposed by Using. Escape
    ''' and Cancel close with Cancel. OK and Delete close with OK only while the control's
    ''' DatenExternNeuLaden is True; otherwise the dialog stays open. After an OK result, or
    ''' whenever that flag is set, the data is reloaded and the edited catalog is reselected.
    ''' </summary>
    Private Sub Katalog_StammdatenAnzeigen(kat As Katalog)
        NLogger.Log.Trace("")
        Try
            Using lEdtForm As New BasisForm

                With lEdtForm
                    .Text = "Katalog Basisdaten"
                    Dim lCtl As New KatalogBasisdaten With {.AngezeigterKatalog = kat, .Dock = DockStyle.Fill}
                    lCtl.Initialisieren()
                    ' The form is 20% larger than the control; for example, a 400x300 control
                    ' gives a 480x360 form. That size is also the minimum size, and
                    ' AutoScrollMinSize adds scrollbars if the content is larger.
                    .Size = New Size(lCtl.Width * 1.2, lCtl.Height * 1.2)
                    .AutoScrollMinSize = lCtl.Size
                    .MinimumSize = .Size

                    .Controls.Add(lCtl)
                    ' KeyPreview lets the form see Escape before the focused child control, so
                    ' Escape cancels from any field.
                    .KeyPreview = True
                    AddHandler .KeyUp, Sub(sender, e)
                                           If e.KeyCode = Keys.Escape Then
                                               .DialogResult = Windows.Forms.DialogResult.Cancel
                                               e.Handled = True
                                           End If
                                       End Sub
                    AddHandler lCtl.BtnCancel.MouseClick, Sub(sender, e)
                                                              .DialogResult = Windows.Forms.DialogResult.Cancel
                                                          End Sub
                    AddHandler lCtl.BtnCancel.KeyUp, Sub(sender, e)
                                                         If e.KeyCode = Keys.Enter Then
                                                             .DialogResult = Windows.Forms.DialogResult.Cancel
                                                             e.Handled = True
                                                         End If
                                                     End Sub
                    AddHandler lCtl.BtnOK.MouseClick, Sub(sender, e)
                                                          ' Setting DialogResult on a modal form closes it, so
                                                          ' a click closes the dialog only when
                                                          ' DatenExternNeuLaden is True.
                                                          If lCtl.DatenExternNeuLaden Then .DialogResult = Windows.Forms.DialogResult.OK
                                                      End Sub
                    AddHandler lCtl.BtnOK.KeyUp, Sub(sender, e)
                                                     If e.KeyCode = Keys.Enter AndAlso lCtl.DatenExternNeuLaden Then
                                                         .DialogResult = Windows.Forms.DialogResult.OK
                                                         e.Handled = True
                                                     End If
                                                 End Sub
                    AddHandler lCtl.BtnLoeschen.MouseClick, Sub(sender, e)
                                                                If lCtl.DatenExternNeuLaden Then .DialogResult = Windows.Forms.DialogResult.OK
                                                            End Sub
                    AddHandler lCtl.BtnLoeschen.KeyUp, Sub(sender, e)
                                                           If e.KeyCode = Keys.Enter AndAlso lCtl.DatenExternNeuLaden Then
                                                               .DialogResult = Windows.Forms.DialogResult.OK
                                                               e.Handled = True
                                                           End If
                                                       End Sub
                    ' Both conditions are evaluated (Or), and either one triggers a reload. A
                    ' dialog closed with Cancel after the control set the flag still reloads.
                    If .ShowDialog = Windows.Forms.DialogResult.OK Or lCtl.DatenExternNeuLaden Then
                        DatenLaden()
                        ' Reselects the edited catalog after DatenLaden. If AngezeigterKatalog is
                        ' Nothing, 0 is passed and the setter falls back to the first row.
                        KatalogIdGewaehlt = If(lCtl.AngezeigterKatalog Is Nothing, 0, lCtl.AngezeigterKatalog.Id)
                        KatalogSucheFormular.DestroyInstance()
                    End If
                End With
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the version master-data dialog for a new KatalogVersion constructed from the selected
    ''' version id. Nothing happens when no version is selected.
    ''' </summary>
    Protected Friend Sub KatalogVersion_StammdatenAnzeigen_Gewaehlt()
        NLogger.Log.Trace("")
        Try
            Dim lKatalogVersionId As Integer = KatalogVersionIdGewaehlt
            If lKatalogVersionId <> Nothing Then
                KatalogVersion_StammdatenAnzeigen(New KatalogVersion(lKatalogVersionId))
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a new version of the selected catalog and opens it in the version dialog. The new
    ''' version takes the catalog's Bezeichnung, the next version number and the Unbearbeitet
    ''' status.
    ''' </summary>
    Protected Friend Sub KatalogVersion_StammdatenAnzeigen_Neu()
        NLogger.Log.Trace("")
        Try
            Dim lKatalogId As Integer = KatalogIdGewaehlt
            If lKatalogId <> Nothing Then
                Dim lKatalog As Katalog = Katalog.Kataloge.Where(Function(k) k.Id = lKatalogId).FirstOrDefault
                Dim lNeueVersionsnummer As Integer = 0
                Dim lVersionsNummer As String = ""
                Try
                    ' Picks the version with the highest Val(VersionsNummer). Val reads leading
                    ' digits, so "3" ranks above "2b". With no versions, FirstOrDefault returns
                    ' Nothing and accessing VersionsNummer throws; the Catch then uses the current
                    ' version's number, or "0".
                    lVersionsNummer = (From v In lKatalog.KatalogVersionen Order By Val(v.VersionsNummer) Descending).FirstOrDefault.VersionsNummer
                Catch ex As Exception
                    lVersionsNummer = If(lKatalog.KatalogVersionAktuell Is Nothing, "0", lKatalog.KatalogVersionAktuell.VersionsNummer)
                End Try
                ' A non-numeric number leaves 0, and negative values are raised to 0. After adding
                ' 1, "3" becomes 4, and a catalog without versions gets 1.
                If IsNumeric(lVersionsNummer) Then
                    Integer.TryParse(lVersionsNummer, lNeueVersionsnummer)
                    If lNeueVersionsnummer < 0 Then lNeueVersionsnummer = 0
                End If
                lNeueVersionsnummer += 1
                Dim ver As New KatalogVersion With {.KatalogId = lKatalogId,
                    .Bezeichnung = lKatalog.Bezeichnung,
                    .VersionsNummer = lNeueVersionsnummer,
                    .Bearbeitungsstatus = Bearbeitungsstatus.Unbearbeitet
                    }
                KatalogVersion_StammdatenAnzeigen(ver)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same modal dialog pattern as Katalog_StammdatenAnzeigen, hosting KatalogVersionBasisdaten,
    ''' with debug logging for each key and button event. OK and Delete close only while
    ''' DatenExternNeuLaden is True.
    ''' </summary>
    Private Sub KatalogVersion_StammdatenAnzeigen(ver As KatalogVersion)
        NLogger.Log.Trace("")
        Try
            Using lEdtForm As New BasisForm

                With lEdtForm
                    .Text = "Version Basisdaten"
                    Dim lCtl As New KatalogVersionBasisdaten With {.AngezeigteVersion = ver, .Dock = DockStyle.Fill}
                    lCtl.Initialisieren()
                    .Size = New Size(lCtl.Width * 1.2, lCtl.Height * 1.2)
                    .AutoScrollMinSize = lCtl.Size
                    .MinimumSize = .Size
                    .Controls.Add(lCtl)
                    .KeyPreview = True
                    AddHandler .KeyUp, Sub(sender, e)
                                           NLogger.Log.Debug("from.KeyUp")
                                           If e.KeyCode = Keys.Escape Then
                                               .DialogResult = Windows.Forms.DialogResult.Cancel
                                               e.Handled = True
                                           End If
                                       End Sub
                    AddHandler lCtl.BtnCancel.MouseClick, Sub(sender, e)
                                                              NLogger.Log.Debug("ctl.BtnCancel.MouseClick")
                                                              .DialogResult = Windows.Forms.DialogResult.Cancel
                                                          End Sub
                    AddHandler lCtl.BtnCancel.KeyUp, Sub(sender, e)
                                                         NLogger.Log.Debug("ctl.BtnCancel.KeyUp")
                                                         If e.KeyCode = Keys.Enter Then
                                                             .DialogResult = Windows.Forms.DialogResult.Cancel
                                                             e.Handled = True
                                                         End If
                                                     End Sub
                    AddHandler lCtl.BtnOK.MouseClick, Sub(sender, e)
                                                          NLogger.Log.Debug(" ctl.BtnOK.MouseClick")
                                                          If lCtl.DatenExternNeuLaden Then .DialogResult = Windows.Forms.DialogResult.OK
                                                      End Sub
                    AddHandler lCtl.BtnOK.KeyUp, Sub(sender, e)
                                                     NLogger.Log.Debug("ctl.BtnOK.KeyUp")
                                                     If e.KeyCode = Keys.Enter AndAlso lCtl.DatenExternNeuLaden Then
                                                         .DialogResult = Windows.Forms.DialogResult.OK
                                                         e.Handled = True
                                                     End If
                                                 End Sub
                    AddHandler lCtl.BtnLoeschen.MouseClick, Sub(sender, e)
                                                                NLogger.Log.Debug(" ctl.BtnLoeschen.MouseClick")
                                                                If lCtl.DatenExternNeuLaden Then .DialogResult = Windows.Forms.DialogResult.OK
                                                            End Sub
                    AddHandler lCtl.BtnLoeschen.KeyUp, Sub(sender, e)
                                                           NLogger.Log.Debug("ctl.BtnLoeschen.KeyUp")
                                                           If e.KeyCode = Keys.Enter AndAlso lCtl.DatenExternNeuLaden Then
                                                               .DialogResult = Windows.Forms.DialogResult.OK
                                                               e.Handled = True
                                                           End If
                                                       End Sub
                    If .ShowDialog = Windows.Forms.DialogResult.OK Or lCtl.DatenExternNeuLaden Then
                        DatenLaden()
                        ' Reselects the edited version after the reload, falling back to the first
                        ' row when AngezeigteVersion is Nothing.
                        KatalogVersionIdGewaehlt = If(lCtl.AngezeigteVersion Is Nothing, 0, lCtl.AngezeigteVersion.Id)
                        KatalogSucheFormular.DestroyInstance()
                    End If
                End With
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a copy of the selected version of the selected catalog and opens it in the version
    ''' dialog. The copy's creation, change and lock data are cleared, its status is set to new and
    ''' unprocessed, and it is numbered after the catalog's highest version.
    ''' </summary>
    Protected Friend Sub KatalogVersion_Gewaehlt_Kopieren()
        NLogger.Log.Trace("")
        Try
            Dim lKatalogId As Integer = KatalogIdGewaehlt
            Dim lKatalogVersionId As Integer = KatalogVersionIdGewaehlt
            If lKatalogVersionId <> Nothing Then
                Dim lKatalogVersionQuelle As KatalogVersion = Katalog.Kataloge.Where(Function(k) k.Id = lKatalogId).FirstOrDefault.KatalogVersionen.Where(Function(v) v.Id = lKatalogVersionId).FirstOrDefault
                Dim lKatalogVersionKopie As KatalogVersion = lKatalogVersionQuelle.Copy(True, True)
                lKatalogVersionKopie.KatalogId = lKatalogId
                lKatalogVersionKopie.ErstelltAm = Nothing
                lKatalogVersionKopie.ErstelltDurchBenutzerId = Nothing
                lKatalogVersionKopie.GeaendertAm = Nothing
                lKatalogVersionKopie.GeaendertDurchBenutzerId = Nothing
                lKatalogVersionKopie.GesperrtAm = Nothing
                lKatalogVersionKopie.GesperrtDurchBenutzerId = Nothing
                ' While a catalog has a version with AktivStatus.Neu, AnzeigeUmschalten disables
                ' New and Copy for it.
                lKatalogVersionKopie.AktivStatus = AktivStatus.Neu
                lKatalogVersionKopie.Bearbeitungsstatus = Bearbeitungsstatus.Unbearbeitet

                Dim lNeueVersionsnummer As Integer = 0
                Dim lVersionsNummer As String = ""
                Try
                    ' Same highest-number rule as for new versions, taken over the versions of the
                    ' copy's Katalog. If this throws, the copy keeps its own number as the base.
                    ' Example: highest "4" gives 5.
                    lVersionsNummer = (From v In lKatalogVersionKopie.Katalog.KatalogVersionen Order By Val(v.VersionsNummer) Descending).FirstOrDefault.VersionsNummer
                Catch ex As Exception
                    lVersionsNummer = lKatalogVersionKopie.VersionsNummer
                End Try
                If IsNumeric(lVersionsNummer) Then
                    Integer.TryParse(lVersionsNummer, lNeueVersionsnummer)
                    If lNeueVersionsnummer < 0 Then lNeueVersionsnummer = 0
                End If
                lKatalogVersionKopie.VersionsNummer = lNeueVersionsnummer + 1
                ' Appends two line breaks and a note with the copy time (dd.MM.yyyy HH:mm), the
                ' source version when it is not blank, and the current user's name when one is
                ' known.
                lKatalogVersionKopie.Kommentar &= vbCrLf & vbCrLf & "Kopiert am " & Now.ToString("dd.MM.yyyy  HH:mm") &
                                  If(lKatalogVersionQuelle.VersionsNummer.Trim <> "", " von Version '" & lKatalogVersionQuelle.VersionsNummer.Trim & "'", "") &
                                  If(AktuellerBenutzer Is Nothing, "", " durch " & AktuellerBenutzer.Benutzername) & "."


                KatalogVersion_StammdatenAnzeigen(lKatalogVersionKopie)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks subscribers to show the contents of the selected version. Nothing happens when no
    ''' version is selected.
    ''' </summary>
    Protected Friend Sub KatalogVersion_Gewaehlt_ZeilenBearbeiten()
        NLogger.Log.Trace("")
        Try
            Dim lKatalogVersionId As Integer = KatalogVersionIdGewaehlt
            If lKatalogVersionId <> Nothing Then
                RaiseEvent KatalogVersionInhalteAnzeigen(Me, New KatalogVersionEventArgs(New KatalogVersion(lKatalogVersionId)))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Rechte"
    ''' <summary>
    ''' Derives two rights and applies them to buttons and menu items. lDarfLoeschen allows creating
    ''' and copying versions. lLeitetEtwas allows creating catalogs and the selective exports.
    ''' SuperUser gets both. Other users need Berechtigung 1 or more, a branch code above -1 and a
    ''' branch role outside -1 to 0. Example: role 1 in the catalog's branch keeps version creation;
    ''' role 0, or no selected catalog (-1), removes it.
    ''' </summary>
    Public Sub AnzeigeUmschalten(Optional branchenCode As Integer = -1)
        NLogger.Log.Trace("")
        Try

            Dim lDarfLoeschen As Boolean = True

            Dim lIstSuperUser As Boolean = False
            Dim lLeitetEtwas As Boolean = False
            If AktuellerBenutzer Is Nothing OrElse Not AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
                If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung < 1 Then
                    lDarfLoeschen = False
                End If

                If lDarfLoeschen Then
                    If branchenCode > -1 Then
                        ' The role for the catalog's branch decides: -1 to 0 removes the right,
                        ' and every other value keeps it.
                        Select Case DirectCast(AktuellerBenutzer.BranchenRollen.RolleErmitteln(branchenCode), Globales.BenutzerRolle)
                            Case -1 To 0
                                lDarfLoeschen = False
                            Case 1 To 2
                            Case Else
                        End Select
                    Else
                        lDarfLoeschen = False
                    End If
                    If AktuellerBenutzer IsNot Nothing Then
                        ' The user counts as leading if they hold the Chefredakteur role in any
                        ' branch. This is checked only for users who passed the checks above.
                        For Each c As Globales.Branche In [Enum].GetValues(GetType(Globales.Branche))
                            If AktuellerBenutzer.BranchenRollen.RolleErmitteln(c) = Globales.BenutzerRolle.Chefredakteur Then lLeitetEtwas = True : Exit For
                        Next
                    End If
                End If
            Else
                lIstSuperUser = True
            End If
            ' These controls depend only on whether a catalog is selected, not on the user's
            ' rights.
            BtnKatalogBasisdatenBearbeiten.Enabled = KatalogIdGewaehlt > 0
            Hauptfenster.BereichKataloge1.MiKatalog.Enabled = KatalogIdGewaehlt > 0
            Hauptfenster.BereichKataloge1.MiKatalog_BasisdatenBearbeiten.Enabled = KatalogIdGewaehlt > 0
            If lIstSuperUser Then
                lDarfLoeschen = True
                lLeitetEtwas = True
            End If

            ' The New catalog button is hidden, not only disabled, for users who do not lead a
            ' branch.
            BtnKatalogNeu.Visible = lLeitetEtwas
            BtnKatalogNeu.Enabled = lLeitetEtwas

            Hauptfenster.BereichKataloge1.MiUebersicht.Enabled = True
            Hauptfenster.BereichKataloge1.MiUebersicht_Aktualisieren.Enabled = True
            Hauptfenster.BereichKataloge1.MiUebersicht_Import.Enabled = True
            Hauptfenster.BereichKataloge1.MiUebersicht_Export.Enabled = True
            Hauptfenster.BereichKataloge1.MiUebersicht_Import_Katalogdatei.Enabled = lIstSuperUser
            Hauptfenster.BereichKataloge1.MiUebersicht_Export_AlleAktive.Enabled = lLeitetEtwas
            Hauptfenster.BereichKataloge1.MiUebersicht_Export_Auswahl.Enabled = lLeitetEtwas
            Hauptfenster.BereichKataloge1.MiUebersicht_Export_Pruefen.Enabled = True
            Hauptfenster.BereichKataloge1.MiUebersicht_Export_KommentareAusgeben.Enabled = True

            Hauptfenster.BereichKataloge1.MiKatalog_Neu.Visible = True
            Hauptfenster.BereichKataloge1.MiKatalog_Neu.Enabled = lLeitetEtwas
            Hauptfenster.BereichKataloge1.MiKatalogVersion.Enabled = True

            BtnVersionBasisdatenBearbeiten.Enabled = KatalogVersionIdGewaehlt > 0
            BtnVersionZeilenBearbeiten.Enabled = KatalogVersionIdGewaehlt > 0
            Dim lKatalog As Katalog = Katalog.Kataloge.Where(Function(k) k.Id = KatalogIdGewaehlt).FirstOrDefault
            ' Without a selected catalog, or while it already has a version in status Neu,
            ' creating and copying versions is disabled regardless of rights.
            If lKatalog Is Nothing OrElse lKatalog.KatalogVersionen.Where(Function(v) v.AktivStatus = AktivStatus.Neu).Any() Then
                BtnVersionNeu.Enabled = False
                BtnVersionKopieren.Enabled = False
                Hauptfenster.BereichKataloge1.MiKatalogVersion_Neu.Enabled = False
                Hauptfenster.BereichKataloge1.MiKatalogVersion_Kopieren.Enabled = False

            Else
                BtnVersionNeu.Enabled = lDarfLoeschen
                ' Copying also needs a selected version. Both operands are Boolean, so And acts as
                ' a logical and.
                BtnVersionKopieren.Enabled = KatalogVersionIdGewaehlt > 0 And lDarfLoeschen
                Hauptfenster.BereichKataloge1.MiKatalogVersion_Neu.Enabled = lDarfLoeschen
                Hauptfenster.BereichKataloge1.MiKatalogVersion_Kopieren.Enabled = KatalogVersionIdGewaehlt > 0 And lDarfLoeschen
            End If
            Hauptfenster.BereichKataloge1.MiKatalogVersion_InhalteAnzeigen.Enabled = KatalogVersionIdGewaehlt > 0
            Hauptfenster.BereichKataloge1.MiKatalogVersion_BasisBearbeiten.Enabled = KatalogVersionIdGewaehlt > 0
            Hauptfenster.BereichKataloge1.MiKatalogVersion_Inhalt.Enabled = KatalogVersionIdGewaehlt > 0
            ' Editing content rows is not offered from this list view, so all content menu items
            ' stay disabled here.
            Hauptfenster.BereichKataloge1.MiKatalogVersion_Inhalt_Bearbeiten.Enabled = False
            Hauptfenster.BereichKataloge1.MiKatalogVersion_Inhalt_Einfuegen.Enabled = False
            Hauptfenster.BereichKataloge1.MiKatalogVersion_Inhalt_Kopieren.Enabled = False
            Hauptfenster.BereichKataloge1.MiKatalogVersion_Inhalt_Loeschen.Enabled = False
            Hauptfenster.BereichKataloge1.MiKatalogVersion_Inhalt_NeuKatalog.Enabled = False
            Hauptfenster.BereichKataloge1.MiKatalogVersion_Inhalt_NeuLeer.Enabled = False
            Hauptfenster.BereichKataloge1.MiKatalogVersion_Inhalt_VerschiebenHoch.Enabled = False
            Hauptfenster.BereichKataloge1.MiKatalogVersion_Inhalt_VerschiebenRunter.Enabled = False

            ' Repaints the menu so the changed Enabled states become visible at once.
            Hauptfenster.BereichKataloge1.MsMenueKataloge.Refresh()
            Hauptfenster.BereichKataloge1.MiKatalog.Invalidate()
            Hauptfenster.BereichKataloge1.MiKatalogVersion.Invalidate()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Event data carrying a single Katalog, fixed at construction.
    ''' </summary>
    Public Class KatalogEventArgs
        Inherits EventArgs
        'Beinhaltet den gewählten Katalog
        Public ReadOnly Property KatalogGewaehlt As Katalog

        Public Sub New(k As Katalog)
            KatalogGewaehlt = k
        End Sub
    End Class

    ''' <summary>
    ''' Event data carrying a single KatalogVersion, fixed at construction;
    ''' KatalogVersionInhalteAnzeigen uses it.
    ''' </summary>
    Public Class KatalogVersionEventArgs
        Inherits EventArgs
        'Beinhaltet die gewählte KatalogVersion
        Public ReadOnly Property KatalogVersionGewaehlt As KatalogVersion

        Public Sub New(kv As KatalogVersion)
            KatalogVersionGewaehlt = kv
        End Sub
    End Class


End Class
