''' <summary>
''' Organisationsstruktur, Beurteilungen und Dokumente eines Unternehmens (Bereich Beurteilungen).
''' </summary>
Public Class BeurteilungenTests

    ' Programm starten und ein Unternehmen anlegen und öffnen wie in den Stammdaten.
    Private Shared Function UnternehmenAnlegen() As Organisationseinheit
        ' The start result's message is passed to Assert.True, so a failed start shows its reason
        ' instead of a bare false.
        Dim rv = Testdatenbank.ProgrammStarten()
        Assert.True(rv.ToBoolean, rv.Message)
        Dim unternehmen As New Organisationseinheit With {.Bezeichnung1 = "Muster GmbH"}
        Assert.True(unternehmen.SpeichernInDB(True).ToBoolean)
        ' OeAnlegen reads the company Id from this shared global, so any test that creates units
        ' must call this helper first.
        Globales.AktuellesUnternehmen = unternehmen
        Return unternehmen
    End Function

    Private Shared Function OeAnlegen(vater As Organisationseinheit, name As String) As Organisationseinheit
        ' This depends on Globales.AktuellesUnternehmen and Globales.AktuellerBenutzer being set,
        ' which UnternehmenAnlegen arranges; the new unit hangs below the given parent through
        ' OrgIdVater.
        Dim oe As New Organisationseinheit With {.OrgIdUnternehmen = Globales.AktuellesUnternehmen.Id, .OrgIdVater = vater.Id,
                                                 .OrganisationsTypCode = 2, .PositionInEbene = 1, .Bezeichnung1 = name,
                                                 .ErstelltDurchBenutzerId = Globales.AktuellerBenutzer.Id}
        Assert.True(oe.SpeichernInDB(False).ToBoolean)
        Return oe
    End Function

    ' Ohne Muster wird aus jedem Katalog eine Beurteilung mit den Zeilen der aktuellen Version.
    <Fact>
    Public Sub UnternehmenAusKatalogenBestuecken()
        Dim unternehmen = UnternehmenAnlegen()
        Dim rv As ReturnValue = BereichBeurteilungenMusterauswahl.KatalogeAlsGefbuImportieren(Katalog.Kataloge)
        Assert.True(rv.ToBoolean, rv.Message)
        ' Assert.Single returns the entry and fails if the import made none or several. With one
        ' assessment per catalogue, this holds only while Katalog.Kataloge has a single entry.
        Dim gb = Assert.Single(GefaehrdungsBeurteilung.ListeLadenAusDB(unternehmen.Id, True))
        Assert.Equal("Basiskatalog Arbeitsschutz", gb.Bezeichnung)
        ' The rows are counted on an instance freshly loaded by Id, so the comparison checks what
        ' was stored against the current version of the first catalogue.
        Assert.Equal(Katalog.Kataloge.First.KatalogVersionAktuell.KatalogZeilen.Count, New GefaehrdungsBeurteilung(gb.Id).GefaehrdungsZeilen.Count)
    End Sub

    ' Eine OE wird mit ihren Beurteilungen (samt Zeilen) unter eine andere kopiert.
    <Fact>
    Public Sub OeMitBeurteilungenKopieren()
        Dim unternehmen = UnternehmenAnlegen()
        Dim produktion = OeAnlegen(unternehmen, "Produktion")
        Dim lager = OeAnlegen(unternehmen, "Lager")
        Assert.True(BereichBeurteilungenMusterauswahl.KatalogeAlsGefbuImportieren(Katalog.Kataloge, produktion).ToBoolean)

        Dim kopie = New Organisationseinheit(produktion.Id).Copy(True, True, True, True, False)
        ' The copy is moved under Lager and tied to the company before it is saved. The reload
        ' below checks that the name was carried over and the new parent was taken.
        kopie.OrgIdVater = lager.Id
        kopie.OrgIdUnternehmen = unternehmen.Id
        Assert.True(kopie.SpeichernInDB(True).ToBoolean)

        Dim geladen = New Organisationseinheit(kopie.Id)
        Assert.Equal("Produktion", geladen.Bezeichnung1)
        Assert.Equal(lager.Id, geladen.OrgIdVater)
        Dim gb = Assert.Single(GefaehrdungsBeurteilung.ListeLadenAusDB(kopie.Id, False))
        ' A different Id shows the assessment was duplicated for the copy rather than moved, and
        ' the equal row counts show its rows came along.
        Assert.NotEqual(produktion.Gefaehrdungsbeurteilungen.First.Id, gb.Id)
        Assert.Equal(produktion.Gefaehrdungsbeurteilungen.First.GefaehrdungsZeilen.Count, New GefaehrdungsBeurteilung(gb.Id).GefaehrdungsZeilen.Count)
        ' Das Original bleibt mit seiner Beurteilung bestehen.
        Assert.Single(GefaehrdungsBeurteilung.ListeLadenAusDB(produktion.Id, False))
    End Sub

    ' Beurteilung mit Kopf anlegen, beim Öffnen sperren, beim Schließen freigeben.
    <Fact>
    Public Sub BeurteilungAnlegenSperrenUndFreigeben()
        Dim unternehmen = UnternehmenAnlegen()
        Dim gb As New GefaehrdungsBeurteilung With {.OrgId = unternehmen.Id, .Bezeichnung = "Laerm Halle 1", .Stand = "01.12.2026"}
        Assert.True(gb.SpeichernInDB(True).ToBoolean)
        ' A fresh assessment carries no lock. After Sperren, the holder sees
        ' FreiFuerAktuellenBenutzer, and the reload shows that the holder's Id was stored.
        Assert.Equal(Globales.GefbuSperrstatus.Frei, gb.SperrStatus)

        Assert.True(gb.Sperren().ToBoolean)
        Assert.Equal(Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer, gb.SperrStatus)
        Dim geladen = New GefaehrdungsBeurteilung(gb.Id)
        Assert.Equal("Laerm Halle 1", geladen.Bezeichnung)
        Assert.Equal(Globales.AktuellerBenutzer.Id, geladen.GesperrtDurchBenutzerId)

        Assert.True(gb.Entsperren().ToBoolean)
        Assert.Null(New GefaehrdungsBeurteilung(gb.Id).GesperrtDurchBenutzerId)
    End Sub

    ' Gesperrt durch einen anderen Benutzer ist gesperrt, für den Administrator frei, nach Ablauf der Frist frei.
    <Fact>
    Public Sub SperreEinesAnderenBenutzers()
        Dim unternehmen = UnternehmenAnlegen()
        ' The current user is kept so it can be restored; the Finally block puts back user and
        ' permission, because Globales is shared with the other tests.
        Dim ich = Globales.AktuellerBenutzer
        Dim gb As New GefaehrdungsBeurteilung With {.OrgId = unternehmen.Id, .Bezeichnung = "Lager"}
        Assert.True(gb.SpeichernInDB(True).ToBoolean)

        Dim kollege As New Benutzer With {.Benutzername = "kollege", .Passwort = Benutzer.PasswortVerschluesseln(""),
                                          .Berechtigung = Globales.BenutzerBerechtigung.Schreiben}
        Assert.True(kollege.SpeichernInDB().ToBoolean)
        ' The lock is taken as the colleague and the current user switched back, so the status
        ' below is seen by someone who does not hold the lock.
        Globales.AktuellerBenutzer = kollege
        Assert.True(gb.Sperren().ToBoolean)
        Globales.AktuellerBenutzer = ich
        Try
            Assert.Equal(Globales.GefbuSperrstatus.Gesperrt, gb.SperrStatus)
            ' Eine fremde Sperre verhindert das Speichern.
            gb.Bezeichnung = "Lager geaendert"
            Assert.False(gb.SpeichernInDB().ToBoolean)
            ' The failed save leaves the stored name untouched, while gb in memory keeps the
            ' changed name until it is reset further down.
            Assert.Equal("Lager", New GefaehrdungsBeurteilung(gb.Id).Bezeichnung)

            ich.Berechtigung = Globales.BenutzerBerechtigung.SuperUser
            ' With SuperUser permission the same foreign lock reads FreiFuerAdmin; the permission
            ' is lowered again at once so the next steps run as a normal user.
            Assert.Equal(Globales.GefbuSperrstatus.FreiFuerAdmin, gb.SperrStatus)
            ich.Berechtigung = Globales.BenutzerBerechtigung.Schreiben

            ' Nach 8 Stunden ist die Sperre abgelaufen.
            Globales.AktuellerBenutzer = kollege
            gb.Bezeichnung = "Lager"
            ' 481 minutes is 8 hours (480 minutes) plus one, so the lock has just passed the
            ' limit.
            gb.GesperrtAm = Now.AddMinutes(-481)
            Assert.True(gb.SpeichernInDB().ToBoolean)
            Globales.AktuellerBenutzer = ich
            Assert.Equal(Globales.GefbuSperrstatus.Frei, gb.SperrStatus)
        Finally
            ich.Berechtigung = Globales.BenutzerBerechtigung.Schreiben
            Globales.AktuellerBenutzer = ich
        End Try
    End Sub

    ' Berechtigungsprüfung des Bereichs (Rechte, Musterschutz).
    <Fact>
    Public Sub BerechtigungPruefen()
        Dim unternehmen = UnternehmenAnlegen()
        Dim oe = OeAnlegen(unternehmen, "Produktion")
        ' BerechtigungPruefen is a non-public instance method reached by reflection. If it is
        ' renamed, GetMethod returns Nothing and the Invoke call fails with a
        ' NullReferenceException.
        Dim pruefen = GetType(BereichBeurteilungen).GetMethod("BerechtigungPruefen", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using bereich As New BereichBeurteilungen
            ' The lambda re-runs the check on each call, so every assertion sees the permission
            ' and IstMuster values set just before it.
            Dim ergebnis = Function() DirectCast(pruefen.Invoke(bereich, New Object() {oe, False}), ReturnValue)
            Assert.True(ergebnis().ToBoolean, ergebnis().Message)
            Try
                Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.Lesen
                Assert.Equal("Sie haben nicht das Recht, eine Organisationseinheit zu bearbeiten.", ergebnis().Message)
                Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.Schreiben
                oe.IstMuster = True
                Assert.False(ergebnis().ToBoolean)
                unternehmen.IstMuster = True
                ' With both the unit and the company marked as patterns, the company message is
                ' the one reported.
                Assert.Equal("Dieses Unternehmen ist ein Muster. Muster können nicht verändert werden.", ergebnis().Message)
            Finally
                ' Only the permission needs resetting; the IstMuster flags were set on in-memory
                ' objects that are never saved.
                Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.Schreiben
            End Try
        End Using
    End Sub

    ' Beurteilung kopieren (neue Id, eigene Zeilen) und löschen.
    <Fact>
    Public Sub BeurteilungKopierenUndLoeschen()
        Dim unternehmen = UnternehmenAnlegen()
        Assert.True(BereichBeurteilungenMusterauswahl.KatalogeAlsGefbuImportieren(Katalog.Kataloge).ToBoolean)
        ' The list entry is reloaded by Id so that original carries its rows for the count
        ' comparisons.
        Dim original = New GefaehrdungsBeurteilung(GefaehrdungsBeurteilung.ListeLadenAusDB(unternehmen.Id, True).First.Id)
        Dim kopie = original.Copy(True)
        kopie.OrgId = unternehmen.Id
        Assert.True(kopie.SpeichernInDB(True).ToBoolean)
        Assert.Equal(2, GefaehrdungsBeurteilung.ListeLadenAusDB(unternehmen.Id, True).Count)
        Assert.Equal(original.GefaehrdungsZeilen.Count, New GefaehrdungsBeurteilung(kopie.Id).GefaehrdungsZeilen.Count)

        Assert.True(kopie.LoeschenInDB().ToBoolean)
        Assert.Equal(original.Id, Assert.Single(GefaehrdungsBeurteilung.ListeLadenAusDB(unternehmen.Id, True)).Id)
        ' Deleting the copy leaves the original and its row count intact, so the two did not share
        ' rows.
        Assert.Equal(original.GefaehrdungsZeilen.Count, New GefaehrdungsBeurteilung(original.Id).GefaehrdungsZeilen.Count)
    End Sub

    ' Die Kopfzeile lädt und speichert Standardwerte und erweiterte Beteiligte; "geplant" bleibt leer, ein Datum in der Zukunft ist dann erlaubt.
    ' "Nur für nicht ausgefüllte" lässt eine leere Wirksamkeit bei "geplant" leer; ein gescheitertes Speichern meldet keinen Erfolg.
    <Fact>
    Public Sub KopfzeileStandardwerteSpeichern()
        Dim unternehmen = UnternehmenAnlegen()
        ' The person must exist, because its Id fills the creator and both default responsible
        ' fields of the assessment.
        Dim person As New Personal With {.UnternehmensId = unternehmen.Id, .Vorname = "Anna", .Nachname = "Schmidt"}
        Assert.True(person.SpeichernInDB().ToBoolean)
        Dim gb As New GefaehrdungsBeurteilung With {.OrgId = unternehmen.Id, .Bezeichnung = "Lager", .ErstelltDurchPersonalId = person.Id,
                                                    .ErweitertesDeckblatt = True, .ErweitertBetriebsrat = "Herr Klein", .StandardwerteZeilen = True,
                                                    .StandardMassnahmeWer = person.Id, .StandardMassnahmeWie = True,
                                                    .StandardWirksamkeitWer = person.Id, .StandardWirksamkeitWann = Today.AddDays(7)}
        Assert.True(gb.SpeichernInDB(True).ToBoolean)
        ' This single row has only a hazard set, so its WirksamkeitWie starts empty; the check
        ' after the form is disposed shows the transfer left it empty.
        Assert.True(New GefaehrdungsZeile With {.GefaehrdungsbeurteilungId = gb.Id, .Gefaehrdung = "Lärm"}.SpeichernInDB().ToBoolean)
        ' The header works on this global: clearing its OrgId below is enough to make the header's
        ' next save fail.
        Globales.AktuelleBeurteilung = New GefaehrdungsBeurteilung(gb.Id)
        Using f As New Windows.Forms.Form
            Dim kopf As New BeurteilungKopfzeile
            f.Controls.Add(kopf)
            kopf.Initialisieren()
            kopf.Laden(Globales.Bearbeitungsmodus.Bearbeiten)
            Dim rv = kopf.Speichern()
            Assert.True(rv.ToBoolean, rv.Message)
            Testdatenbank.Bedienen(Of AuswahlDialog)(Sub() kopf.StandardwerteAufZeilenÜbertragen(), Sub(d) Testdatenbank.Klicken(d, "Nur für nicht ausgefüllte"))
            Globales.AktuelleBeurteilung.OrgId = 0
            ' rv is assigned inside the lambda, so after Bedienen it holds the result of this
            ' failing save, whose dialog is answered with OK.
            Testdatenbank.Bedienen(Of AuswahlDialog)(Sub() rv = kopf.Speichern(), Sub(d) Testdatenbank.Klicken(d, "OK"))
            Assert.False(rv.ToBoolean)
        End Using
        Assert.Null(Assert.Single(New GefaehrdungsBeurteilung(gb.Id).GefaehrdungsZeilen).WirksamkeitWie)

        ' Reloading shows that the first, successful save stored the creator, the extended cover
        ' sheet with its works council entry, and the default values.
        Dim geladen As New GefaehrdungsBeurteilung(gb.Id)
        Assert.Equal(person.Id, geladen.ErstelltDurchPersonalId)
        Assert.True(geladen.ErweitertesDeckblatt)
        Assert.Equal("Herr Klein", geladen.ErweitertBetriebsrat)
        Assert.True(geladen.StandardwerteZeilen)
        Assert.Equal(person.Id, geladen.StandardMassnahmeWer)
        Assert.True(geladen.StandardMassnahmeWie)
        Assert.Equal(person.Id, geladen.StandardWirksamkeitWer)
        ' Only the date part is compared, so a time part on the stored value does not fail the
        ' test.
        Assert.Equal(Today.AddDays(7), geladen.StandardWirksamkeitWann.Value.Date)
        Assert.Null(geladen.StandardWirksamkeitWie)
    End Sub

    ' Dokument (Verweis auf Datei oder URL) einer OE anlegen, kopieren und löschen.
    <Fact>
    Public Sub DokumentAnlegenKopierenLoeschen()
        Dim unternehmen = UnternehmenAnlegen()
        Dim oe = OeAnlegen(unternehmen, "Produktion")
        Dim dok As New OrganisationsDokument With {.OrgId = oe.Id, .Bezeichnung = "Betriebsanweisung", .Pfad = "https://example.org/ba.pdf"}
        Assert.True(dok.SpeichernInDB().ToBoolean)
        Dim kopie = dok.Copy(True)
        ' The copy is moved to the company, so listing by the unit finds only the original.
        kopie.OrgId = unternehmen.Id
        Assert.True(kopie.SpeichernInDB().ToBoolean)

        Assert.Equal("https://example.org/ba.pdf", Assert.Single(OrganisationsDokument.ListeLadenAusDB(oe.Id, False)).Pfad)
        Assert.True(dok.LoeschenInDB().ToBoolean)
        ' After the original is deleted the unit has no documents, while the copy under the
        ' company survives with its own Id.
        Assert.Empty(OrganisationsDokument.ListeLadenAusDB(oe.Id, False))
        Assert.Equal(kopie.Id, Assert.Single(OrganisationsDokument.ListeLadenAusDB(unternehmen.Id, False)).Id)
    End Sub

    ' Ohne geöffnetes Unternehmen schaltet "Nur folgende" die Filter auf Wirksamkeit frei.
    <Fact>
    Public Sub FilterWirksamkeitOhneUnternehmen()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ' Other tests leave this global set through UnternehmenAnlegen, so it is cleared here to
        ' test the case without an open company.
        Globales.AktuellesUnternehmen = Nothing
        Using filter As New BereichBeurteilungenFilter
            filter.Initialisieren()
            ' Controls.Find with True also searches nested controls; Single fails if the name is
            ' missing or appears twice.
            CType(filter.Controls.Find("RbFilterWirksamkeitFilter", True).Single(), Windows.Forms.RadioButton).Checked = True
            ' The checkbox is read after the radio button is checked, because checking the radio
            ' button is what enables it.
            Assert.True(filter.Controls.Find("ChkFilterWirksamkeitUnwirksam", True).Single().Enabled)
        End Using
    End Sub

End Class
