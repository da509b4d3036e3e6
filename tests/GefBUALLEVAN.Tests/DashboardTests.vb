Imports System.Reflection

''' <summary>Testdaten über die Klassen des Programms: ein Unternehmen, eine Beurteilung, Zeilen.</summary>
Public Module Testdaten

    ''' <summary>
    ''' Creates an organisational unit of type company, saves it and fails the test at once if the
    ''' save does not succeed, so every caller gets a unit whose Id is already set.
    ''' </summary>
    Public Function UnternehmenAnlegen(name As String) As Organisationseinheit
        Dim u As New Organisationseinheit With {.OrganisationsTyp = Globales.Organisationstyp.Unternehmen, .Bezeichnung1 = name}
        Assert.True(u.SpeichernInDB().ToBoolean, "Unternehmen speichern")
        Return u
    End Function

    ''' <summary>
    ''' Links the assessment to the unit through OrgId, so the unit must already be saved; otherwise
    ''' the assessment would point at an unsaved Id.
    ''' </summary>
    Public Function BeurteilungAnlegen(oe As Organisationseinheit, bezeichnung As String) As GefaehrdungsBeurteilung
        Dim b As New GefaehrdungsBeurteilung With {.OrgId = oe.Id, .Bezeichnung = bezeichnung}
        Assert.True(b.SpeichernInDB().ToBoolean, "Beurteilung speichern")
        Return b
    End Function

    ''' <summary>
    ''' Writes the same text into Gefaehrdung and GefaehrdungTEXT. The optional arguments map to
    ''' MassnahmeWann, MassnahmeWie (measure carried out) and WirksamkeitWann. Called with text
    ''' only, the row has no date, no responsible person and no completed measure, which the
    ''' dashboard filters treat as still to be planned.
    ''' </summary>
    Public Function ZeileAnlegen(b As GefaehrdungsBeurteilung, text As String, Optional wann As Date? = Nothing, Optional durchgefuehrt As Boolean = False,
                                 Optional wirksamkeitWann As Date? = Nothing) As GefaehrdungsZeile
        Dim z As New GefaehrdungsZeile With {.GefaehrdungsbeurteilungId = b.Id, .Gefaehrdung = text, .GefaehrdungTEXT = text,
                                             .MassnahmeWann = wann, .MassnahmeWie = durchgefuehrt, .WirksamkeitWann = wirksamkeitWann}
        Assert.True(z.SpeichernInDB().ToBoolean, "Zeile speichern")
        Return z
    End Function

    ''' <summary>
    ''' Reads a private instance field through reflection and casts it to T. Only fields of the
    ''' object's runtime type are found, because private fields of base classes are not returned. A
    ''' wrong name makes GetField return Nothing, and the following GetValue then throws.
    ''' </summary>
    Public Function Feld(Of T)(objekt As Object, name As String) As T
        Return CType(objekt.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objekt), T)
    End Function

    ''' <summary>
    ''' Calls a non-public instance method through reflection and discards its result. An empty
    ''' ParamArray is passed as Nothing so that parameterless methods match. Exceptions thrown
    ''' inside arrive wrapped in a TargetInvocationException.
    ''' </summary>
    Public Sub Aufrufen(objekt As Object, name As String, ParamArray argumente As Object())
        objekt.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objekt, If(argumente.Length = 0, Nothing, argumente))
    End Sub

End Module

''' <summary>
''' The tests drive the dashboard control without showing it, calling its private loading and
''' display steps directly on the test thread and reading its private lists by name.
''' </summary>
Public Class DashboardTests

    ' Das Dashboard lädt (wie sein Hintergrund-Worker) die Zeilen des gewählten Unternehmens in seine Bereiche.
    <Fact>
    Public Sub DashboardVerteiltZeilenDesUnternehmensAufDieBereiche()
        ' Each test starts the program against the test database first, so Globales, such as the
        ' current user and the bookmark types, is filled.
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        Dim u = UnternehmenAnlegen("Dashboard GmbH")
        Dim b = BeurteilungAnlegen(u, "Lager")
        Dim ohneTermin = ZeileAnlegen(b, "Stolpern")
        ' Worked case: no date stays in planning; a date 5 days ahead puts the row under execution
        ' and, at 5 of 30 days, in the appointments; a completed measure with a check due in 60
        ' days goes to review but, at 60 > 30, not into the appointments.
        Dim baldFaellig = ZeileAnlegen(b, "Absturz", Date.Today.AddDays(5))
        Dim zuPruefen = ZeileAnlegen(b, "Laerm", Date.Today.AddDays(-3), True, Date.Today.AddDays(60))
        ' Uses the first bookmark type and the current user, both loaded by ProgrammStarten, so at
        ' least one bookmark type must exist.
        Dim lz As New GefaehrdungsZeileLesezeichen With {.GefaehrdungsZeileId = baldFaellig.Id, .LesezeichenTypId = Globales.BenutzerLesezeichenTypen(0).Id,
                                                         .BenutzerId = Globales.AktuellerBenutzer.Id, .OrgId = u.Id, .OrgIdUnternehmen = u.Id}
        Assert.True(lz.SpeichernInDB().ToBoolean)
        ' The company is set before the dashboard is built so that UnternehmenslisteLaden selects
        ' it.
        Globales.AktuellesUnternehmen = u

        Using d As New BereichDashboardDashboard
            d.UnternehmenslisteLaden()
            ' The background worker's load step runs synchronously here; it only fills the lists
            ' and does not update any controls.
            Aufrufen(d, "BGW_DatenLaden")
            ' The tuples hold a date, the row and an integer. Assert.Equal compares the sequences
            ' in order, so the assertion also fixes that only one row is listed.
            Dim termine = Feld(Of List(Of Tuple(Of Date, GefaehrdungsZeile, Integer)))(d, "GefaehrdungszeilenTerminliste")
            Assert.Equal({baldFaellig.Id}, termine.Select(Function(t) t.Item2.Id))
            Assert.Equal({ohneTermin.Id}, Feld(Of List(Of GefaehrdungsZeile))(d, "GefaehrdungszeilenMassnahmePlanung").Select(Function(z) z.Id))
            Assert.Equal({baldFaellig.Id}, Feld(Of List(Of GefaehrdungsZeile))(d, "GefaehrdungszeilenMassnahmeDurchfuehrung").Select(Function(z) z.Id))
            Assert.Equal({zuPruefen.Id}, Feld(Of List(Of GefaehrdungsZeile))(d, "GefaehrdungszeilenMassnahmeUeberpruefung").Select(Function(z) z.Id))
            Assert.Equal({baldFaellig.Id}, Feld(Of List(Of GefaehrdungsZeileLesezeichen))(d, "LesezeichenGewaehlterUnternehmen").Select(Function(l) l.GefaehrdungsZeileId))
        End Using
    End Sub

    ' Ein Klick auf den Link eines Eintrags meldet dessen Zeile und Organisationseinheit an das Hauptfenster weiter.
    <Fact>
    Public Sub KlickAufEintragMeldetZeileUndUnternehmen()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        Dim u = UnternehmenAnlegen("Sprung KG")
        Dim z = ZeileAnlegen(BeurteilungAnlegen(u, "Halle"), "Schneiden")
        Globales.AktuellesUnternehmen = u

        Using d As New BereichDashboardDashboard
            ' Initialisieren replaces the direct list load here. BGW_DatenAnzeigen then fills the
            ' visible entry controls from the lists filled by BGW_DatenLaden, so the two calls
            ' must keep this order.
            d.Initialisieren()
            Aufrufen(d, "BGW_DatenLaden")
            Aufrufen(d, "BGW_DatenAnzeigen")
            Dim gemeldet As GefaehrdungsZeile = Nothing, oe As Organisationseinheit = Nothing
            ' The handler is attached before the click so that the event raised synchronously by
            ' lblLink_Click lands in these captured locals.
            AddHandler d.GefaehrdungsZeileSollAngezeigtwerden, Sub(zeile, org)
                                                                   gemeldet = zeile
                                                                   oe = org
                                                               End Sub
            ' The company's only row has no date, so it lands in planning and fills the first
            ' entry, which must therefore be visible.
            Dim eintrag = Feld(Of List(Of ALLEVANDashboardElement))(d, "dbeMassnahmePlanung")(0)
            Assert.True(eintrag.Visible)
            ' Die Maus über dem Maßnahmentext wirft nicht.
            Aufrufen(eintrag.GetType().GetProperty("rtfMassnahme", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(eintrag), "OnMouseEnter", EventArgs.Empty)
            ' The click handler is called with Nothing for sender and arguments, so it must not
            ' depend on either.
            eintrag.GetType().GetMethod("lblLink_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(eintrag, {Nothing, Nothing})
            Assert.Equal(z.Id, gemeldet.Id)
            Assert.Equal(u.Id, oe.Id)
        End Using
    End Sub

    ' Ausgeblendete Bereiche werden mit der Anordnung gespeichert; Zurücksetzen zeigt wieder alle, Laden stellt die gespeicherte her.
    <Fact>
    Public Sub AnordnungSpeichernZuruecksetzenUndLaden()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        Using d As New BereichDashboardDashboard
            d.Initialisieren()
            ' Designer controls are reached as non-public properties. Unchecking the box hides the
            ' dock window at once, as the assertion right after the change shows.
            Dim termine = CType(d.GetType().GetProperty("ChkAnzeigeTermine", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d), System.Windows.Forms.CheckBox)
            Dim fenster = CType(d.GetType().GetProperty("dwTermine", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d), Telerik.WinControls.UI.Docking.DockWindow)
            ' Ohne gespeicherte Anordnung (Testdatenbank setzt die Einstellungen nach jedem Test zurück) sind die Termine sichtbar.
            Assert.True(termine.Checked)
            Assert.NotEqual(Telerik.WinControls.UI.Docking.DockState.Hidden, fenster.DockState)
            termine.Checked = False
            Assert.Equal(Telerik.WinControls.UI.Docking.DockState.Hidden, fenster.DockState)
            Aufrufen(d, "BtnAnordnungSpeichern_Click", Nothing, EventArgs.Empty)
            ' The stored layout is kept here and written back before loading. That way the loading
            ' step reads the state saved with the appointments hidden, whatever the reset did to
            ' the setting.
            Dim gespeichert = ConfigurationManager.DashboardAnordnung

            Aufrufen(d, "BtnAnordnungZurücksetzen_Click", Nothing, EventArgs.Empty)
            Assert.True(termine.Checked)
            Assert.NotEqual(Telerik.WinControls.UI.Docking.DockState.Hidden, fenster.DockState)

            ConfigurationManager.DashboardAnordnung = gespeichert
            Aufrufen(d, "BtnAnordnungLaden_Click", Nothing, EventArgs.Empty)
            Assert.False(termine.Checked)
            Assert.Equal(Telerik.WinControls.UI.Docking.DockState.Hidden, fenster.DockState)
        End Using
    End Sub

    ' Seiten: zehn Einträge je Seite; nach einem leeren Bereich (Seite 0 von 0) beginnt er wieder auf Seite 1; leer geworden zeigt er kein "zurück".
    <Fact>
    Public Sub BereichZeigtZehnEintraegeJeSeiteUndBeginntNachLeeremBereichAufSeiteEins()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        Dim u = UnternehmenAnlegen("Seiten GmbH")
        Globales.AktuellesUnternehmen = u

        Using d As New BereichDashboardDashboard
            d.Initialisieren()
            Dim seiten = CType(d.GetType().GetProperty("AllevanDashboardPaginatorMassnahmePlanung", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d), AllevanDashboardPaginator)
            Dim sichtbar = Function() Feld(Of List(Of ALLEVANDashboardElement))(d, "dbeMassnahmePlanung").Where(Function(e) e.Visible).Count()
            Aufrufen(d, "BGW_DatenLaden")
            Aufrufen(d, "BGW_DatenAnzeigen")
            ' A company without rows yields page 0 of 0 with no visible entry.
            Assert.Equal({0, 0, 0}, {seiten.AktuelleSeite, seiten.AnzahlSeiten, sichtbar()})

            Dim b = BeurteilungAnlegen(u, "Halle")
            ' Eleven rows without a date all go to planning. At ten per page that gives 2 pages,
            ' 10 visible entries on page 1, and 1 entry after moving on to page 2.
            For i = 1 To 11
                ZeileAnlegen(b, "Gefahr " & i)
            Next
            Aufrufen(d, "BGW_DatenLaden")
            Aufrufen(d, "BGW_DatenAnzeigen")
            Assert.Equal({1, 2, 10}, {seiten.AktuelleSeite, seiten.AnzahlSeiten, sichtbar()})
            Aufrufen(seiten, "PFOnBtnSeiteWeiterClick")
            Assert.Equal({2, 1}, {seiten.AktuelleSeite, sichtbar()})

            ' Leert sich der Bereich auf Seite 2 (ein Unternehmen ohne Zeilen), verschwindet auch "zurück".
            Globales.AktuellesUnternehmen = UnternehmenAnlegen("Leer GmbH")
            ' The company list is reloaded so that the dashboard picks up the newly set empty
            ' company while it is still on page 2.
            d.UnternehmenslisteLaden()
            Aufrufen(d, "BGW_DatenLaden")
            Aufrufen(d, "BGW_DatenAnzeigen")
            Assert.Equal({0, 0}, {seiten.AktuelleSeite, sichtbar()})
            Assert.False(CType(seiten.GetType().GetProperty("BtnSeiteZurueck", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(seiten), System.Windows.Forms.Control).Visible)
        End Using
    End Sub

    ' Termine: nicht durchgeführte Maßnahmen und ungeprüfte Wirksamkeit, überfällig oder in den nächsten 30 Tagen.
    <Fact>
    Public Sub TermineReichenBisDreissigTageUndSchliessenErledigtesAus()
        ' A fresh, unsaved assessment serves only to call the filters, and True means the row is
        ' kept. Worked cases: 10 days overdue and exactly 30 days ahead are kept; 31 days ahead, a
        ' carried-out measure and a hidden row are dropped.
        Dim b As New GefaehrdungsBeurteilung
        Assert.True(b.FilterZeileTerminLoeschbestimmung(New GefaehrdungsZeile With {.MassnahmeWann = Date.Today.AddDays(-10)}))
        Assert.True(b.FilterZeileTerminLoeschbestimmung(New GefaehrdungsZeile With {.MassnahmeWann = Date.Today.AddDays(30)}))
        Assert.False(b.FilterZeileTerminLoeschbestimmung(New GefaehrdungsZeile With {.MassnahmeWann = Date.Today.AddDays(31)}))
        Assert.False(b.FilterZeileTerminLoeschbestimmung(New GefaehrdungsZeile With {.MassnahmeWann = Date.Today, .MassnahmeWie = True}))
        Assert.False(b.FilterZeileTerminLoeschbestimmung(New GefaehrdungsZeile With {.MassnahmeWann = Date.Today, .IstAusgeblendet = True}))

        ' The check date uses the same 30-day limit. Setting WirksamkeitWie to False explicitly
        ' drops even a row due today, while a row without a check date is never listed.
        Assert.True(b.FilterZeileWirksamkeitsterminLoeschbestimmung(New GefaehrdungsZeile With {.WirksamkeitWann = Date.Today.AddDays(30)}))
        Assert.False(b.FilterZeileWirksamkeitsterminLoeschbestimmung(New GefaehrdungsZeile With {.WirksamkeitWann = Date.Today.AddDays(31)}))
        Assert.False(b.FilterZeileWirksamkeitsterminLoeschbestimmung(New GefaehrdungsZeile With {.WirksamkeitWann = Date.Today, .WirksamkeitWie = False}))
        Assert.False(b.FilterZeileWirksamkeitsterminLoeschbestimmung(New GefaehrdungsZeile))
    End Sub

    ' Planen / Durchführen / Überprüfen: jede offene Zeile steht in genau einem der drei Bereiche.
    <Fact>
    Public Sub MassnahmenBereicheTeilenOffeneZeilenAuf()
        Dim b As New GefaehrdungsBeurteilung
        ' The three filter results are returned as planning, execution and review, in that order.
        Dim bereiche = Function(z As GefaehrdungsZeile) New Boolean() {b.FilterZeileMassnahmePlanLoeschbestimmung(z),
                                                                      b.FilterZeileMassnahmeDurchfuehrungLoeschbestimmung(z),
                                                                      b.FilterZeileMassnahmeUeberpruefungLoeschbestimmung(z)}
        ' Cases: an empty row goes to planning. A responsible person or any date, even 100 days
        ' ahead, moves it to execution. A carried-out measure moves it to review. A confirmed
        ' effectiveness or a hidden row takes it out of all three.
        Assert.Equal({True, False, False}, bereiche(New GefaehrdungsZeile))
        Assert.Equal({False, True, False}, bereiche(New GefaehrdungsZeile With {.MassnahmeWer = 7}))
        Assert.Equal({False, True, False}, bereiche(New GefaehrdungsZeile With {.MassnahmeWann = Date.Today.AddDays(100)}))
        Assert.Equal({False, False, True}, bereiche(New GefaehrdungsZeile With {.MassnahmeWie = True}))
        Assert.Equal({False, False, False}, bereiche(New GefaehrdungsZeile With {.MassnahmeWie = True, .WirksamkeitWie = True}))
        Assert.Equal({False, False, False}, bereiche(New GefaehrdungsZeile With {.IstAusgeblendet = True}))
    End Sub

End Class
