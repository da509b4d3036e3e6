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
                AddHandler CboBenutzer.SelectionChangeCommitted, Sub() BenutzerAnzeigen()
                ' Benutzername ist ein Feld, keine Eigenschaft, deshalb zeigt die Auswahl ihn über Format an.
                CboBenutzer.FormattingEnabled = True
                AddHandler CboBenutzer.Format, Sub(s As Object, e As ListControlConvertEventArgs) e.Value = CType(e.ListItem, Benutzer).Benutzername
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
            ' Auswahl der Benutzer, deren Rollen je Branche bearbeitet werden.
            Dim gewaehlt As Benutzer = TryCast(CboBenutzer.SelectedItem, Benutzer)
            CboBenutzer.DataSource = Benutzer.BenutzerListe.Where(Function(b) Not b.IstGeloescht).ToList
            If gewaehlt IsNot Nothing Then CboBenutzer.SelectedItem = CType(CboBenutzer.DataSource, List(Of Benutzer)).FirstOrDefault(Function(b) b.Id = gewaehlt.Id)
            BenutzerAnzeigen()
        Else
            BereichAdministrationAnmeldung1.BringToFront()
        End If
    End Sub

    Private Sub BenutzerAnzeigen()
        BereichAdministrationBenutzerBrancheRolle1.AngezeigterBenutzer = TryCast(CboBenutzer.SelectedItem, Benutzer)
        If BereichAdministrationBenutzerBrancheRolle1.IsHandleCreated Then BereichAdministrationBenutzerBrancheRolle1.DatenLaden()
    End Sub

End Class
