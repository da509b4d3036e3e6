''' <summary>
''' Decides, for the assessment and catalog views of the main window, whether an item should be
''' hidden under the current filter controls. BeurteilungsFilter reads the controls of
''' Hauptfenster.BereichBeurteilungen1.Filter directly, tests a whole assessment or a single hazard
''' row, and returns True for "hide". KatalogFilter copies the controls of
''' Hauptfenster.BereichKataloge1.Filter into fields when it is created. Callers then fill its
''' Vergleichwert fields from a catalog, version or row and read the matching Gefunden properties.
''' One KatalogFilter instance is passed ByRef from catalog to versions to rows, so a criterion
''' matched higher up stays matched further down, and SuchErgebnis combines the outcome.
''' </summary>
Public Class FilterAuswertung
    ''' <summary>
    ''' Shared checks for assessments and their hazard rows; both checks read the live filter
    ''' controls on each call, so the outcome follows the current UI state rather than a stored
    ''' snapshot.
    ''' </summary>
    Public Class BeurteilungsFilter

#Region "Beurteilung"
        ''' <summary>
        ''' Returns True to hide gb. The checks run in this order: processing status, then a
        ''' combined free-text, effectiveness and risk test over the header and the rows, then
        ''' change date, creator, responsible person for measures, effectiveness checker, comments
        ''' and changed-by. The first failing check returns and hides the assessment.
        ''' </summary>
        Public Shared Function BeurteilungFiltern(gb As GefaehrdungsBeurteilung) As Boolean
            NLogger.Log.Trace("")
            ' Starting at True means every early Return, and any exception caught below, hides the
            ' assessment; only passing all checks clears it.
            Dim result As Boolean = True
            Try
                'Exit wenn kein Filter aktiv
                If Hauptfenster.BereichBeurteilungen1.Filter.IstGefiltert = False Then
                    ' With no filter active nothing is hidden, so the other controls are not read
                    ' at all.
                    result = False
                    Return result
                End If

                'Bearbeitungsstatus prüfen, wenn ein bestimmter ausgewählt
                If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterBearbeitungsstatus.SelectedValue >= 0 AndAlso gb.BearbeitungsstatusText.StartsWith(Globales.ToDescription(CType(Hauptfenster.BereichBeurteilungen1.Filter.CboFilterBearbeitungsstatus.SelectedValue, Globales.Bearbeitungsstatus))) = False Then
                    ' A status value of zero or more selects one status, and the assessment is
                    ' kept only if its BearbeitungsstatusText starts with that enum value's
                    ' description from Globales.ToDescription; a negative value means any status.
                    Return result
                End If

                'Filterbedingungen
                '   -Freitextsuche
                Dim SucheText As String = Hauptfenster.BereichBeurteilungen1.Filter.TxtFilterSuche.Text.Trim.ToLower()
                ' Text that is blank after trimming, such as "   ", switches the free-text
                ' criterion off entirely.
                Dim FreitextsucheAktiviert As Boolean = If(SucheText = "", False, True)
                ' Despite its name, this flag is also set by the extended cover sheet and by any
                ' visible row text, so it records whether the search text was found anywhere in
                ' the assessment.
                Dim KopfdatenGefunden As Boolean = False

                'Wirksamkeit
                Dim WirksamkeitAktiviert As Boolean = Hauptfenster.BereichBeurteilungen1.Filter.RbFilterWirksamkeitFilter.Checked
                Dim WirksamkeitGefunden As Boolean = False

                'Risikogruppe
                Dim RisikoAktiviert As Boolean = Hauptfenster.BereichBeurteilungen1.Filter.RbFilterRisikoFilter.Checked
                Dim RisikoGefunden As Boolean = False

                ' Becomes True once the text, effectiveness and risk criteria are all satisfied;
                ' the later checks run only in that case.
                Dim AlleFilterErfuellt As Boolean = False
                'Kopfdaten durchsuchen
                If FreitextsucheAktiviert And Not KopfdatenGefunden Then
                    ' The header search covers only Bezeichnung and ErgaenzendeAngaben.
                    If (gb.Bezeichnung.ToLower.Contains(SucheText)) Or (gb.ErgaenzendeAngaben.ToLower.Contains(SucheText)) Then
                        KopfdatenGefunden = True
                    End If
                End If
                'Erweitertes Deckblatt durchsuchen
                If FreitextsucheAktiviert And Not KopfdatenGefunden Then
                    'Kopfdaten durchsuchen
                    If gb.ErweitertesDeckblatt Then
                        ' The extended cover fields are searched only when gb.ErweitertesDeckblatt
                        ' is set, and only if the header did not already match.
                        If (gb.ErweitertBetriebsarzt.ToLower.Contains(SucheText)) Or
                           (gb.ErweitertBetriebsrat.ToLower.Contains(SucheText)) Or
                           (gb.ErweitertFasi.ToLower.Contains(SucheText)) Or
                           (gb.ErweitertFuehrunskraft.ToLower.Contains(SucheText)) Or
                           (gb.ErweitertMitarbeiter.ToLower.Contains(SucheText)) Or
                           (gb.ErweitertSicherheitsbeauftragte.ToLower.Contains(SucheText)) Or
                           (gb.ErweitertWeitere.ToLower.Contains(SucheText)) Then
                            KopfdatenGefunden = True
                        End If
                    End If
                End If


                'Gefaehrdungszeilen durchlaufen 
                If FreitextsucheAktiviert Or WirksamkeitAktiviert Or RisikoAktiviert Then
                    ' The rows are examined only when at least one of the three criteria is
                    ' active. An assessment with no rows passes this stage outright, so, for
                    ' example, a risk filter on "Hoch" does not hide an empty assessment.
                    If gb.GefaehrdungsZeilen.Count > 0 Then
                        'Prüfen ob durchsuchte Texte enthalten
                        For Each Gefaehrdung In gb.GefaehrdungsZeilen
                            ' Rows marked IstAusgeblendet contribute nothing to the text,
                            ' effectiveness or risk match.
                            If Not Gefaehrdung.IstAusgeblendet Then
                                'Texte auch auf passende Begriffe durchsuchen, wenn keine Übereinstimmung
                                If FreitextsucheAktiviert And Not KopfdatenGefunden Then
                                    ' Exceptions while reading a row's texts are swallowed, so
                                    ' such a row simply counts as no text match and the loop
                                    ' continues.
                                    Try
                                        If (Gefaehrdung.Arbeitsbereich.ToLower.Contains(SucheText)) Or
                                           (Gefaehrdung.Teilbereich.ToLower.Contains(SucheText)) Or
                                           (Gefaehrdung.Arbeitsumgebung.ToLower.Contains(SucheText)) Or
                                           (Gefaehrdung.GefaehrdungTEXT.ToLower.Contains(SucheText)) Or
                                           (Gefaehrdung.SchutzmassnahmenTEXT.ToLower.Contains(SucheText)) Or
                                           (Gefaehrdung.Notiz.ToLower.Contains(SucheText)) Then
                                            'Zeilentext enthält Begriff
                                            KopfdatenGefunden = True
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If

                                'Wirksamkeit
                                If WirksamkeitAktiviert Then
                                    Try
                                        ' WirksamkeitWie is a three-state value: True matches the
                                        ' "wirksam" box, False matches the "unwirksam" box, and
                                        ' Nothing matches the "not checked" box. If(x, False)
                                        ' turns Nothing into False for the first two tests.
                                        If (If(Gefaehrdung.WirksamkeitWie, False) AndAlso Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterWirksamkeitWirksam.Checked) Then
                                            WirksamkeitGefunden = True
                                        ElseIf (If(Not Gefaehrdung.WirksamkeitWie, False) AndAlso Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterWirksamkeitUnwirksam.Checked) Then
                                            WirksamkeitGefunden = True
                                        ElseIf (Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterWirksamkeitNichtUeberprueft.Checked And Gefaehrdung.WirksamkeitWie Is Nothing) Then
                                            WirksamkeitGefunden = True
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If

                                'Risikogruppe prüfen
                                If RisikoAktiviert Then
                                    Try
                                        ' Risk is matched by comparing the row's risk Bezeichnung
                                        ' with fixed labels. The first checked box whose label
                                        ' matches sets the flag, and Exit Try skips the remaining
                                        ' tests. A failure while reading the risk leaves the flag
                                        ' unchanged.
                                        If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterRisikoNichtBewertet.Checked And Gefaehrdung.RisikoRisiko.Bezeichnung = "Noch nicht bewertet" Then
                                            RisikoGefunden = True
                                            Exit Try
                                        End If
                                        If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterRisikoGering.Checked And Gefaehrdung.RisikoRisiko.Bezeichnung = "Gering" Then
                                            RisikoGefunden = True
                                            Exit Try
                                        End If
                                        If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterRisikoMittel.Checked And Gefaehrdung.RisikoRisiko.Bezeichnung = "Mittel" Then
                                            RisikoGefunden = True
                                            Exit Try
                                        End If
                                        If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterRisikoHoch.Checked And Gefaehrdung.RisikoRisiko.Bezeichnung = "Hoch" Then
                                            RisikoGefunden = True
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If

                                ' The three flags persist across rows, so the criteria can be met
                                ' by different rows. For example, row 1 may contain the search
                                ' text and row 2 may carry risk "Hoch", and the assessment still
                                ' passes. Exit For stops at the first row after which all active
                                ' criteria hold.
                                If (Not FreitextsucheAktiviert Or KopfdatenGefunden) _
                                    And (Not WirksamkeitAktiviert Or WirksamkeitGefunden) _
                                    And (Not RisikoAktiviert Or RisikoGefunden) Then
                                    AlleFilterErfuellt = True
                                    Exit For
                                End If
                            End If
                        Next
                        ' This repeat of the test after the loop covers the case where the
                        ' criteria were met without the in-loop test ever succeeding, for example
                        ' when the text matched in the header but every row is hidden.
                        If (Not FreitextsucheAktiviert Or KopfdatenGefunden) _
                            And (Not WirksamkeitAktiviert Or WirksamkeitGefunden) _
                            And (Not RisikoAktiviert Or RisikoGefunden) Then
                            AlleFilterErfuellt = True
                        End If
                    Else
                        ' No rows at all: this stage passes regardless of the active criteria.
                        AlleFilterErfuellt = True
                    End If
                Else
                    ' None of the three criteria is active, so this stage passes.
                    AlleFilterErfuellt = True
                End If

                'Wenn die gb nicht auf den angegebenen Filter passt das Ergebinis zurückgeben
                If Not AlleFilterErfuellt Then Return result

                'Aenderung
                If Hauptfenster.BereichBeurteilungen1.Filter.RbFilterAenderungFilter.Checked Then
                    ' Both bounds are exclusive here: a change at or before the Von value hides
                    ' the assessment. Bis is pushed forward by 1439 minutes, so when Bis holds
                    ' midnight of day D the cutoff is D at 23:59, and a change at exactly 23:59 is
                    ' already hidden. An assessment without GeaendertAm is never excluded by this
                    ' filter.
                    If gb.GeaendertAm IsNot Nothing AndAlso gb.GeaendertAm <= Hauptfenster.BereichBeurteilungen1.Filter.DtpFilterAenderungVon.Value Then Return result
                    If gb.GeaendertAm IsNot Nothing AndAlso gb.GeaendertAm >= DateAdd(DateInterval.Minute, 1439, Hauptfenster.BereichBeurteilungen1.Filter.DtpFilterAenderungBis.Value) Then Return result
                End If

                'Erstellt Durch
                If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterErstelltDurch.SelectedIndex > 0 Then
                    ' Index 0 means no restriction. A selected entry whose value is Nothing stands
                    ' for "no creator" and keeps only assessments without ErstelltDurchPersonalId;
                    ' otherwise the creator id must equal the selected value.
                    If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterErstelltDurch.SelectedValue Is Nothing Then
                        If gb.ErstelltDurchPersonalId IsNot Nothing Then Return result
                    ElseIf gb.ErstelltDurchPersonalId Is Nothing OrElse gb.ErstelltDurchPersonalId <> Hauptfenster.BereichBeurteilungen1.Filter.CboFilterErstelltDurch.SelectedValue Then
                        Return result
                    End If
                End If

                'Maßnahme Wer
                If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterMassnahmeWer.SelectedIndex > 0 Then
                    ' This test passes when any row, hidden rows included, has the selected
                    ' responsible person; a Nothing value requires at least one row without a
                    ' responsible person.
                    If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterMassnahmeWer.SelectedValue Is Nothing Then
                        If Not gb.GefaehrdungsZeilen.Where(Function(z) z.MassnahmeWer Is Nothing).Any Then Return result
                    ElseIf Not gb.GefaehrdungsZeilen.Where(Function(z) z.MassnahmeWer = Hauptfenster.BereichBeurteilungen1.Filter.CboFilterMassnahmeWer.SelectedValue).Any Then
                        Return result
                    End If
                End If


                'Wirksamkeit ueberprueft durch
                If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterWirksamkeitWer.SelectedIndex > 0 Then
                    ' Same rule as for the responsible person, applied to the row field
                    ' WirksamkeitWer.
                    If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterWirksamkeitWer.SelectedValue Is Nothing Then
                        If Not gb.GefaehrdungsZeilen.Where(Function(z) z.WirksamkeitWer Is Nothing).Any Then Return result
                    ElseIf Not gb.GefaehrdungsZeilen.Where(Function(z) z.WirksamkeitWer = Hauptfenster.BereichBeurteilungen1.Filter.CboFilterWirksamkeitWer.SelectedValue).Any Then
                        Return result
                    End If
                End If

                'Nur Beurteilungen mit kommentaren
                If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterNurMitKommentaren.Checked Then
                    ' The assessment is kept when ErgaenzendeAngaben has non-blank text or,
                    ' failing that, when any row has a non-blank Kommentar.
                    If gb.ErgaenzendeAngaben.Trim = "" Then
                        If Not gb.GefaehrdungsZeilen.Where(Function(z) z.Kommentar.Trim <> "").Any Then Return result
                    End If
                End If

                'Geaendert Durch
                If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterGeaendertDurch.SelectedIndex > 0 Then
                    ' A value of Nothing or 0 selects "no user": the assessment is kept if it has
                    ' no GeaendertDurchBenutzerId itself, or if at least one row has none.
                    ' Otherwise it is kept if either the assessment or any row was changed by the
                    ' selected user.
                    If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterGeaendertDurch.SelectedValue Is Nothing OrElse Hauptfenster.BereichBeurteilungen1.Filter.CboFilterGeaendertDurch.SelectedValue = 0 Then
                        If gb.GeaendertDurchBenutzerId IsNot Nothing Then
                            If Not gb.GefaehrdungsZeilen.Where(Function(z) z.GeaendertDurchBenutzerId Is Nothing).Any Then Return result
                        End If
                    ElseIf gb.GeaendertDurchBenutzerId <> Hauptfenster.BereichBeurteilungen1.Filter.CboFilterGeaendertDurch.SelectedValue Then
                        If Not gb.GefaehrdungsZeilen.Where(Function(z) z.GeaendertDurchBenutzerId = Hauptfenster.BereichBeurteilungen1.Filter.CboFilterGeaendertDurch.SelectedValue).Any Then Return result
                    End If
                End If


                'wenn kein Ausschlusskriterium 
                result = False

            Catch ex As Exception
                ' The error is logged, and result is still True at this point, so the assessment
                ' is hidden.
                NLogger.Log.Error(ex)
            End Try
            Return result
        End Function

        ''' <summary>
        ''' prüft eine Gefährdungszeile gegen die Filtereinstellung auf dem Masterblatt
        ''' die Kopfdaten könnten unberücksichtigt bleiben
        ''' </summary>
        ''' <param name="zeile"></param>
        ''' <returns>gibt true zurück wenn die Zeile ausgeblendet werden soll</returns>
        ''' <remarks></remarks>
        Public Shared Function ZeileFiltern(ByVal zeile As GefaehrdungsZeile) As Boolean
            NLogger.Log.Trace("")
            ' As in BeurteilungFiltern, the row is hidden unless every check below passes.
            Dim result As Boolean = True
            Try
                'Exit wenn kein Filter aktiv
                If Hauptfenster.BereichBeurteilungen1.PnlFilter Is Nothing Then
                    ' Without a filter panel no row is hidden.
                    result = False
                    Return result
                End If
                If Hauptfenster.BereichBeurteilungen1.Filter.IstGefiltert = False Then
                    result = False
                    Return result
                End If
                ' Unlike the assessment check, the row's numeric BearbeitungsstatusCode is
                ' compared with the selected value, not a description text.
                If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterBearbeitungsstatus.SelectedValue >= 0 AndAlso zeile.BearbeitungsstatusCode <> Hauptfenster.BereichBeurteilungen1.Filter.CboFilterBearbeitungsstatus.SelectedValue Then
                    Return result
                End If

                'Filterbedingungen
                '   -Freitextsuche()
                Dim SucheText As String = Hauptfenster.BereichBeurteilungen1.Filter.TxtFilterSuche.Text.Trim.ToLower()
                ' Blank text disables the criterion; otherwise the same six row fields as in the
                ' assessment row search are tested.
                Dim FreitextsucheAktiviert As Boolean = If(SucheText = "", False, True)
                Dim TextGefunden As Boolean = False

                'Gefährdungen durchsuchen, wenn Aktviert
                If FreitextsucheAktiviert Then
                    'Prüfen ob durchsuchte Texte enthalten
                    If (zeile.Arbeitsbereich.ToLower.Contains(SucheText)) Or
                       (zeile.Teilbereich.ToLower.Contains(SucheText)) Or
                       (zeile.Arbeitsumgebung.ToLower.Contains(SucheText)) Or
                       (zeile.GefaehrdungTEXT.ToLower.Contains(SucheText)) Or
                       (zeile.SchutzmassnahmenTEXT.ToLower.Contains(SucheText)) Or
                       (zeile.Notiz.ToLower.Contains(SucheText)) Then
                        TextGefunden = True
                    End If
                    ' Only the row's own texts count here, so a row whose assessment matched only
                    ' through its header is still hidden.
                    If Not TextGefunden Then Return result
                End If

                'Risiko Filter
                Dim RisikoAktiviert As Boolean = Hauptfenster.BereichBeurteilungen1.Filter.RbFilterRisikoFilter.Checked
                'Wirksamkeit Filter
                Dim WirksamkeitAktiviert As Boolean = Hauptfenster.BereichBeurteilungen1.Filter.RbFilterWirksamkeitFilter.Checked
                ' Risk uses the same label matching as in BeurteilungFiltern; the row is hidden
                ' when no checked box matches or when reading the risk fails.
                If RisikoAktiviert Then
                    Dim RisikoGefunden As Boolean = False
                    Try
                        If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterRisikoNichtBewertet.Checked And zeile.RisikoRisiko.Bezeichnung = "Noch nicht bewertet" Then
                            RisikoGefunden = True
                            Exit Try
                        End If
                        If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterRisikoGering.Checked And zeile.RisikoRisiko.Bezeichnung = "Gering" Then
                            RisikoGefunden = True
                            Exit Try
                        End If
                        If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterRisikoMittel.Checked And zeile.RisikoRisiko.Bezeichnung = "Mittel" Then
                            RisikoGefunden = True
                            Exit Try
                        End If
                        If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterRisikoHoch.Checked And zeile.RisikoRisiko.Bezeichnung = "Hoch" Then
                            RisikoGefunden = True
                        End If
                    Catch ex As Exception

                    End Try
                    If Not RisikoGefunden Then Return result
                End If

                If WirksamkeitAktiviert Then
                    Dim WirksamkeitGefunden As Boolean = False
                    Try
                        ' For the BuehnenUndStudios industry, effectiveness is read from the
                        ' Masszahl of WirksamkeitRisikoRisiko. Any value other than that of
                        ' Risiko.RisikoNichtBewertet counts as "wirksam", an equal value counts as
                        ' "not checked", and the "unwirksam" box is not consulted. All other
                        ' industries use the three-state WirksamkeitWie.
                        If Globales.AktuellesUnternehmen IsNot Nothing AndAlso Globales.AktuellesUnternehmen.Branche = Globales.Branche.BuehnenUndStudios Then

                            If (Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterWirksamkeitWirksam.Checked AndAlso zeile.WirksamkeitRisikoRisiko.Masszahl <> Risiko.RisikoNichtBewertet.Masszahl) Then
                                WirksamkeitGefunden = True
                            ElseIf Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterWirksamkeitNichtUeberprueft.Checked AndAlso zeile.WirksamkeitRisikoRisiko.Masszahl = Risiko.RisikoNichtBewertet.Masszahl Then
                                WirksamkeitGefunden = True
                            End If
                        Else
                            If (If(zeile.WirksamkeitWie, False) AndAlso Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterWirksamkeitWirksam.Checked) Then
                                WirksamkeitGefunden = True
                            ElseIf (If(Not zeile.WirksamkeitWie, False) AndAlso Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterWirksamkeitUnwirksam.Checked) Then
                                WirksamkeitGefunden = True
                            ElseIf (Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterWirksamkeitNichtUeberprueft.Checked And zeile.WirksamkeitWie Is Nothing) Then
                                WirksamkeitGefunden = True
                            End If
                        End If


                    Catch ex As Exception

                    End Try
                    ' A swallowed exception leaves the flag False, so the row is hidden in that
                    ' case as well.
                    If Not WirksamkeitGefunden Then Return result
                End If

                'Maßnahme Wer
                If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterMassnahmeWer.SelectedIndex > 0 AndAlso zeile.MassnahmeWer <> Hauptfenster.BereichBeurteilungen1.Filter.CboFilterMassnahmeWer.SelectedValue Then Return result

                'Wirksamkeit ueberprueft durch
                If Hauptfenster.BereichBeurteilungen1.Filter.CboFilterWirksamkeitWer.SelectedIndex > 0 AndAlso zeile.WirksamkeitWer <> Hauptfenster.BereichBeurteilungen1.Filter.CboFilterWirksamkeitWer.SelectedValue Then Return result

                'Nur Beurteilungen mit kommentaren
                If Hauptfenster.BereichBeurteilungen1.Filter.ChkFilterNurMitKommentaren.Checked Then
                    ' Only the row's own Kommentar is checked; a blank comment hides the row.
                    If zeile.Kommentar.Trim = "" Then Return result
                End If

                'wenn kein Ausschlusskriterium 
                result = False

            Catch ex As Exception
                ' The error is logged and the row is hidden, because result is still True.
                NLogger.Log.Error(ex)
            End Try
            Return result
        End Function

        ''' <summary>
        ''' Builds a new list of the rows that ZeileFiltern keeps, in their original order, without
        ''' changing the input list; the controls are read again for each row.
        ''' </summary>
        Public Shared Function ZeilenFiltern(ByVal zeilen As List(Of GefaehrdungsZeile)) As List(Of GefaehrdungsZeile)
            NLogger.Log.Trace("")
            Dim result As New List(Of GefaehrdungsZeile)
            For Each zeile In zeilen
                If ZeileFiltern(zeile) = False Then result.Add(zeile)
            Next
            Return result
        End Function

