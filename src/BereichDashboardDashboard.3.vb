Partial Public Class BereichDashboardDashboard

    Inherits Basiselement


    '###########################################################################################################
    '#
    '#    Allgemeine Deklarationen
    '#
    '###########################################################################################################
    Private Const AnzahlMaximalerObjekteJeSeite As Integer = 10



    'Brotkrümel


    '###########################################################################################################
    '#
    '#    Backgroundworker-Routinen
    '#
    '###########################################################################################################

    Private Sub BGW_DatenAnzeigen()
        NLogger.Log.Trace("")
        ' Each display routine catches its own errors, so a failing section does not stop the
        ' sections after it.
        Try
            'Termine
            AllevanDashboardPaginatorTermine.AnzahlSeiten = Math.Ceiling(GefaehrdungszeilenTerminliste.Count / AnzahlMaximalerObjekteJeSeite)
            TermineAnzeigen(AllevanDashboardPaginatorTermine.AktuelleSeite)
            Label1.Text = CStr(GefaehrdungszeilenTerminliste.Count) & " Termine"

            'Massnahme Planung
            AllevanDashboardPaginatorMassnahmePlanung.AnzahlSeiten = Math.Ceiling(GefaehrdungszeilenMassnahmePlanung.Count / AnzahlMaximalerObjekteJeSeite)
            MassnahmePlanungAnzeigen(AllevanDashboardPaginatorMassnahmePlanung.AktuelleSeite)
            Label2.Text = CStr(GefaehrdungszeilenMassnahmePlanung.Count) & " Maßnahmen zu planen"

            'Massnahme Durchführung
            MassnahmeDurchfuehrungAnzeigen(AllevanDashboardPaginatorMassnahmeDurchfuehrung.AktuelleSeite)
            AllevanDashboardPaginatorMassnahmeDurchfuehrung.AnzahlSeiten = Math.Ceiling(GefaehrdungszeilenMassnahmeDurchfuehrung.Count / AnzahlMaximalerObjekteJeSeite)
            Label3.Text = CStr(GefaehrdungszeilenMassnahmeDurchfuehrung.Count) & " Maßnahmen durchzuführen"

            'Massnahme Überprüfung
            MassnahmeUeberpruefungAnzeigen(AllevanDashboardPaginatorMassnahmeUeberpruefung.AktuelleSeite)
            AllevanDashboardPaginatorMassnahmeUeberpruefung.AnzahlSeiten = Math.Ceiling(GefaehrdungszeilenMassnahmeUeberpruefung.Count / AnzahlMaximalerObjekteJeSeite)
            Label4.Text = CStr(GefaehrdungszeilenMassnahmeUeberpruefung.Count) & " Maßnahmen zu prüfen"

            'Lesezeichen
            LesezeichenAnzeigen(AllevanDashboardPaginatorLesezeichen.AktuelleSeite)
            AllevanDashboardPaginatorLesezeichen.AnzahlSeiten = Math.Ceiling(LesezeichenGewaehlterUnternehmen.Count / AnzahlMaximalerObjekteJeSeite)
            Label5.Text = CStr(LesezeichenGewaehlterUnternehmen.Count) & " Lesezeichen"
        Catch ex As Exception
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Daten auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            ' Runs whether or not displaying failed, so the splash panel never stays over the
            ' dashboard.
            RadWaitingBar1.StopWaiting()
            PnlSplash.Visible = False
            PnlSplash.SendToBack()
        End Try
    End Sub

    Public Sub UnternehmenslisteLaden()
        NLogger.Log.Trace("")
        Try
            ' Clear first so that repeated calls do not duplicate entries.
            chklstUnternehmen.Items.Clear()

            ' Sorted by Bezeichnung1, so the checklist is alphabetical. UnternehmensListe also
            ' keeps sample units that the checklist leaves out.
            UnternehmensListe = Organisationseinheit.ListeLadenAusDB(0, 1, False, False).OrderBy(Function(oe) oe.Bezeichnung1).ToList
            For Each OE As Organisationseinheit In UnternehmensListe
                ' Units with IstMuster set are never offered for selection.
                If OE.IstMuster = False Then
                    If Globales.AktuellesUnternehmen IsNot Nothing Then
                        ' Only the currently active company starts checked. With no active
                        ' company, nothing is checked.
                        chklstUnternehmen.Items.Add(OE, OE.Id = Globales.AktuellesUnternehmen.Id)
                    Else
                        chklstUnternehmen.Items.Add(OE, False)
                    End If
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Unternehmensliste: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Private Sub KrumenHolen(OE As Organisationseinheit)
        NLogger.Log.Trace("")
        Try
            ' The path is reversed from the order BrotkrumenErmitteln returns, and the unit's own
            ' Bezeichnung1 is appended last.
            Krumen = Organisationseinheit.BrotkrumenErmitteln(OE)
            Krumen.Reverse()
            Krumen.Add(OE.Bezeichnung1)

            ' If this fails, Unternehmen keeps the previous entry's value, because the error is
            ' only reported.
            Unternehmen = Organisationseinheit.BrotkrumenpfadErmitteln(OE)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Brotkrumen auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Private Sub TermineAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            Dim AktuelleTermine As List(Of Tuple(Of Date, GefaehrdungsZeile, Integer)) =
                GefaehrdungszeilenTerminliste.Select(Function(Zeile) Zeile).Skip((Seite - 1) * AnzahlMaximalerObjekteJeSeite).Take(AnzahlMaximalerObjekteJeSeite).ToList
            ' Slot order runs opposite to list order: the last entry of the page goes into
            ' dbeTermine(0).
            AktuelleTermine.Reverse()

            'Alle Elemente zurücksetzen, dann die vorhandenen sortiert wieder aufbauen, ab oberster Stelle
            For i As Integer = 0 To 9
                dbeTermine(i).Visible = False
                dbeTermine(i).Aktiv = False
            Next

            If AktuelleTermine.Count > 0 Then
                For i As Integer = 0 To AktuelleTermine.Count - 1

                    ' Datum is a shared field and is overwritten for each entry before it is
                    ' passed on.
                    Datum = AktuelleTermine(i).Item1
                    Dim OE As Organisationseinheit = New Organisationseinheit(
                        AlleBeurteilungen.Where(Function(B) B.Id = AktuelleTermine(i).Item2.GefaehrdungsBeurteilungId).FirstOrDefault().OrgId)
                    ' Sets the Unternehmen and Krumen fields for this entry. These fields are read
                    ' in TexteSetzen below.
                    KrumenHolen(OE)
                    ' Item3 selects whose deadline this is: 1 is carrying out the measure, 2 is
                    ' checking its effectiveness. Any other value keeps LinkText and Hinweise from
                    ' the previous entry, because both are fields.
                    Select Case AktuelleTermine(i).Item3
                        Case 1
                            LinkText = If(AktuelleTermine(i).Item2.MassnahmeWerPersonal.DisplayMember = "", "noch keine Person festgelegt", AktuelleTermine(i).Item2.MassnahmeWerPersonal.DisplayMember)
                            Hinweise = "Durchführung der Maßnahme"
                        Case 2
                            LinkText = If(AktuelleTermine(i).Item2.WirksamkeitWerPersonal.DisplayMember = "", "noch keine Person festgelegt", AktuelleTermine(i).Item2.WirksamkeitWerPersonal.DisplayMember)
                            Hinweise = "Kontrolle der Wirksamkeit"
                    End Select

                    dbeTermine(i).Aktiv = True
                    ' Only dates before today's date count as overdue. A deadline due today is not
                    ' overdue.
                    dbeTermine(i).TexteSetzen(Datum, Datum < Today, Unternehmen, OeEbene1, OeEbene2, OeEbene3, OeEbene4, AktuelleTermine(i).Item2.Gefaehrdung, AktuelleTermine(i).Item2.GefaehrdungTEXT, AktuelleTermine(i).Item2.RisikoRisiko, AktuelleTermine(i).Item2.Schutzmassnahmen, AktuelleTermine(i).Item2.SchutzmassnahmenTEXT, False, LinkText, Hinweise, False)
                    dbeTermine(i).GefaehrdungsZeile = AktuelleTermine(i).Item2
                    dbeTermine(i).Orgeinheit = OE
                    dbeTermine(i).Visible = True


                Next
            End If
            ' Every page change scrolls the window back to the top.
            dwTermine.AutoScrollPosition = New System.Drawing.Point(0, 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Termine auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Private Sub MassnahmePlanungAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            Dim AktuelleTermine As List(Of GefaehrdungsZeile) =
                GefaehrdungszeilenMassnahmePlanung.Select(Function(Zeile) Zeile).Skip((Seite - 1) * AnzahlMaximalerObjekteJeSeite).Take(AnzahlMaximalerObjekteJeSeite).ToList
            AktuelleTermine.Reverse()

            'Alle Elemente zurücksetzen, dann die vorhandenen sortiert wieder aufbauen, ab oberster Stelle
            For i As Integer = 0 To 9
                dbeMassnahmePlanung(i).Aktiv = False
                dbeMassnahmePlanung(i).Visible = False
            Next

            If AktuelleTermine.Count > 0 Then
                ' AktuelleTermine never holds more than ten entries, so i stays within the slots
                ' reset above.
                For i As Integer = 0 To AktuelleTermine.Count - 1

                    Dim OE As Organisationseinheit = New Organisationseinheit(
                        AlleBeurteilungen.Where(Function(B) B.Id = AktuelleTermine(i).GefaehrdungsBeurteilungId).FirstOrDefault().OrgId)
                    KrumenHolen(OE)

                    LinkText = "Beurteilungszeile anzeigen"
                    Hinweise = ""

                    dbeMassnahmePlanung(i).Aktiv = True
                    dbeMassnahmePlanung(i).TexteSetzen(Nothing, False, Unternehmen, OeEbene1, OeEbene2, OeEbene3, OeEbene4, AktuelleTermine(i).Gefaehrdung, AktuelleTermine(i).GefaehrdungTEXT, AktuelleTermine(i).RisikoRisiko, AktuelleTermine(i).Schutzmassnahmen, AktuelleTermine(i).SchutzmassnahmenTEXT, False, LinkText, Hinweise, False)
                    dbeMassnahmePlanung(i).GefaehrdungsZeile = AktuelleTermine(i)
                    dbeMassnahmePlanung(i).Orgeinheit = OE
                    dbeMassnahmePlanung(i).Visible = True
                Next
            End If
            dwMassnahmePlanung.AutoScrollPosition = New System.Drawing.Point(0, 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der zu planenden Maßnahmen auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Private Sub MassnahmeDurchfuehrungAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            Dim AktuelleTermine As List(Of GefaehrdungsZeile) =
                GefaehrdungszeilenMassnahmeDurchfuehrung.Select(Function(Zeile) Zeile).Skip((Seite - 1) * AnzahlMaximalerObjekteJeSeite).Take(AnzahlMaximalerObjekteJeSeite).ToList
            AktuelleTermine.Reverse()

            'Alle Elemente zurücksetzen, dann die vorhandenen sortiert wieder aufbauen, ab oberster Stelle
            For i As Integer = 0 To 9
                dbeMassnahmeDurchfuehrung(i).Aktiv = False
                dbeMassnahmeDurchfuehrung(i).Visible = False
            Next

            If AktuelleTermine.Count > 0 Then
                For i As Integer = 0 To AktuelleTermine.Count - 1

                    Dim OE As Organisationseinheit = New Organisationseinheit(
                        AlleBeurteilungen.Where(Function(B) B.Id = AktuelleTermine(i).GefaehrdungsBeurteilungId).FirstOrDefault().OrgId)
                    KrumenHolen(OE)

                    ' An empty DisplayMember means no one is assigned, and a placeholder text is
                    ' shown instead.
                    LinkText = If(AktuelleTermine(i).MassnahmeWerPersonal.DisplayMember = "", "noch keine Person festgelegt", AktuelleTermine(i).MassnahmeWerPersonal.DisplayMember)

                    ' MassnahmeWann is nullable. Value is read only after checking it is not
                    ' Nothing.
                    If AktuelleTermine(i).MassnahmeWann Is Nothing Then
                        Hinweise = "noch kein Datum geplant"
                    Else
                        Hinweise = "geplant bis " & AktuelleTermine(i).MassnahmeWann.Value.ToShortDateString
                    End If

                    dbeMassnahmeDurchfuehrung(i).Aktiv = True
                    ' A missing MassnahmeWann also marks the entry as overdue. The nullable
                    ' comparison gives Nothing, and Nothing Or True is True.
                    dbeMassnahmeDurchfuehrung(i).TexteSetzen(Nothing, False, Unternehmen, OeEbene1, OeEbene2, OeEbene3, OeEbene4, AktuelleTermine(i).Gefaehrdung, AktuelleTermine(i).GefaehrdungTEXT, AktuelleTermine(i).RisikoRisiko, AktuelleTermine(i).Schutzmassnahmen, AktuelleTermine(i).SchutzmassnahmenTEXT, True, LinkText, Hinweise, AktuelleTermine(i).MassnahmeWann < Today Or AktuelleTermine(i).MassnahmeWann Is Nothing)
                    dbeMassnahmeDurchfuehrung(i).GefaehrdungsZeile = AktuelleTermine(i)
                    dbeMassnahmeDurchfuehrung(i).Orgeinheit = OE
                    dbeMassnahmeDurchfuehrung(i).Visible = True

                Next
            End If
            dwMassnahmeDurchfuehrung.AutoScrollPosition = New System.Drawing.Point(0, 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der durchzuführenden Maßnahmen auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Private Sub MassnahmeUeberpruefungAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            Dim AktuelleTermine As List(Of GefaehrdungsZeile) =
                GefaehrdungszeilenMassnahmeUeberpruefung.Select(Function(Zeile) Zeile).Skip((Seite - 1) * AnzahlMaximalerObjekteJeSeite).Take(AnzahlMaximalerObjekteJeSeite).ToList
            AktuelleTermine.Reverse()

            'Alle Elemente zurücksetzen, dann die vorhandenen sortiert wieder aufbauen, ab oberster Stelle
            For i As Integer = 0 To 9
                dbeMassnahmeUeberpruefung(i).Aktiv = False
                dbeMassnahmeUeberpruefung(i).Visible = False
            Next

            If AktuelleTermine.Count > 0 Then
                For i As Integer = 0 To AktuelleTermine.Count - 1

                    Dim OE As Organisationseinheit = New Organisationseinheit(
                        AlleBeurteilungen.Where(Function(B) B.Id = AktuelleTermine(i).GefaehrdungsBeurteilungId).FirstOrDefault().OrgId)
                    KrumenHolen(OE)

                    LinkText = If(AktuelleTermine(i).WirksamkeitWerPersonal.DisplayMember = "", "noch keine Person festgelegt", AktuelleTermine(i).WirksamkeitWerPersonal.DisplayMember)

                    If AktuelleTermine(i).WirksamkeitWann Is Nothing Then
                        Hinweise = "noch kein Datum geplant"
                    Else
                        Hinweise = AktuelleTermine(i).WirksamkeitWann.Value.ToShortDateString
                    End If

                    dbeMassnahmeUeberpruefung(i).Aktiv = True
                    ' As with carrying out, a missing WirksamkeitWann marks the entry as overdue.
                    dbeMassnahmeUeberpruefung(i).TexteSetzen(Nothing, False, Unternehmen, OeEbene1, OeEbene2, OeEbene3, OeEbene4, AktuelleTermine(i).Gefaehrdung, AktuelleTermine(i).GefaehrdungTEXT, AktuelleTermine(i).RisikoRisiko, AktuelleTermine(i).Schutzmassnahmen, AktuelleTermine(i).SchutzmassnahmenTEXT, False, LinkText, Hinweise, AktuelleTermine(i).WirksamkeitWann < Today Or AktuelleTermine(i).WirksamkeitWann Is Nothing)
                    dbeMassnahmeUeberpruefung(i).GefaehrdungsZeile = AktuelleTermine(i)
                    dbeMassnahmeUeberpruefung(i).Orgeinheit = OE
                    dbeMassnahmeUeberpruefung(i).Visible = True

                Next
            End If
            dwMassnahmeUeberpruefung.AutoScrollPosition = New System.Drawing.Point(0, 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der zu überprüfenden Maßnahmen auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

End Class
