' Runs the application's startup sequence and reports its outcome as a ReturnValue. The order is
' fixed: choose the operating mode from the command line, then apply logging, colours and theme.
' Next it checks and updates the database schema and opens the connection, then loads or creates
' the program-management record, loads staff and users, and makes sure a superuser exists. After
' that it signs in the current user, reconciles the program and database versions, optionally
' offers a program update, imports catalogs and patterns, and loads catalog data, the wizard, the
' chat window and bookmarks. Each step writes into the shared InitialisierungsErgebnis, and a
' checked failure leaves through Exit Try, so the final log entry and return value carry the
' message of the step that stopped startup. ReturnValue pairs a nullable success flag with a
' message, and its operators let callers compare it directly with Boolean values.
Imports ENObjekte

Public Class Programm

    ''' <summary>
    ''' Shared result of the last Initialisieren call, also readable by other code. It starts with
    ''' Success = Nothing, which its operators treat as False, and an empty message.
    ''' </summary>
    Public Shared InitialisierungsErgebnis As New ReturnValue(Nothing)
    ''' <summary>
    ''' Suffix appended to failure messages on the paths where startup is abandoned.
    ''' </summary>
    Public Shared ProgrammEndeMeldung As String = "Das Programm wird nun beendet!"

    ''' <summary>
    ''' Initialisierung der Module im Programm Mit dem Übergabeparamter kann
    ''' eine Re-Initialisierung durchgeführt werden (besonderer Fall).
    ''' </summary>
    ''' <param name="objekteReinitialisieren"></param>
    ''' <returns>Erfolg wenn True, sonst enthält dieser Wert die Fehlermeldung</returns>
    Public Shared Function Initialisieren(Optional objekteReinitialisieren As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Try
            ' Clears the current selections and the cached user, staff and catalog data so the
            ' loads below rebuild them. Without the flag, these references keep whatever an
            ' earlier run left.
            If objekteReinitialisieren Then
                AktuelleBeurteilung = Nothing
                AktuelleKatalogversion = Nothing
                AktuelleOrgEinheit = Nothing
                AktuellerBenutzer = Nothing
                AktuellesUnternehmen = Nothing
                Benutzer.BenutzerListe = Nothing
                Personal.PersonalListe = Nothing
                Katalog.Daten = Nothing
            End If

            'ermittelt, ob das Programm im Redaktions- oder Anwender-Modus laufen soll
            AktuellerBetriebsmodus = Betriebsmodus.Anwender
            ' Arguments are trimmed and compared case-insensitively, and unknown ones are ignored.
            ' They are processed in order, so the last matching switch decides the override flag.
            ' For example, "-redaktion -REDAKTIONLOKAL" ends in Redaktion mode with the override
            ' set to True. Only -SANDBOX also sets the special operating mode.
            If My.Application.CommandLineArgs.Count > 0 Then
                For Each f In My.Application.CommandLineArgs
                    If f.Trim.ToUpper = "-REDAKTION" Then
                        AktuellerBetriebsmodus = Betriebsmodus.Redaktion
                        ConfigurationManager.JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben = False
                    End If
                    If f.Trim.ToUpper = "-REDAKTIONLOKAL" Then
                        AktuellerBetriebsmodus = Betriebsmodus.Redaktion
                        ConfigurationManager.JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben = True
                    End If
                    If f.Trim.ToUpper = "-SANDBOX" Then
                        AktuellerBetriebsmodus = Betriebsmodus.Redaktion
                        AktuellerSonderBetriebsmodus = Betriebsmodus.Redaktion
                        ConfigurationManager.JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben = False
                    End If
                Next
            End If

            ' An empty last-start value marks a first start. Besides refreshing the user settings
            ' here, the value is read again for the database-update check below, where it
            ' suppresses the question dialog.
            If ConfigurationManager.LetzterProgrammstart.Trim = "" Then
                ConfigurationManager.UpdateUserSettings()
            End If

            ' WieKonfigurtiert leaves the log level as configured. Any other value is applied before the
            ' first Info entry is written.
            If ConfigurationManager.LogLevel <> NLogger.Loglevel.WieKonfigurtiert Then NLogger.SwitchLoglevel(ConfigurationManager.LogLevel, True)
            ' Writes the assembly's full name, which includes its version, as the first Info entry
            ' after the log level is settled.
            NLogger.Log.Info(System.Reflection.Assembly.GetExecutingAssembly().FullName)

            'Versuchen das Farbschema zu verwenden
            Try
                AngewendetesFarbschema = New Farbschema(ConfigurationManager.Farbschema)
                AngewendeterDesignmodus = ConfigurationManager.Designmodus
            Catch ex As Exception
                NLogger.Log.Error("Keine Farben weil: " + ex.Message)
            End Try

            'Versuchen die Thema zu verwenden
            Try
                Telerik.WinControls.ThemeResolutionService.LoadPackageResource(GetType(Themes.ALLEVANStandard).Assembly, "Themes.ALLEVANStandard.tssp")
                Telerik.WinControls.ThemeResolutionService.ApplicationThemeName = "ALLEVANStandard"
            Catch ex As Exception
                NLogger.Log.Error("Keine Thema weil: " + ex.Message)
            End Try

            ' The connection check comes first, and its failure ends startup. The overloaded =
            ' treats a Success of Nothing as False as well.
            InitialisierungsErgebnis = DatabaseTools.CheckDatabaseConnection
            If InitialisierungsErgebnis = False Then
                Exit Try
            End If

            ' On a first start (empty last-start value) pending schema updates run without asking
            ' the user.
            InitialisierungsErgebnis = CheckDatabaseUpdates(String.IsNullOrEmpty(ConfigurationManager.LetzterProgrammstart.Trim()))
            Dim dbUpdateMitAktualisierung As Boolean = False
            If InitialisierungsErgebnis = False Then
                Exit Try
            Else
                ' Only a completed DoUpdate yields a message containing "erfolgreich"
                ' ("Datenbank-Updates erfolgreich durchgeführt."). The skipped path and the
                ' no-update path do not, so only a real update here forces the version stamp
                ' further down.
                If InitialisierungsErgebnis.Message.Contains("erfolgreich") Then dbUpdateMitAktualisierung = True
            End If

            ' The connection is opened only after any schema update has run.
            InitialisierungsErgebnis = DatenbankVerbinden()
            If InitialisierungsErgebnis = False Then
                Exit Try
            End If

            'initialisieren des ProgrammVerwaltungobjektes
            InitialisierungsErgebnis = ProgrammVerwaltung.LadenAusDb()
            If InitialisierungsErgebnis = False Then
                ' A Success of Nothing is treated as "record does not exist yet", in contrast to
                ' False for a load error. The record is then saved and loaded again, and each
                ' failure path prefixes its own message to the inner one.
                If InitialisierungsErgebnis.Success Is Nothing Then
                    'wenn ProgrammVerwaltung noch nicht vorhanden ist, einfügen
                    'und danach allenfalls nachzuladen versuchen
                    InitialisierungsErgebnis = ProgrammVerwaltung.SpeichernInDB
                    If InitialisierungsErgebnis = True Then
                        InitialisierungsErgebnis = ProgrammVerwaltung.LadenAusDb
                        If InitialisierungsErgebnis = False Then InitialisierungsErgebnis.Message = "Benutzer-Verwaltung konnte erstellt aber nicht geladen werden." & vbNewLine & InitialisierungsErgebnis.Message
                    Else
                        InitialisierungsErgebnis.Message = "Benutzer-Verwaltung konnte nicht erstellt werden." & vbNewLine & InitialisierungsErgebnis.Message
                    End If
                Else
                    InitialisierungsErgebnis.Message = "Benutzer-Verwaltung konnte nicht geladen werden." & vbNewLine & InitialisierungsErgebnis.Message
                End If

                ' Reached after either branch has rewritten the message. Startup stops only if the
                ' create-and-reload path also failed.
                If InitialisierungsErgebnis = False Then
                    InitialisierungsErgebnis.Message &= vbNewLine & ProgrammEndeMeldung
                    Exit Try
                End If
            End If

            'initialisieren des Personalobjektes
            Personal.PersonalListeLadenAusDb()

            'initialisieren des Benutzerobjektes
            Benutzer.BenutzerListeLadenAusDb()

            'sicherstellen, dass der Administrator-Benutzer vorhanden ist
            InitialisierungsErgebnis = Benutzer.Administrator.LadenAusDB()
            ' The administrator could not be loaded. Startup either continues because another
            ' superuser exists, promotes a user who carries the administrator's name, or creates
            ' the administrator anew.
            If InitialisierungsErgebnis = False Then
                ' Administrator fehlt in der Datenbank
                Dim neuerBenutzerErforderlich As Boolean = False

                If Benutzer.BenutzerListe.Count = 0 Then
                    ' Benutzerliste ist leer --> der Administrator muss unbedingt neu angelegt werden.
                    neuerBenutzerErforderlich = True
                Else
                    ' Benutzerliste enthält bereits Benutzer
                    Dim andererSuperUser As Benutzer = Nothing
                    Dim benutzerMitAdminName As Benutzer = Nothing
                    ' Keeps the first superuser found, but replaces it with a later one when the
                    ' kept one is deleted and the later is not, or locked and the later is not.
                    ' For example, deleted A followed by active B gives B. Any superuser, even a
                    ' deleted or locked one, is enough to continue.
                    For Each listenBenutzer As Benutzer In Benutzer.BenutzerListe
                        ' Eventuell schon einen anderen SuperUser vorhanden?
                        If listenBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                            If andererSuperUser Is Nothing Then
                                andererSuperUser = listenBenutzer
                            Else
                                If (andererSuperUser.IstGeloescht And Not listenBenutzer.IstGeloescht) Or
                                (andererSuperUser.IstGesperrt And Not listenBenutzer.IstGesperrt) Then
                                    andererSuperUser = listenBenutzer
                                End If
                            End If
                        End If

                        ' Eventuell unter dem AdminName bereits einen anderen Benutzer vorhanden?
                        If listenBenutzer.Benutzername = Benutzer.Administrator.Benutzername Then
                            ' Only the first user whose name equals the administrator's name is
                            ' kept.
                            If benutzerMitAdminName Is Nothing Then
                                benutzerMitAdminName = listenBenutzer
                            End If
                        End If
                    Next

                    If andererSuperUser IsNot Nothing Then
                        ' Turns the failed administrator load into success and clears its message.
                        InitialisierungsErgebnis.SetValues(True, "")
                        NLogger.Log.Info("Anwendung fortsetzen, da mindestens ein weiterer SuperUser vorhanden ist.")

                    ElseIf benutzerMitAdminName IsNot Nothing Then
                        ' Der Benutzer mit Admin-Benutzername zum SuperUser machen.
                        benutzerMitAdminName.Berechtigung = BenutzerBerechtigung.SuperUser
                        ' Promotion also undeletes and unlocks the user and marks it as the
                        ' default, so the promoted account is usable at once.
                        benutzerMitAdminName.IstGeloescht = False
                        benutzerMitAdminName.IstGesperrt = False
                        benutzerMitAdminName.IstVorgabe = True
                        If benutzerMitAdminName.SpeichernInDB() = True Then
                            ' SetValues with only a Boolean keeps the existing message, so the
                            ' text from the failed administrator load stays in the result.
                            InitialisierungsErgebnis.SetValues(True)
                            NLogger.Log.Info("Der Benutzer '" & benutzerMitAdminName.Benutzername & "' (ID " & benutzerMitAdminName.Id & ") wurde zum SuperUser gemacht!")
                        Else
                            InitialisierungsErgebnis.SetValues(False, "Der Benutzer '" & benutzerMitAdminName.Benutzername & "' konnte nicht zum SuperUser gemacht werden." & vbNewLine & ProgrammEndeMeldung)
                            Exit Try
                        End If
                    Else
                        ' Es ist kein weiterer Admin-tauglicher Benutzer vorhanden
                        neuerBenutzerErforderlich = True
                    End If
                End If

                If neuerBenutzerErforderlich Then
                    ' When the save fails, InitialisierungsErgebnis still holds the False from the
                    ' failed administrator load, so the check below stops startup with the
                    ' combined message.
                    Benutzer.Administrator.Id = 0
                    If Benutzer.Administrator.SpeichernInDB() = True Then
                        InitialisierungsErgebnis.SetValues(True, "Der Administrator-Benutzer wurde erfolgreich angelegt.")
                    End If
                    If InitialisierungsErgebnis = False Then
                        InitialisierungsErgebnis.Message = "Der Administrator-Benutzer wurde in der Datenbank nicht gefunden und konnte nicht angelegt werden." & vbNewLine & ProgrammEndeMeldung
                        Exit Try
                    End If
                End If
            End If

            ' Signs in the user taken from the settings. The version dialog, the update check and
            ' the bookmark load below all read AktuellerBenutzer, so this must come before them.
            InitialisierungsErgebnis = Benutzer.BenutzerAusEinstellungenLaden(AktuellerBenutzer)
            If InitialisierungsErgebnis = False Then
                InitialisierungsErgebnis.SetValues(False, "Benutzeranmeldung fehlgeschlagen: " & vbNewLine & InitialisierungsErgebnis.Message)
                Exit Try
            End If

            ' An update counts as done when the schema was updated in this run or the program
            ' version is higher than the stored one. For example, if ProgrammVersion exceeds
            ' ProgrammStandVersion, the stored value is raised to ProgrammVersion and saved. In
            ' Redaktion mode with JV_DEBUG_DEV, saving is skipped.
            If dbUpdateMitAktualisierung Or (ProgrammVerwaltung.ProgrammVersion > ProgrammVerwaltung.ProgrammStandVersion) Then
                '  die Datenbank wurde mit dem aktuellen Programm aktualisiert oder das verwendete Programm ist neuer als die Datenbank
                '  d.h. es liegt ein Updatevorgang vor, deshalb die ProgrammVerwaltung updaten
                Dim speicherAusfuehren As Boolean = True
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion And JV_DEBUG_DEV Then
                    NLogger.Log.Debug("[JV_DEBUG_DEV] Neue ProgrammStandVersion nicht in Redaktions-ProgrammVerwaltung gespeichert.")
                    speicherAusfuehren = False
                End If

                If speicherAusfuehren Then
                    ProgrammVerwaltung.ProgrammStandVersion = ProgrammVerwaltung.ProgrammVersion
                    ProgrammVerwaltung.SpeichernInDB()
                End If

            ElseIf ProgrammVerwaltung.ProgrammVersion < ProgrammVerwaltung.ProgrammStandVersion Then

                ' The program is older than the database. The message parts are combined
                ' differently per case, so only users who may update are told about the update
                ' option.
                Dim msg1 = "Achtung, die verwendete Programmversion ist älter als die Datenbank, an die Sie verbunden sind."
                Dim msg2 = "Bitte fragen Sie Ihren Computeradministrator, ob er Ihnen bei der Aktualisierung der Software helfen kann."
                Dim msg3 = "Möchten Sie den Programm-Update-Vorgang starten? GEDOKU wird dazu automatisch beendet."
                Dim msg4 = "Sie können auch die Datenbankverbindung ändern, um das Programm mit einer anderen Datenbank zu verbinden."
                Dim msg5 = "Falls Sie diesen Hinweis ignorieren, kann dies zu Fehlern führen."

                Dim versionsDialog As AuswahlDialog
                ' Single-seat installations get Update, Ignore and Cancel. In the network edition,
                ' superusers also get the database-connection choice, and other users get no
                ' Update choice.
                If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Einzelplatz Then
                    versionsDialog = New AuswahlDialog($"{msg1}{vbNewLine}{msg3}{vbNewLine}{msg5}",
                                                    New List(Of String) From {"Update", "Ignorieren", "Abbrechen"},
                                                    "Update", "Abbrechen", "Alte Programmversion")
                Else
                    If AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                        versionsDialog = New AuswahlDialog($"{msg1}{vbNewLine}{msg3}{vbNewLine}{msg4}{vbNewLine}{msg5}",
                                                        New List(Of String) From {"Update", "Datenbankverbindung", "Ignorieren", "Abbrechen"},
                                                        "Datenbankverbindung", "Abbrechen", "Alte Programmversion")
                    Else
                        versionsDialog = New AuswahlDialog($"{msg1}{vbNewLine}{msg2}{vbNewLine}{msg4}{vbNewLine}{msg5}",
                                                        New List(Of String) From {"Datenbankverbindung", "Ignorieren", "Abbrechen"},
                                                        "Datenbankverbindung", "Abbrechen", "Alte Programmversion")
                    End If
                End If

                versionsDialog.TopMost = True
                versionsDialog.ShowInTaskbar = True
                versionsDialog.ShowDialog()

                ' Datenbankverbindung, Update and Abbrechen end startup with False. Ignorieren and
                ' any other value, such as one not in the list, let startup continue with an
                ' outdated program.
                Select Case versionsDialog.SelectedOption
                    Case "Datenbankverbindung"
                        ' Programminitialisierung abbrechen und das DB-Verbindungsfenster aufrufen
                        InitialisierungsErgebnis.SetValues(False, "Datenbank-Verbindung nicht möglich, weil die verwendete Programmversion älter als die eingesetzte Datenbankversion ist.")
                        Exit Try

                    Case "Update"
                        ' Updater starten
                        Updater.UpdaterExternStarten()
                        'das Programm schliessen
                        InitialisierungsErgebnis.SetValues(False, "Programm-Initialisierung wegen Update beendet." & vbNewLine & ProgrammEndeMeldung)
                        Exit Try

                    Case "Abbrechen"
                        ' Programminitialisierung abbrechen und das Programm beenden
                        InitialisierungsErgebnis.SetValues(False, "Die verwendete Programmversion ist älter als die damit" &
                                                           " verbundene Datenbank." & vbNewLine & ProgrammEndeMeldung)
                        Exit Try

                    Case "Ignorieren"
                        ' nichts zu tun, Programminitialisierung fortsetzen

                    Case Else
                        ' nichts zu tun, Programminitialisierung fortsetzen

                End Select

            End If

            ' The search time is stored and saved before the result is examined, whatever the
            ' check finds. A True result means an update is available, and its message is shown to
            ' the user.
            If Updater.AutomatischPruefen Then
                Dim updateErgebnis As ReturnValue = Updater.UpdatePruefen(Updater.UpdatePruefoption.MitAusfuehrlichemStatus)

                ProgrammVerwaltung.UpdateGesuchtAm = Now
                ProgrammVerwaltung.SpeichernInDB()

                If updateErgebnis = True Then

                    ' Only single-seat installations or superusers are offered to start the
                    ' updater. Other users in the network edition see a notice only.
                    If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Einzelplatz OrElse AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                        ' Einzelplatz / Redaktionsfassung: Update über die Programmierungs-Funktion starten

                        Dim updateDialog As New AuswahlDialog($"{updateErgebnis.Message}" & vbNewLine & "Möchten Sie den Update-Vorgang starten? GEDOKU wird dazu automatisch beendet.",
                                                           New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Update verfügbar")
                        updateDialog.TopMost = True
                        updateDialog.ShowInTaskbar = True
                        updateDialog.ShowDialog()
                        If updateDialog.SelectedOption = "Ja" Then
                            ' Updater starten
                            Updater.UpdaterExternStarten()
                            'das Programm schliessen
                            InitialisierungsErgebnis.SetValues(False, "Programm-Initialisierung wegen Update beendet." & vbNewLine & ProgrammEndeMeldung)
                            ' Choosing "Ja" starts the external updater and ends startup with
                            ' False, so the program can close for the update.
                            Exit Try
                        End If

                    Else
                        ' Netzfassung, aber Update für die Programmierung-Funktion verfügbar:
                        ' Hinweis ausgeben und aber nach keinem Update fragen
                        AuswahlDialog.SingleUse(updateErgebnis.Message & vbNewLine & "In der Netzwerkfassung können aber nur Benutzer mit administrativen Rechten ein Update installieren.",
                                                                                                                MsgBoxStyle.Exclamation, "Update verfügbar")

                    End If
                End If
            End If

            'Updates von Katalogen importieren
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                ' Imports run only outside Redaktion mode. A failed catalog or pattern import is
                ' only logged, and startup goes on with the data already present.
                Dim katalogdateien = ImExport.KatalogeZumImportVerfuegbar(False)
                If katalogdateien.Count > 0 Then
                    If ImExport.KatalogeImportieren(katalogdateien) = False Then
                        NLogger.Log.Warn("Anwendung fortsetzen, auch wenn die Aktualisierung der Kataloge fehlschlug.")
                    End If
                End If

                Dim musterdateien = ImExport.MusterZumImportVerfuegbar(False)
                If musterdateien.Count > 0 Then
                    ' Imported patterns are reconciled with the VorhandeneDeaktivieren option.
                    If ImExport.MusterImportieren(musterdateien, ImExport.ImportAbgleichOption.VorhandeneDeaktivieren) = False Then
                        NLogger.Log.Warn("Anwendung fortsetzen, auch wenn die Aktualisierung der Muster fehlschlug.")
                    End If
                End If
            End If

            'laden der Kataloge und Stammdaten in den Speicher
            InitialisierungsErgebnis = Katalog.DatenLaden(True)
            ' A failed catalog load always ends startup. If no catalog was loaded at all, the
            ' stored catalog state is reset to empty and saved before leaving.
            If InitialisierungsErgebnis = False Then
                If Katalog.Kataloge.Count = 0 Then
                    'noch gar nie ein Katalogstand geladen, daher Katalogstand resetten
                    ProgrammVerwaltung.KatalogStand = ""
                    ProgrammVerwaltung.SpeichernInDB()
                End If
                ' In Redaktion mode, a timeout message is prefixed with "Datenbank-Verbindung - "
                ' so it reads as a connection problem.
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion AndAlso InitialisierungsErgebnis.Message.Contains("Ausführungstimeout") Then
                    InitialisierungsErgebnis.Message = "Datenbank-Verbindung - " & InitialisierungsErgebnis.Message
                End If
                Exit Try
            End If

            ' Wizard and chat window are optional. Construction errors are only logged, and
            ' startup continues without them.
            Try
                Wizard = New WizardForm()
            Catch ex As Exception
                NLogger.Log.Error("Kein Wizard weil: " + ex.Message)
            End Try

            Try
                KIChat_WebWrapper = New Chatfenster_WebWrapper
            Catch ex As Exception
                NLogger.Log.Error("Keine KI weil: " + ex.Message)
            End Try

            'laden der Benutzer-Lesezeichen
            BenutzerLesezeichenLaden()

            ' The only place where the result becomes True; every earlier Exit Try skips it.
            InitialisierungsErgebnis.SetValues(True, "Programm-Initialisierung erfolgreich.")

        Catch ex As Exception
            ' Any unexpected exception becomes a False result carrying the exception text, instead
            ' of propagating to the caller.
            NLogger.Log.Error(ex)
            InitialisierungsErgebnis.SetValues(False, ex.Message)
        End Try

        ' Single exit point: the outcome is logged and returned for every path, including early
        ' exits.
        NLogger.Log.Info("InitialisierungsErgebnis: " & InitialisierungsErgebnis.Success.ToString & " - " & InitialisierungsErgebnis.Message)
        Return InitialisierungsErgebnis

    End Function

    ''' <summary>
    ''' Loads the bookmark types of the current user by Id, and the bookmark lines with a Nothing
    ''' argument. Initialisieren does not read this result, so an error here is logged and reported
    ''' only in the returned value.
    ''' </summary>
    Private Shared Function BenutzerLesezeichenLaden() As ReturnValue
        NLogger.Log.Trace("")
        Dim retour As New ReturnValue(False)
        Try
            BenutzerLesezeichenTypen = LesezeichenTyp.ListeLadenAusDB(AktuellerBenutzer.Id)
            BenutzerLesezeichen = GefaehrdungsZeileLesezeichen.ListeLadenAusDB(Nothing)
            retour.SetValues(True)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            retour.SetValues(False, ex.Message)
        End Try

        Return retour
    End Function

    ''' <summary>
    ''' Stellt eine Verbindung zur Datenbank her. Die Verbindungsdaten stehen
    ''' dabei in der Datei Connection Settings.xml im lokalen
    ''' Anwendungsdatenverzeichnis des angemeldeten Benutzers.
    ''' </summary>
    ''' <returns>Erfolg wenn True, sonst enthält dieser Wert die Fehlermeldung</returns>
    Public Shared Function DatenbankVerbinden() As ReturnValue
        NLogger.Log.Trace("")
        Dim retour As New ReturnValue(False)
        Try
            ' The connection object is obtained and stored before opening. A Nothing result is
            ' reported as failure without an exception, and an error from Open is turned into a
            ' False result with its message.
            DatabaseConnectionManager.CurrentConnection = DatabaseConnectionManager.GetCurrentConnection()
            If DatabaseConnectionManager.CurrentConnection IsNot Nothing Then

                ' Verbindung mit DatenBank herstellen
                DatabaseConnectionManager.CurrentConnection.Open()
                retour.SetValues(True)

            Else
                retour.SetValues(False, "Verbindung konnte nicht erstellt werden.")
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            retour.SetValues(False, ex.Message)
        End Try

        Return retour
    End Function

    ''' <summary>
    ''' Prüft, ob die Datenbank auf dem neusten Stand ist.
    ''' Wenn Updates vorhanden sind, wird erkundigt, ob es jetzt damit aktualisiert werden soll
    ''' </summary>
    ''' <returns></returns>
    Private Shared Function CheckDatabaseUpdates(Optional ohneNachfragen As Boolean = False) As ReturnValue

        NLogger.Log.Trace("")
        Dim retour As New ReturnValue(success:=False)
        Try
            ' A Success of True from UpdateRequired means the schema needs updating. Otherwise the
            ' method returns True with an empty message.
            Dim updateCheckResult As ReturnValue = DatabaseUpdater.UpdateRequired(True)
            If updateCheckResult.Success Then
                Dim dialog As AuswahlDialog
                ' With JV_DEBUG_DEV, the dialog shows the connection string and the update details
                ' and adds two extra choices: skip, and mark as updated.
                If JV_DEBUG_DEV Then
                    dialog = New AuswahlDialog($"Die Datenbank {vbNewLine}{ConfigurationManager.DatabaseConnectionString}{vbNewLine} muss aktualisiert werden.{vbNewLine}{vbNewLine}{updateCheckResult.Message}{vbNewLine}{vbNewLine}Möchten Sie das Update nun durchführen?{vbNewLine}{vbNewLine}[JV_DEBUG_DEV] weitere optionen", {"Ja", "Nein", "Überspringen", "Als aktualisiert markieren"}.ToList, "Ja", "Nein", "Datenbank-Update?")
                Else
                    dialog = New AuswahlDialog($"Die Datenbank muss aktualisiert werden.{vbNewLine}Möchten Sie das Update nun durchführen?", {"Ja", "Nein"}.ToList, "Ja", "Nein", "Datenbank-Update?")
                End If

                dialog.TopMost = True
                ' Without asking, "Ja" is preselected and the dialog is never shown, so the update
                ' runs immediately.
                If ohneNachfragen Then
                    dialog.SelectedOption = "Ja"
                Else
                    dialog.ShowDialog()
                End If

                Select Case dialog.SelectedOption
                    ' Both choices call DoUpdate. "Als aktualisiert markieren" passes True, so the
                    ' same call handles marking the schema as current.
                    Case "Ja", "Als aktualisiert markieren"
                        Dim alsAktualisiertMarkieren As Boolean = False
                        If dialog.SelectedOption = "Als aktualisiert markieren" Then
                            alsAktualisiertMarkieren = True
                        End If

                        If DatabaseUpdater.DoUpdate(alsAktualisiertMarkieren) = True Then
                            retour.SetValues(True, "Datenbank-Updates erfolgreich durchgeführt.")
                            NLogger.Log.Info(retour.Message)
                        Else
                            ' After a failed update, the user is asked whether to quit. Either
                            ' answer returns False, which stops Initialisieren; "Ja" only appends
                            ' the end message.
                            retour.SetValues(False, "Datenbank-Updates konnten wegen Fehlern nicht durchgeführt werden!")
                            'Programm beenden
                            dialog = New AuswahlDialog($"{retour.Message}{vbNewLine}Möchten Sie das Programm beenden?", {"Ja", "Nein"}.ToList, "Ja", "Nein", "Datenbank-Update")
                            dialog.TopMost = True
                            dialog.ShowDialog()
                            If dialog.SelectedOption = "Ja" Then
                                retour.Message &= vbNewLine & ProgrammEndeMeldung
                            End If
                            NLogger.Log.Fatal(retour.Message)
                        End If

                    Case "Überspringen" ' nur sichtbar wenn JV_DEBUG_DEV
                        ' Skipping returns True without the word "erfolgreich", so Initialisieren
                        ' does not stamp a new program-state version.
                        retour.SetValues(True, "Datenbank-Updates vom Benutzer übersprungen, Programm wird trotzdem gestartet.")
                        NLogger.Log.Warn(retour.Message)

                    Case "Nein"
                        retour.SetValues(False, "Datenbank-Updates abgelehnt." & vbNewLine & ProgrammEndeMeldung)
                        NLogger.Log.Warn(retour.Message)

                    Case Else
                        ' Any other choice is refused with False, and the unexpected value is
                        ' quoted in the message.
                        retour.SetValues(False, "Datenbank-Updates... unbekannte SelectedOption '" & dialog.SelectedOption & "'." & vbNewLine & ProgrammEndeMeldung)
                        NLogger.Log.Warn(retour.Message)
                End Select


            Else
                retour.SetValues(True)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            retour.SetValues(False, "Datenbank-Updates konnten wegen Fehlern nicht geprüft werden: " + vbNewLine + ex.Message)
        End Try
        Return retour

    End Function

End Class

''' <summary>
''' Result object pairing a nullable success flag with a message. Its operators let code write "If r
''' = False" or "If r" directly, where a Success of Nothing always counts as False.
''' </summary>
Public Class ReturnValue

    <DebuggerStepThrough>
    Public Sub New(Optional success As Boolean? = False, Optional message As String = "")
        Me.Success = success
        Me.Message = message
    End Sub

    ''' <summary>
    ''' Three states: True, False, or Nothing for undetermined. Initialisieren reads Nothing from
    ''' ProgrammVerwaltung.LadenAusDb as "record missing".
    ''' </summary>
    Public Property Success As Boolean? = False

    Public Property Message As String = ""

    <DebuggerStepThrough>
    Public Sub SetValues(Optional success As Boolean? = Nothing, Optional message As String = Nothing)

        If success IsNot Nothing Then Me.Success = success
        If message IsNot Nothing Then Me.Message = message

    End Sub

    Public Overrides Function toString() As String
        Return Message
    End Function

    '==
    Public Function ToBoolean() As Boolean
        ' Maps Nothing to False. All comparison and conversion operators below go through this
        ' method.
        Return If(Success Is Nothing, False, CBool(Success))
    End Function

    ''' <summary>
    ''' Comparisons use ToBoolean. For example, a Success of Nothing makes "r = False" True and "r =
    ''' True" False.
    ''' </summary>
    Public Shared Operator =(r As ReturnValue, b As Boolean) As Boolean
        Return b = r.ToBoolean
    End Operator

    Public Shared Operator <>(r As ReturnValue, b As Boolean) As Boolean
        Return Not (b = r.ToBoolean)
    End Operator

    Public Shared Operator =(b As Boolean, r As ReturnValue) As Boolean
        Return b = r.ToBoolean
    End Operator

    Public Shared Operator <>(b As Boolean, r As ReturnValue) As Boolean
        Return Not (b = r.ToBoolean)
    End Operator

    '=CType
    Public Shared Widening Operator CType(b As ReturnValue) As Boolean
        Return b.ToBoolean
    End Operator

    '=!
    Public Shared Operator Not(r As ReturnValue) As Boolean
        Return Not r.ToBoolean
    End Operator

    '=CType
    Public Shared Widening Operator CType(b As ReturnValue) As String
        Return b.Message
    End Operator

End Class

''' <summary>
''' Groups Boolean options, each False by default.
''' </summary>
Public Class ImExportOptionen

    Public Property Namen As Boolean = False

    Public Property Termine As Boolean = False

    Public Property BilderVerweise As Boolean = False

    Public Property BilderDateien As Boolean = False

    Public Property BeurteilungSperren As Boolean = False

End Class