#End Region
    End Class

    ''' <summary>
    ''' All field initializers run on construction and read Hauptfenster.BereichKataloge1.Filter, so
    ''' an instance holds a snapshot of the controls at that moment. Each criterion has a Suchen
    ''' flag (active and its control enabled), a Suchwert taken from the control, a Vergleichwert
    ''' that callers set from the tested object, and a Gefunden result. A Vergleichwert stays set
    ''' after a match, which lets a match found on a catalog or version carry down to its rows.
    ''' </summary>
    Public Class KatalogFilter

#Region "Properties"
        Public IstGefiltert As Boolean = Hauptfenster.BereichKataloge1.Filter.IstGefiltert
        ''' <summary>
        ''' The comment criterion needs its checkbox both checked and enabled.
        ''' </summary>
        Public KommentareSuchen As Boolean = Hauptfenster.BereichKataloge1.Filter.ChkFilterNurMitKommentaren.Checked And Hauptfenster.BereichKataloge1.Filter.ChkFilterNurMitKommentaren.Enabled
        Public KommentareVergleichwert As String = ""
        Public ReadOnly Property KommentareGefunden As Boolean
            Get
                ' This tests only whether the last assigned comment has text; no search term is
                ' involved.
                Return KommentareVergleichwert.Trim <> "" 'Haengt vom Einsetzen der Vergleichswerte ab, da nur boolean von vorhanden
            End Get
        End Property

        Public FreitextSuchwert As String = Hauptfenster.BereichKataloge1.Filter.TxtFilterSuche.Text.Trim.ToLower
        Public FreitextVergleichwert As String = ""
        Public ReadOnly Property FreitextGefunden As Boolean
            Get
                ' This is a case-insensitive substring test of the last assigned value. Because
                ' Contains with an empty string returns True, an empty search value would always
                ' match, but FreitextSuchen is False in that case.
                Return FreitextVergleichwert.Trim.ToLower.Contains(FreitextSuchwert.Trim.ToLower)
            End Get
        End Property
        ''' <summary>
        ''' Free text counts only when the search text is not blank and the text box is enabled.
        ''' </summary>
        Public FreitextSuchen As Boolean = If(FreitextSuchwert = "", False, True) And Hauptfenster.BereichKataloge1.Filter.TxtFilterSuche.Enabled

        Public StandSuchwert As Integer = CInt(Hauptfenster.BereichKataloge1.Filter.CboFilterBearbeitungsstand.SelectedValue)
        ''' <summary>
        ''' Starting at -1 means StandGefunden stays False until a status code is assigned, since an
        ''' active search value is always above -1.
        ''' </summary>
        Public StandVergleichwert As Integer = -1
        Public ReadOnly Property StandGefunden As Boolean
            Get
                Return StandSuchwert = StandVergleichwert
            End Get
        End Property
        ''' <summary>
        ''' Active only for a selected value above -1 with the combo box enabled.
        ''' </summary>
        Public StandSuchen As Boolean = StandSuchwert > -1 And Hauptfenster.BereichKataloge1.Filter.CboFilterBearbeitungsstand.Enabled

        Private ReadOnly GeaendertDurchALLEwert As Integer = -1
        Private ReadOnly GeaendertDurchEIGENERwert As Integer = 0
        Public GeaendertDurchSuchwert As Integer = CInt(Hauptfenster.BereichKataloge1.Filter.CboFilterGeaendertDurch.SelectedValue)
        ''' <summary>
        ''' The comparison value starts as -1, "all". After assignment it holds a user id, or
        ''' Nothing for an object without a changer.
        ''' </summary>
        Public GeaendertDurchVergleichwert As Integer? = GeaendertDurchALLEwert '-1 Alle, 0 Eigener, ansonsten spezial 
        ''' <summary>
        ''' With a comparison value present, Success is True when the search is "all", when the ids
        ''' are equal, or when the search is "own" (0) and the value equals the current user's Id.
        ''' For example, with search 0 and current user 7, a value of 7 gives True and 5 gives
        ''' False. Without a comparison value only "all" matches.
        ''' </summary>
        Public ReadOnly Property GeaendertDurchGefunden As ReturnValue
            Get
                Dim Result As New ReturnValue(False, "")
                Result.Success = Nothing
                If GeaendertDurchVergleichwert IsNot Nothing Then
                    If GeaendertDurchSuchwert = GeaendertDurchALLEwert Then
                        Result.Success = True
                    ElseIf GeaendertDurchSuchwert = GeaendertDurchVergleichwert Then
                        Result.Success = True
                    ElseIf GeaendertDurchSuchwert = GeaendertDurchEIGENERwert AndAlso If(Globales.AktuellerBenutzer Is Nothing, False, GeaendertDurchVergleichwert = Globales.AktuellerBenutzer.Id) Then
                        Result.Success = True
                    Else
                        Result.Success = False
                    End If
                ElseIf GeaendertDurchSuchwert = GeaendertDurchALLEwert Then
                    Result.Success = True
                ElseIf GeaendertDurchSuchwert = GeaendertDurchEIGENERwert Then
                    Result.Success = False
                Else
                    Result.Success = False
                End If
                Return Result
            End Get
        End Property
        ''' <summary>
        ''' The filter is active for "own" (0) or a specific user, and only while the combo box is
        ''' enabled.
        ''' </summary>
        Public GeaendertDurchSuchen As Boolean = GeaendertDurchSuchwert > GeaendertDurchALLEwert And Hauptfenster.BereichKataloge1.Filter.CboFilterGeaendertDurch.Enabled

        Private ReadOnly GesperrtDurchALLEwert As Integer = -1
        Private ReadOnly GesperrtDurchEIGENERwert As Integer = 0
        Public GesperrtDurchSuchwert As Integer = CInt(Hauptfenster.BereichKataloge1.Filter.CboFilterGesperrtDurch.SelectedValue)
        Public GesperrtDurchVergleichwert As Integer? = GesperrtDurchALLEwert '-1 Alle, 0 Eigener, ansonsten spezial 
        ''' <summary>
        ''' The rules are those of GeaendertDurchGefunden, except that with a comparison value
        ''' present and no match Success stays Nothing instead of False. SuchErgebnis tests for
        ''' Success = True, so Nothing counts as no match there.
        ''' </summary>
        Public ReadOnly Property GesperrtDurchGefunden As ReturnValue
            Get
                Dim Result As New ReturnValue(False, "")
                Result.Success = Nothing
                If GesperrtDurchVergleichwert IsNot Nothing Then
                    ' Equal ids or the "all" search value make this a match.
                    Dim Gefunden As Boolean? = (GesperrtDurchSuchwert = GesperrtDurchVergleichwert)
                    Gefunden = If(GesperrtDurchSuchwert = GesperrtDurchALLEwert, True, Gefunden)
                    If Gefunden Then
                        Result.Success = True
                    ElseIf GesperrtDurchSuchwert = GesperrtDurchEIGENERwert AndAlso If(Globales.AktuellerBenutzer Is Nothing, False, GesperrtDurchVergleichwert = Globales.AktuellerBenutzer.Id) Then
                        Result.Success = True
                    End If
                ElseIf GesperrtDurchSuchwert = GesperrtDurchALLEwert Then
                    Result.Success = True
                ElseIf GesperrtDurchSuchwert = GesperrtDurchEIGENERwert Then
                    Result.Success = False
                Else
                    Result.Success = False
                End If
                Return Result
            End Get
        End Property
        ''' <summary>
        ''' Active for "own" or a specific user while the combo box is enabled.
        ''' </summary>
        Public GesperrtDurchSuchen As Boolean = GesperrtDurchSuchwert > GesperrtDurchALLEwert And Hauptfenster.BereichKataloge1.Filter.CboFilterGesperrtDurch.Enabled

        Public AktivStatusSuchwert As Integer = CInt(Hauptfenster.BereichKataloge1.Filter.CboFilterAktivStatus.SelectedValue)
        Private AktivStatusALLEwert As Integer = -1
        Public AktivStatusVergleichwert As Integer? = AktivStatusALLEwert
        ''' <summary>
        ''' With a comparison value, the result is True when it equals the search value or the
        ''' search is "all" (-1), and False otherwise. Without a value, a search for 0 or -1
        ''' matches, so an object with no status counts as status 0. For example, search 1 with
        ''' value 0 gives False.
        ''' </summary>
        Public ReadOnly Property AktivStatusGefunden As Boolean
            Get
                Dim Result As Boolean = False
                If AktivStatusVergleichwert IsNot Nothing Then
                    Dim Gefunden As Boolean? = (AktivStatusVergleichwert = AktivStatusSuchwert)
                    Gefunden = If(AktivStatusSuchwert = AktivStatusALLEwert, True, Gefunden)
                    If Gefunden Then
                        Result = True
                    ElseIf AktivStatusSuchwert = 0 Then
                        Result = False
                    End If
                ElseIf AktivStatusSuchwert = 0 Then
                    Result = True
                ElseIf AktivStatusSuchwert = AktivStatusALLEwert Then
                    Result = True
                Else
                    Result = False
                End If
                Return Result
            End Get
        End Property
        ''' <summary>
        ''' Only a status above -1 with the combo box enabled makes this criterion active.
        ''' </summary>
        Public AktivStatusSuchen As Boolean = AktivStatusSuchwert > AktivStatusALLEwert And Hauptfenster.BereichKataloge1.Filter.CboFilterAktivStatus.Enabled

        Public AenderungDatumSuchwertVon As Date = Hauptfenster.BereichKataloge1.Filter.DtpFilterAenderungVon.Value
        Public AenderungDatumSuchwertBis As Date = Hauptfenster.BereichKataloge1.Filter.DtpFilterAenderungBis.Value
        Public AenderungDatumVergleichwert As Date?
        ''' <summary>
        ''' True only when a comparison date exists and lies between Von and Bis plus 1439 minutes,
        ''' both inclusive. With Bis at midnight of day D, a change at D 23:59 matches, while D+1
        ''' 00:00 does not. A missing date never matches.
        ''' </summary>
        Public ReadOnly Property AenderungDatumGefunden As Boolean
            Get
                Dim Result As Boolean = False
                If AenderungDatumVergleichwert IsNot Nothing Then

                    Dim LowerDateTrue As Boolean? = (AenderungDatumVergleichwert >= AenderungDatumSuchwertVon)
                    Dim UpperDateTrue As Boolean? = (AenderungDatumVergleichwert <= DateAdd(DateInterval.Minute, 1439, AenderungDatumSuchwertBis))
                    ' This combines the two nullable results: a failed lower bound gives False, an
                    ' unknown upper bound gives Nothing, and a passed upper bound yields the lower
                    ' result. With a non-null date both parts are set, so it reduces to lower And
                    ' upper.
                    Dim TotalDateTrue As Boolean? = If(LowerDateTrue Is Nothing OrElse LowerDateTrue, If(UpperDateTrue Is Nothing, Nothing, If(UpperDateTrue, LowerDateTrue, False)), False)
                    If TotalDateTrue Then
                        Result = True
                    End If
                End If
                Return Result
            End Get
        End Property
        ''' <summary>
        ''' The date criterion needs the "filter" radio button both checked and enabled.
        ''' </summary>
        Public AenderungDatumSuchen As Boolean = Hauptfenster.BereichKataloge1.Filter.RbFilterAenderungFilter.Checked And Hauptfenster.BereichKataloge1.Filter.RbFilterAenderungFilter.Enabled


#End Region

#Region "Functions/Methods"

        ''' <summary>
        ''' Tests the active criteria in a fixed order: text, status, active status, comments,
        ''' changed-by, locked-by, change date. A failing criterion sets Success to False and
        ''' returns, and a passing one sets True. With no active criterion Success stays Nothing,
        ''' which callers treat as "show". It reads the Vergleichwert fields as they stand, so it
        ''' reflects every assignment made at any level so far.
        ''' </summary>
        Public Function SuchErgebnis() As ReturnValue
            Dim Result As New ReturnValue(False, "")
            Result.Success = Nothing
            Try

                If FreitextSuchen Then
                    If FreitextGefunden Then
                        Result.Success = True
                    Else
                        Result.Success = False
                        Return Result
                    End If
                End If
                If StandSuchen Then
                    If StandGefunden Then
                        Result.Success = True
                    Else
                        Result.Success = False
                        Return Result
                    End If
                End If
                If AktivStatusSuchen Then
                    If AktivStatusGefunden Then
                        Result.Success = True
                    Else
                        Result.Success = False
                        Return Result
                    End If
                End If
                If KommentareSuchen Then
                    If KommentareGefunden Then
                        Result.Success = True
                    Else
                        Result.Success = False
                        Return Result
                    End If
                End If
                If GeaendertDurchSuchen Then
                    If GeaendertDurchGefunden.Success = True Then
                        Result.Success = True
                    Else
                        Result.Success = False
                        Return Result
                    End If
                End If
                If GesperrtDurchSuchen Then
                    If GesperrtDurchGefunden.Success = True Then
                        Result.Success = True
                    Else
                        Result.Success = False
                        Return Result
                    End If
                End If
                If AenderungDatumSuchen Then
                    If AenderungDatumGefunden Then
                        Result.Success = True
                    Else
                        Result.Success = False
                    End If
                End If
            Catch ex As Exception
                ' On an error Success keeps the value set by the last criterion evaluated.
                NLogger.Log.Error(ex)
            End Try
            Return Result
        End Function

