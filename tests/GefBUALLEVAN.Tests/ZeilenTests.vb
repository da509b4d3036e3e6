Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Zeilen einer Beurteilung und der Zeileneditor über die Klassen des Programms.
''' Die Inhaltsansicht liegt dazu unsichtbar auf einem Formular; ihre Friend-Methoden werden per Reflection
''' aufgerufen, wie die Menüs und Aktionsschaltflächen sie aufrufen.
''' </summary>
Public Class ZeilenTests

    ''' <summary>
    ''' Instance members of any visibility, so Friend and Private methods and properties of the view
    ''' and the editor can be reached; Shared members are not covered.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' Calls a method by name the way a menu or button would, picking the first method with that
    ''' name that has at least as many parameters as arguments were passed.
    ''' </summary>
    Private Shared Function Aufrufen(obj As Object, name As String, ParamArray args As Object()) As Object
        ' Missing trailing arguments are filled with Type.Missing so optional parameters take
        ' their defaults. For example, three arguments against a four-parameter method get one
        ' Type.Missing appended. The lookup runs twice with the same predicate, so both runs find
        ' the same method. The Object result is cast by the callers, usually to ReturnValue.
        Return obj.GetType().GetMethods(Flags).First(Function(m) m.Name = name AndAlso m.GetParameters().Length >= args.Length).Invoke(obj, args.Concat(Enumerable.Repeat(Type.Missing, obj.GetType().GetMethods(Flags).First(Function(m) m.Name = name AndAlso m.GetParameters().Length >= args.Length).GetParameters().Length - args.Length)).ToArray())
    End Function

    ''' <summary>
    ''' Reads a property by name, including non-public ones such as the view's column container or
    ''' the editor's controls; an unknown name makes GetValue fail on Nothing.
    ''' </summary>
    Private Shared Function Element(obj As Object, name As String) As Object
        Return obj.GetType().GetProperty(name, Flags).GetValue(obj)
    End Function

    ''' <summary>Programm starten, Unternehmen und Beurteilung anlegen, Inhaltsansicht dafür öffnen.</summary>
    Private Shared Function InhalteOeffnen() As BeurteilungInhalte
        ' Every helper below depends on this started program and its database; on failure the
        ' returned message becomes the assertion text.
        Dim rv = Testdatenbank.ProgrammStarten()
        Assert.True(rv.ToBoolean, rv.Message)
        Dim un As New Organisationseinheit With {.Bezeichnung1 = "Musterbau GmbH", .OrganisationsTyp = Organisationstyp.Unternehmen}
        Assert.True(un.SpeichernInDB(False).ToBoolean)
        ' Company and current org unit are the same object, which the bookmark test (OrgId,
        ' OrgIdUnternehmen) and the calendar LOCATION check rely on.
        Globales.AktuellesUnternehmen = un
        Globales.AktuelleOrgEinheit = un
        ' First throws if no catalog has this name, so every test that opens the view needs it.
        Dim kat = Katalog.Kataloge.First(Function(k) k.Bezeichnung = "Basiskatalog Arbeitsschutz")
        ' The assessment is bound to the catalog's current version, and the catalog-row tests
        ' insert from Katalog.Daten.
        Dim gb As New GefaehrdungsBeurteilung With {.OrgId = un.Id, .Bezeichnung = "Lager", .KatalogVersionId = kat.KatalogVersionAktuell.Id}
        Assert.True(gb.SpeichernInDB().ToBoolean)
        Globales.AktuelleBeurteilung = gb
        ' Marks this dialog name as hidden so inserting rows does not stop on that prompt while
        ' the tests run.
        ConfigurationManager.DialogVerbergen(DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString) = True
        ' The form only gives the docked view a real size; it is not shown here, and tests that
        ' need layout call Show themselves.
        Dim f As New Form With {.Size = New Drawing.Size(1200, 800)}
        Dim inhalte As New BeurteilungInhalte With {.Dock = DockStyle.Fill}
        f.Controls.Add(inhalte)
        ' Initialisieren runs before the rows are loaded, the same order the program uses.
        inhalte.Initialisieren()
        inhalte.ZeilenFuerAktuelleBeurteilungLadenUndAnzeigen()
        Return inhalte
    End Function

    ''' <summary>
    ''' An empty ID list asks for a blank row. With nach left as Nothing the row is appended at the
    ''' end; otherwise it goes directly behind nach.
    ''' </summary>
    Private Shared Function LeereZeile(inhalte As BeurteilungInhalte, Optional nach As GefaehrdungsZeile = Nothing) As GefaehrdungsZeile
        Dim rv As ReturnValue = Aufrufen(inhalte, "ZeileNeuAnlegen", inhalte, New ZeileNeuAngelegtEventArgs(New List(Of Integer), nach))
        Assert.True(rv.ToBoolean, rv.Message)
        ' Returns the row with the highest Id, which is the newest one. A plain Last() would be
        ' wrong after inserting behind a: in a, c, b it would return b instead of c.
        Return Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Last(Function(z) z.Id = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Max(Function(y) y.Id))
    End Function

    ''' <summary>Reihenfolge, wie sie in der Datenbank steht.</summary>
    Private Shared Function GespeicherteReihenfolge() As List(Of Integer)
        ' Building the assessment from its Id loads it anew from the database, so the order
        ' reflects what was stored, not the in-memory list.
        Dim gb As New GefaehrdungsBeurteilung(Globales.AktuelleBeurteilung.Id)
        Return gb.GefaehrdungsZeilen.Select(Function(z) z.Id).ToList()
    End Function

    ''' <summary>
    ''' nr is a row index into the catalog table, not a catalog row Id.
    ''' </summary>
    Private Shared Function Katalogzeile(nr As Integer) As DataRow
        Return Katalog.Daten.Rows(nr)
    End Function

    ''' <summary>Inhaltsansicht öffnen, zeigen und alle Zeilen des Katalogs einfügen.</summary>
    Private Shared Function InhalteMitAllenKatalogzeilen() As BeurteilungInhalte
        Dim inhalte = InhalteOeffnen()
        ' Shown so that scroll bar and columns get real sizes before rows are added.
        inhalte.ParentForm.Show()
        ' All catalog Ids are sent in one call without a target row, so they are appended in table
        ' order and give enough rows to scroll.
        Dim ids = Katalog.Daten.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("KatalogZeile_Id"))).ToList()
        Aufrufen(inhalte, "ZeileNeuAnlegen", inhalte, New ZeileNeuAngelegtEventArgs(ids))
        Return inhalte
    End Function

    <Fact>
    Public Sub LeereZeileWirdHinterDerGeklicktenZeileGespeichert()
        Dim inhalte = InhalteOeffnen()
        Dim a = LeereZeile(inhalte)
        Dim b = LeereZeile(inhalte)
        Dim c = LeereZeile(inhalte, a)
        Assert.Equal(New List(Of Integer) From {a.Id, c.Id, b.Id}, GespeicherteReihenfolge())
        Assert.Equal(Globales.AktuelleBeurteilung.Id, New GefaehrdungsZeile(c.Id).GefaehrdungsbeurteilungId)
    End Sub

    ' Nach dem Anzeigen der Zeilen reichen die Spalten über die ganze Höhe der Ansicht
    <Fact>
    Public Sub SpaltenFuellenNachDemAnzeigenDieHoeheDerAnsicht()
        Dim inhalte = InhalteOeffnen()
        inhalte.ParentForm.Show()
        LeereZeile(inhalte)
        ' Processes pending layout messages so the heights read below are final.
        Application.DoEvents()
        Dim spalten = CType(Element(inhalte, "ColsContainer"), Control)
        Assert.True(spalten.Height > 200)
        For Each name In {"col00_ZeilenAktion", "col04_Gefaehrdung"}
            ' Allows up to 4 pixels less than the container height.
            Assert.True(spalten.Controls(name).Height >= spalten.Height - 4, name & ": " & spalten.Controls(name).Height)
        Next
        inhalte.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub KatalogzeilenErsetzenDieLeereGeklickteZeile()
        Dim inhalte = InhalteOeffnen()
        Dim leer = LeereZeile(inhalte)
        Dim ids As New List(Of Integer) From {CInt(Katalogzeile(0)("KatalogZeile_Id")), CInt(Katalogzeile(1)("KatalogZeile_Id"))}
        ' Passing the blank row as target makes the catalog rows take its place: the stored result
        ' must be exactly the two catalog rows, in order, without the blank row.
        Dim rv As ReturnValue = Aufrufen(inhalte, "ZeileNeuAnlegen", inhalte, New ZeileNeuAngelegtEventArgs(ids, leer))
        Assert.True(rv.ToBoolean, rv.Message)
        Dim zeilen = New GefaehrdungsBeurteilung(Globales.AktuelleBeurteilung.Id).GefaehrdungsZeilen
        Assert.Equal(2, zeilen.Count)
        Assert.DoesNotContain(zeilen, Function(z) z.Id = leer.Id)
        Assert.Equal(New KatalogZeile(Katalogzeile(0)).GefaehrdungTEXT, zeilen(0).GefaehrdungTEXT)
        Assert.Equal(New KatalogZeile(Katalogzeile(1)).GefaehrdungTEXT, zeilen(1).GefaehrdungTEXT)
    End Sub

    ' Die erste Katalogzeile einer leeren Beurteilung steht sofort in der Ansicht, auch wenn davor
    ' eine andere Beurteilung nach unten gescrollt war
    <Fact>
    Public Sub ErsteZeileNachGescrollterBeurteilungWirdAngezeigt()
        Dim inhalte = InhalteMitAllenKatalogzeilen()
        ' Leaves the first assessment displayed from index 1 on, that is, scrolled down, before
        ' switching.
        inhalte.ZeilenAnzeigen(1)
        Dim gb As New GefaehrdungsBeurteilung With {.OrgId = Globales.AktuelleBeurteilung.OrgId, .Bezeichnung = "Werkstatt", .KatalogVersionId = Globales.AktuelleBeurteilung.KatalogVersionId}
        Assert.True(gb.SpeichernInDB().ToBoolean)
        Globales.AktuelleBeurteilung = gb
        inhalte.ZeilenFuerAktuelleBeurteilungLadenUndAnzeigen()
        Aufrufen(inhalte, "ZeileNeuAnlegen", inhalte, New ZeileNeuAngelegtEventArgs(New List(Of Integer) From {CInt(Katalogzeile(0)("KatalogZeile_Id"))}))
        ' Cell column 0, row 1 of the first control in the action column; the test expects the
        ' first row's action control there.
        Dim aktion = CType(CType(Element(inhalte, "ColsContainer"), Control).Controls("col00_ZeilenAktion").Controls(0), TableLayoutPanel).GetControlFromPosition(0, 1)
        Assert.True(aktion.Visible)
        ' Assert.Same checks reference identity, so the view must hold the very row object from
        ' the new assessment's list, not a reloaded copy.
        Assert.Same(gb.GefaehrdungsZeilen(0), aktion.Tag)
        inhalte.ParentForm.Close()
    End Sub

    ' Bildlaufleiste und Mausrad blättern die Zeilen, auch so, wie Mono sie meldet: den Bildlauf der senkrechten
    ' Leiste als waagerecht, das Mausrad ohne Handled (HandledMouseEventArgs).
    <Fact>
    Public Sub BildlaufleisteUndMausradBlaetternDieZeilen()
        Dim inhalte = InhalteMitAllenKatalogzeilen()
        ' OnScroll is protected and is called directly with a small step of SmallChange. After one
        ' step the top row index must be 1.
        Aufrufen(inhalte.Sbar, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallIncrement, inhalte.Sbar.SmallChange))
        Assert.Equal(1, inhalte.AktuellObersteZeileIndex)
        ' A plain MouseEventArgs with delta -120, one notch downward, is passed. Only the absence
        ' of an exception is checked; no position is asserted.
        Aufrufen(Element(inhalte, "ColsContainer"), "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
        inhalte.ParentForm.Close()
    End Sub

    ' Verschieben, auch an den Enden der Liste
    <Fact>
    Public Sub VerschiebenAendertDieGespeicherteReihenfolgeNurInnerhalbDerListe()
        Dim inhalte = InhalteOeffnen()
        Dim a = LeereZeile(inhalte), b = LeereZeile(inhalte), c = LeereZeile(inhalte)
        ' Start a, b, c; c up gives a, c, b. Then a down gives c, a, b. Then c is already at the
        ' top and b at the bottom, so both moves must leave c, a, b unchanged.
        Aufrufen(inhalte, "ZeileVerschiebenHoch", inhalte, New ZeileBearbeitenEventArgs(c))
        Assert.Equal(New List(Of Integer) From {a.Id, c.Id, b.Id}, GespeicherteReihenfolge())
        Aufrufen(inhalte, "ZeileVerschiebenRunter", inhalte, New ZeileBearbeitenEventArgs(a))
        Assert.Equal(New List(Of Integer) From {c.Id, a.Id, b.Id}, GespeicherteReihenfolge())
        Aufrufen(inhalte, "ZeileVerschiebenHoch", inhalte, New ZeileBearbeitenEventArgs(c))
        Aufrufen(inhalte, "ZeileVerschiebenRunter", inhalte, New ZeileBearbeitenEventArgs(b))
        Assert.Equal(New List(Of Integer) From {c.Id, a.Id, b.Id}, GespeicherteReihenfolge())
    End Sub

    ' Ausblenden, Kopieren/Einfügen, Löschen
    <Fact>
    Public Sub AusblendenKopierenUndLoeschenLandenInDerDatenbank()
        Dim inhalte = InhalteOeffnen()
        Dim a = LeereZeile(inhalte), b = LeereZeile(inhalte)
        ' Set only in memory; the pasted copy must still carry it, as the check on reihenfolge(1)
        ' below shows.
        a.Arbeitsbereich = "Lager"
        Aufrufen(inhalte, "ZeileAusblendenEinblenden", inhalte, New ZeileBearbeitenEventArgs(a))
        Assert.True(New GefaehrdungsZeile(a.Id).IstAusgeblendet)
        Aufrufen(inhalte, "ZeileKopieren", inhalte, New ZeileBearbeitenEventArgs(a))
        ' Pasting with a as target puts the copy directly behind a, at position 1, with a new Id.
        Aufrufen(inhalte, "ZeileKopieEinfuegen", inhalte, New ZeileBearbeitenEventArgs(a))
        Dim reihenfolge = GespeicherteReihenfolge()
        Assert.Equal(3, reihenfolge.Count)
        Assert.Equal("Lager", New GefaehrdungsZeile(reihenfolge(1)).Arbeitsbereich)
        Assert.NotEqual(a.Id, reihenfolge(1))
        ' The trailing True is passed through to the method's extra parameter; afterwards only the
        ' copy and b remain, in that order.
        Aufrufen(inhalte, "ZeileLoeschen", inhalte, New ZeileBearbeitenEventArgs(a), True)
        Assert.Equal(New List(Of Integer) From {reihenfolge(1), b.Id}, GespeicherteReihenfolge())
    End Sub

    ' Bearbeitungsstand, Notiz, Lesezeichen; eine Zeile, die es nicht gibt, meldet einen Fehler
    <Fact>
    Public Sub StandNotizUndLesezeichenWerdenGespeichert()
        Dim inhalte = InhalteOeffnen()
        Dim z = LeereZeile(inhalte)
        z.Bearbeitungsstatus = Globales.Bearbeitungsstatus.Bearbeitet
        ' Status, note and bookmark each have their own save call; the reload below checks all
        ' three together.
        Assert.True(z.BearbeitungsstatusSpeichernInDB().ToBoolean)
        z.Notiz = "Mit Hausmeister klären"
        Assert.True(z.NotizSpeichernInDB().ToBoolean)
        ' Uses the second bookmark type, so at least two must exist for the current user.
        Dim lz As New GefaehrdungsZeileLesezeichen With {.BenutzerId = Globales.AktuellerBenutzer.Id, .LesezeichenTypId = Globales.BenutzerLesezeichenTypen(1).Id,
                                                          .GefaehrdungsZeileId = z.Id, .OrgId = Globales.AktuelleOrgEinheit.Id, .OrgIdUnternehmen = Globales.AktuellesUnternehmen.Id}
        Assert.True(lz.SpeichernInDB().ToBoolean)
        Dim gespeichert As New GefaehrdungsZeile(z.Id)
        Assert.Equal(Globales.Bearbeitungsstatus.Bearbeitet, gespeichert.Bearbeitungsstatus)
        Assert.Equal("Mit Hausmeister klären", gespeichert.Notiz)
        Assert.Contains(GefaehrdungsZeileLesezeichen.ListeLadenAusDB(z.Id), Function(l) l.LesezeichenTypId = lz.LesezeichenTypId)
        ' Das Lesezeichen lässt sich über seine Id laden und unverändert wieder speichern.
        Dim geladen As New GefaehrdungsZeileLesezeichen(lz.Id)
        Assert.Equal(lz.LesezeichenTypId, geladen.LesezeichenTypId)
        Dim rv = geladen.SpeichernInDB()
        Assert.True(rv.ToBoolean, rv.Message)
        ' Id 9999 is never created in this test, so the save has no row to write to.
        Dim fehlt As New GefaehrdungsZeile With {.Id = 9999, .Notiz = "x"}
        Assert.False(fehlt.NotizSpeichernInDB().ToBoolean)
    End Sub

    ' Zeile im Editor bearbeiten und speichern
    <Fact>
    Public Sub EditorSpeichertGefaehrdungVerantwortlichenUndTermin()
        Dim inhalte = InhalteOeffnen()
        Dim z = LeereZeile(inhalte)
        Dim p As New Personal With {.Vorname = "Anna", .Nachname = "Schmidt", .UnternehmensId = Globales.AktuellesUnternehmen.Id}
        Assert.True(p.SpeichernInDB().ToBoolean)
        ' Reloads the personnel list so the new person appears when the selection list is loaded.
        Personal.PersonalListeLadenAusDb()
        Dim editor As New BeurteilungszeileErfassen_RTF(z)
        CType(Element(editor, "RtfGefaehrdung"), AllevanRichTextbox).NurText = "Glatteis vor dem Tor"
        CType(Element(editor, "TxtArbeitsbereich"), AllevanTextbox).Text = "Hof"
        ' The selection must be filled before SelectedValue is set, otherwise there is no entry
        ' with p.Id to select.
        Aufrufen(editor, "MassnahmeWerAuswahlLaden")
        CType(Element(editor, "CboMassnahmeWer"), ComboBox).SelectedValue = p.Id
        ' Late-bound access, since Element returns Object.
        Element(editor, "DtpMassnahmeWann").SelectedDate = New Date(2027, 1, 15)
        ' The editor's own save path writes the control values into the row and the database; the
        ' assertions read the row again by Id.
        Aufrufen(editor, "GefaehrdungszeileSpeichern")
        Dim gespeichert As New GefaehrdungsZeile(z.Id)
        ' Trimmed because the text goes through the rich text box before it is stored.
        Assert.Equal("Glatteis vor dem Tor", gespeichert.GefaehrdungTEXT.Trim)
        Assert.Equal("Hof", gespeichert.Arbeitsbereich)
        Assert.Equal(p.Id, gespeichert.MassnahmeWer.Value)
        Assert.Equal(New Date(2027, 1, 15), gespeichert.MassnahmeWann.Value)
    End Sub

    ' Risiko aus der Matrix
    <Fact>
    Public Sub RisikoKommtAusDerMatrixDerBeurteilung()
        ' Matrices 1 and 2 give different Masszahl values for the same cell D/3 (3 versus 12), so
        ' the risk depends on the assessment's matrix.
        Dim standard = RisikoMatrix.MatrixAusIdErmitteln(1)
        Dim buehne = RisikoMatrix.MatrixAusIdErmitteln(2)
        Assert.Equal("Hoch", standard.RisikoErmitteln("D", "3").Bezeichnung)
        ' The single-string form accepts lower case: "d3" finds the same cell and reports Wert as
        ' "D3".
        Assert.Equal("3", standard.RisikoErmitteln("d3").Masszahl)
        Assert.Equal("D3", standard.RisikoErmitteln("d3").Wert)
        Assert.Equal("12", buehne.RisikoErmitteln("D", "3").Masszahl)
        Assert.Equal("Gering", standard.RisikoErmitteln("A5").Bezeichnung)
        ' Vertauschte Angaben passen zu keinem Feld und gelten als nicht bewertet.
        Assert.Equal(Risiko.RisikoNichtBewertet.Bezeichnung, standard.RisikoErmitteln("3", "D").Bezeichnung)
        ' Eine Zeile liest ihr gespeichertes Risiko über die Matrix ihrer Beurteilung.
        Dim inhalte = InhalteOeffnen()
        Dim z = LeereZeile(inhalte)
        ' The matrix comes from the row itself, which reads it through its assessment; E/4 must
        ' then reload as "Hoch".
        z.RisikoRisiko = z.RisikoMatrix.RisikoErmitteln("E", "4")
        Assert.True(z.SpeichernInDB().ToBoolean)
        Assert.Equal("Hoch", New GefaehrdungsZeile(z.Id).RisikoRisiko.Bezeichnung)
    End Sub

    ' Bild an eine Zeile hängen
    <Fact>
    Public Sub BildWirdMitDerZeileGespeichert()
        Dim inhalte = InhalteOeffnen()
        Dim z = LeereZeile(inhalte)
        ' The GUID in "N" format (32 hex digits, no hyphens) keeps the file name unique per run.
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "zeilentest_" & Guid.NewGuid().ToString("N") & ".png")
        ' A 4×4 PNG is enough for an image file; the bitmap is disposed once it is written.
        Using bmp As New Drawing.Bitmap(4, 4) : bmp.Save(datei, Drawing.Imaging.ImageFormat.Png) : End Using
        z.GefaehrdungsBilder.Add(New GefaehrdungsBild With {.Bezeichnung = "Tor", .Pfad = datei, .BildAusrichtung = Drawing.RotateFlipType.Rotate90FlipNone})
        ' Writes the row's picture list; the reload checks the name and the stored rotation.
        z.GefaehrdungsBilderSpeichern()
        Dim bilder = GefaehrdungsBild.ListeLadenAusDB(z.Id)
        Assert.Single(bilder)
        Assert.Equal("Tor", bilder(0).Bezeichnung)
        Assert.Equal(Drawing.RotateFlipType.Rotate90FlipNone, bilder(0).BildAusrichtung)
    End Sub

    ' Dokument im Editor anhängen, ändern und die Zuordnung wieder aufheben
    <Fact>
    Public Sub DokumentWirdMitDerZeileGespeichertGeaendertUndEntfernt()
        Dim inhalte = InhalteOeffnen()
        Dim z = LeereZeile(inhalte)
        Dim editor As New BeurteilungszeileErfassen_RTF(z)
        Dim doku As New GefaehrdungsDokument With {.Bezeichnung = "Anweisung", .Pfad = "/tmp/Betriebsanweisung.txt", .GefaehrdungszeileId = z.Id}
        editor.AngezeigterDatensatz.GefaehrdungsDokumente.Add(doku)
        ' The first save inserts the document, and the second must update that same record, hence
        ' Single with the new name.
        Aufrufen(editor, "GefaehrdungszeileSpeichern")
        doku.Bezeichnung = "Prüfprotokoll"
        Aufrufen(editor, "GefaehrdungszeileSpeichern")
        Dim dokumente = GefaehrdungsDokument.ListeLadenAusDB(z.Id)
        Assert.Single(dokumente)
        Assert.Equal("Prüfprotokoll", dokumente(0).Bezeichnung)
        ' Flagged for deletion; the next save must remove the assignment so that no document is
        ' left.
        doku.LoeschenVorgemerkt = True
        Aufrufen(editor, "GefaehrdungszeileSpeichern")
        Assert.Empty(GefaehrdungsDokument.ListeLadenAusDB(z.Id))
    End Sub

    ' Termin als Kalenderdatei; ohne Datum keine Datei
    <Fact>
    Public Sub TerminWirdAlsIcsDateiGeschrieben()
        Dim inhalte = InhalteOeffnen()
        Dim z = LeereZeile(inhalte)
        z.GefaehrdungTEXT = "Glatteis vor dem Tor"
        Dim ordner = IO.Path.GetTempPath()
        ' Without MassnahmeWann no file is written, and the result carries the reason instead of a
        ' path.
        Dim ohneDatum = IcalConverter.GetMassnahme_Datei(z, ordner)
        Assert.False(ohneDatum.ToBoolean)
        Assert.Equal("Die Maßnahme hat kein Datum.", ohneDatum.Message)
        z.MassnahmeWann = New Date(2027, 1, 15)
        z.WirksamkeitWann = New Date(2027, 2, 1)
        Dim massnahme = IcalConverter.GetMassnahme_Datei(z, ordner)
        Assert.True(massnahme.ToBoolean, massnahme.Message)
        ' On success Message holds the file path. The name ends in the row Id and the date as
        ' yyyyMMddHHmmss, so 15 Jan 2027 gives 20270115000000.
        Assert.EndsWith("GEDOKU_Massnahme_" & z.Id & "_20270115000000.ics", massnahme.Message)
        Dim text = IO.File.ReadAllText(massnahme.Message)
        ' The UID is made of the assessment's Uuid in upper case, the row Id and the suffix _M;
        ' the effectiveness file uses _W instead.
        Assert.Contains("UID:" & Globales.AktuelleBeurteilung.Uuid.ToString().ToUpper() & "_" & z.Id & "_M", text)
        ' LOCATION is the name of the current company set in InhalteOeffnen.
        Assert.Contains("LOCATION:Musterbau GmbH", text)
        Dim wirksamkeit = IcalConverter.GetWirksamkeit_Datei(z, ordner)
        Assert.True(wirksamkeit.ToBoolean, wirksamkeit.Message)
        Assert.Contains("_" & z.Id & "_W", IO.File.ReadAllText(wirksamkeit.Message))
    End Sub

    ' Person aus dem Editor anlegen: "Neu" beim Prüfer öffnet die Personaleingabe; die gespeicherte Person ist danach gewählt.
    <Fact>
    Public Sub NeuePersonStehtDanachZurAuswahl()
        Dim inhalte = InhalteOeffnen()
        Dim z = LeereZeile(inhalte)
        Dim editor As New BeurteilungszeileErfassen_RTF(z)
        ' Loads the reviewer selection so the new person can be selected in it afterwards.
        Aufrufen(editor, "WirksamkeitWerAuswahlLaden")
        Dim neu As Personal = Nothing
        ' The first delegate clicks "Neu" for the reviewer; the second receives the personnel
        ' input and fills it in.
        Testdatenbank.Bedienen(Of BereichUnternehmenPersonalEingabe)(
            Sub() Aufrufen(editor, "BtnPersonalNeu_Click", Element(editor, "BtnPrueferNeu"), EventArgs.Empty),
            Sub(eingabe)
                ' Searches recursively, because the text box may be nested inside other
                ' containers.
                CType(eingabe.Controls.Find("TxtNachname", True)(0), AllevanTextbox).Text = "Weber"
                eingabe.NachnameGeaendert = True
                Testdatenbank.Klicken(eingabe, "Speichern")
                ' Captured into the outer variable so the assertions after Bedienen can use the
                ' saved person's Id.
                neu = eingabe.TmpPerson
            End Sub)
        Assert.Equal("Weber", New Personal(neu.Id).Nachname)
        ' The new person must now be the selected value in the reviewer list.
        Assert.Equal(neu.Id, CType(Element(editor, "CboWirksamkeitWer"), ComboBox).SelectedValue)
    End Sub

End Class
