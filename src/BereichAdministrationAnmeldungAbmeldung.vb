''' <summary>
''' A user control that shows an embedded login sub-panel either as an empty login form or as a
''' locked "administrator is logged in" view. Initialisieren does one-time setup: it runs Init,
''' initializes the sub-panel and hooks VisibleChanged. After that, each time the control becomes
''' visible, or AdminAngemeldet(True) is called, LoginOderInhalteAnzeigen reads
''' Globales.AktuellerBenutzer and sets the sub-panel's texts, buttons and fields. Setup errors are
''' logged and not rethrown.
''' </summary>
Public Class BereichAdministrationAnmeldungAbmeldung

#Region "Properties (Public)"
    Public Property DatenGeaendert As Boolean = False
#End Region

#Region "Properties (Private)"
    ''' <summary>
    ''' One-time setup guard. It is set only after every setup step has finished, so a failed setup
    ''' leaves it False and the next call retries from Init.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False
#End Region


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        CtlExtender.SetOriginalAutoScrollMinSize(Me, Me.AutoScrollMinSize)

    End Sub

    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then
                Me.Init()
                Me.BereichAdministrationAnmeldung1.Initialisieren()
                AddHandlers()
                IstInitialisiert = True
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        ' VisibleChanged fires on both show and hide; BereichAdministrationAnmeldungAbmeldung_VisibleChanged
        ' refreshes only when the panel becomes visible.
        AddHandler Me.VisibleChanged, Sub() BereichAdministrationAnmeldungAbmeldung_VisibleChanged()
    End Sub

    ''' <summary>
    ''' A False argument changes nothing here; the login form returns only when
    ''' LoginOderInhalteAnzeigen runs again, for example on the next show.
    ''' </summary>
    Public Sub AdminAngemeldet(angemeldet As Boolean)
        NLogger.Log.Trace("")
        If angemeldet Then Me.LoginOderInhalteAnzeigen()
    End Sub

    Public Sub LoginOderInhalteAnzeigen()
        NLogger.Log.Trace("")
        ' Only a current user with SuperUser rights gets the logged-in view; no user, or any other
        ' Berechtigung, gets the empty login form.
        If Not Globales.AktuellerBenutzer Is Nothing AndAlso Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
            Me.BereichAdministrationAnmeldung1.LblInfo.Text =
                "Sie sind aktuell als Benutzer mit administrativen Rechten angemeldet." & vbCrLf &
                "Verwenden Sie den 'Abmelden' Button um sich vom Programm abzumelden."
            Me.BereichAdministrationAnmeldung1.BtnAbmelden.Visible = True
            ' With OK and Cancel disabled and the fields locked, Abmelden is the only usable
            ' action in this state.
            Me.BereichAdministrationAnmeldung1.BtnCancel.Enabled = False
            Me.BereichAdministrationAnmeldung1.BtnOK.Enabled = False

            If Not Globales.AktuellerBenutzer Is Nothing Then
                Me.BereichAdministrationAnmeldung1.TxtBenutzername.Text = Globales.AktuellerBenutzer.Benutzername
                Me.BereichAdministrationAnmeldung1.TxtPasswort.Text = Globales.AktuellerBenutzer.Passwort
            End If

            Me.BereichAdministrationAnmeldung1.TxtBenutzername.Enabled = False
            Me.BereichAdministrationAnmeldung1.TxtPasswort.Enabled = False

        Else
            Me.BereichAdministrationAnmeldung1.BtnAbmelden.Visible = False
            Me.BereichAdministrationAnmeldung1.BtnCancel.Enabled = True
            Me.BereichAdministrationAnmeldung1.BtnOK.Enabled = True

            ' The fields are cleared on every refresh, so earlier input does not remain when the
            ' control is shown again.
            Me.BereichAdministrationAnmeldung1.TxtBenutzername.Text = ""
            Me.BereichAdministrationAnmeldung1.TxtPasswort.Text = ""

            Me.BereichAdministrationAnmeldung1.TxtBenutzername.Enabled = True
            Me.BereichAdministrationAnmeldung1.TxtPasswort.Enabled = True

        End If
    End Sub

    Private Sub BereichAdministrationAnmeldungAbmeldung_VisibleChanged()
        If Visible Then Me.LoginOderInhalteAnzeigen()
    End Sub

End Class
