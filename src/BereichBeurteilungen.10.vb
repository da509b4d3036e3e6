Imports System.ComponentModel

Partial Public Class BereichBeurteilungen
    Inherits Basiselement

    ''' <summary>
    ''' Ids of the selected rows in the active grid. The result is never Nothing. It is empty when
    ''' no grid is active, and if an error occurs it holds the ids collected so far. Each read
    ''' builds a new list.
    ''' </summary>
    Private ReadOnly Property AusgewaehlteDokumenteIds As List(Of Integer)
        Get
            NLogger.Log.Trace()
            Dim dok_ids As New List(Of Integer)
            Try
                If _AktivesDokumenteDataGridView IsNot Nothing Then
                    ' The active grid is identified by its Name, so the two grids must have
                    ' distinct names.
                    Select Case _AktivesDokumenteDataGridView.Name
                        Case DgvDokumenteDirekt.Name
                            For Each row As DataGridViewRow In DgvDokumenteDirekt.SelectedRows
                                dok_ids.Add(row.Cells(ColDokumenteDirektId.Name).Value)
                            Next row
                        Case DgvDokumenteUntergeordnet.Name
                            For Each row As DataGridViewRow In DgvDokumenteUntergeordnet.SelectedRows
                                dok_ids.Add(row.Cells(ColDokumenteUntergeordnetId.Name).Value)
                            Next row
                    End Select
                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try

            Return dok_ids
        End Get
    End Property
    ''' <summary>
    ''' Selects the row of the given document in whichever grid contains it, the direct grid first.
    ''' Otherwise it selects a first row as a fallback. Errors are only logged.
    ''' </summary>
    Private Sub DokumentImGridAuswaehlen(Optional gewaehltesDokumentId As Integer? = Nothing)
        NLogger.Log.Trace()
        'Die Zeile mit dem gewünschten Dokument auswählen
        Try
            ' -1 means that no row has been matched yet. The subordinate grid also sets it,
            ' despite the name. A document whose id is -1 would be treated as not found.
            Dim dok_aus_direktem_grid_ausgewaehlt As Integer = -1

            If DgvDokumenteDirekt.Rows.Count > 0 AndAlso dok_aus_direktem_grid_ausgewaehlt = -1 AndAlso gewaehltesDokumentId.HasValue Then
                With DgvDokumenteDirekt
                    For i_row_idx As Integer = 0 To .Rows.Count - 1
                        If .Rows(i_row_idx).Cells(ColDokumenteDirektId.Name).Value = gewaehltesDokumentId Then
                            ' The handler is called with Nothing for sender and e, so it must not
                            ' use either argument.
                            DgvDokumenteDirekt_MouseDown(Nothing, Nothing)
                            .Select()
                            .Rows(i_row_idx).Selected = True
                            .CurrentCell = .Rows(i_row_idx).Cells(ColDokumenteDirektBeschreibung.Name)
                            .CurrentCell.Selected = True
                            dok_aus_direktem_grid_ausgewaehlt = gewaehltesDokumentId
                            Exit For
                        End If
                    Next i_row_idx
                End With
            End If

            If DgvDokumenteUntergeordnet.Rows.Count > 0 AndAlso dok_aus_direktem_grid_ausgewaehlt = -1 AndAlso gewaehltesDokumentId.HasValue Then
                With DgvDokumenteUntergeordnet
                    For i_row_idx As Integer = 0 To .Rows.Count - 1
                        If .Rows(i_row_idx).Cells(ColDokumenteUntergeordnetId.Name).Value = gewaehltesDokumentId Then
                            DgvDokumenteUntergeordnet_MouseDown(Nothing, Nothing)
                            .Select()
                            .Rows(i_row_idx).Selected = True
                            .CurrentCell = .Rows(i_row_idx).Cells(ColDokumenteUntergeordnetBeschreibung.Name)
                            .CurrentCell.Selected = True
                            dok_aus_direktem_grid_ausgewaehlt = gewaehltesDokumentId
                            Exit For
                        End If
                    Next i_row_idx
                End With
            End If

            ' No row matches the requested id, or no id was given. Fall back to the first row of
            ' the active grid, or of the other grid when the active one is empty. With no active
            ' grid the direct grid comes first.
            If dok_aus_direktem_grid_ausgewaehlt = -1 Then
                If _AktivesDokumenteDataGridView Is Nothing OrElse _AktivesDokumenteDataGridView.Name = DgvDokumenteDirekt.Name Then
                    If DgvDokumenteDirekt.Rows.Count > 0 Then
                        DgvDokumenteDirekt_MouseDown(Nothing, Nothing)
                        DgvDokumenteDirekt.Select()
                        With DgvDokumenteDirekt
                            .CurrentCell = .Rows(0).Cells(ColDokumenteDirektBeschreibung.Name)
                            .CurrentCell.Selected = True
                        End With
                    ElseIf DgvDokumenteUntergeordnet.Rows.Count > 0 Then
                        DgvDokumenteUntergeordnet_MouseDown(Nothing, Nothing)
                        DgvDokumenteUntergeordnet.Select()
                        With DgvDokumenteUntergeordnet
                            .CurrentCell = .Rows(0).Cells(ColDokumenteUntergeordnetBeschreibung.Name)
                            .CurrentCell.Selected = True
                        End With
                    End If
                Else
                    If DgvDokumenteUntergeordnet.Rows.Count > 0 Then
                        DgvDokumenteUntergeordnet_MouseDown(Nothing, Nothing)
                        DgvDokumenteUntergeordnet.Select()
                        With DgvDokumenteUntergeordnet
                            .CurrentCell = .Rows(0).Cells(ColDokumenteUntergeordnetBeschreibung.Name)
                            .CurrentCell.Selected = True
                        End With
                    ElseIf DgvDokumenteDirekt.Rows.Count > 0 Then
                        DgvDokumenteDirekt_MouseDown(Nothing, Nothing)
                        DgvDokumenteDirekt.Select()
                        With DgvDokumenteDirekt
                            .CurrentCell = .Rows(0).Cells(ColDokumenteDirektBeschreibung.Name)
                            .CurrentCell.Selected = True
                        End With
                    End If
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' dokumenteNeuLaden reloads the documents of the current company, and baumNeuLaden rebuilds
    ''' and expands the tree before the lists are filled. Nothing happens until the panel is loaded,
    ''' a node with a Tag is selected and a company is set.
    ''' </summary>
    Public Sub DokumenteLadenUndAnzeigen(Optional dokumenteNeuLaden As Boolean = False, Optional baumNeuLaden As Boolean = False)
        NLogger.Log.Trace()

        Try
            ' All three guards exit silently, leaving the grids as they are.
            If Not IstGeladen Then Exit Sub
            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then Exit Sub
            If Globales.AktuellesUnternehmen Is Nothing Then Exit Sub

            If dokumenteNeuLaden Then
                Globales.AktuellesUnternehmen.OrganisationsDokumenteLaden()
            End If
            If baumNeuLaden Then
                BaumLaden()
                BaumAusklappen()
            End If

            Dim org_dokumente_direkt As New List(Of OrganisationsDokument)
            Dim org_dokumente_untergeordnet As New List(Of OrganisationsDokument)

            Dim dok_anz_eingeblendet_ungefiltert As Integer = 0
            For Each dok As OrganisationsDokument In Globales.AktuellesUnternehmen.OrganisationsDokumente
                ' For example, with unit 5 selected and unit 7 below it, a document with OrgId 5
                ' goes into the direct list and one with OrgId 7 into the subordinate list. A
                ' document of any other unit is left out. The Tag must hold an
                ' Organisationseinheit, otherwise the cast throws and the catch below shows the
                ' error dialog.
                If dok.OrgId = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit).Id Then
                    org_dokumente_direkt.Add(dok)
                    dok_anz_eingeblendet_ungefiltert += 1
                ElseIf AlleIdsDerUntergeordnetenKnoten(TvBaum.SelectedNode).Contains(dok.OrgId) Then
                    org_dokumente_untergeordnet.Add(dok)
                End If
            Next dok

            Dim ausgewaehltes_dokument_id As Integer? = Nothing
            ' Read the selection before Rows.Clear below. Clearing the grids drops their selected
            ' rows, so the previous document could not be selected again afterwards. Only the
            ' first selected id is kept.
            If AusgewaehlteDokumenteIds IsNot Nothing AndAlso AusgewaehlteDokumenteIds.Count > 0 Then ausgewaehltes_dokument_id = AusgewaehlteDokumenteIds.Select(Function(i) i).First()

            Dim dir_sort_spalte_direkt As DataGridViewColumn = ColDokumenteDirektBeschreibung
            Dim dir_sort_richtung_direkt As ListSortDirection = ListSortDirection.Ascending
            ' The grid's current sort column and direction are read before the rows are rebuilt.
            ' The lists below are pre-ordered to match them. When the grid has no sort yet,
            ' Beschreibung ascending is the default.
            If DgvDokumenteDirekt.SortedColumn IsNot Nothing Then dir_sort_spalte_direkt = DgvDokumenteDirekt.SortedColumn 'VorhandeneSortierung übernehmen
            If DgvDokumenteDirekt.SortOrder <> SortOrder.None Then
                If DgvDokumenteDirekt.SortOrder = SortOrder.Ascending Then
                    dir_sort_richtung_direkt = ListSortDirection.Ascending
                Else
                    dir_sort_richtung_direkt = ListSortDirection.Descending
                End If
            End If
            Dim dir_sort_spalte_untergeordnet As DataGridViewColumn = ColDokumenteUntergeordnetBeschreibung
            Dim dir_sort_richtung_untergeordnet As ListSortDirection = ListSortDirection.Ascending
            If DgvDokumenteUntergeordnet.SortedColumn IsNot Nothing Then dir_sort_spalte_untergeordnet = DgvDokumenteUntergeordnet.SortedColumn 'VorhandeneSortierung übernehmen
            If DgvDokumenteUntergeordnet.SortOrder <> SortOrder.None Then
                If DgvDokumenteUntergeordnet.SortOrder = SortOrder.Ascending Then
                    dir_sort_richtung_untergeordnet = ListSortDirection.Ascending
                Else
                    dir_sort_richtung_untergeordnet = ListSortDirection.Descending
                End If
            End If

            DgvDokumenteDirekt.Rows.Clear()
            DgvDokumenteUntergeordnet.Rows.Clear()
            ' The empty state depends only on the direct list. Documents of subordinate units
            ' never change DokumenteLeerInfo.
            If org_dokumente_direkt.Count = 0 Then
                If dok_anz_eingeblendet_ungefiltert = 0 Then
                    DokumenteLeerInfo = LeerZustand.AllesLeer
                Else
                    DokumenteLeerInfo = LeerZustand.EingeblendetLeerGefiltert
                End If
            Else
                If dir_sort_richtung_direkt = ListSortDirection.Ascending Then
                    ' Only the Beschreibung and Pfad columns reorder the list. With any other
                    ' sorted column, such as the Id column, the rows keep the order of
                    ' OrganisationsDokumente.
                    Select Case dir_sort_spalte_direkt.Index
                        Case ColDokumenteDirektBeschreibung.Index
                            org_dokumente_direkt = org_dokumente_direkt.OrderBy(Function(g) g.Bezeichnung).ToList()
                        Case ColDokumenteDirektPfad.Index
                            org_dokumente_direkt = org_dokumente_direkt.OrderBy(Function(g) g.Pfad).ToList()
                    End Select
                Else
                    Select Case dir_sort_spalte_direkt.Index
                        Case ColDokumenteDirektBeschreibung.Index
                            org_dokumente_direkt = org_dokumente_direkt.OrderByDescending(Function(g) g.Bezeichnung).ToList()
                        Case ColDokumenteDirektPfad.Index
                            org_dokumente_direkt = org_dokumente_direkt.OrderByDescending(Function(g) g.Pfad).ToList()
                    End Select
                End If

                For Each org_dokument As OrganisationsDokument In org_dokumente_direkt
                    Dim dgv_row As New DataGridViewRow()
                    dgv_row.CreateCells(DgvDokumenteDirekt)
                    dgv_row.Cells(ColDokumenteDirektId.Index).Value = org_dokument.Id
                    dgv_row.Cells(ColDokumenteDirektBeschreibung.Index).Value = org_dokument.Bezeichnung
                    dgv_row.Cells(ColDokumenteDirektPfad.Index).Value = org_dokument.Pfad

                    DgvDokumenteDirekt.Rows.Add(dgv_row)
                Next org_dokument
                DokumenteLeerInfo = LeerZustand.AllesOK
            End If
            ' Sort is only applied while the grid has no sort column. It also runs on an empty
            ' grid, so the default column and direction are set from the first load on.
            If DgvDokumenteDirekt.SortedColumn Is Nothing Then 'Noch eine Sortierung ausgewählt?
                DgvDokumenteDirekt.Sort(dir_sort_spalte_direkt, dir_sort_richtung_direkt)
            End If

            If org_dokumente_untergeordnet.Count <> 0 Then
                If dir_sort_richtung_untergeordnet = ListSortDirection.Ascending Then
                    Select Case dir_sort_spalte_untergeordnet.Index
                        Case ColDokumenteUntergeordnetBeschreibung.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderBy(Function(g) g.Bezeichnung).ToList()
                        Case ColDokumenteUntergeordnetPfad.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderBy(Function(g) g.Pfad).ToList()
                        Case ColDokumenteUntergeordnetOrgBezeichnung.Index
                            ' Documents whose unit is not found get an empty name. They come first
                            ' when ascending and last when descending.
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderBy(Function(g)
                                                                                                  Dim org As Organisationseinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(g.OrgId)
                                                                                                  Dim org_bez As String = ""
                                                                                                  If org IsNot Nothing Then org_bez = org.Bezeichnung1
                                                                                                  Return org_bez
                                                                                              End Function).ToList()
                    End Select
                Else
                    Select Case dir_sort_spalte_untergeordnet.Index
                        Case ColDokumenteUntergeordnetBeschreibung.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderByDescending(Function(g) g.Bezeichnung).ToList()
                        Case ColDokumenteUntergeordnetPfad.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderByDescending(Function(g) g.Pfad).ToList()
                        Case ColDokumenteUntergeordnetOrgBezeichnung.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderByDescending(Function(g)
                                                                                                            Dim org As Organisationseinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(g.OrgId)
                                                                                                            Dim org_bez As String = ""
                                                                                                            If org IsNot Nothing Then org_bez = org.Bezeichnung1
                                                                                                            Return org_bez
                                                                                                        End Function).ToList()
                    End Select
                End If

                For Each org_dokument As OrganisationsDokument In org_dokumente_untergeordnet
                    Dim org As Organisationseinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(org_dokument.OrgId)
                    Dim org_bez As String = ""
                    If org IsNot Nothing Then org_bez = org.Bezeichnung1

                    Dim dgv_row As New DataGridViewRow()
                    dgv_row.CreateCells(DgvDokumenteUntergeordnet)
                    dgv_row.Cells(ColDokumenteUntergeordnetId.Index).Value = org_dokument.Id
                    dgv_row.Cells(ColDokumenteUntergeordnetOrgId.Index).Value = org_dokument.OrgId
                    dgv_row.Cells(ColDokumenteUntergeordnetOrgBezeichnung.Index).Value = org_bez
                    dgv_row.Cells(ColDokumenteUntergeordnetBeschreibung.Index).Value = org_dokument.Bezeichnung
                    dgv_row.Cells(ColDokumenteUntergeordnetPfad.Index).Value = org_dokument.Pfad

                    DgvDokumenteUntergeordnet.Rows.Add(dgv_row)
                Next org_dokument
            End If
            If DgvDokumenteUntergeordnet.SortedColumn Is Nothing Then 'Noch eine Sortierung ausgewählt?
                DgvDokumenteUntergeordnet.Sort(dir_sort_spalte_untergeordnet, dir_sort_richtung_untergeordnet)
            End If

            ' Holds the direct documents first, then the subordinate ones, each in the order they
            ' were added to the grids.
            AngezeigteDokumente.Clear()
            AngezeigteDokumente.AddRange(org_dokumente_direkt)
            AngezeigteDokumente.AddRange(org_dokumente_untergeordnet)

            ' Runs after both grids are refilled, so that the previously selected document is
            ' selected again, or a first row as a fallback.
            DokumentImGridAuswaehlen(ausgewaehltes_dokument_id)

            ' Scrolls each grid back to its left edge. This is skipped when nothing is displayed,
            ' because FirstDisplayedCell is Nothing then.
            With DgvDokumenteUntergeordnet
                If .FirstDisplayedCell IsNot Nothing Then
                    .FirstDisplayedScrollingColumnIndex = .FirstDisplayedCell.ColumnIndex
                    .HorizontalScrollingOffset = 0
                End If
            End With
            With DgvDokumenteDirekt
                If .FirstDisplayedCell IsNot Nothing Then
                    .FirstDisplayedScrollingColumnIndex = .FirstDisplayedCell.ColumnIndex
                    .HorizontalScrollingOffset = 0
                End If
            End With

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Dokumente: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Public Sub DokumentOeffnen()
        NLogger.Log.Trace()
        Try
            Dim zu_oeffnendes_dokument_id As Integer? = Nothing
            If AusgewaehlteDokumenteIds IsNot Nothing AndAlso AusgewaehlteDokumenteIds.Count > 0 Then zu_oeffnendes_dokument_id = AusgewaehlteDokumenteIds.Select(Function(i) i).First()
            ' Without a selected row the user is told to pick one first, and nothing is loaded.
            If Not zu_oeffnendes_dokument_id.HasValue Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst ein Dokument, indem Sie auf den entsprechenden Eintrag in der Liste klicken.", MsgBoxStyle.Exclamation, "Auswahl erforderlich")
                Exit Sub
            End If
            ' The document is reloaded by Id, so the path that is opened comes from the database
            ' and not from the grid cell.
            Dim zu_oeffnendes_dokument As New OrganisationsDokument
            zu_oeffnendes_dokument.Id = zu_oeffnendes_dokument_id

            If zu_oeffnendes_dokument.LadenAusDB.Success Then
                Globales.DateiOeffnen(zu_oeffnendes_dokument.Pfad)
            Else
                AuswahlDialog.SingleUse("Auf das Dokument kann momentan nicht zugegriffen werden. Bitte versuchen Sie es später noch einmal.", MsgBoxStyle.Exclamation, "Löschen")
                Exit Sub
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Public Sub DokumentNeuAnlegen(sender As Object, e As EventArgs)
        NLogger.Log.Trace()
        Try
            ' The permission check runs before the selected node is read.
            Dim rv_bprfg As ReturnValue = BerechtigungPruefen()
            If rv_bprfg = False Then
                AuswahlDialog.SingleUse("An dieser Stelle kann kein Dokument eingefügt werden." & vbCrLf & rv_bprfg.Message, MsgBoxStyle.Exclamation, "Fehler")
                Exit Sub
            End If
            ' Requires a selected node whose Tag is an Organisationseinheit. Unlike the display
            ' method, this has no check for Nothing.
            Dim strukturBaumNode As TreeNode = DirectCast(TvBaum.SelectedNode, TreeNode)
            Dim org_einheit As Organisationseinheit = DirectCast(strukturBaumNode.Tag, Organisationseinheit)
            Dim rv As New ReturnValue()
            ' Only in the network edition with the extra fast-connection functions is the unit
            ' reloaded from the database first. If that fails, the tree is rebuilt and no document
            ' is added.
            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                rv = org_einheit.LadenAusDB()
                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit: " & rv.Message, MsgBoxStyle.Critical, "Fehler")
                    BaumLaden()
                    BaumAusklappen()
                    Exit Sub
                End If
            End If
            Using frmDokumentauswahl As New BeurteilungszeileDokumentauswahl()
                frmDokumentauswahl.ShowDialog(Me)
                If frmDokumentauswahl.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Dim neuesDokument As New OrganisationsDokument
                    neuesDokument.Pfad = frmDokumentauswahl.Pfad
                    neuesDokument.Bezeichnung = frmDokumentauswahl.Bezeichnung
                    ' The new document belongs to the selected unit, so after the reload it
                    ' appears in the direct grid.
                    neuesDokument.OrgId = org_einheit.Id

                    rv = neuesDokument.SpeichernInDB()
                    If rv = False Then
                        AuswahlDialog.SingleUse("Fehler beim Speichern des Dokuments: " & rv.Message, MsgBoxStyle.Critical, "Fehler")
                    End If
                End If
            End Using

            ' Runs whether the dialog was confirmed, cancelled or the save failed, so the list
            ' always reflects the database.
            DokumenteLadenUndAnzeigen(True)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Public Sub DokumentBearbeiten(Optional bearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        NLogger.Log.Trace()
        Try
            Dim zu_bearbeitendes_dokument_id As Integer? = Nothing
            If AusgewaehlteDokumenteIds IsNot Nothing AndAlso AusgewaehlteDokumenteIds.Count > 0 Then zu_bearbeitendes_dokument_id = AusgewaehlteDokumenteIds.Select(Function(i) i).First()
            ' The selection is checked before the permission check, so a missing selection is
            ' reported first.
            If Not zu_bearbeitendes_dokument_id.HasValue Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst ein Dokument, indem Sie auf den entsprechenden Eintrag in der Liste klicken.", MsgBoxStyle.Exclamation, "Auswahl erforderlich")
                Exit Sub
            Else
                Dim rv_bprfg As ReturnValue = BerechtigungPruefen()
                If rv_bprfg = False Then
                    AuswahlDialog.SingleUse("Das Dokument kann nicht bearbeitet werden." & vbCrLf & rv_bprfg.Message, MsgBoxStyle.Exclamation, "Fehler")
                    Exit Sub
                End If
            End If

            Dim zu_bearbeitendes_dokument As New OrganisationsDokument
            zu_bearbeitendes_dokument.Id = zu_bearbeitendes_dokument_id
            ' The dialog is prefilled from the database record, not from the grid. Changes are
            ' only saved when the dialog returns OK.
            If zu_bearbeitendes_dokument.LadenAusDB.Success Then
                Using frmDokumentauswahl As New BeurteilungszeileDokumentauswahl() With {.Pfad = zu_bearbeitendes_dokument.Pfad, .Bezeichnung = zu_bearbeitendes_dokument.Bezeichnung}
                    frmDokumentauswahl.ShowDialog(Me)
                    If frmDokumentauswahl.DialogResult = System.Windows.Forms.DialogResult.OK Then
                        zu_bearbeitendes_dokument.Pfad = frmDokumentauswahl.Pfad
                        zu_bearbeitendes_dokument.Bezeichnung = frmDokumentauswahl.Bezeichnung
                        Dim rv As ReturnValue = zu_bearbeitendes_dokument.SpeichernInDB()
                        If rv = False Then
                            AuswahlDialog.SingleUse("Fehler beim Speichern des Dokuments: " & rv.Message, MsgBoxStyle.Critical, "Fehler")
                        End If
                    End If
                End Using
            Else
                AuswahlDialog.SingleUse("Das Dokument mit der ID " & zu_bearbeitendes_dokument_id & " kann aktuell nicht bearbeitet werden. Bitte versuchen Sie es später noch einmal.", MsgBoxStyle.Exclamation, "Fehler")
            End If

            ' Reloads the documents even after a cancelled dialog or a failed load. It then
            ' selects the edited document again if it is still listed.
            DokumenteLadenUndAnzeigen(True)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

End Class
