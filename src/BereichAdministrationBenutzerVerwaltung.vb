''' <summary>
''' Benutzerverwaltung (Rollen der Benutzer je Branche), nur nach Anmeldung als Administrator.
''' </summary>
Public Class BereichAdministrationBenutzerVerwaltung
    Inherits Basiselement

    Public ReadOnly Property DatenGeaendert As Boolean
        Get
            Return BereichAdministrationBenutzerBrancheRolle1.DatenGeaendert
        End Get
    End Property

    Private Property IstInitialisiert As Boolean = False

    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If IstInitialisiert = False Then
                Init()
                BereichAdministrationAnmeldung1.Initialisieren()
                AddHandler Me.VisibleChanged, Sub()
                                                  If Me.Visible = True Then LoginOderInhalteAnzeigen()
                                              End Sub
                IstInitialisiert = True
            End If
            LoginOderInhalteAnzeigen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub LoginOderInhalteAnzeigen()
        NLogger.Log.Trace("")
        ' Anmeldung und Inhalte füllen beide den Bereich, die Reihenfolge entscheidet über die Sichtbarkeit.
        If Globales.AktuellerBenutzer IsNot Nothing AndAlso Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
            BereichAdministrationAnmeldung1.SendToBack()
            If BereichAdministrationBenutzerBrancheRolle1.IsHandleCreated Then BereichAdministrationBenutzerBrancheRolle1.DatenLaden()
        Else
            BereichAdministrationAnmeldung1.BringToFront()
        End If
    End Sub

End Class
