''' <summary>
''' Edits, creates and logs in a user through one panel whose fields, buttons and captions change
''' with AnzeigeModus (Login, Erstellen or Bearbeiten). Initialisieren fills the permission list,
''' loads the displayed user into the controls with DatenLaden, lays out the controls with
''' AnzeigeUmschalten and attaches the event handlers once. Edits to any field go through
''' DatenAendern, which enables the buttons and sets DatenGeaendert, but only while HandleEvents is
''' true, so methods that write controls from code switch it off around their writes. Pressing OK
''' runs DatenSpeichern, which either checks a login against the database or copies the controls
''' back into the user and saves it, then hands control to Hauptfenster.Initialisieren.
''' </summary>
Public Class BereichEinstellungenBenutzer
    Inherits Basiselement

#Region "Enumerations"

    ''' <summary>
    ''' Selects which controls AnzeigeUmschalten shows and what DatenSpeichern does: Login checks
    ''' credentials, Erstellen registers a new user, Bearbeiten saves changes to an existing one.
    ''' </summary>
    Public Enum BereichBenutzerAnzeigeModus
        Login
        Erstellen
        Bearbeiten
    End Enum

#End Region ' Enumerations

#Region "Fields"

    ''' <summary>
    ''' Assigning this field directly does not relayout the panel; AnzeigeModusSetzen sets it and
    ''' calls AnzeigeUmschalten. DatenSpeichern itself switches it to Erstellen when a new user is
    ''' to be created.
    ''' </summary>
    Public AnzeigeModus As BereichBenutzerAnzeigeModus = BereichBenutzerAnzeigeModus.Bearbeiten

    ''' <summary>
    ''' Set through DatenAendern in every mode except Login, so a login attempt never marks the
    ''' panel as having unsaved changes.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False

    ''' <summary>
    ''' Shown in LblInfo by InfoTextAnzeigen whenever no explicit text is passed, and appended below
    ''' an initialisation message that mentions "Benutzer".
    ''' </summary>
    Private Property InfoDefaultText As String = "Geben Sie hier die Daten des zu verwendenden bzw. aktuell geladenen Benutzers an."

    ''' <summary>
    ''' Reading this while the backing field is Nothing stores AktuellerBenutzer in it and returns
    ''' that, so after DatenLeeren clears it the next read, for example in DatenLaden, yields the
    ''' current user again. It is Nothing only if AktuellerBenutzer is Nothing too.
    ''' </summary>
    Public Property AngezeigterBenutzer As Benutzer
        Get
            If _AngezeigterBenutzer Is Nothing Then _AngezeigterBenutzer = AktuellerBenutzer
            Return _AngezeigterBenutzer
        End Get
        Set(value As Benutzer)
            _AngezeigterBenutzer = value
        End Set
    End Property

    Private Property _AngezeigterBenutzer As Benutzer

    ''' <summary>
    ''' Guards the one-time setup in Initialisieren; without it AddHandlers would attach a second
    ''' copy of every handler and each click or key would run its action twice.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    ''' <summary>
    ''' Gate for DatenAendern: while false, TextChanged and CheckedChanged events raised by code
    ''' that fills or resets controls leave the buttons and DatenGeaendert untouched. Every method
    ''' that turns it off turns it back on in a Finally block.
    ''' </summary>
    Private Property HandleEvents As Boolean = False

#End Region ' Fields

#Region "Methods"

    ''' <summary>
    ''' The first call builds the panel in a fixed order: the permission list must be bound before
    ''' DatenLaden sets CboBerechtigung.SelectedValue, AnzeigeUmschalten runs after loading because
    ''' it reads the username box and the user's IstVorgabe flag, and handlers are attached last so
    ''' the initial filling raises no edit events. Later calls only reload and relayout. Errors are
    ''' logged, not shown.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try

            If IstInitialisiert = False Then
                Init()
                BerechtigungenErstellen()
                DatenLaden()
                AnzeigeUmschalten()
                AddHandlers()
                IstInitialisiert = True
            Else
                DatenLaden()
                AnzeigeUmschalten()
            End If
            ' Runs on every call so LblInfo reflects the current InitialisierungsErgebnis even
            ' when setup was skipped.
            InfoTextAnzeigen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' All handlers are lambdas and are never removed, which is why Initialisieren calls this only
    ''' once.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        AddHandler BtnOK.MouseClick, Sub() DatenSpeichern()
        ' Lets the button be triggered from the keyboard; KeyUp with Enter runs the same save as a
        ' mouse click.
        AddHandler BtnOK.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                   If e.KeyValue = Keys.Enter Then
                                       DatenSpeichern()
                                   End If
                               End Sub
        ' Cancel discards edits by reloading the displayed user, relaying out the controls and
        ' disabling OK again.
        AddHandler BtnCancel.MouseClick, Sub()
                                             DatenLaden()
                                             AnzeigeUmschalten()
                                             DatenAendern(False)
                                         End Sub
        AddHandler BtnCancel.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                        If e.KeyValue = Keys.Enter Then
                                            DatenLaden()
                                            AnzeigeUmschalten()
                                            DatenAendern(False)
                                        End If
                                    End Sub
        AddHandler BtnAbmelden.MouseClick, Sub() BenutzerAbmelden()
        AddHandler BtnAbmelden.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                          If e.KeyValue = Keys.Enter Then
                                              BenutzerAbmelden()
                                          End If
                                      End Sub
        AddHandler TxtBenutzername.TextChanged, Sub() DatenAendern(True)
        AddHandler TxtPasswort.TextChanged, Sub() DatenAendern(True)
        ' Only in Login mode does Enter in the password box submit the login; Handled stops the
        ' key from being processed further by the text box.
        AddHandler TxtPasswort.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                          If AnzeigeModus = BereichBenutzerAnzeigeModus.Login Then
                                              If e.KeyCode = Keys.Enter Then
                                                  e.Handled = True
                                                  DatenSpeichern()
                                              End If
                                          End If
                                      End Sub
        AddHandler TxtVorname.TextChanged, Sub() DatenAendern(True)
        AddHandler TxtNachname.TextChanged, Sub() DatenAendern(True)
        AddHandler TxtKommentar.TextChanged, Sub() DatenAendern(True)
        AddHandler CboBerechtigung.SelectedIndexChanged, Sub() DatenAendern(True)
        AddHandler CkbIstVorgabe.CheckedChanged, Sub() DatenAendern(True)
        AddHandler CkbIstGesperrt.CheckedChanged, Sub() DatenAendern(True)
        AddHandler CkbIstGeloescht.CheckedChanged, Sub() DatenAendern(True)
        AddHandler CkbMussPasswortAendern.CheckedChanged, Sub() DatenAendern(True)
        ' Clicking a caption puts the caret at the end of its text box and focuses it, so the user
        ' can continue typing where the text ends.
        AddHandler LblBenutzername.Click, Sub()
                                              TxtBenutzername.Select(TxtBenutzername.Text.Length, 0)
                                              TxtBenutzername.Select()
                                          End Sub
        AddHandler LblPasswort.Click, Sub()
                                          TxtPasswort.Select(TxtPasswort.Text.Length, 0)
                                          TxtPasswort.Select()
                                      End Sub
        AddHandler LblVorname.Click, Sub()
                                         TxtVorname.Select(TxtVorname.Text.Length, 0)
                                         TxtVorname.Select()
                                     End Sub
        AddHandler LblNachname.Click, Sub()
                                          TxtNachname.Select(TxtNachname.Text.Length, 0)
                                          TxtNachname.Select()
                                      End Sub
        AddHandler LblKommentar.Click, Sub()
                                           TxtKommentar.Select(TxtKommentar.Text.Length, 0)
                                           TxtKommentar.Select()
                                       End Sub
        AddHandler LblBerechtigung.Click, Sub() CboBerechtigung.Select()
        ' Refreshes LblInfo each time the panel becomes visible, because InitialisierungsErgebnis
        ' may have changed while it was hidden.
        AddHandler VisibleChanged, Sub() If Visible Then InfoTextAnzeigen()
    End Sub

    ''' <summary>
    ''' Use this rather than setting AnzeigeModus directly, so that control visibility and button
    ''' captions follow the new mode.
    ''' </summary>
    Public Sub AnzeigeModusSetzen(modus As BereichBenutzerAnzeigeModus)
        NLogger.Log.Trace("")
        AnzeigeModus = modus
        AnzeigeUmschalten()
    End Sub

    ''' <summary>
    ''' Fills CboBerechtigung from the BenutzerBerechtigung enum, keyed by each value's description
    ''' text, and preselects the first entry.
    ''' </summary>
    Private Sub BerechtigungenErstellen()
        NLogger.Log.Trace("")
        Try
            Dim dataSource = New Dictionary(Of String, BenutzerBerechtigung)
            For Each level As BenutzerBerechtigung In [Enum].GetValues(GetType(BenutzerBerechtigung))
                ' Negative enum values are left out of the list; for values -1, 0 and 1 only the
                ' descriptions of 0 and 1 would appear.
                If level > -1 Then
                    ' Dictionary.Add throws on a duplicate key, so two values with the same
                    ' description end the loop; the exception is logged and the combo box stays
                    ' unbound.
                    dataSource.Add(ToDescription(level), level)
                End If
            Next
            ' A BindingSource over a dictionary yields KeyValuePair items, so "Key" shows the
            ' description and "Value" makes SelectedValue return the enum value itself.
            CboBerechtigung.DisplayMember = "Key"
            CboBerechtigung.ValueMember = "Value"
            CboBerechtigung.DataSource = New BindingSource(dataSource, Nothing)
            CboBerechtigung.SelectedIndex = 0
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Passing True enables both OK and Cancel; passing False disables only OK and leaves Cancel as
    ''' it was. Nothing happens while HandleEvents is false.
    ''' </summary>
    Public Sub DatenAendern(aendern As Boolean)
        If HandleEvents Then
            If aendern Then
                BtnOK.Enabled = True
                BtnCancel.Enabled = True
            Else
                BtnOK.Enabled = False
            End If
            If Not AnzeigeModus = BereichBenutzerAnzeigeModus.Login Then DatenGeaendert = aendern
        End If
    End Sub

    ''' <summary>
    ''' Text priority: an explicit non-empty argument wins; otherwise, when InitialisierungsErgebnis
    ''' compares as False and its message contains "Benutzer", that message is shown followed by a
    ''' blank line and InfoDefaultText; otherwise InfoDefaultText alone.
    ''' </summary>
    Public Sub InfoTextAnzeigen(Optional infoText As String = "")
        NLogger.Log.Trace("")
        If Not infoText = "" Then
            LblInfo.Text = infoText
        ElseIf InitialisierungsErgebnis = False AndAlso
                InitialisierungsErgebnis.Message.Contains("Benutzer") Then
            LblInfo.Text = InitialisierungsErgebnis.Message & vbNewLine & vbNewLine & InfoDefaultText
        Else
            LblInfo.Text = InfoDefaultText
        End If
    End Sub

    ''' <summary>
    ''' Clears the controls, then copies the user returned by AngezeigterBenutzer into them; because
    ''' DatenLeeren sets the backing field to Nothing, that getter falls back to AktuellerBenutzer.
    ''' Load errors are shown in a dialog rather than only logged, and OK is disabled at the end so
    ''' the freshly loaded state counts as unchanged.
    ''' </summary>
    Public Sub DatenLaden()
        NLogger.Log.Trace("")
        Try
            HandleEvents = False
            DatenLeeren()
            If Not AngezeigterBenutzer Is Nothing Then
                TxtBenutzername.Text = AngezeigterBenutzer.Benutzername
                ' The box receives the stored password as held in the user object; DatenSpeichern
                ' compares the box text against this same value to tell whether the password was
                ' edited.
                TxtPasswort.Text = AngezeigterBenutzer.Passwort
                TxtVorname.Text = AngezeigterBenutzer.Vorname
                TxtNachname.Text = AngezeigterBenutzer.Nachname
                TxtKommentar.Text = AngezeigterBenutzer.Kommentar
                ' The standard permission is selected first and then replaced by the user's own
                ' permission.
                CboBerechtigung.SelectedValue = ProgrammVerwaltung.StandardBenutzerBerechtigung
                CboBerechtigung.SelectedValue = AngezeigterBenutzer.Berechtigung
                CkbIstVorgabe.Checked = AngezeigterBenutzer.IstVorgabe
                CkbIstGesperrt.Checked = AngezeigterBenutzer.IstGesperrt
                CkbIstGeloescht.Checked = AngezeigterBenutzer.IstGeloescht
                CkbMussPasswortAendern.Checked = AngezeigterBenutzer.MussPasswortAendern
            End If
        Catch ex As Exception
            AuswahlDialog.SingleUse("Fehler beim Laden des Benutzers: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            HandleEvents = True
        End Try
        DatenAendern(False)
    End Sub

    ''' <summary>
    ''' Besides blanking every text box and check box, this sets AngezeigterBenutzer to Nothing.
    ''' CboBerechtigung keeps its selection.
    ''' </summary>
    Public Sub DatenLeeren()
        NLogger.Log.Trace("")
        Try
            HandleEvents = False
            AngezeigterBenutzer = Nothing
            TxtBenutzername.Text = ""
            TxtPasswort.Text = ""
            TxtVorname.Text = ""
            TxtNachname.Text = ""
            TxtKommentar.Text = ""
            CkbIstVorgabe.Checked = False
            CkbIstGesperrt.Checked = False
            CkbIstGeloescht.Checked = False
            CkbMussPasswortAendern.Checked = False

        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            HandleEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns a ReturnValue that becomes False only when an exception is caught; the validation
    ''' stops and declined dialogs leave it at True with an empty message. Exit Try ends the attempt
    ''' early but still runs Finally, which restores the cursor.
    ''' </summary>
    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(True, "")
        Dim nurLaden As Boolean = False
        Dim benutzerGeaendert As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        Try
            If AngezeigterBenutzer Is Nothing Then
                AngezeigterBenutzer = New Benutzer
            End If
            If TxtBenutzername.Text.Trim = "" Then
                AuswahlDialog.SingleUse("Der Benutzername darf nicht leer sein.", MsgBoxStyle.Exclamation, "Fehler")
                Exit Try
            End If
            ' An empty password is accepted only when Windows logins serve as usernames, because
            ' then a password is generated on save.
            If Not WindowsLoginsSindUsernamen AndAlso TxtPasswort.Text.Trim = "" Then
                AuswahlDialog.SingleUse("Das Passwort darf nicht leer sein.", MsgBoxStyle.Exclamation, "Fehler")
                Exit Try
            End If
            ' Start LOGIN
            Dim resultLogin As New ReturnValue(False, "")
            If AnzeigeModus = BereichBenutzerAnzeigeModus.Login Then
                ' Benutzer laden
                resultLogin = AngezeigterBenutzer.LadenAusDB(TxtBenutzername.Text, Benutzer.PasswortVerschluesseln(TxtPasswort.Text), Not WindowsLoginsSindUsernamen)
                If resultLogin = False Then
                    ' An unknown username offers registration only when
                    ' BenutzerRegistrierungErlauben is set; choosing Ja switches to Erstellen mode
                    ' and lets the save block below create the user from the entered fields.
                    If AngezeigterBenutzer.LoginStatus = BenutzerLoginStatus.FehlerNichtGefunden And BenutzerRegistrierungErlauben Then
                        Dim auswahl As String = AuswahlDialog.SingleUse("Der Benutzer konnte nicht angemeldet werden. Möchten Sie versuchen einen neuen Benutzer mit den angegebenen Daten anzulegen?", New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Neu?")
                        If auswahl = "Ja" Then
                            benutzerGeaendert = True
                            AnzeigeModus = BereichBenutzerAnzeigeModus.Erstellen
                        End If
                    Else
                        AuswahlDialog.SingleUse("Der Benutzer konnte nicht angemeldet werden: " & resultLogin.Message, MsgBoxStyle.OkOnly, "")
                    End If
                ElseIf AngezeigterBenutzer.MussPasswortAendern Then
                    ' Passwort Ändern
                    AuswahlDialog.SingleUse("Sie müssen jetzt Ihr Passwort ändern!" & vbNewLine &
                 "Bitte geben Sie folgend ein neues Passwort an, das nur Sie kennen.", MsgBoxStyle.OkOnly, "Passwort")
                    InfoTextAnzeigen("Bitte geben Sie ein neues Passwort ein!")
                    DatenLaden()
                    TxtPasswort.Text = ""
                    AnzeigeModusSetzen(BereichBenutzerAnzeigeModus.Bearbeiten)
                Else
                    ConfigurationManager.ProgrammBenutzerName = AngezeigterBenutzer.Benutzername
                    AktuellerBenutzer = AngezeigterBenutzer
                    DatenAendern(False)
                    Hauptfenster.Initialisieren(New ReturnValue(False, ""))
                End If
                ' Ende LOGIN 
            Else
                ' Start Speichern 
                If AngezeigterBenutzer.Id = 0 Then
                    Dim auswahl As String = AuswahlDialog.SingleUse("Möchten Sie wirklich einen neuen Benutzer mit den angegebenen Daten anlegen?", New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Neu?")
                    If auswahl = "Ja" Then
                        benutzerGeaendert = True
                        AnzeigeModus = BereichBenutzerAnzeigeModus.Erstellen
                    End If
                Else
                    benutzerGeaendert = True
                End If
            End If
            ' Ende Speichern 
            If benutzerGeaendert Then
                Dim neuerLogin As Boolean = False
                ' While the flag is set, the user must enter a password different from the stored
                ' one: equal encrypted values abort the save, a different value clears the flag
                ' and marks the save as a new login. Without the flag, the check box decides.
                If AngezeigterBenutzer.MussPasswortAendern Then
                    If AngezeigterBenutzer.Passwort = Benutzer.PasswortVerschluesseln(TxtPasswort.Text) Then
                        AuswahlDialog.SingleUse("Sie müssen jetzt Ihr Passwort ändern!" & vbNewLine &
                 "Bitte geben Sie ein NEUES Passwort an, das nur Sie kennen.", MsgBoxStyle.OkOnly, "Passwort")
                        Exit Try
                    Else
                        neuerLogin = True
                        AngezeigterBenutzer.MussPasswortAendern = False
                    End If
                Else
                    AngezeigterBenutzer.MussPasswortAendern = CkbMussPasswortAendern.Checked
                End If
                AngezeigterBenutzer.Benutzername = TxtBenutzername.Text
                ' With Windows logins, an empty password box gets an encrypted generated password
                ' and a filled one leaves the stored password as it is.
                If WindowsLoginsSindUsernamen Then
                    If TxtPasswort.Text.Trim = "" Then
                        AngezeigterBenutzer.Passwort = Benutzer.PasswortVerschluesseln(Benutzer.PasswortGenerieren)
                    End If
                ElseIf Not AngezeigterBenutzer.Passwort = TxtPasswort.Text Then
                    AngezeigterBenutzer.Passwort = Benutzer.PasswortVerschluesseln(TxtPasswort.Text)
                End If
                AngezeigterBenutzer.Vorname = TxtVorname.Text
                AngezeigterBenutzer.Nachname = TxtNachname.Text
                AngezeigterBenutzer.Kommentar = TxtKommentar.Text
                ' SelectedValue is the enum value because ValueMember is "Value" on the dictionary
                ' binding.
                AngezeigterBenutzer.Berechtigung = CboBerechtigung.SelectedValue
                AngezeigterBenutzer.IstVorgabe = CkbIstVorgabe.Checked
                AngezeigterBenutzer.IstGesperrt = CkbIstGesperrt.Checked
                AngezeigterBenutzer.IstGeloescht = CkbIstGeloescht.Checked
                Dim speichern As ReturnValue = AngezeigterBenutzer.SpeichernInDB()
                If speichern = True Then
                    ' Wenn möglich nur angemelden wenn die Daten mit dem geladenen Benutzer in Verbindung stehen.
                    AngezeigterBenutzer.LoginStatus = BenutzerLoginStatus.OK
                    If AnzeigeModus = BereichBenutzerAnzeigeModus.Erstellen Then AuswahlDialog.SingleUse("Der Benutzer wurde erfolgreich angelegt." &
                         vbNewLine & "Sie können sich nun als dieser Benutzer anmelden.", MsgBoxStyle.OkCancel, "Neu")
                    DatenAendern(False)
                    ' After a successful save, Login or Erstellen mode reinitialises the main
                    ' window with a True ReturnValue without setting AktuellerBenutzer, while a
                    ' forced password change in Bearbeiten mode signs the user in as
                    ' AktuellerBenutzer.
                    If AnzeigeModus = BereichBenutzerAnzeigeModus.Login Or AnzeigeModus = BereichBenutzerAnzeigeModus.Erstellen Then
                        ConfigurationManager.ProgrammBenutzerName = AngezeigterBenutzer.Benutzername
                        Hauptfenster.Initialisieren(New ReturnValue(True, ""))
                    ElseIf neuerLogin Then
                        ConfigurationManager.ProgrammBenutzerName = AngezeigterBenutzer.Benutzername
                        AktuellerBenutzer = AngezeigterBenutzer
                        Hauptfenster.Initialisieren(New ReturnValue(False, ""))
                    End If
                Else
                    AuswahlDialog.SingleUse("Der Benutzer konnte nicht gespeichert werden." & vbNewLine & speichern.Message, MsgBoxStyle.Exclamation, "Fehler")
                    ' A failed save keeps OK and Cancel enabled so the user can correct the data
                    ' and try again.
                    DatenAendern(True)
                End If
            End If
            If nurLaden Then
                Dim auswahl As String = AuswahlDialog.SingleUse("Das Programm muss neu gestartet werden, damit alle Änderungen wirksam werden. Möchten Sie das Programm jetzt neu starten?", New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Neu starten?")
                If auswahl = "Ja" Then Application.Restart()
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            result.SetValues(False, ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Speichern des Benutzers: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Signing out clears the login panels inside the three administration areas and this panel,
    ''' blanks the stored program user name, closes the open Beurteilung and reinitialises the main
    ''' window; the order matters because Initialisieren then starts from empty panels.
    ''' </summary>
    Public Sub BenutzerAbmelden()
        NLogger.Log.Trace("")
        Try
            Hauptfenster.BereichExtras1.BereichAdministrationBenutzerVerwaltung.
                BereichAdministrationAnmeldung1.DatenLeeren()
            Hauptfenster.BereichExtras1.BereichAdministrationProgrammVerwaltung.
            BereichAdministrationAnmeldung1.DatenLeeren()
            Hauptfenster.BereichExtras1.BereichAdministrationAnmeldungAbmeldung.
            BereichAdministrationAnmeldung1.DatenLeeren()
            DatenLeeren()
            ConfigurationManager.ProgrammBenutzerName = ""
            Hauptfenster.BereichBeurteilungen1.BeurteilungSchliessen()
            Hauptfenster.Initialisieren(New ReturnValue(True, ""))
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Abmelden des Benutzers: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Starts by hiding and disabling every optional control, then turns on only what the Windows
    ''' login setting, AnzeigeModus and the current user's permission allow, so no control keeps a
    ''' state from the previous mode. HandleEvents is off meanwhile because this may also fill the
    ''' username box.
    ''' </summary>
    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")
        Try
            HandleEvents = False
            TxtBenutzername.Visible = True
            LblBenutzername.Visible = True
            TxtBenutzername.Enabled = False
            TxtPasswort.Visible = False
            LblPasswort.Visible = False
            TxtPasswort.Enabled = False
            TxtVorname.Visible = False
            LblVorname.Visible = False
            TxtVorname.Enabled = False
            TxtNachname.Visible = False
            LblNachname.Visible = False
            TxtNachname.Enabled = False
            LblBenutzerRegistrierungErlaubtNicht.Visible = False
            LblWindowsLoginsSindUsernamen.Visible = False
            BtnAbmelden.Visible = False
            TxtKommentar.Visible = False
            LblKommentar.Visible = False
            TxtKommentar.Enabled = False
            CboBerechtigung.Visible = False
            LblBerechtigung.Visible = False
            CboBerechtigung.Enabled = False
            CkbIstVorgabe.Visible = False
            CkbIstVorgabe.Enabled = False
            CkbIstGesperrt.Visible = False
            CkbIstGesperrt.Enabled = False
            CkbIstGeloescht.Visible = False
            CkbIstGeloescht.Enabled = False
            CkbMussPasswortAendern.Visible = False
            CkbMussPasswortAendern.Enabled = False
            ' With Windows logins the username comes from the Windows login name and stays
            ' read-only, and the password controls stay hidden; otherwise both boxes are editable
            ' and the username box gets focus with the caret at its end.
            If WindowsLoginsSindUsernamen Then
                If TxtBenutzername.Text.Trim = "" Then
                    TxtBenutzername.Text = Benutzer.WindowsLoginNameErmitteln
                End If
                LblWindowsLoginsSindUsernamen.Visible = True
            Else
                TxtBenutzername.Enabled = True
                TxtPasswort.Visible = True
                LblPasswort.Visible = True
                TxtPasswort.Enabled = True
                TxtBenutzername.Select(TxtBenutzername.Text.Length, 0)
                TxtBenutzername.Select()
            End If
            ' Login mode shows only username and password; the other modes also show first and
            ' last name.
            If AnzeigeModus = BereichBenutzerAnzeigeModus.Login Then
                BtnOK.Text = "Login"
            Else
                TxtVorname.Visible = True
                LblVorname.Visible = True
                TxtNachname.Visible = True
                LblNachname.Visible = True
                ' In Erstellen mode name entry and both buttons follow
                ' BenutzerRegistrierungErlauben, with a label explaining when registration is not
                ' allowed.
                If AnzeigeModus = BereichBenutzerAnzeigeModus.Erstellen Then
                    LblBenutzerRegistrierungErlaubtNicht.Visible = Not BenutzerRegistrierungErlauben
                    TxtVorname.Enabled = BenutzerRegistrierungErlauben
                    TxtNachname.Enabled = BenutzerRegistrierungErlauben
                    BtnOK.Enabled = BenutzerRegistrierungErlauben
                    BtnCancel.Enabled = BenutzerRegistrierungErlauben
                    BtnOK.Text = "Registrieren"
                Else
                    LblBenutzerRegistrierungErlaubtNicht.Visible = False
                    TxtVorname.Enabled = True
                    TxtNachname.Enabled = True
                    BtnOK.Enabled = True
                    BtnOK.Text = "Speichern"
                    ' The sign-out button appears only in Bearbeiten mode of the network edition,
                    ' and there only when Windows logins are not the usernames or the current user
                    ' is a SuperUser.
                    If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And
                    (Not WindowsLoginsSindUsernamen Or
                    (Not AktuellerBenutzer Is Nothing AndAlso
                    AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser)) Then
                        BtnAbmelden.Visible = True
                    End If
                End If
                ' Only a SuperUser sees comment, permission and status check boxes; CkbIstVorgabe
                ' is shown to them but is never enabled anywhere in this method.
                If Not AktuellerBenutzer Is Nothing AndAlso AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                    ' der Superuser kann auch Vorgegebene und gelöschte Benutzer sehen... aber nicht bearbeiten
                    TxtKommentar.Visible = True
                    LblKommentar.Visible = True
                    TxtKommentar.Enabled = True
                    CboBerechtigung.Visible = True
                    LblBerechtigung.Visible = True
                    CboBerechtigung.Enabled = True
                    CkbIstVorgabe.Visible = True
                    CkbIstGesperrt.Visible = True
                    CkbIstGesperrt.Enabled = True
                    CkbIstGeloescht.Visible = True
                    CkbIstGeloescht.Enabled = True
                    CkbMussPasswortAendern.Visible = True
                    CkbMussPasswortAendern.Enabled = True
                End If
            End If

            ' Runs after all mode rules so it overrides them: for a user marked IstVorgabe the
            ' identity, permission and status controls are disabled even for a SuperUser, while
            ' the comment box keeps the state set above.
            If Not AngezeigterBenutzer Is Nothing AndAlso AngezeigterBenutzer.IstVorgabe Then
                ' Der Superuser kann angezeigte Benutzer auch sehen bleiben aber gesperrt
                TxtBenutzername.Enabled = False
                TxtVorname.Enabled = False
                TxtNachname.Enabled = False
                CboBerechtigung.Enabled = False
                CkbIstGesperrt.Enabled = False
                CkbIstGeloescht.Enabled = False
                CkbMussPasswortAendern.Enabled = False
            End If
            Refresh()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            HandleEvents = True
        End Try
    End Sub

#End Region ' Methods

End Class
