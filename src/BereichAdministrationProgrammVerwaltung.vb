''' <summary>
''' Lets a superuser edit three program-wide settings held in ProgrammVerwaltung (Windows logins as
''' usernames, allowing user registration, default user permission) and write them back with
''' SpeichernInDB. Initialisieren must be called first: its first call fills the permission
''' drop-down, loads the stored values and wires the event handlers, while later calls only reload.
''' The embedded login panel covers the settings until the current user is a SuperUser, which is
''' rechecked whenever the control becomes visible or AdminAngemeldet reports success. Any edit
''' enables BtnOK through DatenAendern, and saving or cancelling disables it again.
''' </summary>
Public Class BereichAdministrationProgrammVerwaltung
    Inherits Basiselement

    Public Property DatenGeaendert As Boolean = False
    Private Property IstInitialisiert As Boolean = False

    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try
            ' The flag keeps AddHandlers from running again, which would attach every handler a
            ' second time and save twice per click.
            If IstInitialisiert = False Then
                Init()
                BereichAdministrationAnmeldung1.Initialisieren()

                ' The drop-down has to be filled before DatenLaden, because DatenLaden selects
                ' index 0 and then sets SelectedValue on it.
                BerechtigungenErstellen()
                DatenLaden()
                AddHandlers()

                IstInitialisiert = True
            Else
                DatenLaden()
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        ' The OK button saves on a mouse click or on Enter at key-up; the returned ReturnValue is
        ' not used, since errors are already shown in a dialog.
        AddHandler BtnOK.MouseClick, Sub() DatenSpeichern()
        AddHandler BtnOK.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                    If e.KeyValue = Keys.Enter Then DatenSpeichern()
                                End Sub

        ' Cancel drops unsaved edits by reloading the stored values into the controls.
        AddHandler BtnCancel.MouseClick, Sub() DatenLaden()
        AddHandler BtnCancel.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                        If e.KeyValue = Keys.Enter Then DatenLaden()
                                    End Sub

        ' These handlers also fire when DatenLaden sets the controls, so DatenLaden resets the
        ' changed state at its end.
        AddHandler CboBerechtigung.SelectedIndexChanged, Sub() DatenAendern(True)
        AddHandler CkbBenutzerRegistrierungErlauben.CheckedChanged, Sub() DatenAendern(True)
        AddHandler CkbWindowsLoginsSindUsernamen.CheckedChanged, Sub() DatenAendern(True)
        AddHandler LblBerechtigung.Click, Sub() CboBerechtigung.Select()

        AddHandler Me.VisibleChanged, Sub()
                                          If Me.Visible = True Then LoginOderInhalteAnzeigen()
                                      End Sub
    End Sub

    Public Sub AdminAngemeldet(erfolgreichAngemeldet As Boolean)
        NLogger.Log.Trace("")

        If erfolgreichAngemeldet = True Then LoginOderInhalteAnzeigen()
    End Sub

    Public Sub LoginOderInhalteAnzeigen()
        NLogger.Log.Trace("")

        ' With no user logged in, or with any permission other than SuperUser, the login panel is
        ' brought to the front and hides the settings.
        If Globales.AktuellerBenutzer IsNot Nothing AndAlso Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
            BereichAdministrationAnmeldung1.SendToBack()
        Else
            BereichAdministrationAnmeldung1.BringToFront()
        End If
    End Sub

    Private Sub BerechtigungenErstellen()
        NLogger.Log.Trace("")
        Try
            Dim dictBerechtigung As New Dictionary(Of String, Globales.BenutzerBerechtigung)

            ' Jedes Element in den Dictionary übernehmen
            For Each iBerechtigung As Globales.BenutzerBerechtigung In [Enum].GetValues(GetType(Globales.BenutzerBerechtigung))
                ' Only enum values of zero or above go into the list. The description text is the
                ' dictionary key, so two values with the same description make Add throw, which is
                ' logged below.
                If iBerechtigung > -1 Then
                    dictBerechtigung.Add(Globales.ToDescription(iBerechtigung), iBerechtigung)
                End If
            Next

            ' Berechtigungen in das Drop-Down aufnehmen
            CboBerechtigung.DisplayMember = "Key"
            CboBerechtigung.ValueMember = "Value"
            ' The BindingSource exposes the dictionary as key-value pairs, so the description is
            ' shown and SelectedValue returns the enum value.
            CboBerechtigung.DataSource = New BindingSource(dictBerechtigung, Nothing)
            CboBerechtigung.SelectedIndex = 0

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub DatenAendern(aendern As Boolean)
        If aendern = True Then
            BtnOK.Enabled = True
        Else
            BtnOK.Enabled = False
        End If
        ' DatenGeaendert always matches whether BtnOK is enabled.
        Me.DatenGeaendert = aendern
    End Sub

    Public Sub DatenLaden()
        NLogger.Log.Trace("")

        Try
            CkbWindowsLoginsSindUsernamen.Checked = ProgrammVerwaltung.WindowsLoginsSindUsernamen
            CkbBenutzerRegistrierungErlauben.Checked = ProgrammVerwaltung.BenutzerRegistrierungErlauben

            CboBerechtigung.SelectedIndex = 0
            CboBerechtigung.SelectedValue = ProgrammVerwaltung.StandardBenutzerBerechtigung

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Einstellungen: " & vbCrLf &
                           ex.Message, vbCritical, "Fehler")
        End Try

        ' This runs outside the Try, so the OK button is disabled even when loading failed.
        DatenAendern(False)
    End Sub

    ''' <summary>
    ''' Returns True with an empty message on success; on an exception it returns False with the
    ''' exception message and also shows an error dialog.
    ''' </summary>
    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(True, "")

        Try
            Dim AnzahlNeuStarten As Integer = 0

            ProgrammVerwaltung.WindowsLoginsSindUsernamen = CkbWindowsLoginsSindUsernamen.Checked
            ProgrammVerwaltung.BenutzerRegistrierungErlauben = CkbBenutzerRegistrierungErlauben.Checked
            ProgrammVerwaltung.StandardBenutzerBerechtigung = CboBerechtigung.SelectedValue
            ProgrammVerwaltung.SpeichernInDB()

            DatenAendern(False)

            If AnzahlNeuStarten <> 0 Then
                If AuswahlDialog.SingleUse("Das Programm muss neu gestartet werden, damit alle Änderungen wirksam werden. Möchten Sie das Programm jetzt neu starten?",
                                           New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Neu starten?") = "Ja" Then
                    Application.Restart()
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Speichern der Einstellungen: " & vbCrLf &
                           ex.Message, vbCritical, "Fehler")
        End Try

        Return rv
    End Function

End Class
