''' <summary>
''' A WinForms user control for viewing and editing the base data of one KatalogVersion held in
''' AngezeigteVersion: its name, version stand, comment, status values and lock holder.
''' Initialisieren runs once, on handle creation. It fills the status combos, loads the version into
''' the controls through DatenLaden and only then wires the event handlers, so the load does not
''' count as a user edit. AnzeigeUmschalten enables or disables controls from the user's rights, the
''' operating mode, and the version's status and lock state. DatenSpeichern, SperrenEntsperren and
''' DatensatzLoeschen write through the KatalogVersion and set DatenExternNeuLaden so the host knows
''' to reload. HandleEvents is the shared switch that decides whether change notifications reach the
''' OK/Cancel buttons.
''' </summary>
Public Class KatalogVersionBasisdaten
    ''' <summary>
    ''' Mirrors the enabled state of the OK/Cancel buttons. It is only written through DatenAendern,
    ''' and therefore only while HandleEvents is on.
    ''' </summary>
    Public DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Set to True after any save, lock or delete attempt that got past input checks. Nothing in
    ''' this class resets it, so the host must read it and clear it.
    ''' </summary>
    Public DatenExternNeuLaden As Boolean = False
    ''' <summary>
    ''' Must be assigned before the handle is created for Initialisieren to show it; when it is
    ''' Nothing, DatenLaden leaves every field empty and AnzeigeUmschalten locks a normal user out
    ''' of everything.
    ''' </summary>
    Public AngezeigteVersion As KatalogVersion = Nothing
    ''' <summary>
    ''' Guards Initialisieren so that recreating the handle neither re-binds the combos nor attaches
    ''' the event handlers a second time.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False
    ''' <summary>
    ''' While False, DatenAendern ignores every call. Initialisieren switches it on before
    ''' DatenLaden, and the AktivStatus handler turns it off briefly while it puts back a refused
    ''' selection.
    ''' </summary>
    Public Property HandleEvents As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' The order matters. The combos must have a data source before DatenLaden sets SelectedValue,
    ''' HandleEvents must be on so DatenLaden's closing DatenAendern call takes effect, and the
    ''' handlers are added last so that filling the text boxes during the load does not mark the
    ''' data as changed.
    ''' </summary>
    Public Sub Initialisieren() Handles Me.HandleCreated 'Durch Verwendung von IstInitialisiert, um mehrfache Initialisierung zu verhindern.
        NLogger.Log.Trace("")

        If Not Me.IstInitialisiert Then

            Me.Init()

            Me.AktivStatusAuswahlBefuellen()
            Me.BearbeitungsStatusAuswahlBefuellen()

            Me.HandleEvents = True

            Me.DatenLaden()

            Me.AddHandlers()

            Me.IstInitialisiert = True

        End If


    End Sub

    Private Sub AddHandlers()
        ' Saving is reachable both by mouse click and by releasing Enter while the button has
        ' focus; the returned ReturnValue is discarded, since DatenSpeichern reports to the user
        ' itself.
        AddHandler BtnOK.MouseClick, Sub(a, b) Me.DatenSpeichern()
        AddHandler BtnOK.KeyUp,
    Sub(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Me.DatenSpeichern()
        End If
    End Sub

        AddHandler BtnCancel.MouseClick, Sub()
                                         End Sub
        AddHandler BtnCancel.KeyUp,
    Sub(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
        End If
    End Sub
        ' Deletion uses the same click or Enter pattern; DatensatzLoeschen asks for confirmation
        ' itself.
        AddHandler BtnLoeschen.MouseClick, Sub(a, b) Me.DatensatzLoeschen()
        AddHandler BtnLoeschen.KeyUp,
    Sub(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Me.DatensatzLoeschen()
        End If
    End Sub
        ' Each edit to a field passes True to DatenAendern, which enables OK/Cancel only while
        ' HandleEvents is on.
        AddHandler TxtBezeichnung.TextChanged, Sub(a, b) Me.DatenAendern(True)
        AddHandler NumVersionsStand.ValueChanged, Sub(a, b) Me.DatenAendern(True)
        AddHandler TxtKommentar.TextChanged, Sub(a, b) Me.DatenAendern(True)
        ' Status changes are checked only in Redaktion mode; in every other mode a new selection
        ' neither triggers prompts nor marks the data as changed.
        AddHandler CboAktivStatus.SelectedIndexChanged,
    Sub()
        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
            Try
                Dim StatusAendern As Boolean = False
                ' In the JV_DEBUG_DEV build a SuperUser skips the whole transition table below,
                ' and any selected status is accepted at once.
                If Globales.JV_DEBUG_DEV AndAlso Globales.AktuellerBenutzer IsNot Nothing AndAlso
                   Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
                    StatusAendern = True
                End If

                ' With no loaded version, any selection is accepted (else branch). Otherwise the
                ' stored status and the chosen status pick a case: a move to the same status is a
                ' no-op, moves that the table allows need a "Ja" confirmation, and backward moves
                ' are refused with a message.
                If Me.AngezeigteVersion IsNot Nothing AndAlso Not StatusAendern Then
                    Select Case Me.AngezeigteVersion.AktivStatus
                        Case Globales.AktivStatus.Neu
                            Select Case Me.CboAktivStatus.SelectedValue
                                Case Globales.AktivStatus.Neu
                                    StatusAendern = False
                                Case Globales.AktivStatus.Aktuell
                                    ' Neu to Aktuell needs an explicit "Ja"; the dialog's default
                                    ' button and its cancel answer are both "Abbrechen", so
                                    ' closing it keeps the old status.
                                    If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie diese Katalog-Version AKTIVIEREN wollen?" & vbCrLf & "Hierbei wird auch die aktuell aktive Version deaktiviert." & vbCrLf & "Diese Aktion kann nicht rückgängig gemacht werden!",
                                                               New List(Of String) From {"Ja", "Abbrechen"}, "", "Abbrechen", "Statuswechsel?") = "Ja" Then
                                        StatusAendern = True
                                    Else
                                        StatusAendern = False
                                    End If
                                Case Globales.AktivStatus.Alt
                                    If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie diese NEUE Katalog-Version ARCHIVIEREN wollen?" & vbCrLf & "Diese Aktion kann nicht rückgängig gemacht werden!",
                                                               New List(Of String) From {"Ja", "Abbrechen"}, "", "Abbrechen", "Statuswechsel?") = "Ja" Then
                                        StatusAendern = True
                                    Else
                                        StatusAendern = False
                                    End If
                            End Select

                        Case Globales.AktivStatus.Aktuell
                            Select Case Me.CboAktivStatus.SelectedValue
                                Case Globales.AktivStatus.Neu
                                    StatusAendern = False
                                    ' Aktuell back to Neu is refused. A SuperUser gets
                                    ' OK/Ignorieren with OK as the default, and any answer other
                                    ' than "OK" lets the change through.
                                    Dim Meldung As String = "Eine bereits veröffentlichte Katalog-Version kann nicht mehr ""in Bearbeitung"" sein." & vbCrLf & "Erstellen Sie ggf. eine Kopie dieser Version und bearbeiten diese."
                                    If Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
                                        If AuswahlDialog.SingleUse(Meldung, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Statuswechsel?") <> "OK" Then
                                            StatusAendern = True
                                        End If
                                    Else
                                        ' A normal user only sees the information box, and
                                        ' StatusAendern stays False, so the selection is reverted
                                        ' below.
                                        AuswahlDialog.SingleUse(Meldung, MsgBoxStyle.Information, "Statuswechsel nicht möglich")
                                    End If
                                Case Globales.AktivStatus.Aktuell
                                    StatusAendern = False
                                Case Globales.AktivStatus.Alt
                                    ' Aktuell to Alt is a one-way archive step and is allowed only
                                    ' after "Ja".
                                    If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie diese Katalog-Version ARCHIVIEREN wollen?" & vbCrLf & "Diese Aktion kann nicht rückgängig gemacht werden!",
                                                               New List(Of String) From {"Ja", "Abbrechen"}, "", "Abbrechen", "Statuswechsel?") = "Ja" Then
                                        StatusAendern = True
                                    Else
                                        StatusAendern = False
                                    End If
                            End Select

                        Case Globales.AktivStatus.Alt
                            Select Case Me.CboAktivStatus.SelectedValue
                                Case Globales.AktivStatus.Neu
                                    StatusAendern = False
                                    ' From Alt both Neu and Aktuell are refused in the same way as
                                    ' Aktuell to Neu; only a SuperUser can override with
                                    ' "Ignorieren".
                                    Dim Meldung As String = "Eine bereits archivierte Katalog-Version kann nicht mehr ""in Bearbeitung"" sein." & vbCrLf & "Erstellen Sie ggf. eine Kopie dieser Version und bearbeiten diese."
                                    If Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
                                        If AuswahlDialog.SingleUse(Meldung, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Statuswechsel?") <> "OK" Then
                                            StatusAendern = True
                                        End If
                                    Else
                                        AuswahlDialog.SingleUse(Meldung, MsgBoxStyle.Information, "Statuswechsel nicht möglich")
                                    End If
                                Case Globales.AktivStatus.Aktuell
                                    StatusAendern = False
                                    Dim Meldung As String = "Eine bereits archivierte Katalog-Version kann nicht mehr reaktiviert werden." & vbCrLf & "Erstellen Sie ggf. eine Kopie dieser Version und bearbeiten diese."
                                    If Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
                                        If AuswahlDialog.SingleUse(Meldung, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Statuswechsel?") <> "OK" Then
                                            StatusAendern = True
                                        End If
                                    Else
                                        AuswahlDialog.SingleUse(Meldung, MsgBoxStyle.Information, "Statuswechsel nicht möglich")
                                    End If
                                Case Globales.AktivStatus.Alt
                                    StatusAendern = False
                            End Select
                    End Select
                Else
                    StatusAendern = True
                End If

                ' An accepted change only marks the form as dirty; nothing is written until
                ' DatenSpeichern runs.
                If StatusAendern Then
                    Me.DatenAendern(True)
                Else
                    ' Events are muted so that putting the stored status back does not mark the
                    ' form as changed. The SelectedIndexChanged raised by this assignment
                    ' re-enters the handler, hits the same-status case and changes nothing.
                    Me.HandleEvents = False
                    Me.CboAktivStatus.SelectedValue = Me.AngezeigteVersion.AktivStatus
                End If

            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            ' Restored after the try block so that an exception during the dialogs cannot leave
            ' change tracking switched off.
            Me.HandleEvents = True
        End If
    End Sub
        AddHandler CboBearbeitungsstatus.SelectedIndexChanged, Sub(a, b) Me.DatenAendern(True)

        ' Clicking a label puts the caret at the end of the text and focuses the field, so typing
        ' appends.
        AddHandler LblBezeichnung.Click, Sub()
                                             TxtBezeichnung.Select(TxtBezeichnung.Text.Length, 0)
                                             TxtBezeichnung.Select()
                                         End Sub
        AddHandler LblVersionsnummer.Click, Sub()
                                                NumVersionsStand.Select()
                                            End Sub
        AddHandler LblKommentar.Click, Sub()
                                           TxtKommentar.Select(TxtKommentar.Text.Length, 0)
                                           TxtKommentar.Select()
                                       End Sub
        AddHandler LblBearbeitungsstatus.Click, Sub() Me.CboBearbeitungsstatus.Select()
        AddHandler LblGesperrtDurch.Click, Sub() Me.CboGesperrtDurch.Select()

        ' The lock button passes the chosen user on, or clears the lock, via SperrenEntsperren, by
        ' click or Enter.
        AddHandler BtnSperre.MouseClick, Sub(a, b) Me.SperrenEntsperren()
        AddHandler BtnSperre.KeyUp,
    Sub(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Me.SperrenEntsperren()
        End If
    End Sub

    End Sub

    ''' <summary>
    ''' Both buttons follow the same flag. For example, after a successful load of a saved record,
    ''' DatenLaden passes False, so OK and Cancel stay disabled until the first edit passes True.
    ''' </summary>
    Public Sub DatenAendern(aendern As Boolean)
        If Me.HandleEvents Then
            If aendern Then
                Me.BtnOK.Enabled = True
                Me.BtnCancel.Enabled = True
            Else
                Me.BtnOK.Enabled = False
                Me.BtnCancel.Enabled = False
            End If

            Me.DatenGeaendert = aendern
        End If
    End Sub

    ''' <summary>
    ''' Builds display text to enum value pairs from each AktivStatus value through ToDescription,
    ''' and binds them so SelectedValue returns the enum. Two values with the same description would
    ''' make Dictionary.Add throw; the error is only logged and the combo stays unbound.
    ''' </summary>
    Public Sub AktivStatusAuswahlBefuellen()
        NLogger.Log.Trace("")
        Dim AuswahlAktivStatus As Dictionary(Of String, Globales.AktivStatus)
        Try
            AuswahlAktivStatus = New Dictionary(Of String, Globales.AktivStatus)
            For Each Stat As Globales.AktivStatus In [Enum].GetValues(GetType(Globales.AktivStatus))
                AuswahlAktivStatus.Add(Globales.ToDescription(Stat), Stat)
            Next
            ' DisplayMember and ValueMember are set before DataSource, so the binding picks up Key
            ' and Value directly.
            Me.CboAktivStatus.DisplayMember = "Key"
            Me.CboAktivStatus.ValueMember = "Value"
            Me.CboAktivStatus.DataSource = New BindingSource(AuswahlAktivStatus, Nothing)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The same pattern as for AktivStatus: each Bearbeitungsstatus value is shown by its
    ''' description and selected by its enum value.
    ''' </summary>
    Public Sub BearbeitungsStatusAuswahlBefuellen()
        NLogger.Log.Trace("")
        Dim AuswahlBearbeitungsstatus As Dictionary(Of String, Globales.Bearbeitungsstatus)
        Try
            AuswahlBearbeitungsstatus = New Dictionary(Of String, Globales.Bearbeitungsstatus)
            For Each Stat As Globales.Bearbeitungsstatus In [Enum].GetValues(GetType(Globales.Bearbeitungsstatus))
                AuswahlBearbeitungsstatus.Add(Globales.ToDescription(Stat), Stat)
            Next
            Me.CboBearbeitungsstatus.DisplayMember = "Key"
            Me.CboBearbeitungsstatus.ValueMember = "Value"
            Me.CboBearbeitungsstatus.DataSource = New BindingSource(AuswahlBearbeitungsstatus, Nothing)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every control is cleared first, so a Nothing version, or an exception partway through,
    ''' leaves empty fields rather than values from the previous record.
    ''' </summary>
    Public Sub DatenLaden()
        NLogger.Log.Trace("")

        Try
            Me.TxtBezeichnung.Text = ""
            Me.TxtVersionsnummer.Text = ""
            ' The minimum is lowered to 0 before any value is set, because a minimum raised for a
            ' previous record would reject a smaller version stand here.
            Me.NumVersionsStand.Minimum = 0
            Me.NumVersionsStand.Value = Me.NumVersionsStand.Minimum
            Me.TxtKommentar.Text = ""
            Me.CboBearbeitungsstatus.SelectedIndex = -1
            Me.CboAktivStatus.SelectedIndex = -1
            Me.TxtErstelltAm.Text = ""
            Me.TxtErstelltDurch.Text = ""
            Me.TxtGeaendertAm.Text = ""
            Me.TxtGeaendertDurch.Text = ""
            Me.TxtGesperrtAm.Text = ""
            Me.CboGesperrtDurch.SelectedIndex = -1

            If Me.AngezeigteVersion IsNot Nothing Then

                Me.TxtBezeichnung.Text = Me.AngezeigteVersion.Bezeichnung
                Me.TxtVersionsnummer.Text = Me.AngezeigteVersion.VersionsNummer
                ' Version stand from the stored text. "3" gives 3 and "0" gives 1. "3a" is not
                ' numeric and keeps the start value 1. "2.5" passes IsNumeric, but
                ' Integer.TryParse fails and writes 0 into zahl, which the floor then raises to 1.
                Dim zahl As Integer = 1
                If IsNumeric(Me.AngezeigteVersion.VersionsNummer) Then
                    Integer.TryParse(Me.AngezeigteVersion.VersionsNummer, zahl)
                    If zahl < 1 Then
                        zahl = 1
                    End If
                End If
                Me.NumVersionsStand.Value = zahl
                ' For a normal user the current stand becomes the lower limit of the number field,
                ' so a stored 4 can be raised but never saved lower; a SuperUser keeps the minimum
                ' of 0.
                If Globales.AktuellerBenutzer.Berechtigung <> Globales.BenutzerBerechtigung.SuperUser Then
                    Me.NumVersionsStand.Minimum = Me.NumVersionsStand.Value 'Verhindern, dass die Version weniger gesetzt werden kann als vorher, nur Super-benutzer darf die Daten "hacken"
                End If
                Me.TxtKommentar.Text = Me.AngezeigteVersion.Kommentar

                Me.CboBearbeitungsstatus.SelectedValue = Me.AngezeigteVersion.Bearbeitungsstatus

                Me.CboAktivStatus.SelectedValue = Me.AngezeigteVersion.AktivStatus

                If Me.AngezeigteVersion.ErstelltAm.HasValue Then
                    Me.TxtErstelltAm.Text = Me.AngezeigteVersion.ErstelltAm.Value.ToString("dd.MM.yyyy  HH:mm")
                End If
                ' The creator and last editor are shown by name, resolved from the stored user ids
                ' through the user list.
                Me.TxtErstelltDurch.Text = Benutzer.BenutzerlisteNameZuIdErmitteln(Me.AngezeigteVersion.ErstelltDurchBenutzerId)

                If Me.AngezeigteVersion.GeaendertAm.HasValue Then
                    Me.TxtGeaendertAm.Text = Me.AngezeigteVersion.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm")
                End If

                Me.TxtGeaendertDurch.Text = Benutzer.BenutzerlisteNameZuIdErmitteln(Me.AngezeigteVersion.GeaendertDurchBenutzerId)

                ' Fills the lock combo first, because the GesperrtAm logic below checks its
                ' selected value.
                Me.GesperrtDurchAuswahlBefuellen()
                ' A stored lock time is shown as it is. If none is stored but the combo selected a
                ' user, which GesperrtDurchAuswahlBefuellen always tries to do, the in-memory
                ' version gets the current time as its lock time; it is only persisted by a later
                ' save.
                If Me.AngezeigteVersion.GesperrtAm.HasValue Then
                    Me.TxtGesperrtAm.Text = Me.AngezeigteVersion.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm")
                ElseIf Me.CboGesperrtDurch.SelectedValue IsNot Nothing Then
                    Me.AngezeigteVersion.GesperrtAm = Date.Now
                    Me.TxtGesperrtAm.Text = Me.AngezeigteVersion.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm")
                End If

                ' Leaves the caret at the end of the comment and focuses it, as the label click
                ' handler does.
                Me.TxtKommentar.Select(Me.TxtKommentar.Text.Length, 0)
                Me.TxtKommentar.Select()


            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Daten: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try

        ' Runs after the try block, so the control permissions are updated even when loading
        ' failed.
        Me.AnzeigeUmschalten()

        ' A version that has never been saved (Id 0) starts as changed, so OK is enabled at once;
        ' a stored one starts clean.
        If Me.AngezeigteVersion IsNot Nothing AndAlso Me.AngezeigteVersion.Id = 0 Then
            Me.DatenAendern(True)
        Else
            Me.DatenAendern(False)
        End If

    End Sub

    ''' <summary>
    ''' Builds the list of users the version can be handed to. It picks the catalog's branch, the
    ''' list of eligible users and the user to preselect, then binds the list keyed by user id.
    ''' </summary>
    Private Sub GesperrtDurchAuswahlBefuellen()
        NLogger.Log.Trace("")
        'Die ComboBox "CboGesperrtDurch" wird geladen. Damit alle Benutzer mit der richtigen Berechtigung und Branchenrolle ausgewählt werden können, wird für verschiedene Konstellationen unterschieden.
        Dim ObjKatalog As Katalog
        Dim Branche As Globales.Branche
        Dim BenutzerDefault As Benutzer
        Try
            ObjKatalog = Nothing
            ' Fallbacks. Without a matching catalog the branch stays Keine, so users who are not
            ' SuperUsers are checked for a role in that branch. Without a current user,
            ' Benutzer.Administrator is preselected.
            Branche = Globales.Branche.Keine
            BenutzerDefault = Benutzer.Administrator

            If Globales.AktuellerBenutzer IsNot Nothing Then
                BenutzerDefault = Globales.AktuellerBenutzer
            End If
            If Me.AngezeigteVersion IsNot Nothing Then

                ' The catalog is looked up by the version's KatalogId in the loaded
                ' Katalog.Kataloge list; if no entry matches, the branch keeps its fallback.
                ObjKatalog = (From k In Katalog.Kataloge
                              Where k.Id = Me.AngezeigteVersion.KatalogId).FirstOrDefault
                If ObjKatalog IsNot Nothing Then
                    Branche = ObjKatalog.Branche
                End If

                ' An existing lock takes priority over the current user as the preselection, built
                ' from the stored lock-holder id.
                If Me.AngezeigteVersion.GesperrtDurchBenutzerId.HasValue Then
                    BenutzerDefault = New Benutzer(Me.AngezeigteVersion.GesperrtDurchBenutzerId.Value)

                End If

            End If


            ' Keyed by user id. Dictionary.Add throws on a repeated id, which would end the method
            ' in the catch block with the combo left unbound.
            Dim AuswahlGesperrtDurch As New Dictionary(Of Integer, String)
            ' All SuperUsers are listed, whether IstVorgabe or not. Other users need at least
            ' Lesen rights and at least the Redakteur role in the catalog's branch.
            For Each Nutzer In Benutzer.BenutzerListe 'nur Bearbeitungsrechte, außer Superuser
                If Nutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser And Not Nutzer.IstVorgabe Then
                    AuswahlGesperrtDurch.Add(Nutzer.Id, Nutzer.Benutzername)
                ElseIf Nutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
                    AuswahlGesperrtDurch.Add(Nutzer.Id, Nutzer.Benutzername)
                ElseIf Nutzer.Berechtigung >= Globales.BenutzerBerechtigung.Lesen AndAlso Nutzer.BranchenRollen.RolleErmitteln(Branche) >= Globales.BenutzerRolle.Redakteur Then
                    AuswahlGesperrtDurch.Add(Nutzer.Id, Nutzer.Benutzername)
                End If
            Next

            ' Ensures that the user to be preselected is in the list, even when they fail the
            ' rights filter. For example, a lock holder who has since lost the Redakteur role is
            ' still shown, so SelectedValue below can always find its key.
            If Not AuswahlGesperrtDurch.ContainsKey(BenutzerDefault.Id) Then
                AuswahlGesperrtDurch.Add(BenutzerDefault.Id, Benutzer.BenutzerlisteNameZuIdErmitteln(BenutzerDefault.Id))
            End If

            ' Binds the list with names as display text and ids as values, so SelectedValue yields
            ' the user id that SperrenEntsperren and DatenSpeichern compare and store.
            Me.CboGesperrtDurch.DataSource = New BindingSource(AuswahlGesperrtDurch, Nothing)
            Me.CboGesperrtDurch.DisplayMember = "Value"
            Me.CboGesperrtDurch.ValueMember = "Key"

            Me.CboGesperrtDurch.SelectedValue = BenutzerDefault.Id

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works out three flags: Bearbeitbar for the text, number and processing-status fields,
    ''' Loeschbar and Sperrbar. A normal user passes several restricting checks in turn. A SuperUser
    ''' skips them and gets all three later, in the second try block.
    ''' </summary>
    Private Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")
        Dim Bearbeitbar As Boolean = True
        Dim istSuperUser As Boolean = False
        Dim Loeschbar As Boolean = True
        Dim Sperrbar As Boolean = True
        Dim ObjKatalog As Katalog = Nothing
        Try
            ' A missing current user is treated like a normal user, which leads to everything
            ' being disabled by the rights check below.
            If Globales.AktuellerBenutzer Is Nothing OrElse ' Fehler Benutzer nicht zu ermitteln
               Globales.AktuellerBenutzer.Berechtigung <> Globales.BenutzerBerechtigung.SuperUser Then

                If Me.AngezeigteVersion Is Nothing Then
                    Bearbeitbar = False
                    Loeschbar = False
                    Sperrbar = False

                Else
                    ' The status restriction applies only in Redaktion mode. Aktuell leaves
                    ' deletion and locking possible, while Alt disables all three.
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        Select Case Me.AngezeigteVersion.AktivStatus
                            Case Globales.AktivStatus.Aktuell  'Nur Grunddaten bearbeitbar
                                Bearbeitbar = False
                            Case Globales.AktivStatus.Alt
                                Bearbeitbar = False
                                Loeschbar = False
                                Sperrbar = False
                        End Select
                    End If

                    If Globales.AktuellerBenutzer Is Nothing OrElse
                       Globales.AktuellerBenutzer.Berechtigung < Globales.BenutzerBerechtigung.Lesen Then
                        Bearbeitbar = False
                        Loeschbar = False
                        Sperrbar = False
                        ' Skips all later checks. ObjKatalog stays Nothing, so the button rules
                        ' below fall back to istSuperUser.
                        Exit Try
                    Else
                        ' Lock state. Gesperrt clears all three flags. Frei clears editing and
                        ' deleting but keeps Sperrbar, so a free record can only be handed to
                        ' someone.
                        Select Case Me.AngezeigteVersion.SperrStatus
                            Case Globales.GefbuSperrstatus.Gesperrt
                                Bearbeitbar = False
                                Loeschbar = False
                                Sperrbar = False
                            Case Globales.GefbuSperrstatus.Frei
                                Bearbeitbar = False
                                Loeschbar = False
                        End Select
                    End If


                    ' An unsaved version (no ErstelltAm) overrides the earlier results: it is
                    ' always editable, but it cannot yet be deleted or locked.
                    If Me.AngezeigteVersion.ErstelltAm.HasValue = False Then
                        'Hier ist der Benutzer noch völlig frei. Sperren oder löschen ist logisch noch unmöglich
                        Bearbeitbar = True
                        Loeschbar = False
                        Sperrbar = False
                    End If
                    ' The catalog role is checked only if some flag is still set, so ObjKatalog
                    ' stays Nothing when everything is already off. The status combo and delete
                    ' button below then follow istSuperUser, which is False here.
                    If Bearbeitbar Or Loeschbar Or Sperrbar Then
                        ObjKatalog = Me.AngezeigteVersion.Katalog
                        If Globales.AktuellerBenutzer IsNot Nothing And ObjKatalog IsNot Nothing Then
                            'ganz wichtig: Sperren darf man nur im Releasemanagement, daher wird SperrStatus nicht
                            'beeinflusst, außer in Redaktion (da gibt es keine Sperren)
                            Select Case Globales.AktuellerBenutzer.BranchenRollen.RolleErmitteln(ObjKatalog.Branche)
                                ' A role of Keine or Leser in the catalog's branch clears all
                                ' three flags. A missing catalog does the same (else branch).
                                Case Globales.BenutzerRolle.Keine,
                                         Globales.BenutzerRolle.Leser
                                    Bearbeitbar = False
                                    Loeschbar = False
                                    Sperrbar = False
                            End Select

                        Else
                            Bearbeitbar = False
                            Loeschbar = False
                            Sperrbar = False
                        End If
                    End If

                End If

            Else 'SuperUser
                istSuperUser = True
            End If


        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' On an error only editing is switched off; Loeschbar and Sperrbar keep whatever
            ' values they had reached.
            Bearbeitbar = False
        End Try

        Try
            ' SuperUser overrides everything here, after the try, so it even wins over a flag
            ' cleared by the error handler.
            If istSuperUser Then
                Bearbeitbar = True
                Loeschbar = True
                Sperrbar = True

            End If

            'Enables setzen, bei False kann ein Control nicht aktiviert werden, das ist gut!
            Me.TxtBezeichnung.Enabled = Bearbeitbar

            ' The version number text box is never editable. Outside JV_DEBUG_DEV the number field
            ' moves to its place, takes the width of the name box and replaces it on screen.
            Me.TxtVersionsnummer.Enabled = False
            Me.NumVersionsStand.Enabled = Bearbeitbar
            If Not Globales.JV_DEBUG_DEV Then
                Me.NumVersionsStand.Location = Me.TxtVersionsnummer.Location
                Me.NumVersionsStand.Size = Me.TxtBezeichnung.Size
                Me.TxtVersionsnummer.Visible = False
            End If

            Me.TxtKommentar.Enabled = Bearbeitbar
            Me.CboBearbeitungsstatus.Enabled = Bearbeitbar
            ' Worked case: a normal user in Redaktion mode with the role Chefredakteur, on a saved
            ' version that is Aktuell and Frei. Aktuell clears Bearbeitbar, Frei also clears
            ' Loeschbar, and Sperrbar stays True. As a result the lock combo and lock button are
            ' enabled, while the status combo and delete button are disabled.
            Me.CboGesperrtDurch.Enabled = Sperrbar
            'Buttons
            If Me.AngezeigteVersion Is Nothing OrElse Me.AngezeigteVersion.ErstelltAm.HasValue = False Then
                'Neue Version: Status unverändert und Sperren nicht möglich
                Me.CboAktivStatus.Enabled = False
                ' The lock and delete buttons are off for a new version, because nothing stored
                ' exists yet to lock or delete.
                Me.BtnSperre.Enabled = False
                Me.BtnLoeschen.Enabled = False
            Else
                'Status darf nur Super-Status ändern, Release-Manager nur bis Aktuell
                If Globales.AktuellerBenutzer IsNot Nothing AndAlso
                    ObjKatalog IsNot Nothing AndAlso
                    Globales.AktuellerBenutzer.BranchenRollen.RolleErmitteln(ObjKatalog.Branche) >= Globales.BenutzerRolle.Chefredakteur Then
                    'Statuswechsel weiterhin nur bis Aktuell möglich
                    Me.CboAktivStatus.Enabled = Loeschbar
                    ' With the Chefredakteur role, the status combo follows
                    ' Loeschbar and deleting follows Bearbeitbar.
                    Me.BtnLoeschen.Enabled = Bearbeitbar
                Else
                    ' SuperUsers also land here, because ObjKatalog is Nothing for them; istSuperUser then
                    ' enables both.
                    Me.CboAktivStatus.Enabled = istSuperUser
                    ' A normal user below Chefredakteur, or one whose catalog was not resolved,
                    ' cannot change the status or delete.
                    Me.BtnLoeschen.Enabled = istSuperUser
                End If
                'Sperren
                Me.BtnSperre.Enabled = Sperrbar
            End If

            ' The delete button is hidden whenever it is disabled, so users without the right do
            ' not see it.
            Me.BtnLoeschen.Visible = Me.BtnLoeschen.Enabled

        Catch ex As Exception
            NLogger.Log.Error(ex)

        End Try

        'Aktualisieren mit Refresh
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Checks the input, copies the controls into AngezeigteVersion and saves it. After a
    ''' successful save it also archives other versions that are still Aktuell and promotes a Neu
    ''' catalog. The ReturnValue carries success and a message.
    ''' </summary>
    Private Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        Dim Ergebnis As New ReturnValue(False, "")

        Try

            ' Validation failures return before the cursor changes and without setting
            ' DatenExternNeuLaden, since nothing was written.
            If Me.TxtBezeichnung.Text.Trim = "" Then
                Ergebnis.SetValues(False, "Bitte geben Sie die Bezeichnung dieser Version an.")
                AuswahlDialog.SingleUse(Ergebnis.Message, MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                Return Ergebnis
            End If

            ' Version stand 0 is rejected, which only matters for a SuperUser, because DatenLaden
            ' raises the stand to at least 1 and, for a normal user, keeps the number field's
            ' minimum there.
            If Me.NumVersionsStand.Value <= 0 Then
                Ergebnis.SetValues(False, "Bitte geben Sie den Versionsstand dieser Version an, dieser muss größer als 0 sein.")
                AuswahlDialog.SingleUse(Ergebnis.Message, MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                Return Ergebnis
            End If

            Me.Cursor = Cursors.WaitCursor

            'Grunddaten füllen
            Me.AngezeigteVersion.Bezeichnung = Me.TxtBezeichnung.Text
            Me.AngezeigteVersion.VersionsNummer = Me.NumVersionsStand.Value
            Me.AngezeigteVersion.Kommentar = Me.TxtKommentar.Text
            ' The flag is captured before the status is overwritten: it is True only when the
            ' status moves to Aktuell from another value, e.g. Neu to Aktuell, but not Aktuell to
            ' Aktuell.
            Dim AendereAktuellinAlteVersion As Boolean = False
            If Me.AngezeigteVersion.AktivStatus <> CboAktivStatus.SelectedValue AndAlso
                CboAktivStatus.SelectedValue = Globales.AktivStatus.Aktuell Then
                AendereAktuellinAlteVersion = True
            End If

            Me.AngezeigteVersion.AktivStatus = Me.CboAktivStatus.SelectedValue

            Me.AngezeigteVersion.Bearbeitungsstatus = Me.CboBearbeitungsstatus.SelectedValue

            ' The creator is stamped only on the first save (Id 0); the last editor is stamped on
            ' every save.
            If Me.AngezeigteVersion.Id = 0 Then
                Me.AngezeigteVersion.ErstelltDurchBenutzerId = Globales.AktuellerBenutzer.Id
            End If
            Me.AngezeigteVersion.GeaendertDurchBenutzerId = Globales.AktuellerBenutzer.Id

            ' A selected user id above 0 becomes the lock holder; otherwise the lock holder is
            ' cleared.
            If Me.CboGesperrtDurch.SelectedValue > 0 Then
                Me.AngezeigteVersion.GesperrtDurchBenutzerId = Me.CboGesperrtDurch.SelectedValue
            Else
                Me.AngezeigteVersion.GesperrtDurchBenutzerId = Nothing
            End If

            ' Id 0 tells SpeichernInDB to insert rather than update.
            Ergebnis = Me.AngezeigteVersion.SpeichernInDB(Me.AngezeigteVersion.Id = 0)
            If Ergebnis = True Then
                ' Spezialaktion: Wenn eine Version auf "aktuell" gestellt wird, sind alle anderen auf "alt" zu ändern,
                ' DIE bisherige AKTUELLE muss also auf alt gesetzt werden
                If AendereAktuellinAlteVersion Then
                    ' Versions are picked from the catalog's in-memory list by their status
                    ' Aktuell; each one is moved to Alt and saved as an update.
                    Dim ListeAlt As List(Of KatalogVersion) = (From kv As KatalogVersion In Me.AngezeigteVersion.Katalog.KatalogVersionen
                                              Where kv.AktivStatus = Globales.AktivStatus.Aktuell).ToList
                    If ListeAlt IsNot Nothing Then
                        For Each Alt As KatalogVersion In ListeAlt
                            Alt.AktivStatus = Globales.AktivStatus.Alt
                            'Die Aktualisierug soll für alle anderen Versionen auch mit diesem Benutzer passieren.
                            Alt.GeaendertDurchBenutzerId = Globales.AktuellerBenutzer.Id
                            ' Only a version that is already locked is re-locked: if another user
                            ' holds it, the lock passes to the current user with a fresh time
                            ' stamp.
                            If Alt.GesperrtDurchBenutzerId.HasValue AndAlso Globales.AktuellerBenutzer IsNot Nothing Then
                                If Alt.GesperrtDurchBenutzerId <> Globales.AktuellerBenutzer.Id Then
                                    Alt.GesperrtDurchBenutzerId = Globales.AktuellerBenutzer.Id
                                    Alt.GesperrtAm = Now
                                End If
                            End If
                            Alt.SpeichernInDB(False)
                        Next
                    End If
                End If

                ' Falls aktuell nicht gesetzt wird, den Katalogstatus prüfen
                If Me.AngezeigteVersion.AktivStatus = Globales.AktivStatus.Aktuell AndAlso
                   Me.AngezeigteVersion.Katalog IsNot Nothing AndAlso
                   Me.AngezeigteVersion.Katalog.AktivStatus = Globales.AktivStatus.Neu Then

                    Me.AngezeigteVersion.Katalog.AktivStatus = Globales.AktivStatus.Aktuell
                    Me.AngezeigteVersion.Katalog.SpeichernInDB(False)
                End If

                ' Publishes the saved version globally; the original comment ties this to the
                ' breadcrumb display.
                Globales.AktuelleKatalogversion = Me.AngezeigteVersion 'zur Aktualisierung Breadcrumb

            End If

            ' Set after any save attempt that did not throw, including one where SpeichernInDB
            ' reported failure.
            Me.DatenExternNeuLaden = True

        Catch ex As Exception
            NLogger.Log.Error(ex)
            Ergebnis.SetValues(False, ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Speichern der Daten: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            ' Runs on every exit path, including the early validation returns, so the wait cursor
            ' never sticks.
            Me.Cursor = Cursors.Default
        End Try

        Return Ergebnis

    End Function

    ''' <summary>
    ''' Either hands the version to the user selected in the lock combo or, when no positive id is
    ''' selected, clears the lock, then reports the outcome.
    ''' </summary>
    Sub SperrenEntsperren()
        NLogger.Log.Trace("")

        Try
            Dim Ergebnis As New ReturnValue(False, "")

            If Me.AngezeigteVersion IsNot Nothing Then
                'Hier steht immer ein Benutzer in der ComboBox
                If Me.CboGesperrtDurch.SelectedValue > 0 Then
                    ' Choosing the current holder again writes nothing, but counts as success, so
                    ' the info box, the time refresh and the permission update below still run.
                    If Me.AngezeigteVersion.GesperrtDurchBenutzerId = Me.CboGesperrtDurch.SelectedValue Then
                        Ergebnis.SetValues(True, "Der Datensatz ist bereits in Bearbeitung durch " & Me.CboGesperrtDurch.Text & ". Wählen Sie evtl. einen anderen Benutzer aus und versuchen es erneut.")
                    Else
                        ' The new holder is set on the object before Sperren is called; failures
                        ' only change the message, not the assigned id.
                        Me.AngezeigteVersion.GesperrtDurchBenutzerId = Me.CboGesperrtDurch.SelectedValue

                        Ergebnis = Me.AngezeigteVersion.Sperren()
                        If Ergebnis = True Then
                            Ergebnis.Message = "Der Datensatz wurde zur Bearbeitung an " & Me.CboGesperrtDurch.Text & " weitergeleitet. Nur dieser Benutzer kann den Datensatz jetzt bearbeiten."
                        Else
                            Ergebnis.Message = "Der Datensatz konnte nicht weitergeleitet werden: " & vbCrLf & Ergebnis.Message
                        End If

                    End If
                Else
                    ' Unlocking clears the holder before Entsperren is called.
                    Me.AngezeigteVersion.GesperrtDurchBenutzerId = Nothing
                    Ergebnis = Me.AngezeigteVersion.Entsperren

                    If Ergebnis = True Then
                        Ergebnis.Message = "Der Datensatz ist nun ohne konkreten Bearbeiter."
                    Else
                        Ergebnis.Message = "Der Bearbeiter konnte nicht vom Datensatz entfernt werden: " & vbCrLf & Ergebnis.Message
                    End If

                End If

            Else
                Ergebnis.SetValues(False, "Kein Datensatz geladen.")
            End If

            ' After success the lock time is shown again from the version, and AnzeigeUmschalten
            ' runs again, because lock state feeds Bearbeitbar, Loeschbar and Sperrbar.
            If Ergebnis = True Then
                AuswahlDialog.SingleUse(Ergebnis.Message, MsgBoxStyle.Information, "Weiterleiten")
                Me.TxtGesperrtAm.Text = ""
                If Me.AngezeigteVersion.GesperrtAm.HasValue Then
                    Me.TxtGesperrtAm.Text = Me.AngezeigteVersion.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm")
                End If
                Me.AnzeigeUmschalten()
            Else
                AuswahlDialog.SingleUse(Ergebnis.Message, MsgBoxStyle.Exclamation, "Fehler")
            End If

            ' Set after any attempt, successful or not, as long as no exception occurred.
            Me.DatenExternNeuLaden = True

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim 'Weiterleiten' des Datensatzes: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the whole version after a status check and a confirmation; the ReturnValue stays
    ''' False unless LoeschenInDB reports success.
    ''' </summary>
    Private Function DatensatzLoeschen() As ReturnValue
        Dim Ergebnis As New ReturnValue(False, "")

        Try
            ' Versionen, die auf aktuell oder alt gesetzt sind, nicht löschen
            If Me.AngezeigteVersion.AktivStatus <> Globales.AktivStatus.Neu Then
                Ergebnis.SetValues(False, "Nur Versionen mit AktivStatus '" &
                        Globales.ToDescription(Globales.AktivStatus.Neu) & "' können gelöscht werden.")
                If Globales.JV_DEBUG_DEV Then
                    If AuswahlDialog.SingleUse(Ergebnis.Message, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Löschen [JV_DEBUG_DEV]") <> "Ignorieren" Then
                        Return Ergebnis
                    End If
                Else
                    AuswahlDialog.SingleUse(Ergebnis.Message, MsgBoxStyle.Exclamation, "Löschen")
                    Return Ergebnis
                End If
            End If

            ' Both the default and the cancel answer are "Nein, abbrechen", so only an explicit
            ' "Ja, löschen" removes the version.
            If AuswahlDialog.SingleUse(
                       "Sind Sie sicher, dass Sie die GESAMTEN Version einschließlich ALLER Zeilen löschen wollen?",
                       New List(Of String) From {"Ja, löschen", "Nein, abbrechen"}, "Nein, abbrechen", "Nein, abbrechen", "Löschen?") = "Ja, löschen" Then

                Ergebnis = Me.AngezeigteVersion.LoeschenInDB

                If Ergebnis = True Then
                    ' The global current version is cleared after a successful delete, so nothing
                    ' keeps pointing at the removed version.
                    Globales.AktuelleKatalogversion = Nothing
                    AuswahlDialog.SingleUse("Die Version wurde gelöscht.", MsgBoxStyle.Information, "Löschen")
                Else
                    AuswahlDialog.SingleUse("Die Version konnte nicht gelöscht werden: " & Ergebnis.Message, MsgBoxStyle.Critical, "Löschen - Fehler")
                End If

                ' Set only when the user confirmed the delete, whether it succeeded or not.
                Me.DatenExternNeuLaden = True

            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Löschen der Daten: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try

        Return Ergebnis

    End Function

End Class
