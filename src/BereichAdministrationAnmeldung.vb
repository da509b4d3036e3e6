''' <summary>
''' Provides a panel where an administrator enters credentials to switch the current user to a
''' SuperUser account, and where that session can be ended again. Initialisieren wires the button
''' and key handlers once and reloads the fields on every call. DatenSpeichern checks the
''' credentials, sets the global user on success and raises AdminAnmeldeversuch. The class handles
''' that event itself in AdminAnmelden to refresh other areas of the main window. AdminSitzungAktiv
''' controls whether the logout button stays visible across reloads, and AdminAbmelden clears the
''' login panels in three admin areas before reinitialising the main window.
''' </summary>
Public Class BereichAdministrationAnmeldung
    Inherits Basiselement

#Region "Konstruktor"

#End Region 'Konstruktor

#Region "Properties"
    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Set only by a successful SuperUser login in DatenSpeichern and cleared by DatenLeeren; it
    ''' decides whether BtnAbmelden is shown after a reload.
    ''' </summary>
    Private AdminSitzungAktiv As Boolean = False
#End Region

#Region "Events"
    ''' <summary>
    ''' True only when the attempt ended in a SuperUser login; False covers both wrong credentials
    ''' and a valid user without SuperUser rights.
    ''' </summary>
    Public Class AdminAnmeldeversuchEventArgs
        Inherits EventArgs
        Public ReadOnly Property IstErfolgreicheAdminAnmeldung As Boolean
        Public Sub New(ByVal _IstErfolgreicheAdminAnmeldung As Boolean)
            Me.IstErfolgreicheAdminAnmeldung = _IstErfolgreicheAdminAnmeldung
        End Sub
    End Class
    Public Event AdminAnmeldeversuch(ByVal sender As Object, ByVal e As AdminAnmeldeversuchEventArgs)
#End Region 'Events

#Region "Initialisierung"

    Private Property IstInitialisiert As Boolean = False

    ''' <summary>
    ''' The first call builds the control, loads data and wires handlers; later calls only reload,
    ''' so handlers are attached once and each click or key press triggers one action. Errors are
    ''' logged, not shown.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If IstInitialisiert = False Then
                Init()
                DatenLaden()
                AddHandlers()
                IstInitialisiert = True
            Else
                DatenLaden()
            End If
        Catch ex As Exception
            NLogger.Log.[Error](ex)
        End Try
    End Sub

#End Region

#Region "Methoden"
    ''' <summary>
    ''' Mouse click and the Enter key on each button reach the same action, and Enter in the
    ''' password box also submits.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        AddHandler Me.BtnOK.MouseClick, AddressOf DatenSpeichern
        AddHandler Me.BtnOK.KeyUp, Sub(sender As Object, e As System.Windows.Forms.KeyEventArgs)
                                       If e.KeyValue = Keys.Enter Then
                                           DatenSpeichern()
                                       End If
                                   End Sub
        AddHandler Me.BtnCancel.MouseClick, AddressOf DatenLaden
        AddHandler Me.BtnCancel.KeyUp, Sub(sender As Object, e As System.Windows.Forms.KeyEventArgs)
                                           If e.KeyValue = Keys.Enter Then
                                               DatenLaden()
                                           End If
                                       End Sub
        AddHandler Me.BtnAbmelden.MouseClick, AddressOf AdminAbmelden
        AddHandler Me.BtnAbmelden.KeyUp, Sub(sender As Object, e As System.Windows.Forms.KeyEventArgs)
                                               If e.KeyValue = Keys.Enter Then
                                                   AdminAbmelden()
                                               End If
                                           End Sub
        ' The class subscribes to its own event, so AdminAnmelden runs synchronously inside each
        ' RaiseEvent in DatenSpeichern, before the confirmation dialog appears.
        AddHandler Me.AdminAnmeldeversuch, AddressOf Me.AdminAnmelden
        AddHandler TxtPasswort.KeyUp, Sub(ByVal sender As Object, ByVal e As KeyEventArgs)
                                          If e.KeyCode = Keys.Enter Then
                                              ' Marks the Enter key as handled so the text box
                                              ' does not process it further.
                                              e.Handled = True
                                              DatenSpeichern()
                                          End If
                                      End Sub
    End Sub

    ''' <summary>
    ''' DatenLeeren resets the session flag to False, so it is saved and restored around the call;
    ''' with an active session the fields are emptied but the logout button stays visible.
    ''' </summary>
    Public Sub DatenLaden()
        NLogger.Log.Trace("")
        Dim SitzungAktiv As Boolean = AdminSitzungAktiv
        DatenLeeren()
        AdminSitzungAktiv = SitzungAktiv
        Me.BtnAbmelden.Visible = SitzungAktiv
    End Sub

    ''' <summary>
    ''' Runs for every attempt, successful or not: the three admin areas first refresh their view.
    ''' Only on success are the user settings switched to edit mode and the company, assessment and
    ''' update areas toggled.
    ''' </summary>
    Private Sub AdminAnmelden(sender As Object, e As AdminAnmeldeversuchEventArgs)
        NLogger.Log.Trace("")
        Hauptfenster.BereichExtras1.BereichAdministrationBenutzerVerwaltung.LoginOderInhalteAnzeigen()
        Hauptfenster.BereichExtras1.BereichAdministrationProgrammVerwaltung.LoginOderInhalteAnzeigen()
        Hauptfenster.BereichExtras1.BereichAdministrationAnmeldungAbmeldung.LoginOderInhalteAnzeigen()
        If e.IstErfolgreicheAdminAnmeldung Then
            Hauptfenster.BereichExtras1.BereichEinstellungenBenutzer.InfoTextAnzeigen("Sie sind explizit als Benutzer mit administrativen Rechten angemeldet.")
            Hauptfenster.BereichExtras1.BereichEinstellungenBenutzer.AnzeigeModusSetzen(BereichEinstellungenBenutzer.BereichBenutzerAnzeigeModus.Bearbeiten)
            Hauptfenster.BereichUnternehmen1.AnzeigeUmschalten()
            Hauptfenster.BereichBeurteilungen1.AnzeigeUmschalten()
            Hauptfenster.BereichExtras1.BereichAktualisierungen.AnzeigeUmschalten()

            Dim Sec As Boolean = Globales.AktuellerBetriebsmodus
        End If
    End Sub

    ''' <summary>
    ''' Clears the login panels embedded in the three admin areas and the stored program user name,
    ''' closes an open assessment, then reinitialises the main window with a successful return
    ''' value.
    ''' </summary>
    Public Sub AdminAbmelden()
        NLogger.Log.Trace("")

        Hauptfenster.BereichExtras1.BereichAdministrationBenutzerVerwaltung.BereichAdministrationAnmeldung1.DatenLeeren()
        Hauptfenster.BereichExtras1.BereichAdministrationProgrammVerwaltung.BereichAdministrationAnmeldung1.DatenLeeren()
        Hauptfenster.BereichExtras1.BereichAdministrationAnmeldungAbmeldung.BereichAdministrationAnmeldung1.DatenLeeren()
        ConfigurationManager.ProgrammBenutzerName = ""

        Hauptfenster.BereichBeurteilungen1.BeurteilungSchliessen()

        Hauptfenster.Initialisieren(New ReturnValue(True, ""))
    End Sub


    ''' <summary>
    ''' Resets fields, hint text and session state; a failure is logged and shown as a critical
    ''' dialog.
    ''' </summary>
    Public Sub DatenLeeren()
        NLogger.Log.Trace("")
        Try

            Me.TxtBenutzername.Text = ""
            Me.TxtPasswort.Text = ""
            Me.LblInfo.Text = "Geben Sie hier die Zugangsdaten eines Benutzers mit administrativen Rechten ein, um zu diesem Benutzer zu wechseln."
            Me.BtnAbmelden.Visible = False
            AdminSitzungAktiv = False
        Catch ex As Exception
            NLogger.Log.[Error](ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Einstellungen: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Public Sub DatenSpeichern()
        NLogger.Log.Trace("")
        Try
            Dim LoginRoh As New Benutzer

            ' The password is encrypted with Benutzer.PasswortVerschluesseln before the lookup,
            ' and the resulting ReturnValue is compared directly with True.
            Dim NeuerLogin As ReturnValue = LoginRoh.LadenAusDB(Me.TxtBenutzername.Text, Benutzer.PasswortVerschluesseln(Me.TxtPasswort.Text), True)
            If NeuerLogin = True Then
                ' Only SuperUser permission replaces the global current user; a valid login with
                ' lower rights counts as a failed admin login and leaves the current user
                ' unchanged.
                If LoginRoh.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
                    Globales.AktuellerBenutzer = LoginRoh
                    ' Reloads the user settings so they show the new global user before the event
                    ' handler switches them to edit mode.
                    Hauptfenster.BereichExtras1.BereichEinstellungenBenutzer.DatenLaden()
                    Me.BtnAbmelden.Visible = True
                    AdminSitzungAktiv = True

                    ' Login-Dialog schließen:
                    RaiseEvent AdminAnmeldeversuch(Me, New AdminAnmeldeversuchEventArgs(True))

                    AuswahlDialog.SingleUse("Sie sind nun als administrativer Benutzer '" & Globales.AktuellerBenutzer.Benutzername & "' angemeldet.", MsgBoxStyle.OkOnly, "Anmeldung")
                Else
                    ' Login-Dialog schließen:
                    RaiseEvent AdminAnmeldeversuch(Me, New AdminAnmeldeversuchEventArgs(False))
                    AuswahlDialog.SingleUse("Sie konnten nicht als administrativer Benutzer angemeldet werden.", MsgBoxStyle.OkOnly, "Anmeldung")
                End If

            Else
                ' Login-Dialog schließen:
                RaiseEvent AdminAnmeldeversuch(Me, New AdminAnmeldeversuchEventArgs(False))
                ' With JV_DEBUG_DEV set, the message from the lookup is appended to the dialog;
                ' otherwise only a generic text is shown.
                If Globales.JV_DEBUG_DEV Then
                    AuswahlDialog.SingleUse("Sie konnten nicht angemeldet werden: " & vbCrLf & "[JV_DEBUG_DEV] " & NeuerLogin.Message, MsgBoxStyle.OkOnly, "Anmeldung")
                Else
                    AuswahlDialog.SingleUse("Sie konnten nicht angemeldet werden.", MsgBoxStyle.OkOnly, "Anmeldung")
                End If

            End If
        Catch ex As Exception
            ' Exceptions from the lookup or from the synchronously run event handlers end up here
            ' and are shown as a critical dialog.
            AuswahlDialog.SingleUse("Fehler beim Speichern der Einstellungen: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub


#End Region

End Class
