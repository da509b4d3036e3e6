Imports System.ComponentModel

Partial Public Class BereichBeurteilungen
    Inherits Basiselement

    ''' <summary>
    ''' Rebuilds both grids from the current company's assessments for the selected tree node. The
    ''' direct grid lists the node's own unit and the other grid its sub-units, both with the active
    ''' filter applied. The previous sort order and selection are kept.
    ''' </summary>
    Public Sub BeurteilungenLadenUndAnzeigen(Optional beurteilungenNeuLaden As Boolean = False, Optional baumNeuLaden As Boolean = False)
        NLogger.Log.Trace("")

        Try

            ' Returns silently while the control isn't loaded, no node or node tag is selected, or
            ' no company is set; the grids then keep their old rows.
            If IstGeladen = False Then Return
            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then Return
            If Globales.AktuellesUnternehmen Is Nothing Then Return

            ' Reloading the data runs before rebuilding the tree, and the grids below are filled
            ' from whatever the company holds after both steps.
            If beurteilungenNeuLaden Then
                Globales.AktuellesUnternehmen.GefaehrdungsbeurteilungenLaden()
            End If
            If baumNeuLaden Then
                BaumLaden(Nothing)
                BaumAusklappen()
            End If

            ' Templates are offered only outside editorial mode and only when the company has
            ' neither assessments nor organisational units. This returns before the grids are
            ' cleared.
            If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion AndAlso
           Globales.AktuellesUnternehmen.Gefaehrdungsbeurteilungen.Count = 0 AndAlso
           Globales.AktuellesUnternehmen.Organisationseinheiten.Count = 0 Then

                ' Assigns only when the value actually changes.
                If Not MusterAuswahlAnzeigen Then
                    MusterAuswahlAnzeigen = True
                End If
                Return
            End If

            MusterAuswahlAnzeigen = False

            ' Wizard step 5 is triggered only for the root node.
            If TvBaum.SelectedNode.Level = 0 AndAlso Globales.WizardSchritt5Anzeigen Then
                Globales.WizardAnzeigen(5, ParentForm)
            End If

            Dim gbsDirekt As New List(Of GefaehrdungsBeurteilung)
            Dim gbsNichtDirekt As New List(Of GefaehrdungsBeurteilung)

            ' Counts the selected unit's assessments before filtering. An empty grid can then tell
            ' "no data" apart from "everything filtered out".
            Dim anzGefBeurteilungenOhneFilter = 0
            For Each g In Globales.AktuellesUnternehmen.Gefaehrdungsbeurteilungen
                ' The node tag must be an Organisationseinheit; any other tag type throws here and
                ' ends in the catch block.
                If g.OrgId = CType(TvBaum.SelectedNode.Tag, Organisationseinheit).Id Then
                    If FilterAuswertung.BeurteilungsFilter.BeurteilungFiltern(g) = False Then
                        gbsDirekt.Add(g)
                    End If

                    anzGefBeurteilungenOhneFilter += 1

                ElseIf AlleIdsDerUntergeordnetenKnoten(TvBaum.SelectedNode).Contains(g.OrgId) = True Then

                    If FilterAuswertung.BeurteilungsFilter.BeurteilungFiltern(g) = False Then
                        gbsNichtDirekt.Add(g)
                    End If

                End If
            Next

            'Id von der/den letzten (einzigen) ausgewählten GB ermitteln
            Dim idAusgewaehlteGb As Integer?
            ' Only the first selected Id is kept and reselected after the rows are rebuilt.
            Dim aktuellAusgewaehlteIds = AusgewaehlteBeurteilungenIds
            If aktuellAusgewaehlteIds IsNot Nothing AndAlso aktuellAusgewaehlteIds.Count > 0 Then
                idAusgewaehlteGb = (From i In aktuellAusgewaehlteIds Select i).First
            End If

            'Sort-Info speichern
            Dim sortedColumnDirekt = ColBeurteilungenDirektBezeichnung
            Dim sortedColumnDirektDir As ListSortDirection = ListSortDirection.Ascending

            If DgvBeurteilungenDirekt.SortedColumn IsNot Nothing Then
                sortedColumnDirekt = DgvBeurteilungenDirekt.SortedColumn
            End If
            If DgvBeurteilungenDirekt.SortOrder <> SortOrder.None Then
                If DgvBeurteilungenDirekt.SortOrder = SortOrder.Ascending Then
                    sortedColumnDirektDir = ListSortDirection.Ascending
                Else
                    sortedColumnDirektDir = ListSortDirection.Descending
                End If
            End If

            Dim sortedColumnNond = ColBeurteilungenUntergeordnetOrgBezeichnung
            Dim sortedColumnNondDir As ListSortDirection = ListSortDirection.Ascending

            If DgvBeurteilungenUntergeordnet.SortedColumn IsNot Nothing Then
                sortedColumnNond = DgvBeurteilungenUntergeordnet.SortedColumn
            End If
            If DgvBeurteilungenUntergeordnet.SortOrder <> SortOrder.None Then
                If DgvBeurteilungenUntergeordnet.SortOrder = SortOrder.Ascending Then
                    sortedColumnNondDir = ListSortDirection.Ascending
                Else
                    sortedColumnNondDir = ListSortDirection.Descending
                End If
            End If

            DgvBeurteilungenDirekt.Rows.Clear()
            DgvBeurteilungenUntergeordnet.Rows.Clear()

            ' With no visible rows, the empty state is AllesLeer if the unit has no assessments at
            ' all and EingeblendetLeerGefiltert if the filter hid them all.
            If gbsDirekt.Count = 0 Then
                If anzGefBeurteilungenOhneFilter = 0 Then
                    BeurteilungenLeerInfo = LeerZustand.AllesLeer
                Else
                    BeurteilungenLeerInfo = LeerZustand.EingeblendetLeerGefiltert
                End If
            Else
                'Sortieren
                If sortedColumnDirektDir = ListSortDirection.Ascending Then
                    ' The list is sorted in memory and the rows are added in that order. A column
                    ' not listed here leaves the list in its collected order.
                    Select Case sortedColumnDirekt.Index

                        Case ColBeurteilungenDirektBezeichnung.Index
                            gbsDirekt = (From g In gbsDirekt Order By g.Bezeichnung).ToList

                        Case ColBeurteilungenDirektBearbeitungsstand.Index
                            gbsDirekt = (From g In gbsDirekt Order By g.BearbeitungsstatusText).ToList

                        Case ColBeurteilungenDirektErstelltDurch.Index
                            ' In editorial mode this column shows the last modifier's user name
                            ' instead of the creator's staff name. The sort key uses the same text
                            ' as the cell.
                            If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                                gbsDirekt = (From g In gbsDirekt Order By Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId)).ToList
                            Else
                                gbsDirekt = (From g In gbsDirekt Order By Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId)).ToList
                            End If

                        Case ColBeurteilungenDirektGeaendertAm.Index
                            ' Assessments without a change date get an empty key, so they come
                            ' first when ascending and last when descending.
                            gbsDirekt = (From g In gbsDirekt Order By If(g.GeaendertAm Is Nothing, "", g.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm"))).ToList
                    End Select

                Else

                    Select Case sortedColumnDirekt.Index

                        Case ColBeurteilungenDirektBezeichnung.Index
                            gbsDirekt = (From g In gbsDirekt Order By g.Bezeichnung Descending).ToList

                        Case ColBeurteilungenDirektBearbeitungsstand.Index
                            gbsDirekt = (From g In gbsDirekt Order By g.BearbeitungsstatusText Descending).ToList

                        Case ColBeurteilungenDirektErstelltDurch.Index
                            If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                                gbsDirekt = (From g In gbsDirekt Order By Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId) Descending).ToList
                            Else
                                gbsDirekt = (From g In gbsDirekt Order By Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId) Descending).ToList
                            End If

                        Case ColBeurteilungenDirektGeaendertAm.Index
                            gbsDirekt = (From g In gbsDirekt Order By If(g.GeaendertAm Is Nothing, "", g.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm")) Descending).ToList
                    End Select

                End If


                For Each g In gbsDirekt
                    Dim dgvRow = New DataGridViewRow
                    dgvRow.CreateCells(DgvBeurteilungenDirekt)
                    ' The hidden Id cell is what links a row back to its assessment.
                    dgvRow.Cells(ColBeurteilungenDirektId.Index).Value = g.Id
                    dgvRow.Cells(ColBeurteilungenDirektBezeichnung.Index).Value = g.Bezeichnung
                    dgvRow.Cells(ColBeurteilungenDirektBearbeitungsstand.Index).Value = g.BearbeitungsstatusText
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        dgvRow.Cells(ColBeurteilungenDirektErstelltDurch.Index).Value = Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId)
                    Else
                        dgvRow.Cells(ColBeurteilungenDirektErstelltDurch.Index).Value = Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId)
                    End If
                    dgvRow.Cells(ColBeurteilungenDirektGeaendertAm.Index).Value = g.GeaendertAm
                    DgvBeurteilungenDirekt.Rows.Add(dgvRow)
                Next

                BeurteilungenLeerInfo = LeerZustand.AllesOK
            End If

            ' The grid's own sort is applied only while it has no sorted column yet. This sets the
            ' default column and direction on the first fill.
            If DgvBeurteilungenDirekt.SortedColumn Is Nothing Then
                DgvBeurteilungenDirekt.Sort(sortedColumnDirekt, sortedColumnDirektDir)
            End If

            ' With no sub-unit assessments there is nothing to sort, and the row loop below adds
            ' nothing.
            If gbsNichtDirekt.Count = 0 Then
                'nichts tun
            ElseIf sortedColumnNondDir = ListSortDirection.Ascending Then
                Select Case sortedColumnNond.Index

                    Case ColBeurteilungenUntergeordnetBezeichnung.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By g.Bezeichnung).ToList

                    Case ColBeurteilungenUntergeordnetBearbeitungsstand.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By g.BearbeitungsstatusText).ToList

                    Case ColBeurteilungenUntergeordnetErstelltDurch.Index
                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            gbsNichtDirekt = (From g In gbsNichtDirekt Order By Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId)).ToList
                        Else
                            gbsNichtDirekt = (From g In gbsNichtDirekt Order By Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId)).ToList
                        End If

                    Case ColBeurteilungenUntergeordnetGeaendertAm.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By If(g.GeaendertAm Is Nothing, "", g.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm"))).ToList

                    Case ColBeurteilungenUntergeordnetOrgBezeichnung.Index
                        ' A unit that can't be found sorts under an empty name, the same text its
                        ' cell shows.
                        gbsNichtDirekt = gbsNichtDirekt.OrderBy(Function(gb)
                                                                    Dim orgEinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(gb.OrgId)
                                                                    Dim orgText = ""
                                                                    If orgEinheit IsNot Nothing Then
                                                                        orgText = orgEinheit.Bezeichnung1
                                                                    End If
                                                                    Return orgText
                                                                End Function).ToList
                End Select

            Else

                Select Case sortedColumnNond.Index

                    Case ColBeurteilungenUntergeordnetBezeichnung.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By g.Bezeichnung Descending).ToList

                    Case ColBeurteilungenUntergeordnetBearbeitungsstand.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By g.BearbeitungsstatusText Descending).ToList

                    Case ColBeurteilungenUntergeordnetErstelltDurch.Index
                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            gbsNichtDirekt = (From g In gbsNichtDirekt Order By Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId) Descending).ToList
                        Else
                            gbsNichtDirekt = (From g In gbsNichtDirekt Order By Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId) Descending).ToList
                        End If

                    Case ColBeurteilungenUntergeordnetGeaendertAm.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By If(g.GeaendertAm Is Nothing, "", g.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm")) Descending).ToList

                    Case ColBeurteilungenUntergeordnetOrgBezeichnung.Index
                        gbsNichtDirekt = gbsNichtDirekt.OrderByDescending(Function(gb)
                                                                              Dim orgEinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(gb.OrgId)
                                                                              Dim orgText = ""
                                                                              If orgEinheit IsNot Nothing Then
                                                                                  orgText = orgEinheit.Bezeichnung1
                                                                              End If
                                                                              Return orgText
                                                                          End Function).ToList
                End Select
            End If

            For Each g In gbsNichtDirekt
                ' An unknown unit Id leaves the unit name cell empty rather than failing.
                Dim org = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(g.OrgId)
                Dim orgBezeichnung = ""
                If org IsNot Nothing Then
                    orgBezeichnung = org.Bezeichnung1
                End If

                Dim dgvRow = New DataGridViewRow
                dgvRow.CreateCells(DgvBeurteilungenUntergeordnet)
                dgvRow.Cells(ColBeurteilungenUntergeordnetId.Index).Value = g.Id
                dgvRow.Cells(ColBeurteilungenUntergeordnetOrgId.Index).Value = g.OrgId
                dgvRow.Cells(ColBeurteilungenUntergeordnetOrgBezeichnung.Index).Value = orgBezeichnung
                dgvRow.Cells(ColBeurteilungenUntergeordnetBezeichnung.Index).Value = g.Bezeichnung
                dgvRow.Cells(ColBeurteilungenUntergeordnetBearbeitungsstand.Index).Value = g.BearbeitungsstatusText
                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    dgvRow.Cells(ColBeurteilungenUntergeordnetErstelltDurch.Index).Value = Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId)
                Else
                    dgvRow.Cells(ColBeurteilungenUntergeordnetErstelltDurch.Index).Value = Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId)
                End If
                dgvRow.Cells(ColBeurteilungenUntergeordnetGeaendertAm.Index).Value = g.GeaendertAm
                DgvBeurteilungenUntergeordnet.Rows.Add(dgvRow)
            Next

            If DgvBeurteilungenUntergeordnet.SortedColumn Is Nothing Then
                DgvBeurteilungenUntergeordnet.Sort(sortedColumnNond, sortedColumnNondDir)
            End If

            ' Holds the direct assessments first and then the sub-unit ones, each in its sorted
            ' list order.
            AngezeigteGefaehrdungsbeurteilungen.Clear()
            AngezeigteGefaehrdungsbeurteilungen.AddRange(gbsDirekt)
            AngezeigteGefaehrdungsbeurteilungen.AddRange(gbsNichtDirekt)

            ' Must run after both grids are filled, since it looks for the row with the remembered
            ' Id. A null Id is passed through unchanged.
            BeurteilungImGridAuswaehlen(idAusgewaehlteGb)

            ' Scrolls horizontally back to the start of the first visible column, so a partial
            ' offset doesn't carry over after the rebuild.
            With DgvBeurteilungenUntergeordnet
                If .FirstDisplayedCell IsNot Nothing Then
                    .FirstDisplayedScrollingColumnIndex = .FirstDisplayedCell.ColumnIndex
                    .HorizontalScrollingOffset = 0
                End If
            End With

            With DgvBeurteilungenDirekt
                If .FirstDisplayedCell IsNot Nothing Then
                    .FirstDisplayedScrollingColumnIndex = .FirstDisplayedCell.ColumnIndex
                    .HorizontalScrollingOffset = 0
                End If
            End With

        Catch ex As Exception
            ' Any failure is logged and shown to the user. The grids may be left partly filled.
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Beurteilungen: " & vbCrLf & ex.Message,
                                    MsgBoxStyle.Critical, "Fehler")
        End Try

    End Sub


End Class
