Imports C1.Win.C1Command
Imports C1.Win.C1List
Imports C1.Win.C1SplitContainer
Imports C1.Win.C1SuperTooltip
Imports Telerik.WinControls.KeyboardNavigation
Imports Telerik.WinControls.Styles.Fluent
Imports Telerik.WinControls.UI
Partial Public Class BereichDashboardDashboard
    Inherits Basiselement

#Region "Gefährdungszeilen und Beurteilungen für die Berechnungen etc."


#End Region
    ''' <summary>
    ''' Builds every dashboard list from the company selection and the risk checkboxes. Any
    ''' exception is logged and shown, and lists assigned before the failure keep their new
    ''' contents.
    ''' </summary>
    Private Sub BGW_DatenLaden()
        NLogger.Log.Trace("")
        Try
            Dim ausgewaehlteUnternehmen = New List(Of Integer)
            ' When "all companies" is checked, every listed company counts, whatever its own check
            ' state.
            If chkAlleUnternehmen.Checked Then
                For Each Item In chklstUnternehmen.Items
                    ausgewaehlteUnternehmen.Add(DirectCast(Item, Organisationseinheit).Id)
                Next
            Else
                For Each Item In chklstUnternehmen.CheckedItems
                    ausgewaehlteUnternehmen.Add(DirectCast(Item, Organisationseinheit).Id)
                Next
            End If
            ' Cleared and refilled in place, so the list must already exist before the first load.
            AlleGefaehrdungszeilen.Clear()
            For Each AusgewaehlteID In ausgewaehlteUnternehmen
                AlleGefaehrdungszeilen.AddRange(GefaehrdungsZeile.ListeLadenAusDB(AusgewaehlteID, True))
            Next

            If chkAlleUnternehmen.Checked Then
                AlleBeurteilungen = GefaehrdungsBeurteilung.ListeLadenAusDB()
                AlleOrganisationseinheiten = Organisationseinheit.ListeLadenAusDB(0, 0, False, False)
                AlleLesezeichen = GefaehrdungsZeileLesezeichen.ListeLadenAusDB(Nothing)
                Dim lesezeichenZeilenIds = AlleLesezeichen.Select(Function(g) g.GefaehrdungsZeileId).ToList()
                ' Bookmarked rows come from the rows loaded before the risk filter below, so they
                ' include every risk level of the selected companies.
                AlleLesezeichenZeilen = AlleGefaehrdungszeilen.Where(Function(Zeile) lesezeichenZeilenIds.Contains(Zeile.Id)).ToList

            Else
                AlleBeurteilungen = GefaehrdungsBeurteilung.ListeLadenAusDB
                AlleOrganisationseinheiten = Organisationseinheit.ListeLadenAusDB(0, 0, False, False)
                AlleLesezeichen = GefaehrdungsZeileLesezeichen.ListeLadenAusDB(Nothing)
                Dim lesezeichenZeilenIds = AlleLesezeichen.Select(Function(g) g.GefaehrdungsZeileId).ToList()
                AlleLesezeichenZeilen = AlleGefaehrdungszeilen.Where(Function(Zeile) lesezeichenZeilenIds.Contains(Zeile.Id)).ToList
            End If

            Dim gewaehlteOrganisationseinheiten As New List(Of Integer)
            For Each orgeinheit In AlleOrganisationseinheiten

                ' A unit counts if it belongs to a selected company or is one. A unit with no
                ' company maps to -1 and so counts only by its own Id.
                If ausgewaehlteUnternehmen.Contains(CInt(IstDBNull(orgeinheit.OrgIdUnternehmen, -1))) Or
                   ausgewaehlteUnternehmen.Contains(orgeinheit.Id) Then
                    gewaehlteOrganisationseinheiten.Add(orgeinheit.Id)
                End If
            Next

            'Alle Zeilen mit der zu betrachtenden Einschränkung
            AlleGefaehrdungszeilen = (From Zeile In AlleGefaehrdungszeilen Where
                                         (UCase(Zeile.RisikoRisiko.Bezeichnung) = "NOCH NICHT BEWERTET" And ChkRisikoLeer.Checked) Or
                                         (UCase(Zeile.RisikoRisiko.Bezeichnung) = "HOCH" And ChkRisikoHoch.Checked) Or
                                         (UCase(Zeile.RisikoRisiko.Bezeichnung) = "MITTEL" And ChkRisikoMittel.Checked) Or
                                         (UCase(Zeile.RisikoRisiko.Bezeichnung) = "GERING" And ChkRisikoGering.Checked) Select Zeile).ToList

            ' AlleGefaehrdungszeilen now holds only rows whose risk name, upper-cased, matches a
            ' checked level. The join also drops rows whose assessment is not in
            ' AlleBeurteilungen.
            GefaehrdungszeilenMitRealisierungsTermin = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileTerminLoeschbestimmung(Zeile)
                                                        Select Zeile).ToList
            GefaehrdungszeilenMitWirksamkeitsTermin = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileWirksamkeitsterminLoeschbestimmung(Zeile)
                                                       Select Zeile).ToList
            GefaehrdungszeilenTerminliste.Clear()
            For Each Zeile In GefaehrdungszeilenMitRealisierungsTermin
                ' The third item marks the date kind: 1 for the implementation date, 2 for the
                ' effectiveness date. A row passing both filters appears twice.
                GefaehrdungszeilenTerminliste.Add(New Tuple(Of Date, GefaehrdungsZeile, Integer)(Zeile.MassnahmeWann.Value, Zeile, 1))
            Next
            For Each Zeile In GefaehrdungszeilenMitWirksamkeitsTermin
                GefaehrdungszeilenTerminliste.Add(New Tuple(Of Date, GefaehrdungsZeile, Integer)(Zeile.WirksamkeitWann.Value, Zeile, 2))
            Next
            ' OrderBy is stable, so equal dates keep insertion order. A row due for both on 3 May
            ' lists its kind 1 entry before its kind 2 entry.
            GefaehrdungszeilenTerminliste = GefaehrdungszeilenTerminliste.OrderBy(Function(gz) gz.Item1).ToList

            GefaehrdungszeilenMassnahmePlanung = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileMassnahmePlanLoeschbestimmung(Zeile)
                                                  Select Zeile).ToList
            GefaehrdungszeilenMassnahmeDurchfuehrung = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileMassnahmeDurchfuehrungLoeschbestimmung(Zeile)
                                                        Select Zeile).ToList
            GefaehrdungszeilenMassnahmeUeberpruefung = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileMassnahmeUeberpruefungLoeschbestimmung(Zeile)
                                                        Select Zeile).ToList


            ' Bookmarks are chosen by their unit, not by their row, so they may point to rows
            ' filtered out above.
            LesezeichenGewaehlterUnternehmen = (From Lesezeichen In AlleLesezeichen Where gewaehlteOrganisationseinheiten.Contains(Lesezeichen.OrganisationseinheitId)
                                                Select Lesezeichen).ToList

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Daten für das Dashboard: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

End Class
