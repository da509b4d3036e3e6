''' <summary>
''' Bereich Extras: Import, Export, Datensicherung, Aktualisierungen, Einstellungen und Administration.
''' </summary>
Public Class BereichExtras
    Inherits Basiselement

    ''' <summary>
    ''' The menu item highlighted last; FarbschemaAnwenden uses it to highlight the item again after
    ''' a colour scheme change. It stays Nothing until UnterbereichAnzeigen has run once.
    ''' </summary>
    Dim AktivesMenueelement As ToolStripMenuItem = Nothing

    ''' <summary>
    ''' Guards the one-time setup in InitialisierenNachProgramminitialisierung. Initialisieren calls
    ''' that method too, so click handlers and the info panel handler are still added only once.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    ''' <summary>
    ''' Menüeintrag, Unterbereich und Infotext je Unterbereich.
    ''' </summary>
    Private ReadOnly Property Unterbereiche As List(Of Tuple(Of ToolStripMenuItem, Control, Func(Of String)))
        Get
            ' A new list is built on every read. Item3 is a function rather than a string, so the
            ' info text is fetched only when its sub-area is shown. UnterbereichAnzeigen walks the
            ' whole list, shows the entry whose menu item matches and hides all others.
            Return New List(Of Tuple(Of ToolStripMenuItem, Control, Func(Of String))) From {
                Tuple.Create(MiImport, CType(BereichImport, Control), New Func(Of String)(Function() Infotexte.BereichImport)),
                Tuple.Create(MiExport, CType(BereichExport, Control), New Func(Of String)(Function() Infotexte.BereichExport)),
                Tuple.Create(MiDatensicherung, CType(BereichDatensicherung, Control), New Func(Of String)(Function() Infotexte.BereichDatensicherung)),
                Tuple.Create(MiAktualisierungen, CType(BereichAktualisierungen, Control), New Func(Of String)(Function() Infotexte.BereichAktualisierungen)),
                Tuple.Create(MiEinstellungenAllgemein, CType(BereichEinstellungenAllgemein, Control), New Func(Of String)(Function() Infotexte.BereichEinstellungenAllgemein)),
                Tuple.Create(MiEinstellungenBenutzer, CType(BereichEinstellungenBenutzer, Control), New Func(Of String)(Function() Infotexte.BereichEinstellungenBenutzer)),
                Tuple.Create(MiEinstellungenDatenbank, CType(BereichEinstellungenDatenbank, Control), New Func(Of String)(Function() Infotexte.BereichEinstellungenDatenbank)),
                Tuple.Create(MiAdministrationAnmeldungAbmeldung, CType(BereichAdministrationAnmeldungAbmeldung, Control), New Func(Of String)(Function() Infotexte.BereichAdministrationAnmeldungAbmeldung)),
                Tuple.Create(MiAdministrationProgrammVerwaltung, CType(BereichAdministrationProgrammVerwaltung, Control), New Func(Of String)(Function() Infotexte.BereichAdministrationProgrammVerwaltung)),
                Tuple.Create(MiAdministrationBenutzerVerwaltung, CType(BereichAdministrationBenutzerVerwaltung, Control), New Func(Of String)(Function() Infotexte.BereichAdministrationBenutzerVerwaltung))}
        End Get
    End Property

    Public ReadOnly Property DatenGeaendert As Boolean
        Get
            ' Or does not short-circuit, so every listed sub-area's flag is read.
            ' BereichAdministrationAnmeldungAbmeldung is not part of this result.
            Return BereichImport.DatenGeaendert Or BereichExport.DatenGeaendert Or BereichDatensicherung.DatenGeaendert Or
                BereichAktualisierungen.DatenGeaendert Or BereichEinstellungenAllgemein.DatenGeaendert Or BereichEinstellungenBenutzer.DatenGeaendert Or
                BereichEinstellungenDatenbank.DatenGeaendert Or BereichAdministrationProgrammVerwaltung.DatenGeaendert Or BereichAdministrationBenutzerVerwaltung.DatenGeaendert
        End Get
    End Property

#Region "Initialisierung"

    ''' <summary>
    ''' Runs the restricted setup first, so handlers and the login and database sub-areas exist, and
    ''' then initializes the sub-areas that need the database.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            InitialisierenNachProgramminitialisierung()
            BereichImport.Initialisieren()
            BereichExport.Initialisieren()
            BereichDatensicherung.Initialisieren()
            BereichAktualisierungen.Initialisieren()
            BereichEinstellungenAllgemein.Initialisieren()
            BereichAdministrationProgrammVerwaltung.Initialisieren()
            BereichAdministrationBenutzerVerwaltung.Initialisieren()

            ' Enables every top-level menu item again. This overrides the restriction that the
            ' call above applies when program initialization has failed.
            For Each mi As ToolStripMenuItem In MsMenueExtras.Items
                mi.Enabled = True
            Next
            ' The full area always opens on the general settings.
            UnterbereichAnzeigen(MiEinstellungenAllgemein)
        Catch ex As Exception
            ' An exception skips the remaining initialization and the menu enabling; it is only
            ' logged.
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auch nach fehlgeschlagener Programminitialisierung: Benutzer- und Datenbankeinstellungen, damit die
    ''' Datenbankverbindung geändert werden kann; die übrigen Unterbereiche brauchen die Datenbank.
    ''' </summary>
    Public Sub InitialisierenNachProgramminitialisierung()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then
                Init()
                For Each ub In Unterbereiche
                    ' AddressOf resolves to the (sender, e) overload of UnterbereichAnzeigen,
                    ' which casts the sender back to the menu item.
                    AddHandler ub.Item1.Click, AddressOf UnterbereichAnzeigen
                Next
                ' Stores the Collapsed state whenever the panel's visibility changes. The next
                ' line restores the stored state.
                AddHandler PnlInfo.VisibleChanged, Sub() ConfigurationManager.InfoAnzeigenEinstellungen = PnlInfo.Collapsed
                PnlInfo.Collapsed = ConfigurationManager.InfoAnzeigenEinstellungen
                IstInitialisiert = True
            End If
            ' Ohne angemeldeten Benutzer meldet man sich in den Benutzereinstellungen an (Login), sonst bearbeitet man dort die eigenen Daten.
            BereichEinstellungenBenutzer.AnzeigeModus = If(Programm.InitialisierungsErgebnis = False, BereichEinstellungenBenutzer.BereichBenutzerAnzeigeModus.Login, BereichEinstellungenBenutzer.BereichBenutzerAnzeigeModus.Bearbeiten)
            ' Die Rollen je Branche gelten nur für die Kataloge der Redaktion.
            MiAdministrationBenutzerVerwaltung.Visible = (Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion)
            ' These three sub-areas are initialized on every call, on both the restricted and the
            ' full path. Initialisieren does not repeat them.
            BereichEinstellungenBenutzer.Initialisieren()
            BereichEinstellungenDatenbank.Initialisieren()
            BereichAdministrationAnmeldungAbmeldung.Initialisieren()

            ' After a failed program initialization, only the database and user settings stay
            ' usable, and the database settings are opened.
            If Programm.InitialisierungsErgebnis = False Then
                For Each mi As ToolStripMenuItem In MsMenueExtras.Items
                    mi.Enabled = (mi Is MiEinstellungenDatenbank OrElse mi Is MiEinstellungenBenutzer)
                Next
                UnterbereichAnzeigen(MiEinstellungenDatenbank)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Always reports success, whatever the sub-areas return. The user administration is refreshed
    ''' through LoginOderInhalteAnzeigen, which reloads its user list only for a SuperUser.
    ''' </summary>
    Public Function DatenLaden() As ReturnValue
        NLogger.Log.Trace("")
        BereichEinstellungenAllgemein.DatenLaden()
        BereichEinstellungenBenutzer.DatenLaden()
        BereichEinstellungenDatenbank.DatenLaden()
        BereichAdministrationProgrammVerwaltung.DatenLaden()
        BereichAktualisierungen.DatenLaden()
        BereichAdministrationBenutzerVerwaltung.LoginOderInhalteAnzeigen()
        Return New ReturnValue(True, "")
    End Function

    ''' <summary>
    ''' Saves the changed sub-areas one after another and stops at the first failure, returning that
    ''' result. For example, if the user settings fail to save, the database settings, program
    ''' administration, updates and user administration are not attempted.
    ''' </summary>
    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(True, "")
        If BereichEinstellungenAllgemein.DatenGeaendert Then rv = BereichEinstellungenAllgemein.DatenSpeichern()
        If rv = True AndAlso BereichEinstellungenBenutzer.DatenGeaendert Then rv = BereichEinstellungenBenutzer.DatenSpeichern()
        If rv = True AndAlso BereichEinstellungenDatenbank.DatenGeaendert Then rv = BereichEinstellungenDatenbank.DatenSpeichern()
        If rv = True AndAlso BereichAdministrationProgrammVerwaltung.DatenGeaendert Then rv = BereichAdministrationProgrammVerwaltung.DatenSpeichern()
        If rv = True AndAlso BereichAktualisierungen.DatenGeaendert Then rv = BereichAktualisierungen.DatenSpeichern()
        ' The user administration exposes no save of its own, so its nested role control is saved
        ' directly.
        If rv = True AndAlso BereichAdministrationBenutzerVerwaltung.DatenGeaendert Then rv = BereichAdministrationBenutzerVerwaltung.BereichAdministrationBenutzerBrancheRolle1.DatenSpeichern()
        Return rv
    End Function

    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")
        BereichEinstellungenBenutzer.AnzeigeUmschalten()
        BereichAktualisierungen.AnzeigeUmschalten()
        BereichExport.AnzeigeUmschalten()
    End Sub

#End Region

#Region "Steuerung Menues"

    ''' <summary>
    ''' Click handler for the menu items. The sender must be a ToolStripMenuItem, otherwise CType
    ''' throws.
    ''' </summary>
    Public Sub UnterbereichAnzeigen(sender As Object, e As System.EventArgs)
        NLogger.Log.Trace("")
        UnterbereichAnzeigen(CType(sender, ToolStripMenuItem))
    End Sub

    Public Sub UnterbereichAnzeigen(menuItem As ToolStripMenuItem)
        NLogger.Log.Trace("")
        For Each ub In Unterbereiche
            ' If menuItem matches no entry, every sub-area is hidden and the info text stays
            ' unchanged, but the item is still highlighted.
            ub.Item2.Visible = ub.Item1 Is menuItem
            If ub.Item2.Visible Then
                ub.Item2.BringToFront()
                RtfInfo.Rtf = ub.Item3.Invoke()
            End If
        Next
        HighlightMenuItem(menuItem)
    End Sub

    Private Sub HighlightMenuItem(menuItem As ToolStripMenuItem)
        UntermenueHervorheben(MsMenueExtras, menuItem)
        AktivesMenueelement = menuItem
    End Sub

    Protected Overrides Sub FarbschemaAnwenden()
        MyBase.FarbschemaAnwenden()
        ' Uses the remembered item, because the base class's recolouring would otherwise lose the
        ' highlight.
        UntermenueHervorheben(MsMenueExtras, AktivesMenueelement)
    End Sub

#End Region

End Class
