' Main application window. It hosts the program's areas (companies, assessments, catalogues,
' dashboard, extras, help and a start intro) as child controls, and the AktiverHauptbereich setter
' makes one of them visible while hiding the rest. Load runs Initialisieren, which sets the title,
' hides the menu behind an overlay, starts or repeats program initialisation, initialises the
' areas and picks the first one; only on its first call does it wire the menu, colour-scheme and
' dashboard events. Clicks on the area menu items go through HauptbereichAnzeigen, which first
' lets DatenGeaendert offer to save or discard unsaved edits, then switches area, manages intro
' and overlay, and re-highlights the menu. State is shared through a few fields (the last
' highlighted item, the intro and what's-new flags) and through Globales (current company, current
' assessment, wizard window). Closing repeats the unsaved-data check and, in the Netzwerk edition,
' offers to release the lock on the open assessment.
Imports System.ComponentModel
Imports System.Configuration
Imports GefBU_ALLEVAN.BereichDashboardDashboard
Imports GefBU_ALLEVAN.Globales

Public Class Hauptfenster

    Inherits BasisForm

#Region "Properties"

    ''' <summary>
    ''' Set only by HauptbereichAnzeigen after a successful area change, and read by
    ''' FarbschemaAnwenden to repaint the same item in the new colours. It stays Nothing until the
    ''' first area switch.
    ''' </summary>
    Private AktivesMenueelement As ToolStripMenuItem = Nothing
    ''' <summary>
    ''' Starts from the stored configuration. InitialenBereichAnzeigen may overwrite it, and
    ''' HauptbereichAnzeigen reads it to decide between showing the start intro and showing the real
    ''' menu.
    ''' </summary>
    Public SkipIntro As Boolean = ConfigurationManager.SkipIntro
    ''' <summary>
    ''' Becomes True once the what's-new dialog has been shown. Later Initialisieren calls, for
    ''' example after a database restore, then do not show it again in the same session.
    ''' </summary>
    Public SkipWhatsNew As Boolean = False


    ''' <summary>
    ''' Liefert den Namen des aktuell sichtbaren Bereichs bzw. setzt einen anderen Bereich, so dass dieser nun sichtbar wird.
    ''' </summary>
    ''' <value>Der Name des zu zeigenden Bereichs</value>
    ''' <returns>Der Name des aktuell sichtbar sein</returns>
    Public Property AktiverHauptbereich As String
        Get
            ' The areas are checked in a fixed order and the Name of the first visible one is
            ' returned. If none is visible the result is an empty string, which DatenGeaendert
            ' relies on when it compares areas.
            Dim _returnValue As String = ""
            If BereichUnternehmen1.Visible = True Then
                _returnValue = BereichUnternehmen1.Name

            ElseIf BereichBeurteilungen1.Visible = True Then
                _returnValue = BereichBeurteilungen1.Name

            ElseIf BereichKataloge1.Visible = True Then
                _returnValue = BereichKataloge1.Name

            ElseIf BereichDashboard1.Visible = True Then
                _returnValue = BereichDashboard1.Name

            ElseIf BereichExtras1.Visible = True Then
                _returnValue = BereichExtras1.Name

            ElseIf BereichHilfe1.Visible = True Then
                _returnValue = BereichHilfe1.Name

            End If

            Return _returnValue

        End Get
        Set(value As String)
            ' Layout is suspended so that the six visibility changes below cause a single relayout
            ' at ResumeLayout instead of one per change.
            Me.SuspendLayout()
            ' The value and each area Name are compared trimmed and in upper case, so a name that
            ' differs only in case or surrounding spaces still selects its area. A value that
            ' matches no area changes nothing apart from suspending and resuming layout.
            Select Case value.Trim.ToUpper
                Case BereichUnternehmen1.Name.ToUpper
                    'Bereich Unternehmen anzeigen
                    BereichUnternehmen1.Visible = True
                    BereichBeurteilungen1.Visible = False
                    BereichKataloge1.Visible = False
                    BereichDashboard1.Visible = False
                    BereichExtras1.Visible = False
                    BereichHilfe1.Visible = False
                    BereichUnternehmen1.BringToFront()
                    HighlightMenuItem(Me.MiUnternehmen)
                    ' The wizard is first offered again for this area. The step-1 wizard is then
                    ' forced open only when no company is loaded, because the assessment and other
                    ' areas need a current company.
                    BereichUnternehmen1.WizardWiederAnzeigen()

                    'Wenn kein Unternehmen gewählt ist...
                    If Globales.AktuellesUnternehmen Is Nothing Then
                        'Wizard anzeigen
                        Globales.WizardAnzeigen(1, Me.ParentForm)
                    End If

                ' The tree is reloaded before the area becomes visible, so the user never sees the
                ' state from before an import. Clearing the flag afterwards limits the reload to
                ' once per import.
                Case BereichBeurteilungen1.Name.ToUpper
                    'Bereich Beurteilungen anzeigen

                    'Wenn im Bereich Extras aus einer externen Datei importiert wurde...
                    If BereichExtras1.BereichImport.DatenExternNeuLaden Then
                        'Baum im Bereich Beurteilungen neu laden
                        BereichBeurteilungen1.BaumLaden(Nothing)

                        'Baum einmal bis zur gewählten Tiefe ausklappen
                        BereichBeurteilungen1.BaumAusklappen()

                        'Neu laden-Flag wieder zurücksetzen
                        BereichExtras1.BereichImport.DatenExternNeuLaden = False
                    End If

                    BereichUnternehmen1.Visible = False
                    BereichBeurteilungen1.Visible = True
                    BereichKataloge1.Visible = False
                    BereichDashboard1.Visible = False
                    BereichExtras1.Visible = False
                    BereichHilfe1.Visible = False
                    BereichBeurteilungen1.BringToFront()
                    HighlightMenuItem(Me.MiBeurteilungen)
                    BereichBeurteilungen1.WizardWiederAnzeigen()

                ' This case and the three after it follow the same pattern. Unlike the company and
                ' assessment cases, they hide the global wizard window instead of offering it
                ' again.
                Case BereichKataloge1.Name.ToUpper
                    'Bereich Kataloge anzeigen
                    BereichUnternehmen1.Visible = False
                    BereichBeurteilungen1.Visible = False
                    BereichKataloge1.Visible = True
                    BereichDashboard1.Visible = False
                    BereichExtras1.Visible = False
                    BereichHilfe1.Visible = False
                    BereichKataloge1.BringToFront()
                    HighlightMenuItem(Me.MiKataloge)
                    'Wizard ausblenden
                    If Globales.Wizard IsNot Nothing Then Globales.Wizard.Visible = False

                Case BereichDashboard1.Name.ToUpper
                    'Bereich Dashboard anzeigen
                    BereichUnternehmen1.Visible = False
                    BereichBeurteilungen1.Visible = False
                    BereichKataloge1.Visible = False
                    BereichDashboard1.Visible = True
                    BereichExtras1.Visible = False
                    BereichHilfe1.Visible = False
                    BereichDashboard1.BringToFront()
                    HighlightMenuItem(Me.MiDashboard)
                    'Wizard ausblenden
                    If Globales.Wizard IsNot Nothing Then Globales.Wizard.Visible = False

                Case BereichExtras1.Name.ToUpper
                    'Bereich Extras anzeigen
                    BereichUnternehmen1.Visible = False
                    BereichBeurteilungen1.Visible = False
                    BereichKataloge1.Visible = False
                    BereichDashboard1.Visible = False
                    BereichExtras1.Visible = True
                    BereichHilfe1.Visible = False
                    BereichExtras1.BringToFront()
                    HighlightMenuItem(Me.MiExtras)
                    'Wizard ausblenden
                    If Globales.Wizard IsNot Nothing Then Globales.Wizard.Visible = False

                Case BereichHilfe1.Name.ToUpper
                    'Bereich Hilfe anzeigen
                    BereichUnternehmen1.Visible = False
                    BereichBeurteilungen1.Visible = False
                    BereichKataloge1.Visible = False
                    BereichDashboard1.Visible = False
                    BereichExtras1.Visible = False
                    BereichHilfe1.Visible = True
                    BereichHilfe1.BringToFront()
                    HighlightMenuItem(Me.MiHilfe)
                    'Wizard ausblenden
                    If Globales.Wizard IsNot Nothing Then Globales.Wizard.Visible = False

            End Select
            ' Paired with SuspendLayout at the top of the setter. The call is reached for every
            ' value, including one that matches no area.
            Me.ResumeLayout()
        End Set
    End Property

    Protected Friend Property MsHauptmenueRendererDefault As ToolStripRenderer
    Protected Friend Property MsHauptmenueRendererAllevan As AllevanHauptMenuRenderer

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' InitializeComponent has to run first, because it creates MsHauptmenue, whose renderer is
    ''' swapped below.
    ''' </summary>
    Public Sub New()
        NLogger.Log.Trace("")

        'Initialisierungsaufruf für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Only the Netzwerk edition swaps the renderer. The previous one is kept in
        ' MsHauptmenueRendererDefault; in other editions both properties stay Nothing.
        If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Then
            Me.MsHauptmenueRendererDefault = Me.MsHauptmenue.Renderer
            Me.MsHauptmenueRendererAllevan = New AllevanHauptMenuRenderer
            Me.MsHauptmenue.Renderer = Me.MsHauptmenueRendererAllevan
        End If
    End Sub

#End Region

    Private Sub Hauptfenster_HandleCreated() Handles Me.HandleCreated
        NLogger.Log.Trace("")

        ' This spins on the thread that creates the window handle and returns only once the
        ' initialisation result has become True or False. The handle is therefore never finished
        ' before the program's initialisation outcome is known.
        Do
            'Solange warten, bis Initialisierungsergebnis feststeht
        Loop Until Programm.InitialisierungsErgebnis.Success.HasValue
    End Sub

    Private Sub Hauptfenster_Load(sender As Object, e As EventArgs) Handles Me.Load
        NLogger.Log.Trace("")
        Try
            ' Nothing marks the first call. Initialisieren uses it to attach the event handlers
            ' exactly once.
            Me.Initialisieren(Nothing)
        Catch ex As Exception
            'Unhandled Exception handler fängt Exceptions auch auf Debug-Ebene, daher lokal nur bei DEBUG_DEV Meldung ausgeben
            NLogger.Log.Error(ex)
            ' In the developer debug mode, an initialisation failure offers to drop the database
            ' instead of showing the usual fatal message.
            If Globales.JV_DEBUG_DEV Then
                'Debug-Button: Datenbank bereinigen?
                Dim antwortAnsprechend As String = AuswahlDialog.SingleUse("[JV_DEBUG_DEV] Datenbank ""bereinigen""?",
                                                                           New List(Of String) From {"Ja", "Nein"}, "", "", "")
                If antwortAnsprechend = "Ja" Then
                    Dim rv As ReturnValue = DatabaseTools.DropDatabase
                    AuswahlDialog.SingleUse("Bereinigungsergebnis: " & rv.Success.ToString.ToUpper & " " & rv.Message, MsgBoxStyle.OkOnly, "")
                End If
            Else
                ' The dialog result is converted to Double, and the application exits only when
                ' that value is 1. For any other result the window stays open.
                Dim auswahl As Double = CDbl(AuswahlDialog.SingleUse("Fehler bei der Initialisierung des Hauptfensters!" & vbNewLine & ex.Message & vbNewLine & "Das Programm wird nun beendet.", MsgBoxStyle.Critical, "Fehler"))
                If auswahl = 1 Then Application.Exit()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Setzt den Programmtitel im Rahmen des Formulars
    ''' </summary>
    Public Sub TitelSetzen()
        NLogger.Log.Trace("")
        Try
            'Titel des Hauptfensters
            Me.Text = "GEDOKU - Version " & My.Application.Info.Version.ToString
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If ConfigurationManager.JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                    Me.Text &= " - REDAKTIONLOKAL"
                Else
                    Me.Text &= " - REDAKTION"
                End If
                If AktuellerSonderBetriebsmodus = Betriebsmodus.Redaktion Then
                    Me.Text &= " - SANDBOX"
                End If
                If AktuellerBenutzer IsNot Nothing Then Me.Text &= " - " & AktuellerBenutzer.Benutzername
                ' The menu caption changes in Redaktion mode. The & makes the following letter the
                ' item's keyboard access key.
                Me.MiUnternehmen.Text = "Muster&unternehmen"
            End If
        Catch ex As Exception
            ' Failures are only logged. A partly built title is left as it is and does not stop
            ' initialisation.
            NLogger.Log.Error(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Initialisiert das Hauptfenster.
    ''' Wird bei Programmstart, nach Datenbank-Restore oder nach dem Löschen einer Datenbank aufgerufen.
    ''' </summary>
    Public Sub Initialisieren(Optional programmObjekteReinitialisieren As ReturnValue = Nothing)
        NLogger.Log.Trace("Hauptfenster_Initialisieren")
        Me.TitelSetzen()
        'Debug: Infotext im Programmtitel anzeigen
        If JV_DEBUG_DEV Then
            ' The debug slogan is appended after TitelSetzen, so it always comes last in the
            ' title.
            Me.Text &= " --- " & Infotexte.GetRandomSlogan
            Me.DatenbankInfoToolStripMenuItem.Visible = True
        Else
            Me.DatenbankInfoToolStripMenuItem.Visible = False
        End If
        'Hauptmenü verbergen und stattdessen Overlay zeigen, da Menüeinträge noch deaktiviert sind
        MenuStripVerbergen(True)
        'Wizard-Menüeintrag erstmal nicht anzeigen
        WizardMenuAnzeigen(False)
        'Bereich Kataloge verbergen
        MiKataloge.Visible = False
        ' The default layout shows the dashboard and hides catalogues. Redaktion mode swaps the
        ' two.
        MiDashboard.Visible = True
        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
            MiKataloge.Visible = True
            MiKataloge.Enabled = True
            MiDashboard.Visible = False
        End If
        ' If the program has never been initialised, it is initialised with True whatever the
        ' argument says. An argument of Nothing on an already initialised program leaves the
        ' program alone.
        If Not Programm.InitialisierungsErgebnis.Success.HasValue Then
            Programm.Initialisieren(True)
        ElseIf Not programmObjekteReinitialisieren Is Nothing Then
            If programmObjekteReinitialisieren = True Then
                'Wenn ein Unternehmen geöffnet ist, Unternehmen schließen, so daß Objekte, die für dieses Unternehmen erzeugt wurden,
                '   beim Beurteilen neu erzeugt werden, um mit korrekten Inhalten aus der GK/Datenbank geladen zu werden
                If Not AktuellesUnternehmen Is Nothing AndAlso AktuellesUnternehmen.Id > 0 Then
                    ' Me is passed as sender, so the shared handler takes its
                    ' non-BereichUnternehmen branch and closes the company through the company
                    ' area's own routine.
                    BereichUnternehmen1_UnternehmenGeschlossen(Me, New BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs(AktuellesUnternehmen.Id))
                End If
            End If
            Programm.Initialisieren(CBool(programmObjekteReinitialisieren))
        End If
        ' A failed result that carries the end-of-program message stops the process at once. Any
        ' other failure keeps the window alive, with only the Extras area initialised so that the
        ' database can be repaired there.
        If Programm.InitialisierungsErgebnis = False Then
            'Es lag ein Fehler vor, daher Sub hier verlassen
            If Programm.InitialisierungsErgebnis.Message.Contains(Programm.ProgrammEndeMeldung) Then
                ' The user is told why the program stops before the process ends.
                AuswahlDialog.SingleUse(Programm.InitialisierungsErgebnis.Message, MsgBoxStyle.Critical, "Fehler")
                Environment.Exit(0)
            Else
                'Bereich Extras initialisieren, um veraltete Daten aus der ConfigurationManager.vb zu löschen
                '   und ggf. am Bereich Extras die Reaktivierung der Datenbank anzubieten
                BereichExtras1.InitialisierenNachProgramminitialisierung()
            End If
        Else
            'Programm wurde erfolgreich initialisiert

            'Datenbank-Initialisierung erfolgreich, daher Bereiche des Hauptfensters initialisieren
            BereicheInitialisieren()

        End If
        'Initialisieren Datenbank erfolgt: Inhalte in die Bereiche laden

        'Start-Intro anzeigen
        If Programm.InitialisierungsErgebnis = False Then
            ' On failure, HauptbereichAnzeigen skips its intro and menu logic, so the menu is kept
            ' behind the overlay and the intro is hidden explicitly here. Extras is then the only
            ' usable area.
            HauptbereichAnzeigen(MiExtras)
            MenuStripVerbergen(True)
            BereichStartIntro1.SendToBack()
            BereichStartIntro1.Visible = False
        Else
            ' On success the starting area is chosen first. The what's-new dialog then opens over
            ' it, unless the user suppressed it through the configured hide list or it was already
            ' shown this session.
            InitialenBereichAnzeigen()

            If Not SkipWhatsNew Then
                If Not ConfigurationManager.DialogVerbergen(DialogVerbergenDialognamen.UpdateHinweisV2_0_0_0.ToString) Then
                    Dim update250 As New HinweisUpdateMitNichtMehrAnzeigen(DialogVerbergenDialognamen.UpdateHinweisV2_0_0_0.ToString,
                                                                               "Das ist neu in Version " & My.Application.Info.Version.ToString)
                    update250.ShowDialog()
                    SkipWhatsNew = True
                End If
            End If

        End If

        If programmObjekteReinitialisieren Is Nothing Then
            ' Only the first call (argument Nothing) attaches handlers. Attaching them again on a
            ' re-initialisation would make each menu click switch areas twice.
            AddHandlers()
        End If

        ' On success the start time is saved as a 14-digit year-to-second stamp, so that a later
        ' start can see when the program last ran, even after a crash.
        If Programm.InitialisierungsErgebnis = True Then
            'Wir speichern Beginn des "Betriebenseins" regelmäßig, für den Fall, daß der Rechner abstürzt
            ConfigurationManager.LetzterProgrammstart = DateTime.Now.ToString("yyyyMMddHHmmss")
        End If

    End Sub

    ''' <summary>
    ''' The areas are initialised in order; catalogues only in Redaktion mode. The first exception
    ''' skips all remaining areas and is returned as False with its message. Initialisieren does not
    ''' evaluate this result.
    ''' </summary>
    Public Function BereicheInitialisieren() As ReturnValue
        NLogger.Log.Trace("")
        Dim _returnValue As New ReturnValue(True, "")

        Try
            Me.BereichStartIntro1.Initialisieren()
            Me.BereichUnternehmen1.Initialisieren()
            Me.BereichBeurteilungen1.Initialisieren()
            If Globales.AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Me.BereichKataloge1.Initialisieren()
            End If
            Me.BereichDashboard1.Initialisieren()
            Me.BereichExtras1.Initialisieren()
            Me.BereichHilfe1.Initialisieren()

        Catch ex As Exception
            _returnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        Return _returnValue
    End Function

#Region "Handlers-Hinzufügen"

    ''' <summary>
    ''' Menü-, Farbschema- und Dashboard-Events abfangen
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        'Menuhanlder
        AddHandler Me.MiUnternehmen.Click, AddressOf HauptbereichAnzeigen
        AddHandler Me.MiBeurteilungen.Click, AddressOf HauptbereichAnzeigen
        AddHandler Me.MiKataloge.Click, AddressOf HauptbereichAnzeigen
        AddHandler Me.MiDashboard.Click, AddressOf HauptbereichAnzeigen
        AddHandler Me.MiExtras.Click, AddressOf HauptbereichAnzeigen
        AddHandler Me.MiHilfe.Click, AddressOf HauptbereichAnzeigen
        AddHandler Me.MiWizard.Click, AddressOf WizardSichtbarMachen

        'Handler zum Nachziehen der Menüfarben bei Farbschema-Wechsel
        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden

        'Handler zum Springen ins Unternehmen/Beurteilung ins Hauptfenster verschoben

        'Zusätzlich: vom Dashboard in die Beurteilung springen
        AddHandler Me.BereichDashboard1.BereichDashboardDashboard1.GefaehrdungsZeileSollAngezeigtwerden,
                                    Sub(gefaehrdungsZeile As GefaehrdungsZeile, orgEinheit As Organisationseinheit)
                                        ' Both ids must be positive before anything is opened.
                                        ' Otherwise the user gets a message and the current view
                                        ' stays. The company id is the unit's own id when the unit
                                        ' is a company, and otherwise its parent company id.
                                        If (gefaehrdungsZeile IsNot Nothing AndAlso gefaehrdungsZeile.Id > 0) AndAlso (orgEinheit IsNot Nothing AndAlso orgEinheit.Id > 0) Then
                                            'Unternehmen öffnen
                                            Me.BereichUnternehmen1.UnternehmenOeffnen(CInt(IIf(orgEinheit.IstUnternehmen, orgEinheit.Id, orgEinheit.OrgIdUnternehmen)))
                                            'Zunächst vorhandene Beurteilung schließen
                                            Me.BereichBeurteilungen1.BeurteilungSchliessen()
                                            'Im Baum Orgeinheit expandieren/Compress
                                            Me.BereichBeurteilungen1.ExpandiereKnotenNachOrgId(orgEinheit.Id)
                                            'Beurteilung laden (wegen BUG#191)
                                            If Me.BereichBeurteilungen1.BeurteilungOeffnen(gefaehrdungsZeile.GefaehrdungsbeurteilungId).Success.GetValueOrDefault() Then
                                                ' The assessment is switched into its current
                                                ' editing mode before any row is looked up.
                                                Me.BereichBeurteilungen1.BeurteilungBearbeiten(Me.BereichBeurteilungen1.BearbeitungsModus)
                                                ' A hidden target row would not be counted below.
                                                ' Turning on the show-all filter makes it countable
                                                ' and visible.
                                                If gefaehrdungsZeile.IstAusgeblendet Then
                                                    'Zeile, die in Beurteilung gesucht wird, ist ausgeblendet,
                                                    '   daher Anzeigefilter für Zeilen ausblenden anzeigen
                                                    Me.BereichBeurteilungen1.BeurteilungInhalteZeilen1.ZeilenSchnellfilter1.AnzeigenAlle = True
                                                End If
                                                'Fallback: in die Beurteilungen wechseln
                                                HauptbereichAnzeigen(Me.MiBeurteilungen)
                                                'Zunächst Index der anzeigenden Zeile in sichtbaren Zeilen finden
                                                Dim idxAlleSichtbar As Integer = -1
                                                ' Rows are counted as they appear in the visible
                                                ' list, stopping at the target. Example: rows A
                                                ' (shown), B (hidden), C (shown) with the filter off
                                                ' and target C give index 1, because B is not
                                                ' counted. The index stays -1 only when no row is
                                                ' counted.
                                                For i As Integer = 0 To AktuelleBeurteilung.GefaehrdungsZeilen.Count - 1
                                                    If Me.BereichBeurteilungen1.BeurteilungInhalteZeilen1.ZeilenSchnellfilter1.AnzeigenAlle OrElse
                                                       Not AktuelleBeurteilung.GefaehrdungsZeilen(i).IstAusgeblendet Then
                                                        idxAlleSichtbar += 1
                                                        If AktuelleBeurteilung.GefaehrdungsZeilen(i).Id = gefaehrdungsZeile.Id Then Exit For
                                                    End If
                                                Next i
                                                ' The same index drives the row display and the
                                                ' scrollbar, so the list and the scrollbar stay in
                                                ' step.
                                                If idxAlleSichtbar > -1 Then
                                                    'Zeile aus allen sichtbar Zeilen gefunden
                                                    'Scrollen und Indizieren der Zeileninhalte
                                                    Me.BereichBeurteilungen1.BeurteilungInhalteZeilen1.ZeilenAnzeigen(idxAlleSichtbar)
                                                    'call VScroll so wie im EventHandler VScroll der BeurteilungInhalteZeilen.Designer
                                                    Me.BereichBeurteilungen1.BeurteilungInhalteZeilen1.VerticalScrollen(idxAlleSichtbar)
                                                    'Zeile markieren (analog Zeilen-Klick)
                                                    Me.BereichBeurteilungen1.BeurteilungInhalteZeilen1.ZeileMarkieren(1)
                                                Else
                                                    'Zeile suchen nicht erfolgreich
                                                    'Belassen wir bei "in die Beurteilung wechseln"
                                                    Exit Sub
                                                End If
                                            Else
                                                'Beurteilung laden fehlgeschlagen
                                                'Fallback: in ANDERE Hauptbereich wechseln
                                                'es ist egal wohin (da keine Aktion)
                                                HauptbereichAnzeigen(Me.MiDashboard)
                                                'Dashboard aktualisieren
                                                Me.BereichDashboard1.BereichDashboardDashboard1.DashboardDatenLaden(True)
                                            End If
                                        Else
                                            'Gefaehrdung oder Orgeinheit ungültig
                                            AuswahlDialog.SingleUse("Der gewünschte Datensatz kann nicht angezeigt werden. Vielleicht wurde die Zeile zwischenzeitlich gelöscht.", MsgBoxStyle.Exclamation,
                                                "Öffnen nicht möglich")
                                        End If
                                    End Sub
    End Sub

#End Region

    ''' <summary>
    ''' A passed skipIntro overrides the field. In Redaktion mode the catalogues open first.
    ''' Otherwise the last company is reopened if the configuration asks for it, and on failure the
    ''' company area opens instead.
    ''' </summary>
    Public Sub InitialenBereichAnzeigen(Optional skipIntro As Boolean? = Nothing)
        NLogger.Log.Trace("")
        If skipIntro.HasValue Then Me.SkipIntro = skipIntro.Value

        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
            'Bereich Kataloge anzeigen
            HauptbereichAnzeigen(MiKataloge)
        Else
            'Bereich Unternehmen anzeigen
            If ConfigurationManager.LetztesUnternehmenOeffnen And ConfigurationManager.LetztesUnternehmenID > 0 Then
                ' A successful reopen goes straight to the assessments, and a failed one falls
                ' back to the company list. Both config values are evaluated, because And does not
                ' short-circuit.
                If Me.BereichUnternehmen1.UnternehmenOeffnen(ConfigurationManager.LetztesUnternehmenID) = True Then
                    HauptbereichAnzeigen(MiBeurteilungen)
                Else
                    HauptbereichAnzeigen(MiUnternehmen)
                End If

            Else
                'Wenn kein Unternehmen gewählt ist...
                If AktuellesUnternehmen Is Nothing Then
                    'Wizard anzeigen
                    Globales.WizardAnzeigen(1, Me)
                    ' This flag lets Hauptfenster_Shown make the wizard visible later, once the
                    ' window is fully shown.
                    WizardNachHauptfensterinitialisierungAnzeigen = True
                Else
                    If Not Globales.Wizard Is Nothing Then Globales.Wizard.Visible = False
                End If

                HauptbereichAnzeigen(MiUnternehmen)
                ' This reads the skipIntro parameter, not the field. Without an argument the value
                ' is Nothing, which If treats as False, so here the wizard appears only for an
                ' explicit True. Otherwise the deferred display in Hauptfenster_Shown applies.
                Dim shoudBeVisible? As Boolean = If(Not Globales.Wizard Is Nothing AndAlso WizardNachHauptfensterinitialisierungAnzeigen, skipIntro, False)
                shoudBeVisible = If(ConfigurationManager.WizardAnzeigen, shoudBeVisible, False)
                If shoudBeVisible Then
                    Globales.Wizard.Visible = True
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Fires on colour-scheme changes and repaints the menu with the last active item as the
    ''' selected one.
    ''' </summary>
    Private Sub FarbschemaAnwenden()
        HighlightMenuItem(AktivesMenueelement)
    End Sub

    ''' <summary>
    ''' Schaltet die MsHauptmenueOverlay ein oder aus
    ''' </summary>
    Public Sub MenuStripVerbergen(verbergen As Boolean)
        If verbergen Then
            Me.MsHauptmenue.Visible = False
            Me.MsHauptmenueOverlay.Visible = True
        Else
            Me.MsHauptmenue.Visible = True
            Me.MsHauptmenueOverlay.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' While a new company is being created there is no company to assess, so the assessments item
    ''' is disabled.
    ''' </summary>
    Private Sub BereichUnternehmen1_NeuesUnternehmenAnlegen(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs) Handles BereichUnternehmen1.NeuesUnternehmenAnlegen
        NLogger.Log.Trace("")
        Me.MiBeurteilungen.Enabled = False
    End Sub

    Private Sub BereichUnternehmen1_NeuesUnternehmenAngelegt(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs) Handles BereichUnternehmen1.NeuesUnternehmenAngelegt
        NLogger.Log.Trace("")
        ' The list is reloaded first, so that the new company is in it when it is opened by id.
        Me.BereichUnternehmen1.UnternehmenslisteLaden()
        Me.BereichUnternehmen1.UnternehmenOeffnen(e.OrgIdUnternehmen)
    End Sub

    ''' <summary>
    ''' Opening a company re-enables both menu items, refreshes the company display in both areas
    ''' and shows the company area.
    ''' </summary>
    Public Sub BereichUnternehmen1_UnternehmenGeoeffnet(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs) Handles BereichUnternehmen1.UnternehmenGeoeffnet
        NLogger.Log.Trace("")
        Me.MiUnternehmen.Enabled = True
        Me.MiBeurteilungen.Enabled = True
        Me.BereichUnternehmen1.AktuellesUnternehmenAnzeigen()
        Me.BereichBeurteilungen1.AktuellesUnternehmenAnzeigen()
        Me.HauptbereichAnzeigen(MiUnternehmen)
    End Sub

    ''' <summary>
    ''' Handles the same event from two areas, and from the direct call in Initialisieren. The exact
    ''' runtime type of the sender picks the branch. Only a sender of exactly type
    ''' BereichUnternehmen takes the Else path, which clears all current selections.
    ''' </summary>
    Private Sub BereichUnternehmen1_UnternehmenGeschlossen(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs) Handles BereichUnternehmen1.UnternehmenGeschlossen, BereichBeurteilungen1.UnternehmenGeschlossen
        NLogger.Log.Trace("")
        'Unterscheiden, welches Event ausgelöst wurde: BereichUnternehmen oder BereichBeurteilungen
        If Not sender.GetType Is GetType(BereichUnternehmen) Then
            'Unternehmen anzeigen
            'Benutzeraktionen (Dialog, Unterunternehmen konvertieren etc)
            Me.BereichUnternehmen1.BereichUnternehmenStammdaten1_UnternehmenGeschlossen(Me, e)
            'Anschließend ausgewähltes Unternehmen aufklappen (dort DatenLaden)
            'Visibility-Reihenfole wichtig
            Me.HauptbereichAnzeigen(Me.MiUnternehmen)
        Else
            'Beurteilungen schließen
            Me.BereichBeurteilungen1.BeurteilungSchliessen()
            'Unternehmensliste neu laden und expandieren
            Me.BereichUnternehmen1.UnternehmenslisteLaden()
            ' Without a company the assessments item is disabled. Setting the stored ids to -1
            ' stops InitialenBereichAnzeigen from reopening the company or assessment at the next
            ' start.
            Me.MiUnternehmen.Enabled = True
            Me.MiBeurteilungen.Enabled = False
            AktuellesUnternehmen = Nothing
            ConfigurationManager.LetztesUnternehmenID = -1
            'Bereich Beurteilungen deaktivieren
            AktuelleBeurteilung = Nothing
            ConfigurationManager.LetzteBeurteilungID = -1
        End If

    End Sub

    ''' <summary>
    ''' After a company edit, the list and the company header in the assessment area are refreshed
    ''' so that both show the new data.
    ''' </summary>
    Private Sub BereichUnternehmen1_UnternehmenBearbeitet(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs) Handles BereichUnternehmen1.UnternehmenBearbeitet
        NLogger.Log.Trace("")
        Me.BereichUnternehmen1.UnternehmenslisteLaden()
        Me.BereichBeurteilungen1.AktuellesUnternehmenAnzeigen()
    End Sub

    ''' <summary>
    ''' This overload matches the Click event signature for AddHandler. The sender is cast to
    ''' ToolStripMenuItem, so it is meant for menu items only.
    ''' </summary>
    Public Sub HauptbereichAnzeigen(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")
        Me.HauptbereichAnzeigen(CType(sender, ToolStripMenuItem))
    End Sub

    Public Sub HauptbereichAnzeigen(menuItem As ToolStripMenuItem)
        NLogger.Log.Trace("")
        'Bereichnamen ermitteln
        Dim zeigeBereich As String = ""
        ' Item names are compared case-insensitively. An item that matches no case leaves
        ' zeigeBereich empty.
        Select Case menuItem.Name.ToUpper
            Case Me.MiUnternehmen.Name.ToUpper
                zeigeBereich = Me.BereichUnternehmen1.Name
            Case Me.MiBeurteilungen.Name.ToUpper
                zeigeBereich = Me.BereichBeurteilungen1.Name
            Case Me.MiKataloge.Name.ToUpper
                zeigeBereich = Me.BereichKataloge1.Name
            Case Me.MiDashboard.Name.ToUpper
                zeigeBereich = Me.BereichDashboard1.Name
            Case Me.MiExtras.Name.ToUpper
                zeigeBereich = Me.BereichExtras1.Name
            Case Me.MiHilfe.Name.ToUpper
                zeigeBereich = Me.BereichHilfe1.Name
        End Select

        'Aktuellen Unterbereich auf ggf. geänderten Daten prüfen
        Dim datenPruefung As ReturnValue = Me.DatenGeaendert(zeigeBereich)
        ' DatenGeaendert returns False when nothing blocks the switch. True (a failed save or
        ' reload) keeps the current area, and so does Nothing (Abbrechen): Nothing = True is
        ' Nothing, Not Nothing stays Nothing, and If treats that as False.
        If Not datenPruefung.Success = True Then
            Me.AktiverHauptbereich = zeigeBereich

            ' Intro and menu handling apply only after a successful initialisation. After a
            ' failure, Initialisieren handles the overlay itself.
            If Programm.InitialisierungsErgebnis = True Then
                If SkipIntro Then
                    Me.BereichStartIntro1.Visible = False
                    Me.BereichStartIntro1.SendToBack()

                    If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                        MenuStripVerbergen(False)
                    Else
                        'Wenn das Intro im Entwicklerbetrieb übersprungen werden soll
                        'und es keine Unternehmen gibt (Entwickler ohne NutzeDummyDatei, ohne Import)
                        'Direkt in den BereichUnternehmen verzweigen und den Wizard einblenden.
                        'Menü verbergen 
                        If Me.BereichUnternehmen1.BereichUnternehmenListe1.UnternehmensListe.Count = 0 Then
                            Me.BereichUnternehmen1.AktiverUnterbereich = Me.BereichUnternehmen1.BereichUnternehmenListe1.Name
                            Me.BereichUnternehmen1.Visible = True
                            Me.BereichUnternehmen1.BringToFront()
                            MenuStripVerbergen(True)
                            Globales.WizardAnzeigen(1, Me.ParentForm)
                        Else
                            MenuStripVerbergen(False)
                        End If
                    End If
                Else
                    ' Without SkipIntro the intro covers the area just selected, and the menu
                    ' stays behind the overlay.
                    Me.BereichStartIntro1.Visible = True
                    Me.BereichStartIntro1.BringToFront()
                    MenuStripVerbergen(True)
                End If
            End If

            'Gewählten Menüpunkt hervorheben
            HighlightMenuItem(menuItem)
            ' Remembered only after an accepted switch, so a cancelled switch keeps the previous
            ' item for colour-scheme repaints.
            AktivesMenueelement = menuItem
        End If

    End Sub

    ''' <summary>
    ''' Prüft, ob in aktuellem Unterbereich Daten geändert wurden und bietet den Speicherndialog an und speichert Daten
    ''' Wenn ja, dann Bereichswechsel nicht zulassen
    ''' </summary>
    ''' <param name="gewaehlterBereich">leer, wenn aus EscapeClose des Hauptfensters aufgerufen</param>
    Private Function DatenGeaendert(gewaehlterBereich As String) As ReturnValue
        NLogger.Log.Trace("")
        Dim _returnValue As New ReturnValue(False, "")
        Try
            ' The check runs only when the target differs from the current area. From EscapeClose
            ' the target is "", so the check is skipped only when no area is visible and the
            ' getter also returns "".
            If AktiverHauptbereich.ToUpper <> gewaehlterBereich.ToUpper Then
                ' Only these four areas are asked, and Or evaluates all four. Catalogue and
                ' dashboard changes are never offered for saving here.
                If Me.BereichUnternehmen1.DatenGeaendert Or
                    Me.BereichBeurteilungen1.DatenGeaendert Or
                    Me.BereichExtras1.DatenGeaendert Or
                    Me.BereichHilfe1.DatenGeaendert Then

                    Dim auswahl As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?", New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"}, "Speichern", "Abbrechen", "Speichern?")
                    auswahl.Owner = Me.ParentForm
                    auswahl.ShowDialog()
                    Dim rv As New ReturnValue(False, "")
                    ' Both button texts for each choice are accepted. An option that matches no
                    ' case leaves Success False, so the switch or close goes ahead without saving.
                    Select Case auswahl.SelectedOption
                        Case "Ja",
                             "Speichern"

                            ' The areas are saved one after another. The first failure stops the
                            ' rest and returns True with its message, and saves that already
                            ' succeeded stay in place.
                            If Me.BereichUnternehmen1.DatenGeaendert Then
                                rv = Me.BereichUnternehmen1.DatenSpeichern
                                If rv = False Then
                                    _returnValue.SetValues(True, rv.Message)
                                    Return _returnValue
                                End If
                            End If
                            If Me.BereichBeurteilungen1.DatenGeaendert Then
                                rv = Me.BereichBeurteilungen1.DatenSpeichern
                                If rv = False Then
                                    _returnValue.SetValues(True, rv.Message)
                                    Return _returnValue
                                End If
                            End If
                            If Me.BereichExtras1.DatenGeaendert Then
                                rv = Me.BereichExtras1.DatenSpeichern
                                If rv = False Then
                                    _returnValue.SetValues(True, rv.Message)
                                    Return _returnValue
                                End If
                            End If
                            If Me.BereichHilfe1.DatenGeaendert Then
                                rv = Me.BereichHilfe1.DatenSpeichern
                                If rv = False Then
                                    _returnValue.SetValues(True, rv.Message)
                                    Return _returnValue
                                End If
                            End If

                        Case "Nein",
                             "Verwerfen"
                            ' Discarding means reloading the data from storage. The company area
                            ' also switches its display back after reloading.
                            If Me.BereichUnternehmen1.DatenGeaendert Then
                                rv = Me.BereichUnternehmen1.DatenLaden
                                Me.BereichUnternehmen1.AnzeigeUmschalten()
                                If rv = False Then
                                    _returnValue.SetValues(True, rv.Message)
                                    Return _returnValue
                                End If
                            End If
                            If Me.BereichBeurteilungen1.DatenGeaendert Then
                                rv = Me.BereichBeurteilungen1.DatenLaden
                                If rv = False Then
                                    _returnValue.SetValues(True, rv.Message)
                                    Return _returnValue
                                End If
                            End If
                            If Me.BereichExtras1.DatenGeaendert Then
                                rv = Me.BereichExtras1.DatenLaden
                                If rv = False Then
                                    _returnValue.SetValues(True, rv.Message)
                                    Return _returnValue
                                End If
                            End If
                            If Me.BereichHilfe1.DatenGeaendert Then
                                rv = Me.BereichHilfe1.DatenLaden
                                If rv = False Then
                                    _returnValue.SetValues(True, rv.Message)
                                    Return _returnValue
                                End If
                            End If
                        Case "Abbrechen"
                            ' Nothing tells the callers that the user cancelled, which blocks both
                            ' the area switch and closing.
                            _returnValue.Success = Nothing
                    End Select

                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            _returnValue.Success = False
            _returnValue.Message = ex.Message
        End Try
        Return _returnValue
    End Function

    ''' <summary>
    ''' All items are painted first, enabled ones in the activatable style and disabled ones in the
    ''' inactive style. The given item is then painted in the selected style, even if it is
    ''' disabled.
    ''' </summary>
    Private Sub HighlightMenuItem(ByVal MenuItem As ToolStripMenuItem)
        NLogger.Log.Trace("")
        'Layout-Engine anhalten
        Me.SuspendLayout()
        Me.MsHauptmenue.BackColor = AngewendetesFarbschema.HauptmenueAktivierbar.Hintergrund
        For Each mnItem As ToolStripMenuItem In Me.MsHauptmenue.Items
            If mnItem.Enabled Then
                SchriftstilSetzen(mnItem, AngewendetesFarbschema.HauptmenueAktivierbar.Schriftformat)
                mnItem.BackColor = AngewendetesFarbschema.HauptmenueAktivierbar.Hintergrund
                mnItem.ForeColor = AngewendetesFarbschema.HauptmenueAktivierbar.Vordergrund
            Else
                SchriftstilSetzen(mnItem, AngewendetesFarbschema.HauptmenueInaktiv.Schriftformat)
                mnItem.BackColor = AngewendetesFarbschema.HauptmenueInaktiv.Hintergrund
                mnItem.ForeColor = AngewendetesFarbschema.HauptmenueInaktiv.Vordergrund
            End If
        Next mnItem

        SchriftstilSetzen(MenuItem, AngewendetesFarbschema.HauptmenueAusgewaehlt.Schriftformat)
        MenuItem.BackColor = AngewendetesFarbschema.HauptmenueAusgewaehlt.Hintergrund
        MenuItem.ForeColor = AngewendetesFarbschema.HauptmenueAusgewaehlt.Vordergrund
        'Layout-Engine wieder anwerfen
        Me.ResumeLayout()
    End Sub

    Private Sub SchriftstilSetzen(item As ToolStripMenuItem, stil As FontStyle)
        Dim alteSchrift As Font = item.Font
        ' Returning early when the style is unchanged avoids creating and disposing a font on
        ' every repaint.
        If alteSchrift.Style = stil Then Return
        item.Font = New Font(alteSchrift, stil)
        ' An item without its own font returns the menu's font, and the default font is shared by
        ' other controls too. Only a font the item owned by itself is disposed.
        If alteSchrift IsNot Me.MsHauptmenue.Font AndAlso alteSchrift IsNot Control.DefaultFont Then
            alteSchrift.Dispose()
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' The key is read from the message's WParam rather than keyData, so modifier keys are
        ' ignored. Ctrl+Down scrolls just like Down.
        Dim keyCode As Keys = CType(msg.WParam.ToInt32, Keys)
        Dim _returnValue As Boolean = False
        If keyCode = Keys.F1 Then
            ' F1 opens the help area but does not consume the key, so the checks below still run.
            HauptbereichAnzeigen(MiHilfe)
        End If
        ' Up and Down move the assessment rows by one row only while the row control inside the
        ' assessment area has focus. Example: top row index 5 and Down shows rows from index 6 and
        ' scrolls the bar by +1. Left, Right and other keys go to the base handling.
        If Me.ActiveControl.Equals(Me.BereichBeurteilungen1) AndAlso Me.BereichBeurteilungen1.ActiveControl.Equals(Me.BereichBeurteilungen1.BeurteilungInhalteZeilen1) Then
            Dim vScrollBetrag As Integer = 0
            Select Case keyCode
                Case Keys.Up
                    vScrollBetrag = -1
                Case Keys.Down
                    vScrollBetrag = 1
                Case Keys.Right
                    'Fehlersicher: Escape überlassen
                Case Keys.Left
                    'Fehlersicher: Escape überlassen
            End Select
            If vScrollBetrag = 0 Then
                _returnValue = MyBase.ProcessCmdKey(msg, keyData)
            Else
                Me.BereichBeurteilungen1.BeurteilungInhalteZeilen1.ZeilenAnzeigen(Me.BereichBeurteilungen1.BeurteilungInhalteZeilen1.AktuellObersteZeileIndex + vScrollBetrag)
                Me.BereichBeurteilungen1.BeurteilungInhalteZeilen1.VerticalScrollen(vScrollBetrag)
                _returnValue = True
            End If
        ElseIf Me.ActiveControl.Equals(Me.BereichKataloge1) AndAlso Me.BereichKataloge1.ActiveControl.Equals(Me.BereichKataloge1.KatalogInhalteZeilen1) Then
            Dim vScrollBetrag As Integer = 0
            Select Case keyCode
                Case Keys.Up
                    vScrollBetrag = -1
                Case Keys.Down
                    vScrollBetrag = 1
                Case Else
                    'empty condition
                    vScrollBetrag = 0
            End Select
            If vScrollBetrag = 0 Then
                _returnValue = MyBase.ProcessCmdKey(msg, keyData)
            Else
                Me.BereichKataloge1.KatalogInhalteZeilen1.ZeilenAnzeigen(Me.BereichKataloge1.KatalogInhalteZeilen1.AktuellObersteZeileIndex + vScrollBetrag)
                _returnValue = True
            End If
        Else
            _returnValue = MyBase.ProcessCmdKey(msg, keyData)
        End If
        Return _returnValue
    End Function

    ''' <summary>
    ''' The menu item behind this handler is visible only in the developer debug mode (see
    ''' Initialisieren). It opens the database information dialog modally.
    ''' </summary>
    Private Sub DatenbankInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatenbankInfoToolStripMenuItem.Click
        Dim di As New DatenbankInfo
        di.ShowDialog()
    End Sub

    Public Sub WizardMenuAnzeigen(anzeigen As Boolean)
        ' The wizard item appears only when the caller asks for it and the configuration allows
        ' the wizard. And gives False if either is False.
        Me.MiWizard.Visible = anzeigen And ConfigurationManager.WizardAnzeigen
    End Sub

    Public Sub WizardSichtbarMachen()
        If Not Globales.Wizard Is Nothing Then
            ' Show reopens the existing wizard window without blocking. When no wizard was ever
            ' created, nothing happens.
            Globales.Wizard.Show()
        End If
    End Sub

    Private Sub Hauptfenster_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Once the window is shown, the deferred wizard from InitialenBereichAnzeigen appears.
        ' This happens only if it exists, was flagged, the intro is not visible and the
        ' configuration allows it.
        Globales.HauptfensterIstInitialisiert = True
        'Wizard voll initialisieren, wenn er vor Programminitialisierung aufgerufen wurde
        'Wenn er angezeigt werden soll, aber nicht übersprungen wurde... (Über dieses Umweg wird sichergestellt,
        '   daß die Checkbox-Steuerelemente usw. voll initialisiert werden.
        If (Not Globales.Wizard Is Nothing AndAlso
            Globales.WizardNachHauptfensterinitialisierungAnzeigen) And
            Not Globales.IntroSichtbar And
            ConfigurationManager.WizardAnzeigen Then
            Globales.Wizard.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Prüft, ob in allen Unterbereichen Daten geändert wurden und bietet den Speichern-Dialog an.
    ''' Wenn ja, dann Schließen nicht zulassen
    ''' </summary>
    Private Sub EscapeClose(sender As Object, e As CancelEventArgs) Handles Me.Closing
        NLogger.Log.Trace("")
        ' An empty target differs from any visible area, so every area with unsaved changes is
        ' offered for saving before the window closes.
        Dim datenOk As ReturnValue = Me.DatenGeaendert("")
        ' The close is cancelled for Abbrechen (Nothing) and for a failed save or reload (True).
        ' The lock prompt below is skipped when Cancel is set here.
        If Not datenOk.Success.HasValue OrElse datenOk.Success.Value Then
            'Entweder Speichern fehlgeschlagen oder Nutzer hat Schließen abgebrochen
            e.Cancel = True
            Exit Sub
        End If

        ' Only in the Netzwerk edition, and only when the current assessment holds a lock, is the
        ' user asked whether to release it before closing.
        If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk AndAlso
            Not AktuelleBeurteilung Is Nothing AndAlso
            AktuelleBeurteilung.GesperrtDurchBenutzerId.HasValue Then

            Dim sperreAufheben As New AuswahlDialog("Möchten Sie die zuletzt geöffnete Beurteilung freigeben, so dass sie nun von anderen bearbeitet werden kann?",
                                                    New List(Of String) From {"Ja", "Nein", "Abbrechen"},
                                                    "Ja",
                                                    "Freigeben?", "")
            sperreAufheben.ShowDialog()
            Select Case sperreAufheben.SelectedOption.ToUpper
                Case "Ja".ToUpper
                    ' The stored last-assessment id is cleared only when unlocking succeeds. A
                    ' failed unlock leaves the id to be reopened at the next start.
                    If CBool(AktuelleBeurteilung.Entsperren) Then
                        ConfigurationManager.LetzteBeurteilungID = -1
                    End If
                ' Answering no closes the window and keeps the lock.
                Case "Nein".ToUpper
                    'empty condition
                Case "Abbrechen".ToUpper
                    ' Cancelling here keeps the window open, and the data check above has already
                    ' run.
                    e.Cancel = True
                    Exit Sub
            End Select
        End If

    End Sub

End Class