#End Region


#Region "Multi Hilfsfunktionen"

        ''' <summary>
        ''' Prüft einen Katalog gegen den übergebenen Filter.
        ''' Nach Filteranalyse können Versionen (Filter ist Generisch) ebenso gegeben sein. 
        ''' Wenn zutreffende Version gefunden wurde, dann muss der Katalog nicht ausgeblendet werden.
        ''' Wenn kein gefiltetes Objekt gefunden wurde, wird der Katalog ausgeblendet 
        ''' </summary>
        ''' <param name="k">Der zu bewertende Katalog</param>
        Public Shared Function KatalogFiltern(ByVal k As Katalog) As Boolean
            NLogger.Log.Trace("")
            Dim result As Boolean = True 'Ausblenden wenn true. Beim suchen gleich bereinigen
            ' A fresh snapshot of the controls is taken for each catalog; the same instance then
            ' travels down to the versions and rows, where their matches accumulate in it.
            Dim Filter As New KatalogFilter

            Try
                'Exit wenn kein Filter aktiv
                If Filter.IstGefiltert = False Then
                    result = False
                    Return result
                End If

#Region "Katalogfilter testen"

                ' Set when a criterion failed or cannot be decided from the catalog itself, which
                ' starts the search in the versions below.
                Dim Grund As Boolean = False

                If Filter.AktivStatusSuchen Then        'nach Status
                    ' The catalog's status is assigned here, but each version overwrites it again
                    ' later.
                    Filter.AktivStatusVergleichwert = k.AktivStatusCode
                    If Not Filter.AktivStatusGefunden Then Grund = True
                End If
                If Filter.KommentareSuchen Then
                    ' A catalog has no comment of its own to test, so an active comment criterion
                    ' always requires the version search.
                    Grund = True
                End If
                If Filter.FreitextSuchen Then
                    ' At catalog level the free text is compared only with Bezeichnung.
                    Filter.FreitextVergleichwert = k.Bezeichnung.Trim
                    If Not Filter.FreitextGefunden Then Grund = True
                End If
                If Filter.AenderungDatumSuchen Then
                    ' A matching catalog date stays in the filter, so versions and rows skip their
                    ' own date test.
                    Filter.AenderungDatumVergleichwert = k.GeaendertAm
                    If Not Filter.AenderungDatumGefunden Then Grund = True
                End If
                If Filter.GeaendertDurchSuchen Then
                    Filter.GeaendertDurchVergleichwert = k.GeaendertDurchBenutzerId
                    If Not Filter.GeaendertDurchGefunden Then Grund = True
                End If


                If Filter.GesperrtDurchSuchen Then
                    ' Like the comment criterion, locked-by and processing status are decided only
                    ' on versions, so they force the version search.
                    Grund = True
                End If
                If Filter.StandSuchen Then Grund = True '(kein Objekt)

                'Versionsfilter testen
                If Grund Then

                    ' The versions are tested in order with the same filter instance. Criteria
                    ' that are reassigned only while unmatched (comments, text, date, changed-by,
                    ' locked-by, status) stay matched once any version has matched them, while
                    ' AktivStatusVergleichwert is overwritten by each version. After each version
                    ' SuchErgebnis decides whether to stop.
                    For Each v In k.KatalogVersionen
                        KatalogVersionFiltern(v, Filter)
                        If Filter.SuchErgebnis = True Then Exit For

                    Next
                End If

                ' The return values of the version checks are not used; the decision rests only on
                ' the accumulated filter state. Nothing (no active criterion) or True shows the
                ' catalog, and False hides it.
                If Filter.SuchErgebnis.Success IsNot Nothing Then
                    If Filter.SuchErgebnis.Success = True Then
                        'Katalog anzeigen
                        result = False
                    Else
                        result = True 'Ausblenden
                    End If
                Else
                    'Katalog anzeigen
                    result = False
                End If


#End Region

            Catch ex As Exception
                NLogger.Log.Error(ex)
                ' On an error the catalog stays visible.
                result = False
            End Try
            Return result
        End Function

        ''' <summary>
        ''' prüft eine Katalogversion gegen die Filtereinstellung auf dem Masterblatt
        ''' die Kopfdaten werden hierbei nicht grundsätzlich berücksichtigt.
        ''' Kopfdaten koennten fuer die Suche übergeben werden
        ''' Da die Suche auf den Katalogebenen geschieht wird die Übergabe des Filter optional
        ''' </summary>
        ''' <param name="kv">Die zu bewertende Katalogversion</param>
        ''' <param name="Filter">Der Filter kann für die Suche übergeben werden, oder wird bei Bedarf neu angelegt</param>
        Public Shared Function KatalogVersionFiltern(ByVal kv As KatalogVersion, Optional ByRef filter As KatalogFilter = Nothing) As Boolean
            NLogger.Log.Trace("")
            Dim result As Boolean = True 'Ausblenden wenn true.
            ' Called on its own, the method creates its own snapshot; because the parameter is
            ' ByRef, a caller passing a variable holding Nothing receives that new instance back.
            If filter Is Nothing Then filter = New KatalogFilter

            '   -Betroffene Version
            Try
                'Exit wenn kein Filter aktiv
                If filter.IstGefiltert = False Then
                    ' No active filter means the version is shown.
                    result = False
                    Return result
                End If


                If filter.AktivStatusSuchen Then
                    ' The version's own status replaces any value left by the catalog or an
                    ' earlier version.
                    filter.AktivStatusVergleichwert = kv.AktivStatusCode
                    If Not filter.AktivStatusGefunden Then Return result
                End If

                If filter.StandSuchen Then
                    If Not filter.StandGefunden Then
                        ' The version's code is assigned only while the status is still unmatched,
                        ' so a match from an earlier version remains.
                        filter.StandVergleichwert = kv.BearbeitungsstatusCode
                        If Not filter.StandGefunden Then Return result
                    End If
                End If

#Region "KatalogfilterNOTLISTLEVEL testen"

                ' Marks criteria still unmatched after looking at the version, so its rows must be
                ' searched.
                Dim Grund As Boolean = False

                If filter.KommentareSuchen Then
                    If Not filter.KommentareGefunden Then
                        ' A blank version comment leaves the criterion open for the rows to
                        ' satisfy.
                        filter.KommentareVergleichwert = kv.Kommentar.Trim
                        If Not filter.KommentareGefunden Then Grund = True
                    End If
                End If

                If filter.FreitextSuchen Then
                    If Not filter.FreitextGefunden Then
                        ' The version's texts are tried in this order: Bezeichnung, Kommentar,
                        ' VersionsNummer. Each one overwrites the comparison value, and the first
                        ' hit stays in the filter.
                        filter.FreitextVergleichwert = kv.Bezeichnung.Trim
                        If Not filter.FreitextGefunden Then
                            filter.FreitextVergleichwert = kv.Kommentar.Trim
                            If Not filter.FreitextGefunden Then
                                filter.FreitextVergleichwert = kv.VersionsNummer
                                If Not filter.FreitextGefunden Then
                                    Grund = True
                                End If
                            End If
                        End If
                    End If
                End If

                If filter.AenderungDatumSuchen Then
                    If Not filter.AenderungDatumGefunden Then

                        ' The version's date is used only when no earlier level has already
                        ' matched the date range.
                        filter.AenderungDatumVergleichwert = kv.GeaendertAm
                        If Not filter.AenderungDatumGefunden Then Grund = True
                    End If
                End If
                If filter.GeaendertDurchSuchen Then
                    If Not filter.GeaendertDurchGefunden Then
                        filter.GeaendertDurchVergleichwert = kv.GeaendertDurchBenutzerId
                        If Not filter.GeaendertDurchGefunden Then Grund = True
                    End If
                End If


                If filter.GesperrtDurchSuchen Then
                    If Not filter.GesperrtDurchGefunden Then
                        ' Locked-by is taken from versions only; the row check does not assign it,
                        ' so rows cannot satisfy this criterion.
                        filter.GesperrtDurchVergleichwert = kv.GesperrtDurchBenutzerId
                        If Not filter.GesperrtDurchGefunden Then Grund = True
                    End If


                End If

#End Region

                'Zeilenfilter testen
                If Grund Then

                    ' The rows are searched with the same filter, so a text or comment found in
                    ' any row completes the version's match.
                    For Each Z In kv.KatalogZeilen
                        KatalogZeileFiltern(Z, filter)
                        If filter.SuchErgebnis = True Then Exit For
                    Next
                End If


                ' Decided as for catalogs: no active criterion or a match shows the version, and a
                ' failed match hides it.
                If filter.SuchErgebnis.Success IsNot Nothing Then
                    If filter.SuchErgebnis.Success = True Then
                        'Katalog anzeigen
                        result = False
                    Else
                        result = True 'Ausblenden
                    End If
                Else
                    'Katalog anzeigen
                    result = False
                End If



            Catch ex As Exception
                NLogger.Log.Error(ex)
                ' On an error the version stays visible.
                result = False
            End Try
            Return result
        End Function

        ''' <summary>
        ''' prüft eine Katalogzeile gegen die Filtereinstellung auf dem Masterblatt
        ''' Die Eigenschaft könnte als "spezialfunktion" ausgeliehen werden bei Ignorierung des Heteogene eigenschaft des KatalogZeilenfilter
        ''' </summary>
        ''' <param name="kz">Die zu ueberpruefende Katalogzeile</param>
        Public Shared Function KatalogZeileFiltern(ByVal kz As KatalogZeile, Optional ByRef filter As KatalogFilter = Nothing) As Boolean
            NLogger.Log.Trace("")
            Dim result As Boolean = True 'Ausblenden wenn true.

            Try
                ' Without a passed filter a new snapshot is made, so each standalone call sees the
                ' current controls.
                If filter Is Nothing Then filter = New KatalogFilter


                ' Each test evaluates the row only while the criterion is still unmatched, and the
                ' first criterion the row cannot satisfy returns True (hide). Active status,
                ' processing status and locked-by are not examined here, and IstGefiltert is not
                ' consulted.
                If filter.KommentareSuchen Then
                    If Not filter.KommentareGefunden Then
                        filter.KommentareVergleichwert = kz.Kommentar.Trim
                        If filter.KommentareGefunden = False Then
                            Return result
                        End If
                    End If
                End If

                If filter.FreitextSuchen Then
                    If Not filter.FreitextGefunden Then
                        ' The row texts are tried in this order: Arbeitsbereich, Arbeitsumgebung,
                        ' Teilbereich, GefaehrdungTEXT, SchutzmassnahmenTEXT, InfotexteTEXT,
                        ' Kommentar. The first hit stays in the filter for the rest of the search.
                        filter.FreitextVergleichwert = kz.Arbeitsbereich.Trim
                        If Not filter.FreitextGefunden Then
                            filter.FreitextVergleichwert = kz.Arbeitsumgebung.Trim
                            If Not filter.FreitextGefunden Then
                                filter.FreitextVergleichwert = kz.Teilbereich.Trim
                                If Not filter.FreitextGefunden Then
                                    filter.FreitextVergleichwert = kz.GefaehrdungTEXT.Trim
                                    If Not filter.FreitextGefunden Then
                                        filter.FreitextVergleichwert = kz.SchutzmassnahmenTEXT.Trim
                                        If Not filter.FreitextGefunden Then
                                            filter.FreitextVergleichwert = kz.InfotexteTEXT.Trim
                                            If Not filter.FreitextGefunden Then
                                                filter.FreitextVergleichwert = kz.Kommentar.Trim
                                                If Not filter.FreitextGefunden Then
                                                    Return result
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If filter.AenderungDatumSuchen Then
                    If Not filter.AenderungDatumGefunden Then
                        ' The row's date is used only if no catalog, version or earlier row has
                        ' already matched the date range.
                        filter.AenderungDatumVergleichwert = kz.GeaendertAm
                        If Not filter.AenderungDatumGefunden Then Return result
                    End If
                End If
                If filter.GeaendertDurchSuchen Then
                    If Not filter.GeaendertDurchGefunden Then
                        ' The row's changer is assigned only while the changed-by criterion is
                        ' still open.
                        filter.GeaendertDurchVergleichwert = kz.GeaendertDurchBenutzerId
                        If Not filter.GeaendertDurchGefunden Then Return result
                    End If
                End If

                'wenn kein Ausschlusskriterium 
                result = False
            Catch ex As Exception
                NLogger.Log.Error(ex)
                ' On an error the row stays visible.
                result = False
            End Try
            Return result

        End Function

        ''' <summary>
        ''' Each row gets its own new filter, so no match carries over between rows or from a
        ''' catalog or version. The method keeps the rows that KatalogZeileFiltern does not hide, in
        ''' their original order.
        ''' </summary>
        Public Shared Function KatalogZeilenFiltern(ByVal zeilen As List(Of KatalogZeile)) As List(Of KatalogZeile)
            Dim myResult As New List(Of KatalogZeile)
            For Each z In zeilen
                If KatalogZeileFiltern(z) = False Then myResult.Add(z)
            Next
            Return myResult
        End Function


#End Region

    End Class
End Class
