Imports System.ComponentModel

Partial Public Class BereichBeurteilungen
    Inherits Basiselement

#Region "Sperren und Freigeben"

    ''' <summary>
    ''' Sperren der aktuellen Beurteilung in der Datenbank
    ''' </summary>
    Private Function AktuelleBeurteilung_Sperren() As ReturnValue
        ' Success has three states: Nothing means the lock still has to be written, True means
        ' done or not needed, and False means refused or failed. The steps below branch on that
        ' state.
        NLogger.Log.Trace("")
        'Das Ergebnis der Ausführung
        Dim _ergebnis As New ReturnValue(Nothing, "")

        Try
            If Globales.AktuelleBeurteilung IsNot Nothing Then
                If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Then
                    'Im Mehrplatz wird ein direktes Sperren in der Datenbank vorgenommen.
                    Dim _sperrstatus As Globales.GefbuSperrstatus = Globales.AktuelleBeurteilung.SperrStatus
                    Dim _sperrtext As String = ""
                    If Globales.AktuelleBeurteilung.GesperrtAm.HasValue Or Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId.HasValue Then
                        ' The lock text is built only when the lock date or the lock user is
                        ' known. It is shown in the administrator question and returned as the
                        ' message for another user's lock.
                        _sperrtext = "Die Beurteilung ist" & If(Globales.AktuelleBeurteilung.GesperrtAm.HasValue, " seit " & Globales.AktuelleBeurteilung.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm"), "") &
                            If(Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId.HasValue, " durch '" & Benutzer.BenutzerlisteNameZuIdErmitteln(Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId), "") & "' gesperrt." & vbCrLf
                    End If

                    'Abfragen, ob die Beurteilung schon gesperrt ist.
                    Select Case _sperrstatus
                        Case Globales.GefbuSperrstatus.Frei
                            _ergebnis.Success = Nothing
                            _ergebnis.Message = "Die Beurteilung ist auf keinen Benutzer gesperrt."

                        Case Globales.GefbuSperrstatus.FreiFuerAdmin

                            If AuswahlDialog.SingleUse(_sperrtext & "Möchten Sie die Beurteilung auf sich sperren?",
                                New List(Of String) From {"Ja", "Nein"}, "Nein", "Nein", "Sperren") = "Nein" Then
                                _ergebnis.Success = Nothing
                                _ergebnis.Message = "Die Beurteilung wurde vom Administrator geöffnet aber nicht gesperrt."
                                ' If the administrator declines, the function returns with Success
                                ' still Nothing. The assessment stays open without a lock, and the
                                ' permission check is skipped.
                                GoTo fertig
                            End If

                        Case Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer
                            _ergebnis.Success = Nothing
                            _ergebnis.Message = "Die Beurteilung ist bereits auf diesen Benutzer gesperrt, die Sperrfrist sollte aber erneuert werden."

                        Case Globales.GefbuSperrstatus.Gesperrt
                            _ergebnis.Success = False
                            _ergebnis.Message = _sperrtext
                            ' A record locked by another user is dropped from the application
                            ' here. Success is False, so no lock is attempted below.
                            Globales.AktuelleBeurteilung = Nothing
                    End Select

                    '###############################################
                    'Durchführen des Sperrens in der Datenbank
                    '###############################################

                    'Nur, wenn der aktuelle Benutzer die Berechtigung hat, die Beurteilungen zu sperren.
                    If Globales.AktuellerBenutzer Is Nothing OrElse CInt(Globales.AktuellerBenutzer.Berechtigung) < 1 Then
                        ' The hint is added only while the lock is still pending, so a refusal
                        ' caused by another user's lock keeps its own message. The jump leaves
                        ' Success unchanged, so a pending lock without rights is returned as
                        ' Nothing.
                        If _ergebnis.Success Is Nothing Then _ergebnis.Message += vbCrLf & "Die Beurteilung kann nicht für Sie gesperrt werden, weil Sie nicht die entsprechenden Rechte besitzen."
                        GoTo fertig
                    End If

                    'Sperren der Beurteilung in der Datenbank durchführen
                    If _ergebnis.Success Is Nothing Then
                        Dim _sperrergebnis As ReturnValue = Globales.AktuelleBeurteilung.Sperren(Globales.GefbuSperrgrund.InBearbeitung)

                        If _sperrergebnis = False Then
                            ' If the current user already holds the lock, a failed renewal still
                            ' returns True because the existing lock stays in place. Only a failed
                            ' new lock is reported as False.
                            If _sperrstatus <> Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer Then
                                _ergebnis.SetValues(False, "Die Beurteilung konnte in der Datenbank nicht gesperrt werden." & vbCrLf & _sperrergebnis.Message)
                            Else
                                _ergebnis.SetValues(True, "Die Beurteilung ist bereits auf diesen Benutzer gesperrt, die Sperrfrist konnte aber nicht aktualisiert werden." & vbCrLf & _sperrergebnis.Message)
                            End If
                        Else
                            _ergebnis.SetValues(True, "Die Beurteilung wurde in der Datenbank erfolgreich gesperrt.")
                        End If
                    ElseIf _ergebnis.Success = True Then
                        'Lokale Sperre aktualisieren
                        Globales.AktuelleBeurteilung.GesperrtAm = Now
                    End If
                Else
                    'Im Einzelplatz muss nicht gesperrt werden.
                    _ergebnis.SetValues(True, "Die Beurteilung muss in der Einzelplatzfassung nicht gesperrt werden.")
                End If
            Else
                _ergebnis.SetValues(True, "Keine Beurteilung vorhanden, die gesperrt werden müsste.")
            End If

        Catch ex As Exception
            ' Any exception, including one from the dialog or from the database lock, yields False
            ' with the exception text.
            NLogger.Log.Error(ex)
            _ergebnis.SetValues(False, ex.Message)
        End Try

fertig:
        Return _ergebnis
    End Function

    ''' <summary>
    ''' Freigeben der aktuellen Beurteilung in der Datenbank
    ''' </summary>
    Private Function AktuelleBeurteilung_Freigeben() As ReturnValue
        NLogger.Log.Trace("")
        'Das Ergebnis der Ausführung
        Dim _ergebnis As New ReturnValue(Nothing, "")

        Try
            If Globales.AktuelleBeurteilung IsNot Nothing Then

                'Nur im Mehrplatz kann eine Beurteilung für den Multiuserbetrieb gesperrt werden.
                If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Then
                    Dim _sperrstatus As Globales.GefbuSperrstatus = Globales.AktuelleBeurteilung.SperrStatus
                    Dim _sperrtext As String = ""
                    If Globales.AktuelleBeurteilung.GesperrtAm.HasValue Or Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId.HasValue Then
                        _sperrtext = "Der Datensatz ist" & If(Not Globales.AktuelleBeurteilung.GesperrtAm.HasValue, "", " seit " & Globales.AktuelleBeurteilung.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm")) & " " &
                            If(Not Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId.HasValue, "", " durch " & Benutzer.BenutzerlisteNameZuIdErmitteln(Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId)) & " gesperrt." & vbCrLf
                    End If

                    'Abfragen, ob die Beurteilung vom aktuellen Benutzer gesperrt ist.
                    Select Case _sperrstatus
                        Case Globales.GefbuSperrstatus.FreiFuerAdmin

                            ' Only the answer "Nein" keeps the lock and reports True. "Ja" leaves
                            ' Success at Nothing, so the unlock below runs.
                            If AuswahlDialog.SingleUse(_sperrtext & "Möchten Sie den Datensatz jetzt freigeben?", New List(Of String) From {"Ja", "Nein"}, "Nein", "Nein", "Freigeben") = "Nein" Then
                                'Der Adminstrator soll warum auch immer ermöglicht werden, den Datensatz zu öffnen, ohne ihn dabei freizugeben.
                                _ergebnis.SetValues(True, "Der Datensatz wurde vom Administrator nicht freigegeben.")
                            End If

                        ' Unlike locking, releasing needs no permission check.
                        Case Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer
                            _ergebnis.Success = Nothing
                            _ergebnis.Message = "Der Datensatz ist auf den aktuellen Benutzer gesperrt und muss freigegeben werden."

                        Case Globales.GefbuSperrstatus.Frei
                            _ergebnis.SetValues(True, "Der Datensatz ist bereits freigegeben, z.B. weil er nur lesend geöffnet wurde.")

                        Case Globales.GefbuSperrstatus.Gesperrt
                            ' Another user's lock is not touched, but the record is still cleared
                            ' from the application afterwards.
                            _ergebnis.SetValues(False, "Der Datensatz ist auf einen anderen Benutzer gesperrt und kann deshalb nicht freigegeben werden.")
                    End Select

                    '###############################################
                    'Durchführen des Freigebens in der Datenbank
                    '###############################################
                    If _ergebnis.Success Is Nothing Then
                        'Freigeben der Beurteilung in der Datenbank durchführen
                        Dim _entsperrergebnis As ReturnValue = Globales.AktuelleBeurteilung.Entsperren()

                        ' A failed unlock is reported as False, yet the record is still released
                        ' in the application below.
                        If _entsperrergebnis = False Then
                            _ergebnis.SetValues(False, "Der Datensatz konnte in der Datenbank nicht entsperrt werden." & vbCrLf & _entsperrergebnis.Message)
                        Else
                            _ergebnis.SetValues(True, "Der Datensatz wurde in der Datenbank erfolgreich entsperrt.")
                        End If
                    End If

                Else
                    'Im Einzelplatz muss nicht gesperrt werden.
                    _ergebnis.SetValues(True, "Der Datensatz muss in der Einzelplatzfassung nicht entsperrt werden.")
                End If

                'Die Sperre für die Anwendung aufheben
                Globales.AktuelleBeurteilung = Nothing

            Else
                _ergebnis.SetValues(True, "Kein Datensatz vorhanden, der entsperrt werden müsste.")
            End If

        Catch ex As Exception
            ' An exception skips the release in the application, so Globales.AktuelleBeurteilung
            ' stays set in that case.
            NLogger.Log.Error(ex)
            _ergebnis.SetValues(False, ex.Message)
        End Try

        Return _ergebnis
    End Function

#End Region

#Region "Ansichtsanpassung"

    Private Sub PnlBaum_VisibleChanged(sender As Object, e As EventArgs) Handles PnlBaum.VisibleChanged

        If PnlBaum.Collapsed Then
            MiAnzeige_ToggleBaum.Text = "&Strukturbaum ausblenden"
        Else
            MiAnzeige_ToggleBaum.Text = "&Strukturbaum einblenden"
        End If

        ' The IstGeladen guard keeps collapse changes made during loading from being written back
        ' to the configuration. The value stored is the Collapsed state itself.
        If IstGeladen Then ConfigurationManager.BaumAnzeigen = PnlBaum.Collapsed
    End Sub

    Private Sub PnlInfo_VisibleChanged(sender As Object, e As EventArgs) Handles PnlInfoBeurteilungen.VisibleChanged

        If PnlInfoBeurteilungen.Collapsed Then
            MiAnzeige_ToggleInfo.Text = "&Infobereich ausblenden"
        Else
            MiAnzeige_ToggleInfo.Text = "&Infobereich einblenden"
        End If

        ' Same loading guard as for the tree panel.
        If IstGeladen Then ConfigurationManager.InfoAnzeigenBeurteilungen = PnlInfoBeurteilungen.Collapsed

    End Sub

    Private Sub PnlFilter_VisibleChanged(sender As Object, e As EventArgs) Handles PnlFilter.VisibleChanged

        If PnlFilter.Collapsed Then
            MiAnzeige_ToggleFilter.Text = "&Filter ausblenden"
        Else
            MiAnzeige_ToggleFilter.Text = "&Filter einblenden"
        End If

        If IstGeladen Then
            ' Same loading guard as for the tree panel.
            ConfigurationManager.FilterAnzeigen = PnlFilter.Collapsed
        End If
    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Alle Inhalte der Menus einfärben, die Einträge in den Menus anpassen
    ''' </summary>
    Private Shadows Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")
        'Alle im Menu 'Bereiche' vorhandenen Menus einfärben.
        MsMenueBeurteilungen.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
        ' Every top-level item must be a ToolStripMenuItem, or the cast in this loop throws.
        ' Colours follow each item's Enabled state at call time, so an item enabled later keeps
        ' the inactive colours until this runs again.
        For Each Menueeinrag As ToolStripMenuItem In MsMenueBeurteilungen.Items
            'Das Untermenu an die eingestellte Farbgebung anpassen.
            If Menueeinrag.Enabled Then
                'Das Untermenu ist aktivierbar
                Menueeinrag.Font = New Font(Menueeinrag.Font, Globales.AngewendetesFarbschema.UntermenueAktivierbar.Schriftformat)
                Menueeinrag.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
                Menueeinrag.ForeColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Vordergrund
            Else
                'Der Untermenueeintrag ist inaktiv
                Menueeinrag.Font = New Font(Menueeinrag.Font, Globales.AngewendetesFarbschema.UntermenueInaktiv.Schriftformat)
                Menueeinrag.BackColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Hintergrund
                Menueeinrag.ForeColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Vordergrund
            End If
        Next
    End Sub

    ''' <summary>
    ''' Drucken der ausgewählten Beurteilung/anzeigten Kindbeurteilungen/ausgewählte Kindbeurteilungen
    ''' </summary>
    Private Sub Drucken()
        NLogger.Log.Trace("")
        Try
            'Daten für den Druck der Druckliste hinzufügen
            Dim Datensätze As New List(Of GefaehrdungsBeurteilung)
            Dim markierteDatensätze As New List(Of GefaehrdungsBeurteilung)

            ' With the header or content view visible, only the open assessment is printed, and it
            ' is both the shown and the marked record.
            If BeurteilungInhalteZeilen1.Visible Or BeurteilungKopfzeile1.Visible Then
                'Es ist die Beurteilung ausgewählt.
                Datensätze.Add(Globales.AktuelleBeurteilung)
                markierteDatensätze.Add(Globales.AktuelleBeurteilung)
            Else
                'Es ist ein Strukturbaumobjekt ausgewählt.
                'Unter einer Beurteilung ist nichts drunter, also ausschliesslich Organisationseinheit
                Dim Organisationseinheiten As New List(Of Organisationseinheit)
                ' This needs a selected tree node whose Tag is an Organisationseinheit; otherwise
                ' the exception is only logged and no print dialog appears. The selected unit
                ' comes first, then the units loaded for its Id, and a unit's position in this
                ' list is its tree order.
                Organisationseinheiten.Add(TvBaum.SelectedNode.Tag)
                Organisationseinheiten.AddRange(Organisationseinheit.ListeLadenAusDB(CType(TvBaum.SelectedNode.Tag, Organisationseinheit).Id, 0, True, True))

                Datensätze.AddRange(AngezeigteGefaehrdungsbeurteilungen)
                'Sortierreihenfolge der Beurteilungen aus dem Strukturbaum übernehmen
                For Each beurteilung As GefaehrdungsBeurteilung In Datensätze
                    ' Each assessment takes the index of its unit in the list. A unit missing from
                    ' the list gives -1, so its assessments sort first. Example: units A, B, C and
                    ' assessments in C, A, B give keys 2, 0, 1.
                    beurteilung.Sortierreihenfolge = Organisationseinheiten.IndexOf(Organisationseinheiten.Find(Function(x) x.Id = beurteilung.OrganisationseinheitId))
                Next
                'Beurteilungen nach Strukturbaum sortieren und beurteilungsinterne Sortierung festlegen.
                Datensätze = Datensätze.OrderBy(Function(x) x.Sortierreihenfolge).ThenBy(Function(y) y.Bezeichnung).ToList
                'Sortierreihenfolge neu über die sortierte Liste providen
                For Each beurteilung As GefaehrdungsBeurteilung In Datensätze
                    ' Renumbers each assessment to its position in the sorted list: keys 0, 0, 2
                    ' become 0, 1, 2. Assessments sharing an Id would all get the index of the
                    ' first one.
                    beurteilung.Sortierreihenfolge = Datensätze.IndexOf(Datensätze.Find(Function(x) x.Id = beurteilung.Id))
                Next
                ' The marked list keeps the displayed order, not the sorted one.
                markierteDatensätze.AddRange(AngezeigteGefaehrdungsbeurteilungen)
            End If

            Using druckdialog As New Druckdialog
                druckdialog.DatensaetzeAngezeigt = Datensätze
                druckdialog.DatensaetzeAusgewaehlt = markierteDatensätze
                druckdialog.ShowDialog()
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub PnlBeurteilungenDirektZugeordnet_Resize(sender As Object, e As EventArgs) Handles PnlBeurteilungenDirektZugeordnet.Resize
        ' Keeps the grid as wide as its panel; the height is left to the layout.
        DgvBeurteilungenDirekt.Width = PnlBeurteilungenDirektZugeordnet.Width
    End Sub

    Private Sub PnlBeurteilungenUntergeordnet_Resize(sender As Object, e As EventArgs) Handles PnlBeurteilungenUntergeordnet.Resize
        DgvBeurteilungenUntergeordnet.Width = PnlBeurteilungenUntergeordnet.Width
    End Sub

    Public Sub WizardWiederAnzeigen()

        ' Child index 0 is the front of the parent's z-order, so a wizard step appears only for
        ' the control currently on top. The two checks are independent, so if both hold, both
        ' steps are requested one after the other.
        If BeurteilungListe.Parent.Controls.GetChildIndex(BeurteilungListe) = 0 AndAlso Globales.WizardSchritt5Anzeigen Then
            'Schritt 5 anzeigen
            Globales.WizardAnzeigen(5, Me.ParentForm)
        End If

        If ScMusterauswahl.Parent.Controls.GetChildIndex(ScMusterauswahl) = 0 AndAlso MusterAuswahlAnzeigen Then
            'Wizard für Musterauswahl anzeigen
            Globales.WizardAnzeigen(4, Me.ParentForm)
        End If

    End Sub

#End Region

#Region "Steuerungsmenu"

    Private Sub Filter_Click(sender As Object, e As EventArgs) Handles Steuerungsmenu.Click_Filter
        'Zeige den Filterdialog an.
        With FilterDialog
            .StartPosition = FormStartPosition.Manual

            'Standardposition: Filter direkt unter dem Filter-Button anzeigen
            .Location = Steuerungsmenu.BtnFilter.PointToScreen(Point.Empty)
            Dim X As Integer = .Location.X
            Dim Y As Integer = .Location.Y + Steuerungsmenu.BtnFilter.Height
            'Rechnert prüfen, ob das Fenster innerhalb des Bildschrimbereichs angezeigt werden kann.
            Dim Bildschirmbereich As Rectangle = Screen.FromPoint(.Location).WorkingArea
            ' Only the right edge is corrected; the dialog can still pass the left or bottom edge.
            ' Example: working area X 0, width 1920, dialog width 400, button at X 1700 gives X
            ' 1520.
            If X + .Width > Bildschirmbereich.X + Bildschirmbereich.Width Then
                'Das Fenster wird rechts aus dem Bildschirm herausragen, verschieben.
                X = Bildschirmbereich.X + Bildschirmbereich.Width - .Width
            End If
            .Location = New Point(X, Y)

            .IstGefiltert = Filter.IstGefiltert
            ' Passes the panel's collapse state, the same value that is stored in FilterAnzeigen.
            .IstEingeblendet = PnlFilter.Collapsed

            ' Shown modeless, so this handler returns at once.
            .Show()
        End With
    End Sub

    Private Sub UnterbereichWechsel_Liste() Handles Steuerungsmenu.Click_Steuerung_Liste
        UnterbereichWechseln_Liste()
    End Sub

    Private Sub UnterbereichWechsel_Kopfdaten() Handles Steuerungsmenu.Click_Steuerung_Kopf
        UnterbereichWechseln_Kopfzeile()
    End Sub

    Private Sub UnterbereichWechsel_Zeilen() Handles Steuerungsmenu.Click_Steuerung_Inhalte
        UnterbereichWechseln_Inhalte()
    End Sub

    Private Sub UnterbereichWechsel_Dokumente() Handles Steuerungsmenu.Click_Steuerung_Dokumente
        UnterbereichWechseln_Dokumente()
    End Sub

    Private Sub ZoomMenu_Click(sender As Object, e As EventArgs) Handles Steuerungsmenu.Click_Zoom
        'Zeige das Zoom-Formular an.
        With ZoomDialog
            .StartPosition = FormStartPosition.Manual

            'Standardposition: Standart direkt unter dem Button anzeigen
            .Location = Steuerungsmenu.BtnZoom.PointToScreen(Point.Empty)
            Dim X As Integer = .Location.X
            Dim Y As Integer = .Location.Y + Steuerungsmenu.BtnZoom.Height
            'Rechnert prüfen, ob das Fenster innerhalb des Bildschrimbereichs angezeigt werden kann.
            Dim Bildschirmbereich As Rectangle = Screen.FromPoint(.Location).WorkingArea
            If X + .Width > Bildschirmbereich.X + Bildschirmbereich.Width Then
                'Das Fenster wird rechts aus dem Bildschirm herausragen, verschieben.
                X = Bildschirmbereich.X + Bildschirmbereich.Width - .Width
            End If
            .Location = New Point(X, Y)

            .Show()
        End With
    End Sub

    Private Sub InhalteAnsicht_Click(sender As Object, e As EventArgs) Handles Steuerungsmenu.Click_Ansicht
        'Zeige das Ansicht-Formular an.
        With AnsichtDialog
            .StartPosition = FormStartPosition.Manual

            'Standardposition: Ansicht direkt unter dem Button anzeigen
            .Location = Steuerungsmenu.BtnAnsicht.PointToScreen(Point.Empty)
            Dim X As Integer = .Location.X
            Dim Y As Integer = .Location.Y + Steuerungsmenu.BtnAnsicht.Height
            'Rechnert prüfen, ob das Fenster innerhalb des Bildschrimbereichs angezeigt werden kann.
            Dim Bildschirmbereich As Rectangle = Screen.FromPoint(.Location).WorkingArea
            If X + .Width > Bildschirmbereich.X + Bildschirmbereich.Width Then
                'Das Fenster wird rechts aus dem Bildschirm herausragen, verschieben.
                X = Bildschirmbereich.X + Bildschirmbereich.Width - .Width
            End If
            .Location = New Point(X, Y)

            .Show()
        End With
    End Sub

    Private Sub ToggleBeurteilung() Handles Steuerungsmenu.Toggle_Beurteilung
        ' Runs only while this area is visible. The last assessment is opened before the view is
        ' switched.
        If Me.Visible Then
            LetzteBeurteilungOeffnen()
            AnzeigeUmschalten()
        End If
    End Sub


    Private Sub ToggleBaum() Handles Steuerungsmenu.Toggle_Baum
        PnlBaum.Collapsed = Not PnlBaum.Collapsed
    End Sub

    Private Sub ToggleInfoBereich() Handles Steuerungsmenu.Toggle_Info
        PnlInfoBeurteilungen.Collapsed = Not PnlInfoBeurteilungen.Collapsed
    End Sub

    Private Sub ToggleFilterBereich() Handles Steuerungsmenu.Toggle_Filter
        PnlFilter.Collapsed = Not PnlFilter.Collapsed
    End Sub

    Private Sub Drucken_Click(sender As Object, e As EventArgs) Handles Steuerungsmenu.Click_Drucken
        Drucken()
    End Sub

    Private Sub FarbschemaAnwenden_Reaktion(sender As Object, e As EventArgs) Handles Steuerungsmenu.Changed_Farbschema
        FarbschemaAnwenden()
    End Sub

    Private Sub FarbschemaAnwenden_Reaktion_Scrollbar(sender As Object, e As EventArgs) Handles Steuerungsmenu.Changed_Farbschema_Scrollbarfarbe
        FarbschemaAnwenden()
    End Sub

    Private Sub FarbschemaAnwenden_Reaktion_NeueFarbschemen(sender As Object, e As EventArgs) Handles Steuerungsmenu.Changed_Farbschema_AnwenderSchemen
        FarbschemaAnwenden()
    End Sub

    Private Sub FarbschemaAnwenden_Reaktion_NeueFarbschemenZuweisen(sender As Object, e As EventArgs) Handles Steuerungsmenu.Event_Farbschema_ZuweisungGeaendert
        FarbschemaAnwenden()
    End Sub

#End Region

#Region "BeurteilungKlick"

    ''' <summary>
    ''' Menübalken einstellen 
    ''' </summary>
    Private Sub MenuAktualisieren_Beurteilungsliste(sender As Object, e As EventArgs) Handles BeurteilungListe.SelectionMarkChanged
        MiBeurteilung_Inhalt.Enabled = BeurteilungInhalteZeilen1.Visible


        MiBeurteilung_Ausschneiden.Enabled = BeurteilungListe.Visible
        ' Paste needs copied assessments and the visible list; other copied types keep it
        ' disabled.
        If ZuKopierendeElemente IsNot Nothing AndAlso ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung Then
            MiBeurteilung_Einfuegen.Enabled = BeurteilungListe.Visible
        Else
            MiBeurteilung_Einfuegen.Enabled = False
        End If

        MiBeurteilung_Kopieren.Enabled = BeurteilungListe.Visible
        MiBeurteilung_Loeschen.Enabled = BeurteilungListe.Visible
        MiBeurteilung_Neu.Enabled = BeurteilungListe.Visible
        MiBeurteilung_Oeffnen.Enabled = BeurteilungListe.Visible

        ' Closing is offered only while the list is hidden.
        MiBeurteilung_Schliessen.Enabled = Not BeurteilungListe.Visible
    End Sub

    Private Sub MenuAktualisieren_Beurteilung(sender As Object, e As EventArgs) Handles TvBaum.AfterSelect, BeurteilungListe.SelectedIndexChanged, BeurteilungKopfzeile1.VisibleChanged, BeurteilungInhalteZeilen1.VisibleChanged
        ' Hooked to tree selection, list selection and the visibility of both views, so the menu
        ' follows every view switch.
        MiBeurteilung.Enabled = BeurteilungListe.Visible Or BeurteilungKopfzeile1.Visible Or BeurteilungInhalteZeilen1.Visible
    End Sub

    Private Sub BtnBeurteilungen_Clear_Click(BtnBeurteilungen_WidgetAdded As Object, e As EventArgs) Handles MiBeurteilung_Clear.Click
        BeurteilungenLeerAktion()
    End Sub

    Private Sub BtnDokumente_Clear_Click(BtnBeurteilungen_WidgetAdded As Object, e As EventArgs) Handles MiDokument_Clear.Click
        DokumenteLeerAktion()
    End Sub

    Private Sub Cms_Baum_Opening(sender As Object, e As CancelEventArgs) Handles CmsBaum.Opening
        'CMS Baum Einfügen einstellen
        If ZuKopierendeElemente IsNot Nothing Then
            CmsBaum_Einfuegen.Enabled = True
        Else
            CmsBaum_Einfuegen.Enabled = False
        End If

        'Beim Rechtsclick merken, wo der Punkt ist
        Try
            ' Without a selected node, the menu keeps its default position.
            If TvBaum.SelectedNode IsNot Nothing Then
                Dim clientZeigerPosition As Point = TvBaum.PointToClient(MousePosition)
                Dim relativePosition As New Point(0, TvBaum.SelectedNode.Bounds.Height)
                Dim positionNachAktion As New Point(TvBaum.SelectedNode.Bounds.X + relativePosition.X, TvBaum.SelectedNode.Bounds.Y + relativePosition.Y)

                'Wenn der Mausklick innerhalb des Knotens erfolgt, sofort Menü dort anzeigen.
                'Ansonsten macht es Sinn, das Menü rechtsbündig zur Ausgangsposition - unterhalb des Knotens anzuzeigen.
                If TvBaum.SelectedNode.Bounds.Contains(clientZeigerPosition) Then
                    CmsBaum.Show(TvBaum, clientZeigerPosition)
                Else
                    CmsBaum.Show(TvBaum, positionNachAktion)
                End If

            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "DgvClickContextMenu_Opening"

    Private Sub MenuAktualisieren_BeurteilungenDirektAktiv(sender As Object, e As EventArgs) Handles DgvBeurteilungenDirekt.SelectionChanged
        'Einfügen Context Menu einstellen
        If ZuKopierendeElemente IsNot Nothing Then
            ' Paste is enabled only when the copied elements are assessments; every other case
            ' falls through to disabled.
            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung Then
                CmsDgvBeurteilungenDirekt_Einfuegen.Enabled = True
                Return
            End If
        End If
        CmsDgvBeurteilungenDirekt_Einfuegen.Enabled = False
    End Sub

    Private Sub MenuAktualisieren_DokumenteDirektAktiv(sender As Object, e As EventArgs) Handles DgvDokumenteDirekt.SelectionChanged
        'Einfügen Context Menu einstellen
        If ZuKopierendeElemente IsNot Nothing Then
            ' Paste is enabled only when the copied elements are documents; every other case falls
            ' through to disabled.
            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument Then
                CmsDgvDokumenteDirekt_Einfuegen.Enabled = True
                Return
            End If
        End If
        CmsDgvDokumenteDirekt_Einfuegen.Enabled = False
    End Sub

#End Region

#Region "Dokumentklick_ContextMenu"

    Private Sub CmsDgvDokumente_Opening(sender As Object, e As EventArgs) Handles MsMenueBeurteilungen_Dokumente.DropDownOpening

        MiDokumente_Ausschneiden.Enabled = DokumenteListe.Visible
        MiDokumente_Bearbeiten.Enabled = DokumenteListe.Visible

        If ZuKopierendeElemente IsNot Nothing AndAlso ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument Then
            MiDokumente_Einfuegen.Enabled = True
        Else
            MiDokumente_Einfuegen.Enabled = False
        End If
        MiDokumente_Kopieren.Enabled = DokumenteListe.Visible
        MiDokumente_Loeschen.Enabled = DokumenteListe.Visible
        MiDokumente_Neu.Enabled = DokumenteListe.Visible
        MiDokumente_Oeffnen.Enabled = DokumenteListe.Visible
    End Sub

#End Region

#Region "Organisationsstruktur"

    Private Sub MenuAktualisieren_OeEinfuegenZiel(sender As Object, e As EventArgs) Handles MsMenueBeurteilungen_Struktur.DropDownOpening
        If ZuKopierendeElemente IsNot Nothing Then
            ' Paste is enabled only when the copied elements are organisational units; every other
            ' case falls through to disabled.
            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.OE Then
                MiOrganisationsstruktur_OeEinfuegen.Enabled = True
                Return
            End If
        End If
        MiOrganisationsstruktur_OeEinfuegen.Enabled = False
    End Sub

    Private Sub OeKopieren(sender As Object, e As EventArgs) Handles MiOrganisationsstruktur_OeKopieren.Click, MiOrganisationsstruktur_OeKopierenKontextmenue.Click
        OeKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
    End Sub

    Private Sub OeVerschieben(sender As Object, e As EventArgs) Handles MiOrganisationsstruktur_OeAusschneiden.Click, MiOrganisationsstruktur_OeAuschneidenKontextmenue.Click
        OeKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
    End Sub

    Private Sub BaumKnotenSortierungNachOben(sender As Object, e As EventArgs) Handles MiOrganisationsstruktur_OeNachObenKontextmenue.Click, MiOrganisationsstruktur_OeNachOben.Click
        BaumKnotenNachObenVerschieben()
    End Sub

    Private Sub BaumKnotenSortierungNachUnten(sender As Object, e As EventArgs) Handles MiOrganisationsstruktur_OeNachUnten.Click, MiOrganisationsstruktur_OeNachUntenKontextmenue.Click
        BaumKnotenNachUntenVerschieben()
    End Sub

#End Region

#Region "Beurteilungen"

    Private Sub BeurteilungBearbeitenContextMenu_CLick(sender As Object, e As EventArgs) Handles CmsBeurteilung_OeffnenundBearbeiten.Click, CmsDgvBeurteilungenDirekt_Oeffnen.Click, CmsDgvBeurteilungenUntergeordnet_Oeffnen.Click
        BeurteilungOeffnenUndBearbeiten(True)
    End Sub

    Private Sub BeurteilungBearbeitenMenu_CLick(sender As Object, e As EventArgs) Handles MiBeurteilungen_BeurteilungOeffnen.Click
        BeurteilungOeffnenUndBearbeiten(True)
    End Sub

    Private Sub BeurteilungenKopieren(sender As Object, e As EventArgs) Handles MiBeurteilungen_BeurteilungKopieren.Click, CmsBeurteilung_Kopieren.Click, CmsDgvBeurteilungenDirekt_Kopieren.Click
        BeurteilungKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
    End Sub

#End Region

End Class
