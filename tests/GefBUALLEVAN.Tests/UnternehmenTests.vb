Imports System.Windows.Forms

''' <summary>
''' Tests for companies, departments and personnel. Most tests begin on a new, uniquely named
''' database via Testdatenbank.ProgrammStarten, and the Aufraeumen attribute drops every database a
''' test created and restores the saved settings afterwards.
''' </summary>
Public Class UnternehmenTests

    ''' <summary>
    ''' Initializes the program as on a first start: the administrator is created, and the question
    ''' about the Windows user is answered with "Ja". If initialization fails, the test stops here
    ''' and reports the returned message.
    ''' </summary>
    Private Shared Sub Starten()
        Dim rv = Testdatenbank.ProgrammStarten()
        Assert.True(rv.ToBoolean, rv.Message)
    End Sub

    ''' <summary>
    ''' Creates a company whose only field is Bezeichnung1 and saves it as a new record
    ''' (SpeichernInDB(True)). Callers then use its Id as the parent of departments and personnel.
    ''' </summary>
    Private Shared Function UnternehmenAnlegen(name As String) As Organisationseinheit
        Dim u As New Organisationseinheit With {.OrganisationsTyp = Globales.Organisationstyp.Unternehmen, .Bezeichnung1 = name}
        Assert.True(u.SpeichernInDB(True).ToBoolean, "Unternehmen speichern")
        Return u
    End Function

    ' Bekannter Benutzer wird angemeldet; unbekannter ohne erlaubte Registrierung scheitert.
    <Fact>
    Public Sub AnmeldungAusEinstellungen()
        ' Initialization created the Windows user, so loading the user from the settings finds
        ' that login name.
        Starten()
        Dim nutzer As Benutzer = Nothing
        Assert.True(Benutzer.BenutzerAusEinstellungenLaden(nutzer).ToBoolean)
        Assert.Equal(Benutzer.WindowsLoginNameErmitteln(), nutzer.Benutzername)

        ' With Windows logins not used as user names and registration switched off, an unknown
        ' ProgrammBenutzerName cannot be registered and must fail. Finally sets both flags back to
        ' True, not to the values read before.
        ProgrammVerwaltung.WindowsLoginsSindUsernamen = False
        ProgrammVerwaltung.BenutzerRegistrierungErlauben = False
        Try
            ' Six hex characters of a GUID make a name that no existing user has.
            ConfigurationManager.ProgrammBenutzerName = "niemand_" & Guid.NewGuid().ToString("N").Substring(0, 6)
            nutzer = Nothing
            Assert.False(Benutzer.BenutzerAusEinstellungenLaden(nutzer).ToBoolean)
        Finally
            ProgrammVerwaltung.WindowsLoginsSindUsernamen = True
            ProgrammVerwaltung.BenutzerRegistrierungErlauben = True
        End Try
    End Sub

    ' "Nicht mehr anzeigen" wird beim Schließen in VerborgeneDialoge gemerkt.
    <Fact>
    Public Sub HinweisNichtMehrAnzeigenWirdGemerkt()
        Dim name As String = "TestHinweis" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Assert.False(ConfigurationManager.DialogVerbergen(name))
        Using hinweis As New HinweisUpdateMitNichtMehrAnzeigen(name, "Das ist neu")
            ' The hint is shown before the checkbox is ticked, so Close runs the normal closing
            ' path that records the name in VerborgeneDialoge.
            hinweis.Show()
            CType(hinweis.Controls.Find("ChkNichtMehrAnzeigen", True)(0), CheckBox).Checked = True
            hinweis.Close()
        End Using
        Assert.True(ConfigurationManager.DialogVerbergen(name))
        ' A blank name must not count as hidden.
        Assert.False(ConfigurationManager.DialogVerbergen(" "))
    End Sub

    ' Öffnen setzt das aktuelle Unternehmen und merkt es für den nächsten Start; eine Abteilung ist kein Unternehmen.
    <Fact>
    Public Sub UnternehmenOeffnen()
        Starten()
        Dim u = UnternehmenAnlegen("Öffnen GmbH")
        ' The department's OrgIdUnternehmen and OrgIdVater both point to the company, and its type
        ' is Organisationseinheit rather than Unternehmen.
        Dim abteilung As New Organisationseinheit With {.OrganisationsTyp = Globales.Organisationstyp.Organisationseinheit,
                                                       .Bezeichnung1 = "Lager", .OrgIdUnternehmen = u.Id, .OrgIdVater = u.Id}
        Assert.True(abteilung.SpeichernInDB(True).ToBoolean)

        Using bereich As New BereichUnternehmen
            ' A successful open sets Globales.AktuellesUnternehmen and also stores the Id as
            ' LetztesUnternehmenID for the next start.
            Assert.True(bereich.UnternehmenOeffnen(u.Id).ToBoolean)
            Assert.Equal(u.Id, Globales.AktuellesUnternehmen.Id)
            Assert.Equal(u.Id, ConfigurationManager.LetztesUnternehmenID)
            Assert.False(bereich.UnternehmenOeffnen(abteilung.Id).ToBoolean)
            Assert.Equal(u.Id, Globales.AktuellesUnternehmen.Id)
        End Using
    End Sub

    ' Stammdaten speichern legt das Unternehmen an und meldet seine neue Id.
    <Fact>
    Public Sub UnternehmenAnlegenUeberStammdaten()
        Starten()
        ' No current company is set, so the master-data area creates a new company instead of
        ' editing one.
        Globales.AktuellesUnternehmen = Nothing
        Using stammdaten As New BereichUnternehmenStammdaten
            stammdaten.Initialisieren()
            Dim neueId As Integer = 0
            AddHandler stammdaten.NeuesUnternehmenAngelegt, Sub(s, e) neueId = e.OrgIdUnternehmen
            stammdaten.NeuesUnternehmenKopieAnlegen(New Organisationseinheit With {.OrganisationsTyp = Globales.Organisationstyp.Unternehmen,
                                                                                 .Bezeichnung1 = "  Neu AG  ", .Anschrift1 = "Hauptstr. 1"})
            Dim rv = stammdaten.DatenSpeichern()
            Assert.True(rv.ToBoolean, rv.Message)
            ' After a successful save the area no longer reports unsaved changes.
            Assert.False(stammdaten.DatenGeaendert)
            Assert.True(neueId > 0)
            Dim geladen As New Organisationseinheit(neueId)
            Assert.Equal("Neu AG", geladen.Bezeichnung1)
            Assert.Equal("Hauptstr. 1", geladen.Anschrift1)
            Assert.True(geladen.IstUnternehmen)
        End Using
    End Sub

    ' Bearbeiten speichert unter derselben Id; Löschen entfernt Unternehmen, Abteilungen und Personal.
    <Fact>
    Public Sub UnternehmenBearbeitenUndLoeschen()
        Starten()
        Dim u = UnternehmenAnlegen("Alt GmbH")
        Dim abteilung As New Organisationseinheit With {.OrganisationsTyp = Globales.Organisationstyp.Organisationseinheit,
                                                       .Bezeichnung1 = "Büro", .OrgIdUnternehmen = u.Id, .OrgIdVater = u.Id}
        Assert.True(abteilung.SpeichernInDB(True).ToBoolean)
        Dim person As New Personal With {.UnternehmensId = u.Id, .Vorname = "Eva", .Nachname = "Beispiel"}
        Assert.True(person.SpeichernInDB().ToBoolean)

        u.Bezeichnung1 = "Neu GmbH"
        ' Passing False updates the existing record, whereas True is used in this file when a
        ' record is first created.
        Assert.True(u.SpeichernInDB(False).ToBoolean)
        ' Reloading by the same Id shows that the rename changed this record and did not create a
        ' new one.
        Assert.Equal("Neu GmbH", New Organisationseinheit(u.Id).Bezeichnung1)

        ' The static personnel list and the company's child units
        ' (OrganisationseinheitenLaden(True)) are loaded before LoeschenRekursiv is called on a
        ' freshly loaded copy.
        Personal.PersonalListeLadenAusDb()
        Dim zuLoeschen As New Organisationseinheit(u.Id)
        zuLoeschen.OrganisationseinheitenLaden(True)
        Assert.True(zuLoeschen.LoeschenRekursiv().ToBoolean)
        Assert.DoesNotContain(Organisationseinheit.ListeLadenAusDB(), Function(o) o.Id = u.Id OrElse o.Id = abteilung.Id)
        ' Personnel may remain as rows flagged IstGeloescht. The check only rules out an entry
        ' with this Id that is not marked deleted.
        Assert.DoesNotContain(Personal.ListeLadenAusDB(), Function(p) p.Id = person.Id AndAlso Not p.IstGeloescht)
    End Sub

    ' Personal wird dem Unternehmen zugeordnet gespeichert, geändert, exportiert und wieder eingelesen und gelöscht.
    <Fact>
    Public Sub PersonalPflegen()
        Starten()
        Dim u = UnternehmenAnlegen("Personal KG")
        Dim person As New Personal With {.UnternehmensId = u.Id, .Vorname = "Max", .Nachname = "Muster", .Funktion = "SiFa", .Geschlecht = Globales.Geschlecht.w}
        Assert.True(person.SpeichernInDB().ToBoolean)
        person.Nachname = "Mustermann"
        Assert.True(person.SpeichernInDB().ToBoolean)
        Dim geladen As New Personal(person.Id)
        Assert.Equal("Mustermann", geladen.Nachname)
        Assert.Equal(u.Id, geladen.UnternehmensId)
        ' DisplayMember combines the fields as "Vorname Nachname (Funktion)", for example "Max
        ' Mustermann (SiFa)".
        Assert.Equal("Max Mustermann (SiFa)", geladen.DisplayMember)

        Dim eingelesen As New Personal
        ' ExportAlsString returns the exported text in the Message of its ReturnValue, and that
        ' text is passed directly to ImportAusString.
        Assert.True(eingelesen.ImportAusString(geladen.ExportAlsString().Message).ToBoolean)
        ' The shared BereichImport.PersonalImport list is cleared right after the import, so no
        ' entry stays in it for other tests.
        BereichImport.PersonalImport.Clear()
        Assert.Equal({"Mustermann", "w"}, {eingelesen.Nachname, eingelesen.Geschlecht.ToString})

        Assert.True(person.LoeschenInDB().ToBoolean)
        ' As with companies, a deleted person may still be listed, but only with IstGeloescht set.
        Assert.DoesNotContain(Personal.ListeLadenAusDB(), Function(p) p.Id = person.Id AndAlso Not p.IstGeloescht)
    End Sub

    ' Die Schnelleingabe legt die Person beim aktuellen Unternehmen an; nie berührte Felder bleiben leer.
    <Fact>
    Public Sub PersonSchnellAnlegen()
        Starten()
        Dim u = UnternehmenAnlegen("Schnell GmbH")
        ' The input area attaches the new person to Globales.AktuellesUnternehmen, which is why
        ' that global is set here.
        Globales.AktuellesUnternehmen = u
        Using eingabe As New BereichUnternehmenPersonalEingabe
            CType(eingabe.Controls.Find("TxtVorname", True)(0), AllevanTextbox).Text = "nicht geändert"
            CType(eingabe.Controls.Find("TxtNachname", True)(0), AllevanTextbox).Text = "Hof"
            CType(eingabe.Controls.Find("TxtFunktion", True)(0), AllevanTextbox).Text = "Hausmeisterin"
            eingabe.NachnameGeaendert = True
            eingabe.FunktionGeaendert = True
            ' DatenSpeichern is not public and is called through reflection. Its result is cast to
            ' ReturnValue.
            Dim rv = CType(eingabe.GetType().GetMethod("DatenSpeichern", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(eingabe, Nothing), ReturnValue)
            Assert.True(rv.ToBoolean, rv.Message)
            ' TmpPerson holds the saved person, so its Id is used to reload the record from the
            ' database.
            Dim geladen As New Personal(eingabe.TmpPerson.Id)
            Assert.Equal(u.Id, geladen.UnternehmensId)
            Assert.Equal("Hof", geladen.Nachname)
            Assert.Equal("", geladen.Vorname)
            Assert.Equal("Hausmeisterin", geladen.Funktion)
            ' The filtered list called with -1 and True must contain the new person.
            Assert.Contains(Personal.PersonalListeGefiltert(-1, True), Function(p) p.Id = geladen.Id)
        End Using
    End Sub

    ' Ohne offene Änderungen und ohne geöffnete Beurteilung lässt das Hauptfenster sich ohne Rückfrage schließen.
    <Fact>
    Public Sub SchliessenOhneAenderungen()
        Starten()
        ' No assessment is open, so closing has nothing to ask about it.
        Globales.AktuelleBeurteilung = Nothing
        ' The global flag is saved here and put back in Finally, so the main window shown in this
        ' test leaves it as it was.
        Dim initialisiert = Globales.HauptfensterIstInitialisiert
        Try
            Using fenster As New Hauptfenster
                Dim e As New System.ComponentModel.CancelEventArgs
                ' Gezeigt (wie beim Start), damit ein Bereich sichtbar ist, dessen Änderungen das Schließen prüft; der
                ' Hinweis auf Neues wird bestätigt, eine Rückfrage beim Schließen wie mit "Abbrechen" beantwortet.
                Dim fragen As New List(Of String)
                ' Bedienen with type Form polls all open forms every 50 ms while the action runs,
                ' so it handles both the update hint and any question shown on closing.
                Testdatenbank.Bedienen(Of Form)(Sub()
                                                    fenster.Show()
                                                    Assert.NotEqual("", fenster.AktiverHauptbereich)
                                                    ' EscapeClose is not public and is called through
                                                    ' reflection with the same CancelEventArgs, and the
                                                    ' test then reads e.Cancel from it.
                                                    GetType(Hauptfenster).GetMethod("EscapeClose", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(fenster, {fenster, e})
                                                End Sub, Sub(f)
                                                             If TypeOf f Is HinweisUpdateMitNichtMehrAnzeigen Then Testdatenbank.Klicken(f, "OK")
                                                             If TypeOf f Is AuswahlDialog Then
                                                                 fragen.Add(f.Text)
                                                                 Testdatenbank.Klicken(f, "Abbrechen")
                                                             End If
                                                         End Sub)
                ' Any AuswahlDialog would have added its title to fragen, so an empty list means
                ' closing asked no question.
                Assert.Empty(fragen)
                Assert.False(e.Cancel)
            End Using
        Finally
            Globales.HauptfensterIstInitialisiert = initialisiert
        End Try
    End Sub

    ' Aktive Musterunternehmen werden in eine .muster.vbgx exportiert und in eine andere Datenbank eingelesen.
    <Fact>
    Public Sub MusterExportierenUndImportieren()
        Starten()
        ' A three-byte file with a unique name in the temp folder serves as the logo, so the
        ' export can copy an image file.
        Dim logo As String = IO.Path.Combine(IO.Path.GetTempPath(), "Logo_" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".png")
        IO.File.WriteAllBytes(logo, {1, 2, 3})
        Dim muster As New Organisationseinheit With {.OrganisationsTyp = Globales.Organisationstyp.Unternehmen, .Bezeichnung1 = "Muster Bäckerei",
                                                   .IstMuster = True, .AktivStatusCode = Globales.AktivStatus.Aktuell, .Stand = "1", .Logo = logo}
        Assert.True(muster.SpeichernInDB(True).ToBoolean)
        Dim entwurf As New Organisationseinheit With {.OrganisationsTyp = Globales.Organisationstyp.Unternehmen, .Bezeichnung1 = "Entwurf", .IstMuster = True}
        Assert.True(entwurf.SpeichernInDB(True).ToBoolean)

        Dim auswahl = ImExport.MusterZumExportVerfuegbar()
        Assert.Equal({"Muster Bäckerei"}, auswahl.Select(Function(d) d.Bezeichnung).ToArray())
        ' Wie MusterExportieren, aber mit vorhandenem Zielordner statt der Ordnerauswahl.
        Dim ziel As String = IO.Path.Combine(IO.Path.GetTempPath(), "MusterTest_" & Guid.NewGuid().ToString("N").Substring(0, 6))
        IO.Directory.CreateDirectory(ziel)
        ' BilderDateien = True exports the logo file together with the pattern.
        Dim rv = ImExport.Exportieren(ImExport.ImExportObjektTyp.Muster, auswahl, ziel, New ImExportOptionen With {.BilderDateien = True})
        Assert.True(rv.ToBoolean, rv.Message)
        ' Single fails if the export wrote no .muster.vbgx file or more than one.
        Dim datei As String = IO.Directory.GetFiles(ziel, "*.muster.vbgx").Single()

        ' A second new database becomes the current one. Its name is recorded as well, so the
        ' cleanup drops both databases.
        Testdatenbank.NeueDatenbank()
        ' The connection to the new database is opened before the import runs.
        DatabaseConnectionManager.GetCurrentConnection().Open()
        ' ImportPfad is a shared value, so it is saved here and restored in Finally.
        Dim alterPfad As String = ImExport.ImportPfad
        Try
            ImExport.ImportPfad = datei
            ' Reads the offered patterns from the file at ImportPfad.
            Dim import = ImExport.MusterZumImportVerfuegbar(True)
            Assert.Single(import)
            Dim rvImport = ImExport.MusterImportieren(import)
            Assert.True(rvImport.ToBoolean, rvImport.Message)
            ' Das mitexportierte Logo liegt danach im Ordner "<UUID>_ExterneDateien", und das Muster verweist darauf.
            Dim logoNeu As String = IO.Path.Combine(ProgrammVerwaltung.GemeinsameDateienPfad, muster.Uuid.ToString.ToUpper & ImExport.BilderDokumenteOrdnerEndung, IO.Path.GetFileName(logo))
            Assert.True(IO.File.Exists(logoNeu))
            ' Both sides are normalized with GetFullPath, so only the target location is compared
            ' and not how the path is written.
            Assert.Equal(IO.Path.GetFullPath(logoNeu), IO.Path.GetFullPath(New Organisationseinheit(muster.Uuid).Logo))

            ' Ein fehlerhafter Eintrag (Stand nicht numerisch) wird gemeldet, auch wenn der letzte gelingt.
            Dim gut = ImExport.MusterZumImportVerfuegbar(True).Single()
            ' InhaltLesen fills DateiInhalt of the valid entry, which the faulty copy is built
            ' from.
            ImExport.InhaltLesen(New List(Of ImExportDateiDefinition) From {gut})
            Dim fehlerhaft As New ImExportDateiDefinition With {.ObjektTyp = gut.ObjektTyp, .Bezeichnung = gut.Bezeichnung, .Merkmal = gut.Merkmal, .VersionVorhanden = "1",
                .DateiInhalt = Text.RegularExpressions.Regex.Replace(gut.DateiInhalt, "<STAND>\s*1\s*</STAND>", "<STAND>Mai 2026</STAND>")}
            ' The faulty entry comes first and the valid one last. The overall result must still
            ' be a failure that names the pattern error.
            Dim rvBeide = ImExport.MusterImportieren(New List(Of ImExportDateiDefinition) From {fehlerhaft, gut})
            Assert.False(rvBeide.ToBoolean)
            Assert.Contains("Fehler beim Importieren des Musters", rvBeide.Message)
        Finally
            ImExport.ImportPfad = alterPfad
        End Try
        ' After Finally the second database is still current, and it contains the imported pattern
        ' with IstMuster set.
        Assert.Contains(Organisationseinheit.ListeLadenAusDB(0, 1), Function(o) o.Bezeichnung1 = "Muster Bäckerei" AndAlso o.IstMuster)
    End Sub

    ' Beim Bereichswechsel speichert "Speichern" Stammdaten und Personal zusammen, "Verwerfen" lädt beide neu.
    <Fact>
    Public Sub BereichswechselSpeichertOderVerwirftStammdatenUndPersonal()
        Starten()
        Dim u = UnternehmenAnlegen("Wechsel GmbH")
        Dim person As New Personal With {.UnternehmensId = u.Id, .Vorname = "Ida", .Nachname = "Alt"}
        Assert.True(person.SpeichernInDB().ToBoolean)
        ' The personnel list is loaded before the area is initialized, so the grid includes the
        ' person.
        Personal.PersonalListeLadenAusDb()
        Globales.AktuellesUnternehmen = u
        ' The area is placed on a form that is shown before Initialisieren, so its textbox and
        ' grid are live controls for the edits below.
        Using f As New Form
            Dim bereich As New BereichUnternehmen
            f.Controls.Add(bereich)
            f.Show()
            bereich.Initialisieren()
            Dim name = CType(bereich.Controls.Find("TxtBezeichnung1", True)(0), AllevanTextbox)
            Dim liste = CType(bereich.Controls.Find("DgvPersonalListe", True)(0), DataGridView)
            Dim nachname = Function() liste.Rows.Cast(Of DataGridViewRow).First(Function(r) person.Id.Equals(r.Cells("ColId").Value)).Cells("ColNachname")
            ' The surname is changed through the grid's editing control (BeginEdit, then EndEdit),
            ' the same way a user enters a value.
            Dim aendern = Sub(bezeichnung As String, neuerNachname As String)
                              name.Text = bezeichnung
                              liste.CurrentCell = nachname()
                              liste.BeginEdit(False)
                              liste.EditingControl.Text = neuerNachname
                              liste.EndEdit()
                          End Sub
            aendern("Neu GmbH", "Neu")
            ' One DatenSpeichern call stores both the master data and the personnel change.
            Dim rv = bereich.DatenSpeichern()
            Assert.True(rv.ToBoolean, rv.Message)
            Assert.False(bereich.DatenGeaendert)
            Assert.Equal("Neu GmbH", New Organisationseinheit(u.Id).Bezeichnung1)
            Assert.Equal("Neu", New Personal(person.Id).Nachname)

            aendern("Verworfen GmbH", "Verworfen")
            Assert.True(bereich.DatenGeaendert)
            Assert.True(bereich.DatenLaden().ToBoolean)
            Assert.False(bereich.DatenGeaendert)
            Assert.Equal("Neu GmbH", name.Text)
            Assert.Equal("Neu", nachname().Value)
            Assert.Equal("Neu GmbH", New Organisationseinheit(u.Id).Bezeichnung1)
            Assert.Equal("Neu", New Personal(person.Id).Nachname)
        End Using
    End Sub

End Class
