''' <summary>
''' Kataloge im Redaktionsmodus: über die Klassen des Programms, auf einer frisch gestarteten Datenbank
''' mit dem mitgelieferten Katalog.
''' </summary>
Public Class KatalogTests

    Public Sub New()
        Dim rv = Testdatenbank.ProgrammStarten()
        Assert.True(rv.ToBoolean, rv.Message)
    End Sub

    ''' <summary>Führt aktion im Redaktionsmodus aus und stellt danach den vorherigen Modus wieder her.</summary>
    Private Shared Sub ImRedaktionsmodus(ueberschreiben As Boolean, aktion As Action)
        Dim modus = Globales.AktuellerBetriebsmodus
        Dim vorher = ConfigurationManager.JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben
        Try
            Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion
            ConfigurationManager.JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben = ueberschreiben
            aktion()
        Finally
            Globales.AktuellerBetriebsmodus = modus
            ConfigurationManager.JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben = vorher
        End Try
    End Sub

    Private Shared Function Basiskatalog() As Katalog
        Return Katalog.ListeLadenAusDB().Single(Function(k) k.Bezeichnung = "Basiskatalog Arbeitsschutz")
    End Function

    Private Shared Function NeueVersion(kat As Katalog, nummer As String) As KatalogVersion
        Dim ver As New KatalogVersion With {.KatalogId = kat.Id, .Bezeichnung = kat.Bezeichnung & " " & nummer, .VersionsNummer = nummer,
                                            .Kommentar = "Test", .AktivStatus = Globales.AktivStatus.Neu}
        Assert.True(ver.SpeichernInDB().ToBoolean)
        Return ver
    End Function

    ''' <summary>Nicht öffentliche Eigenschaft eines Objekts (oder statische eines Typs) lesen.</summary>
    Private Shared Function Element(obj As Object, name As String) As Object
        Const flags = Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static
        Dim typ = If(TypeOf obj Is Type, CType(obj, Type), obj.GetType())
        Return typ.GetProperty(name, flags).GetValue(If(TypeOf obj Is Type, Nothing, obj))
    End Function

    ' Im Redaktionsmodus braucht der Start mindestens einen aktuellen Katalog mit Zeilen.
    <Fact>
    Public Sub RedaktionsmodusLaedtNurAktuelleKatalogeUndScheitertOhneKatalog()
        ' Ein Katalog in Vorbereitung mit einer aktuellen Version (Kopie des Basiskatalogs mit Zeilen).
        Dim entwurf As New Katalog With {.Bezeichnung = "Entwurf", .KatalogTypCode = 4, .BrancheCode = Globales.Branche.Keine, .AktivStatus = Globales.AktivStatus.Neu}
        Assert.True(entwurf.SpeichernInDB().ToBoolean)
        Dim aktuell = Basiskatalog().KatalogVersionAktuell
        aktuell.KatalogZeilenLaden()
        Dim kopie = aktuell.Copy(True)
        kopie.KatalogId = entwurf.Id
        kopie.AktivStatus = Globales.AktivStatus.Aktuell
        Assert.True(kopie.SpeichernInDB(True).ToBoolean)
        ' wie mit -REDAKTIONLOKAL: Redaktionsmodus mit den lokalen Datenbankeinstellungen
        ImRedaktionsmodus(True, Sub()
                                    Assert.True(Katalog.DatenLaden(True).ToBoolean)
                                    Assert.True(Katalog.Daten.Rows.Count > 0)
                                    Assert.All(Katalog.Daten.Rows.Cast(Of DataRow), Sub(r) Assert.NotEqual(entwurf.Id, CInt(r("Katalog_Id"))))

                                    Testdatenbank.NeueDatenbank()
                                    DatabaseConnectionManager.GetCurrentConnection().Open()
                                    Assert.False(Katalog.DatenLaden(True).ToBoolean)
                                End Sub)
    End Sub

    ' Katalog anlegen, ändern, sperren und löschen; ein Katalog ohne Branche wird auch gespeichert.
    <Fact>
    Public Sub KatalogAnlegenSperrenLoeschen()
        Dim kat As New Katalog With {.Bezeichnung = "Brandschutz", .KatalogThema = "Feuer", .KatalogTypCode = 4, .AktivStatus = Globales.AktivStatus.Neu}
        Assert.True(kat.SpeichernInDB().ToBoolean)
        kat.Bezeichnung = "Brandschutz neu"
        Assert.True(kat.Sperren().ToBoolean)
        Dim geladen As New Katalog(kat.Id)
        Assert.Equal("Brandschutz neu", geladen.Bezeichnung)
        Assert.Equal(Globales.AktuellerBenutzer.Id, geladen.GesperrtDurchBenutzerId)
        Assert.Null(geladen.BrancheCode)
        Assert.True(geladen.LoeschenInDB().ToBoolean)
        Assert.DoesNotContain(Katalog.ListeLadenAusDB(), Function(k) k.Id = kat.Id)
    End Sub

    ' Neue Version, Kopie mit Zeilen; eine Version ohne Katalog wird nicht gespeichert. "Neue Version" in der
    ' Liste schlägt die Nummer nach der höchsten vor (nach 2 und 10 die 11).
    <Fact>
    Public Sub VersionAnlegenUndKopieren()
        Dim kat = Basiskatalog()
        Dim aktuell = kat.KatalogVersionAktuell
        aktuell.KatalogZeilenLaden()
        Dim kopie = aktuell.Copy(True)
        Assert.False(kopie.SpeichernInDB().ToBoolean)
        kopie.KatalogId = kat.Id
        kopie.VersionsNummer = "2"
        kopie.AktivStatus = Globales.AktivStatus.Neu
        Assert.True(kopie.SpeichernInDB(True).ToBoolean)
        Assert.Equal(aktuell.KatalogZeilen.Count, KatalogZeile.ListeLadenAusDB(kopie.Id).Count)
        Assert.Equal(2, KatalogVersion.ListeLadenAusDB(kat.Id).Count)

        NeueVersion(kat, "10")
        Katalog.KatalogeLaden()
        Dim f As New Windows.Forms.Form
        Dim liste As New KatalogListe
        f.Controls.Add(liste)
        f.Show()
        liste.Initialisieren()
        liste.KatalogIdGewaehlt = kat.Id
        Dim vorschlag As String = Nothing
        Testdatenbank.Bedienen(Of BasisForm)(Sub() Aufrufen(liste, "KatalogVersion_StammdatenAnzeigen_Neu"),
                                             Sub(dialog)
                                                 vorschlag = dialog.Controls.OfType(Of KatalogVersionBasisdaten).Single().AngezeigteVersion.VersionsNummer
                                                 Testdatenbank.Klicken(dialog, "Abbrechen")
                                             End Sub)
        f.Close()
        Assert.Equal("11", vorschlag)
    End Sub

    ' Zeile neu, ändern, löschen.
    <Fact>
    Public Sub ZeileAnlegenAendernLoeschen()
        Dim ver = NeueVersion(Basiskatalog(), "2")
        Dim zeile As New KatalogZeile With {.KatalogVersionId = ver.Id, .Arbeitsbereich = "Lager", .GefaehrdungTEXT = "Funkenflug"}
        Assert.True(zeile.SpeichernInDB().ToBoolean)
        zeile.SchutzmassnahmenTEXT = "Feuerlöscher"
        Assert.True(zeile.SpeichernInDB().ToBoolean)
        Assert.Equal("Feuerlöscher", KatalogZeile.ListeLadenAusDB(ver.Id).Single().SchutzmassnahmenTEXT)
        Assert.True(zeile.LoeschenInDB().ToBoolean)
        Assert.Empty(KatalogZeile.ListeLadenAusDB(ver.Id))
    End Sub

    ' In den Inhalten einer kopierten Version (nach denen von 1.0 geöffnet) wird per Doppelklick die Zeile
    ' dieser Version bearbeitet; die Zeile von 1.0 bleibt, und die Ansicht zeigt die gespeicherte Zeile.
    <Fact>
    Public Sub ZeileDerKopiertenVersionImBereichKatalogeBearbeiten()
        Dim kat = Basiskatalog()
        Dim alt = kat.KatalogVersionAktuell
        Dim kopie = alt.Copy(True)
        kopie.KatalogId = kat.Id
        Assert.True(kopie.SpeichernInDB(True).ToBoolean)
        Katalog.KatalogeLaden()
        ImRedaktionsmodus(True, Sub()
                                    Dim bereich As New BereichKataloge With {.Dock = Windows.Forms.DockStyle.Fill}
                                    Dim f As New Windows.Forms.Form With {.Size = New Drawing.Size(1200, 800)}
                                    f.Controls.Add(bereich)
                                    f.Show()
                                    bereich.Initialisieren()
                                    Dim liste = CType(Element(bereich, "KatalogListe1"), KatalogListe)
                                    ' Übersicht: Version wählen, "Ausgewählte Version Inhalte anzeigen"
                                    Dim inhalteAnzeigen = Sub(id As Integer)
                                                              liste.KatalogVersionIdGewaehlt = id
                                                              Aufrufen(liste, "KatalogVersion_Gewaehlt_ZeilenBearbeiten")
                                                              Windows.Forms.Application.DoEvents()
                                                          End Sub
                                    inhalteAnzeigen(alt.Id)
                                    ' das Fenster wird breiter gezogen, die Ansicht zeichnet die Zeilen von 1.0
                                    f.Width += 20
                                    Windows.Forms.Application.DoEvents()
                                    inhalteAnzeigen(kopie.Id)
                                    Dim zelle = CType(Element(bereich, "KatalogInhalteZeilen1"), KatalogInhalte).Controls.Find("col01_Arbeitsbereich_row1", True).Single()
                                    Testdatenbank.Bedienen(Of KatalogzeileErfassen)(
                                        Sub() Aufrufen(zelle, "OnDoubleClick", New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 2, 0, 0, 0)),
                                        Sub(editor)
                                            CType(Element(editor, "TxtArbeitsbereich"), AllevanTextbox).Text &= " X"
                                            Testdatenbank.Klicken(editor, "Speichern")
                                            Testdatenbank.Klicken(editor, "Schließen")
                                        End Sub)
                                    Assert.Equal("Allgemein X", KatalogZeile.ListeLadenAusDB(kopie.Id)(0).Arbeitsbereich)
                                    Assert.Equal("Allgemein", KatalogZeile.ListeLadenAusDB(alt.Id)(0).Arbeitsbereich)
                                    Assert.Equal("Allgemein X", zelle.Text)
                                    f.Close()
                                End Sub)
    End Sub

    ' Export der aktuellen Kataloge in eine Datei und Import in eine neue Datenbank mit denselben Zeilen.
    <Fact>
    Public Sub ExportUndImportInNeueDatenbank()
        Katalog.KatalogeLaden()
        Dim quelle = Basiskatalog()
        quelle.KatalogVersionAktuell.KatalogZeilenLaden()
        Dim zeilenVorher = quelle.KatalogVersionAktuell.KatalogZeilen.Select(Function(z) z.Uuid.ToString & z.GefaehrdungTEXT).OrderBy(Function(s) s).ToList()
        ' KatalogeExportieren fragt per Dialog nach dem Zielordner; hier wird er direkt übergeben.
        Dim ordner = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim rv = ImExport.Exportieren(ImExport.ImExportObjektTyp.Katalog, ImExport.KatalogeZumExportVerfuegbar(), ordner, New ImExportOptionen())
        Assert.True(rv.ToBoolean, rv.Message)
        Dim datei = rv.Message.Trim
        Assert.True(IO.File.Exists(datei), datei)

        Testdatenbank.NeueDatenbank()
        DatabaseConnectionManager.GetCurrentConnection().Open()
        Dim alterPfad = ImExport.ImportPfad
        Try
            ImExport.ImportPfad = datei
            Dim auswahl = ImExport.KatalogeZumImportVerfuegbar(True)
            Assert.Single(auswahl)
            Assert.True(ImExport.KatalogeImportieren(auswahl).ToBoolean)
        Finally
            ImExport.ImportPfad = alterPfad
        End Try
        Dim ziel = Basiskatalog()
        Dim zeilenNachher = KatalogZeile.ListeLadenAusDB(ziel.KatalogVersionAktuell.Id).Select(Function(z) z.Uuid.ToString & z.GefaehrdungTEXT).OrderBy(Function(s) s).ToList()
        Assert.Equal(zeilenVorher, zeilenNachher)
    End Sub

    ' Export prüfen und Versionskommentare ausgeben; zwei aktuelle Versionen sind ein Fehler.
    <Fact>
    Public Sub ExportPruefenUndKommentare()
        Katalog.KatalogeLaden()
        Assert.True(ImExport.KatalogeZumExportPruefen().ToBoolean)
        Assert.Contains("Basiskatalog Arbeitsschutz", ImExport.KatalogeZumExportKommentare().Message)

        Dim zweite = NeueVersion(Basiskatalog(), "2")
        zweite.AktivStatus = Globales.AktivStatus.Aktuell
        Assert.True(zweite.SpeichernInDB().ToBoolean)
        Katalog.KatalogeLaden()
        Dim pruefung = ImExport.KatalogeZumExportPruefen()
        Assert.False(pruefung.ToBoolean)
        Assert.Contains("MEHRERE", pruefung.Message)
    End Sub

    ' Der Filter der Kataloge blendet Zeilen ohne den Suchtext oder ohne Kommentar aus; zurückgesetzt bleiben alle.
    <Fact>
    Public Sub ZeilenNachTextUndKommentarFiltern()
        ' Der Filter liest seine Werte aus dem Filterbereich des Hauptfensters (Standardinstanz des Programms).
        Dim formulare = Element(GetType(Katalog).Assembly.GetType("GefBU_ALLEVAN.My.MyProject"), "Forms")
        Dim filter = CType(Element(Element(Element(formulare, "Hauptfenster"), "BereichKataloge1"), "Filter"), BereichKatalogeFilter)
        Dim zeilen = KatalogZeile.ListeLadenAusDB(Basiskatalog().KatalogVersionAktuell.Id)
        zeilen(1).Kommentar = "geprüft"
        filter.Initialisieren()
        Try
            Assert.Equal(zeilen, FilterAuswertung.KatalogFilter.KatalogZeilenFiltern(zeilen))

            CType(Element(filter, "TxtFilterSuche"), AllevanTextbox).Text = "Notfall"
            filter.FilterSetzen()
            Assert.Equal({"Erste Hilfe"}, FilterAuswertung.KatalogFilter.KatalogZeilenFiltern(zeilen).Select(Function(z) z.Arbeitsumgebung))
            filter.FilterZuruecksetzen()
            CType(Element(filter, "ChkFilterNurMitKommentaren"), AllevanCheckBox).Checked = True
            Assert.Equal({zeilen(1)}, FilterAuswertung.KatalogFilter.KatalogZeilenFiltern(zeilen))
        Finally
            ' wieder der Stand nach Initialisieren, mit dem der Filter in den Test kam
            filter.FilterZuruecksetzen()
        End Try
    End Sub

    ' Rollen je Branche (Redaktionsrechte): ohne Eintrag gilt die Standardrolle, gesetzte Rollen überstehen Speichern und Laden.
    <Fact>
    Public Sub BranchenRollenSetzenSpeichernLaden()
        ' Die Rollen hängen nur im Redaktionsmodus am geladenen Benutzer.
        Dim nutzer As Benutzer = Nothing
        ImRedaktionsmodus(False, Sub()
                                     nutzer = New Benutzer(Globales.AktuellerBenutzer.Id)
                                     Assert.Equal(ProgrammVerwaltung.StandardBenutzerRolle, nutzer.BranchenRollen.RolleErmitteln(Globales.Branche.Kirchen))
                                     Assert.Empty(nutzer.BranchenRollen.BranchenErmitteln(Globales.BenutzerRolle.Chefredakteur))
                                     Assert.True(nutzer.BranchenRollen.RolleSetzen(Globales.Branche.Kirchen, Globales.BenutzerRolle.Chefredakteur).ToBoolean)
                                     Assert.True(nutzer.SpeichernInDB().ToBoolean)
                                 End Sub)

        BenutzerBrancheRolle.BenutzerBrancheRolleListeLadenAusDb()
        Dim geladen As New BranchenRollen(nutzer.Id)
        Assert.Equal(Globales.BenutzerRolle.Chefredakteur, geladen.RolleErmitteln(Globales.Branche.Kirchen))
        Assert.Equal({Globales.Branche.Kirchen}, geladen.BranchenErmitteln(Globales.BenutzerRolle.Chefredakteur).ToArray())
        Assert.False(New BranchenRollen().RolleSetzen(Globales.Branche.Kirchen, Globales.BenutzerRolle.Redakteur).ToBoolean)
    End Sub

    ' Bildlaufleiste und Mausrad blättern die Zeilen einer Version, auch so, wie Mono sie meldet (den Bildlauf
    ' der senkrechten Leiste als waagerecht, das Mausrad ohne Handled); die erste Zeile einer danach geöffneten leeren
    ' Version steht oben (wie bei den Beurteilungen).
    <Fact>
    Public Sub BildlaufleisteUndMausradBlaetternDieKatalogzeilen()
        Dim leer = NeueVersion(Basiskatalog(), "2.0")
        Globales.AktuelleKatalogversion = Basiskatalog().KatalogVersionAktuell
        ImRedaktionsmodus(False, Sub()
                                     Dim f As New Windows.Forms.Form With {.Size = New Drawing.Size(1200, 800)}
                                     Dim inhalte As New KatalogInhalte With {.Dock = Windows.Forms.DockStyle.Fill}
                                     f.Controls.Add(inhalte)
                                     f.Show()
                                     inhalte.Initialisieren()
                                     f.Width += 20 ' die Zeilen-Controls entstehen mit der ersten Größenänderung
                                     inhalte.ZeilenFuerAktuelleKatalogversionLadenUndAnzeigen()
                                     Aufrufen(inhalte.Sbar, "OnScroll", New Windows.Forms.ScrollEventArgs(Windows.Forms.ScrollEventType.SmallIncrement, inhalte.Sbar.SmallChange))
                                     Assert.Equal(1, inhalte.AktuellObersteZeileIndex)
                                     Aufrufen(Element(inhalte, "ColsContainer"), "OnMouseWheel", New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.None, 0, 0, 0, -120))
                                     Globales.AktuelleKatalogversion = leer
                                     inhalte.ZeilenFuerAktuelleKatalogversionLadenUndAnzeigen()
                                     Aufrufen(inhalte, "ZeileNeuAnlegen", inhalte, New ZeileNeuAngelegtEventArgs(New List(Of Integer)))
                                     Assert.Equal(0, inhalte.AktuellObersteZeileIndex)
                                     f.Close()
                                 End Sub)
    End Sub
End Class
