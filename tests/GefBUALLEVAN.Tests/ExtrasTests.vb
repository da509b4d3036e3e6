Imports System.IO

''' <summary>
''' Bereich Extras: Export und Import, Benutzer und Passwörter, Programmverwaltung, Lesezeichentypen, Datenbank.
''' </summary>
Public Class ExtrasTests

    ''' <summary>
    ''' Creates and saves an organisational unit. Without a parent it becomes a company. With a
    ''' parent, both the company id and the parent id are set to that parent's Id. This is right
    ''' only when the parent is itself the company, which holds for every call here. A failed save
    ''' stops the test at this point.
    ''' </summary>
    Private Shared Function NeueOE(name As String, Optional vater As Organisationseinheit = Nothing) As Organisationseinheit
        Dim oe As New Organisationseinheit With {.Bezeichnung1 = name}
        If vater Is Nothing Then
            oe.OrganisationsTyp = Organisationstyp.Unternehmen
        Else
            oe.OrganisationsTyp = Organisationstyp.Organisationseinheit
            oe.OrgIdUnternehmen = vater.Id
            oe.OrgIdVater = vater.Id
        End If
        Assert.True(oe.SpeichernInDB().ToBoolean, "OE speichern")
        Return oe
    End Function

    Private Shared Function Zeilen(sql As String, id As Integer) As Integer
        Using cmd As New SqlClient.SqlCommand(sql, DatabaseConnectionManager.CurrentConnection)
            cmd.Parameters.AddWithValue("@Id", id)
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function

    <Fact>
    Public Sub ExportierteBeurteilungenLassenSichInAnderesUnternehmenImportieren()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        Dim firmaA = NeueOE("Firma A")
        Dim lager = NeueOE("Lager", firmaA)
        Dim bu As New GefaehrdungsBeurteilung With {.OrgId = lager.Id, .Bezeichnung = "Staplerbetrieb", .ErgaenzendeAngaben = "Halle 2"}
        Assert.True(bu.SpeichernInDB().ToBoolean)
        ' Adds one row to the assessment. The final count checks expect exactly one row in both
        ' the original and the imported copy.
        ZeileAnlegen(bu, "Anfahren von Personen")

        ' Die Einheit mit ihren Beurteilungen in eine .oe.vbgx-Datei exportieren
        Dim ziel = Path.Combine(Path.GetTempPath(), "ExportTest-" & Guid.NewGuid().ToString("N") & ".oe.vbgx")
        ' The export gets a unit freshly loaded from the database by Id, not the in-memory object.
        ' A GUID in the temp file name keeps parallel or repeated runs apart.
        Dim rv = ImExport.Exportieren(ImExport.ImExportObjektTyp.Organisationseinheit, New List(Of ImExportDateiDefinition) From {New ImExportDateiDefinition(New Organisationseinheit(lager.Id))},
                                      ziel, New ImExportOptionen With {.Namen = True, .Termine = True})
        Assert.True(rv.ToBoolean, rv.Message)
        Assert.True(File.Exists(ziel))

        ' Datei lesen wie BereichImport.ImportLesen, Beurteilungen in ein anderes Unternehmen importieren
        Dim dateien = ImExport.ObjekteZumImportVerfuegbar(ImExport.ImExportObjektTyp.GefaehrdungsBeurteilung, ziel, True)
        ' Ob der Inhalt gelesen wurde, zeigt erst der Import aus ihm.
        ImExport.InhaltLesen(dateien)
        ' An empty unit is filled from the first read file entry. This relies on
        ' ObjekteZumImportVerfuegbar having found the exported file.
        Dim quelle As New Organisationseinheit
        Assert.True(quelle.ImportAusString(dateien(0).DateiInhalt, ImExport.ImExportObjektTyp.Organisationseinheit, ImExport.ImportAbgleichOption.EinfachImportieren).ToBoolean)
        Assert.Equal("Lager", quelle.Bezeichnung1)
        Dim importBUs As New List(Of GefaehrdungsBeurteilung)
        ' Collects the assessments contained in the imported unit. Assert.Single proves that
        ' exactly the one exported assessment came back.
        ImExport.AlleBeurteilungenAusOrganisationseinheiten(importBUs, quelle, True)
        Assert.Single(importBUs)

        Dim firmaB = NeueOE("Firma B")
        Dim zielOE = NeueOE("Lager B", firmaB)
        ' Wie beim Öffnen eines Unternehmens: mit geladener Struktur.
        Globales.AktuellesUnternehmen = New Organisationseinheit(firmaB.Id)
        ' Loading the company by Id builds its unit list. The only entry is expected to be "Lager
        ' B", so BUsImportieren sees the target inside the current company.
        Assert.Single(Globales.AktuellesUnternehmen.OrganisationseinheitenListe)
        rv = New BereichImport().BUsImportieren(zielOE, importBUs)
        Assert.True(rv.ToBoolean, rv.Message)

        Dim neu = GefaehrdungsBeurteilung.ListeLadenAusDB(zielOE.Id, False)
        Assert.Single(neu)
        Assert.Equal("Staplerbetrieb", neu(0).Bezeichnung)
        Assert.Equal("Halle 2", neu(0).ErgaenzendeAngaben)
        ' A different Id shows that the import created a copy rather than moving or reusing the
        ' exported record.
        Assert.NotEqual(bu.Id, neu(0).Id)
        ' Das Original bleibt unverändert in Firma A.
        Assert.Single(GefaehrdungsBeurteilung.ListeLadenAusDB(lager.Id, False))
        ' Die Zeile der Beurteilung kommt mit; das Original behält seine.
        Assert.Equal(1, Zeilen("SELECT COUNT(*) FROM GefaehrdungsZeile WHERE GefaehrdungsBeurteilungId = @Id", bu.Id))
        Assert.Equal(1, Zeilen("SELECT COUNT(*) FROM GefaehrdungsZeile WHERE GefaehrdungsBeurteilungId = @Id", neu(0).Id))
    End Sub

    <Fact>
    Public Sub AnmeldungPrueftPasswortSperreUndLoeschung()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ' Registrierung speichert das Passwort nur verschlüsselt
        Dim erika As New Benutzer With {.Benutzername = "erika", .Passwort = Benutzer.PasswortVerschluesseln("geheim1"), .Berechtigung = Globales.BenutzerBerechtigung.Schreiben}
        Assert.True(erika.SpeichernInDB().ToBoolean)
        ' With Windows logins switched off, the password is checked whatever the third argument of
        ' LadenAusDB says.
        ProgrammVerwaltung.WindowsLoginsSindUsernamen = False

        Assert.True(New Benutzer().LadenAusDB("erika", Benutzer.PasswortVerschluesseln("geheim1"), True).ToBoolean)
        Assert.False(New Benutzer().LadenAusDB("erika", Benutzer.PasswortVerschluesseln("falsch"), True).ToBoolean)
        Assert.False(New Benutzer().LadenAusDB("erika", "geheim1", True).ToBoolean, "unverschlüsselt")
        Dim unbekannt As New Benutzer
        Assert.False(unbekannt.LadenAusDB("niemand", Benutzer.PasswortVerschluesseln("x"), True).ToBoolean)
        ' LoginStatus tells an unknown name apart from a wrong password, which alone only yields
        ' False.
        Assert.Equal(BenutzerLoginStatus.FehlerNichtGefunden, unbekannt.LoginStatus)

        ' Mit Windows-Logins als Benutzernamen zählt das Passwort nur, wo es eingegeben werden kann.
        ProgrammVerwaltung.WindowsLoginsSindUsernamen = True
        Assert.True(New Benutzer().LadenAusDB("erika", Benutzer.PasswortVerschluesseln("falsch"), False).ToBoolean)
        Assert.False(New Benutzer().LadenAusDB("erika", Benutzer.PasswortVerschluesseln("falsch"), True).ToBoolean)

        ' Gesperrte und gelöschte Benutzer kommen nicht herein.
        erika.IstGesperrt = True
        ' The lock is written to the database first, because LadenAusDB reads the stored state and
        ' not the object in memory.
        Assert.True(erika.SpeichernInDB().ToBoolean)
        Assert.False(New Benutzer().LadenAusDB("erika", Benutzer.PasswortVerschluesseln("geheim1"), True).ToBoolean)
        ' The lock is lifted again so that the next rejection can only come from the deletion
        ' flag.
        erika.IstGesperrt = False
        erika.IstGeloescht = True
        Assert.True(erika.SpeichernInDB().ToBoolean)
        Assert.False(New Benutzer().LadenAusDB("erika", Benutzer.PasswortVerschluesseln("geheim1"), True).ToBoolean)
    End Sub

    <Fact>
    Public Sub ProgrammverwaltungBleibtNachNeuemLadenErhalten()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ProgrammVerwaltung.WindowsLoginsSindUsernamen = False
        ProgrammVerwaltung.BenutzerRegistrierungErlauben = False
        ProgrammVerwaltung.StandardBenutzerBerechtigung = Globales.BenutzerBerechtigung.Lesen
        Assert.True(ProgrammVerwaltung.SpeichernInDB().ToBoolean)
        ' These values change only in memory. LadenAusDb must overwrite them with the saved False
        ' values, while the permission checks the value that was never touched in memory.
        ProgrammVerwaltung.WindowsLoginsSindUsernamen = True
        ProgrammVerwaltung.BenutzerRegistrierungErlauben = True
        Assert.True(ProgrammVerwaltung.LadenAusDb().ToBoolean)
        Assert.False(ProgrammVerwaltung.WindowsLoginsSindUsernamen)
        Assert.False(ProgrammVerwaltung.BenutzerRegistrierungErlauben)
        Assert.Equal(Globales.BenutzerBerechtigung.Lesen, ProgrammVerwaltung.StandardBenutzerBerechtigung)
    End Sub

    <Fact>
    Public Sub LesezeichentypNameUndFarbeWerdenGespeichert()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ' Takes the first bookmark type of the current user. The started test database is expected
        ' to supply at least one.
        Dim typ = LesezeichenTyp.ListeLadenAusDB(Globales.AktuellerBenutzer.Id)(0)
        typ.Bezeichnung = "Dringend"
        typ.Farbe = Drawing.Color.Blue
        Assert.True(typ.SpeichernInDB().ToBoolean)
        ' Reloads the list and picks the type by Id. Single throws if the Id is missing or appears
        ' twice.
        Dim neu = LesezeichenTyp.ListeLadenAusDB(Globales.AktuellerBenutzer.Id).Single(Function(t) t.Id = typ.Id)
        Assert.Equal("Dringend", neu.Bezeichnung)
        ' The colours are compared as ARGB values because Color equality also compares the
        ' known-colour name. A colour rebuilt from stored ARGB would not equal Color.Blue even
        ' when the channels match.
        Assert.Equal(Drawing.Color.Blue.ToArgb, neu.Farbe.ToArgb)
    End Sub

    <Fact>
    Public Sub AllgemeineEinstellungenVergessenDasLetzteUnternehmenBeimAbwaehlen()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ' Gespeichert wie mit BtnOK; eine abgewählte Wiederöffnung vergisst das Unternehmen, eine gezeigte Spalte behält ihren Wert.
        ' Die geänderten Einstellungen setzt Testdatenbank nach dem Test zurück.
        ConfigurationManager.LetztesUnternehmenOeffnen = True
        ' The value 7 only has to differ from -1. Unchecking the reopen option must reset it to -1
        ' when the settings are saved.
        ConfigurationManager.LetztesUnternehmenID = 7
        ConfigurationManager.SpalteAnzeigenAnhaenge = 3
        ' The area is placed on a form so that Initialisieren and the recursive Controls.Find work
        ' as they do in the program. Using disposes the form afterwards.
        Using f As New Windows.Forms.Form
            Dim bereich As New BereichEinstellungenAllgemein
            f.Controls.Add(bereich)
            bereich.Initialisieren()
            ' Find searches nested controls. Indexing with (0) throws if no control of that name
            ' exists.
            CType(bereich.Controls.Find("ChkLetztesUnternehmen", True)(0), Windows.Forms.CheckBox).Checked = False
            CType(bereich.Controls.Find("ChkSpalteRisiko", True)(0), Windows.Forms.CheckBox).Checked = False
            ' Saves the settings the way the OK button does.
            Assert.True(bereich.DatenSpeichern().ToBoolean)
        End Using
        Assert.False(ConfigurationManager.LetztesUnternehmenOeffnen)
        Assert.Equal(-1, ConfigurationManager.LetztesUnternehmenID)
        ' An unchecked column is stored as 0. The untouched attachments column keeps its earlier
        ' value of 3.
        Assert.Equal(0, ConfigurationManager.SpalteAnzeigenRisiko)
        Assert.Equal(3, ConfigurationManager.SpalteAnzeigenAnhaenge)
    End Sub

    <Fact>
    Public Sub ImportVerlangtSchreibrechtUndKeinMuster()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ' Die Berechtigungsprüfung des Importbereichs sperrt Dateiauswahl und Import für Leser und in Mustern.
        Globales.AktuellesUnternehmen = New Organisationseinheit(NeueOE("Firma Import").Id)
        ' The global user's permission is remembered and restored in Finally, because later tests
        ' share the same user object.
        Dim berechtigung = Globales.AktuellerBenutzer.Berechtigung
        Try
            Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.Schreiben
            Using f As New Windows.Forms.Form
                Dim bereich As New BereichImport
                f.Controls.Add(bereich)
                bereich.Initialisieren()
                Dim auswahl = bereich.Controls.Find("ImportDateiAuswahl", True)(0)
                Assert.True(auswahl.Enabled)
                Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.Lesen
                ' AnzeigeUmschalten re-evaluates the enabled state. Without it, the control would
                ' keep the state from Initialisieren.
                bereich.AnzeigeUmschalten()
                Assert.False(auswahl.Enabled)
                Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.Schreiben
                ' With write permission, the template flag alone must disable the file selection.
                ' Clearing the flag enables it again.
                Globales.AktuellesUnternehmen.IstMuster = True
                bereich.AnzeigeUmschalten()
                Assert.False(auswahl.Enabled)
                Globales.AktuellesUnternehmen.IstMuster = False
                bereich.AnzeigeUmschalten()
                Assert.True(auswahl.Enabled)
            End Using
        Finally
            Globales.AktuellerBenutzer.Berechtigung = berechtigung
        End Try
    End Sub

    <Fact>
    Public Sub BereichswechselSpeichertOderVerwirftDieRollenJeBranche()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ' Beim Bereichswechsel speichert "Speichern" die Rollen der Benutzerverwaltung, "Verwerfen" lädt sie neu.
        Dim angemeldet As Benutzer = Globales.AktuellerBenutzer
        ' The user and operating mode are saved because both are global, and they are restored in
        ' Finally.
        Dim modus = Globales.AktuellerBetriebsmodus
        Globales.AktuellerBenutzer = Benutzer.Administrator
        Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion
        ' Wie mit -REDAKTIONLOKAL: die Benutzer werden im Redaktionsmodus mit ihren Rollen geladen.
        Benutzer.BenutzerListe = Nothing
        Try
            Using f As New Windows.Forms.Form
                Dim extras As New BereichExtras
                f.Controls.Add(extras)
                f.Show()
                extras.Initialisieren()
                ' The menu click opens the user administration, which contains the per-branch role
                ' control searched below.
                CType(extras.Controls.Find("MsMenueExtras", True)(0), Windows.Forms.MenuStrip).Items("MiAdministrationBenutzerVerwaltung").PerformClick()
                Dim rollen = extras.Controls.Find("BereichAdministrationBenutzerBrancheRolle1", True)(0)
                Dim tabelle = CType(rollen.Controls.Find("DgvBenutzerBrancheRolle", True)(0), Windows.Forms.DataGridView)
                ' Selects a role in the general combo box and clicks its apply button, which puts
                ' that role into every branch row of the grid.
                Dim fuerAlleSetzen = Sub(rolle As Globales.BenutzerRolle)
                                         CType(rollen.Controls.Find("CboRolleGenerell", True)(0), Windows.Forms.ComboBox).SelectedValue = CInt(rolle)
                                         CType(rollen.Controls.Find("BtnRolleGenerellUebernehmen", True)(0), Windows.Forms.Button).PerformClick()
                                     End Sub
                ' Id of the user shown in the combo box. It is read late-bound from SelectedItem
                ' and is used to query the stored roles.
                Dim id As Integer = CType(extras.Controls.Find("CboBenutzer", True)(0), Windows.Forms.ComboBox).SelectedItem.Id
                ' Distinct roles stored for the user. A one-element result means every branch row
                ' holds the same role.
                Dim gespeichert = Function() BenutzerBrancheRolle.ListeLadenAusDB(id).Select(Function(b) b.BenutzerRolle).Distinct().ToArray()

                fuerAlleSetzen(Globales.BenutzerRolle.Leser)
                Assert.True(extras.DatenGeaendert)
                ' Saving must clear DatenGeaendert and write Leser for all branches.
                Dim rv = extras.DatenSpeichern()
                Assert.True(rv.ToBoolean, rv.Message)
                Assert.False(extras.DatenGeaendert)
                Assert.Equal({Globales.BenutzerRolle.Leser}, gespeichert())

                ' Chefredakteur is set but not saved. DatenLaden must discard it, leaving Leser in
                ' the database and in every grid row.
                fuerAlleSetzen(Globales.BenutzerRolle.Chefredakteur)
                Assert.True(extras.DatenLaden().ToBoolean)
                Assert.False(extras.DatenGeaendert)
                Assert.Equal({Globales.BenutzerRolle.Leser}, gespeichert())
                Assert.All(tabelle.Rows.Cast(Of Windows.Forms.DataGridViewRow), Sub(z) Assert.Equal(CInt(Globales.BenutzerRolle.Leser), z.Cells("ColRolle").Value))
            End Using
        Finally
            Globales.AktuellerBenutzer = angemeldet
            Globales.AktuellerBetriebsmodus = modus
        End Try
    End Sub

    <Fact>
    Public Sub MusterExportNurMitChefredakteurRolle()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ' In der Musterliste sperrt die Rechteprüfung ohne Chefredakteur-Rolle jeden Muster-Export, auch den aller angezeigten.
        Dim berechtigung = Globales.AktuellerBenutzer.Berechtigung
        Try
            ' Write permission alone is not enough. Without the chief editor role, both export
            ' entries stay disabled.
            Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.Schreiben
            Using f As New Windows.Forms.Form
                Dim liste As New BereichUnternehmenMusterListe
                f.Controls.Add(liste)
                liste.Initialisieren()
                Dim menue = CType(liste.Controls.Find("MsMenueKataloge", True)(0), Windows.Forms.MenuStrip)
                Dim export = CType(CType(menue.Items("MiUebersicht"), Windows.Forms.ToolStripMenuItem).DropDownItems("MiUebersicht_Export"), Windows.Forms.ToolStripMenuItem).DropDownItems
                Assert.False(export("MiUebersicht_Export_AlleAktiven").Enabled)
                Assert.False(export("MiUebersicht_Export_AlleAngezeigten").Enabled)
                ' After raising the permission, AnzeigeUmschalten must recompute the menu and
                ' enable the export of all displayed templates.
                Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser
                liste.AnzeigeUmschalten()
                Assert.True(export("MiUebersicht_Export_AlleAngezeigten").Enabled)
            End Using
        Finally
            Globales.AktuellerBenutzer.Berechtigung = berechtigung
        End Try
    End Sub

End Class
