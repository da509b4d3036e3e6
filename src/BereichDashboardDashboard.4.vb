Imports System.IO
Imports GefBU_ALLEVAN.GefaehrdungsZeile
Imports GefBU_ALLEVAN.GefaehrdungsZeile_Enums
Imports GefBU_ALLEVAN.GefaehrdungsZeileLesezeichen
Imports GefBU_ALLEVAN.GefaehrdungsZeileLesezeichen_Enums
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Docking

Partial Public Class BereichDashboardDashboard
    Inherits Basiselement


    Private Sub LesezeichenAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            ' Seite is 1-based. For example, page 3 skips 20 entries and takes entries 21 to 30. A
            ' page past the end yields an empty list, so all slots stay hidden.
            Dim zuAnzeigende = (From Zeile In LesezeichenGewaehlterUnternehmen Select Zeile Skip (Seite - 1) * AnzahlMaximalerObjekteJeSeite Take AnzahlMaximalerObjekteJeSeite).ToList
            ' The page's entries are shown in reverse order. Paging itself still uses the original
            ' order.
            zuAnzeigende.Reverse()
            ' All ten slots are hidden first, so slots left over from a fuller previous page do
            ' not stay visible.
            For i = 0 To 9
                dbeLesezeichen(i).Visible = False
            Next
            If zuAnzeigende.Count > 0 Then
                For i As Integer = 0 To zuAnzeigende.Count - 1
                    Dim o As New Organisationseinheit(zuAnzeigende(i).OrgId)
                    ' Unternehmen and OeEbene1 to OeEbene4 are read after this call for the
                    ' current entry.
                    KrumenHolen(o)
                    Dim Unternehmensname As String = Unternehmen
                    ' If the assessment lookup fails, the error is only logged. The entry is still
                    ' shown with the company name alone.
                    Try
                        Dim GefZeiId As Integer = zuAnzeigende(i).GefaehrdungsZeileId
                        Dim GwaehlteBeurteilungsZeile As GefaehrdungsZeile = (From Element In AlleGefaehrdungszeilen Where Element.Id = GefZeiId).FirstOrDefault
                        If GwaehlteBeurteilungsZeile IsNot Nothing Then
                            ' An assessment ID of zero or below means the row has no assessment,
                            ' so no suffix is added.
                            If GwaehlteBeurteilungsZeile.GefaehrdungsbeurteilungId > 0 Then
                                Dim AktuelleBeurteilung As GefaehrdungsBeurteilung = (From Beurteilung In AlleBeurteilungen Where Beurteilung.Uid = GwaehlteBeurteilungsZeile.GefaehrdungsbeurteilungId).FirstOrDefault
                                If (AktuelleBeurteilung IsNot Nothing) Then
                                    ' The label becomes "Company > Assessment" only when the
                                    ' assessment has a non-blank name.
                                    If AktuelleBeurteilung.Bezeichnung.Trim <> "" Then
                                        Unternehmensname &= " > " & AktuelleBeurteilung.Bezeichnung
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try

                    dbeLesezeichen(i).Aktiv = True
                    dbeLesezeichen(i).TexteSetzen(Unternehmensname, OeEbene1, OeEbene2, OeEbene3, OeEbene4,
                                                  zuAnzeigende(i).LesezeichenTypId, AlleLesezeichenZeilen.Find(Function(Zeile) Zeile.Id = zuAnzeigende(i).GefaehrdungsZeileId).GefaehrdungTEXT)
                    dbeLesezeichen(i).GefaehrdungsZeile = New GefaehrdungsZeile(zuAnzeigende(i).GefaehrdungsZeileId)
                    dbeLesezeichen(i).Orgeinheit = o
                    dbeLesezeichen(i).Visible = True
                Next
            End If
            ' Scroll back to the top after changing pages.
            PnlLesezeichen.AutoScrollPosition = New Point(0, 0)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Lesezeichen auf dem Dashboard: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Private Sub GefaehrdungsZeileAnzeigen(GefaehrdungsZeile As GefaehrdungsZeile, Orgeinheit As Organisationseinheit)
        NLogger.Log.Trace("")
        Try
            ' The open assessment is closed before AktuelleBeurteilung is replaced and reloaded
            ' for this row.
            Hauptfenster.BereichBeurteilungen1.BeurteilungSchliessen()
            AktuelleBeurteilung = New GefaehrdungsBeurteilung
            AktuelleBeurteilung.LadenAusDB(GefaehrdungsZeile.GefaehrdungsbeurteilungId)
            Using fdBeurteilungszeileErfassen_Rtf = New BeurteilungszeileErfassen_RTF(GefaehrdungsZeile, "", Bearbeitungsmodus.Bearbeiten)
                ' Reset the wait cursor before the modal dialog blocks.
                Me.ParentForm.Cursor = Cursors.Default
                ' The dashboard is reloaded only when the user confirms and the dialog reports
                ' changed data.
                If fdBeurteilungszeileErfassen_Rtf.ShowDialog() = DialogResult.OK AndAlso fdBeurteilungszeileErfassen_Rtf.DatenExternNeuLaden Then
                    DashboardDatenLaden(True)
                End If
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Lesezeichen auf dem Dashboard: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Private Sub BenutzerdefinierteAnordnungLaden()
        NLogger.Log.Trace("")
        Try
            ' 10 KB is only the initial capacity. The stream grows for larger layouts.
            Using stream As New MemoryStream(10 * 1024)
                Using writer As New StreamWriter(stream)
                    writer.Write(ConfigurationManager.DashboardAnordnung)
                    ' Flush and rewind before loading. Otherwise the stream is still empty or
                    ' positioned at its end.
                    writer.Flush()
                    stream.Position = 0
                    DockBasis.LoadFromXml(stream)
                End Using
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der benutzerdefinierten Dashboard-Anordnung: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Private Sub BenutzerdefinierteAnordnungSpeichern()
        NLogger.Log.Trace("")
        Try
            Using stream As New MemoryStream
                DockBasis.SaveToXml(stream)
                ' Rewind after saving, or ReadToEnd returns an empty string.
                stream.Position = 0
                Using reader As New StreamReader(stream)
                    ConfigurationManager.DashboardAnordnung = reader.ReadToEnd
                End Using
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Speichern der benutzerdefinierten Dashboard-Anordnung: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Private Sub CheckboxenAnzeigeDocumentWindowsUmschalten()
        NLogger.Log.Trace("")
        Try
            ' Any state other than Hidden counts as shown, including floating and auto-hide.
            ChkAnzeigeUnternehmen.Checked = dwUnternehmen.DockState <> DockState.Hidden
            ChkAnzeigeTermine.Checked = dwTermine.DockState <> DockState.Hidden
            ChkAnzeigeMassnahmePlanung.Checked = dwMassnahmePlanung.DockState <> DockState.Hidden
            ChkAnzeigeMassnahmeDurchfuehrung.Checked = dwMassnahmeDurchfuehrung.DockState <> DockState.Hidden
            ChkAnzeigeMassnahmeUeberprüfung.Checked = dwMassnahmeUeberpruefung.DockState <> DockState.Hidden
            ChkAnzeigeLesezeichen.Checked = dwLesezeichen.DockState <> DockState.Hidden
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Setzen der Checkboxen: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")
        ' With no logged-in user, the permission stays Keine.
        Dim Berechtigung = BenutzerBerechtigung.Keine
        If AktuellerBenutzer IsNot Nothing Then
            Berechtigung = AktuellerBenutzer.Berechtigung
        End If
        Select Case Berechtigung
            Case BenutzerBerechtigung.Keine
            Case BenutzerBerechtigung.Einsehen
            Case BenutzerBerechtigung.Bearbeiten
        End Select
    End Sub


    Private Sub btnDatenLaden_Click(sender As Object, e As EventArgs) Handles btnDatenLaden.Click
        DashboardDatenLaden(True)
    End Sub
    Private Sub btnThemeLaden_Click(sender As Object, e As EventArgs) Handles btnThemeLaden.Click
        Dim dialog As New OpenFileDialog
        If dialog.ShowDialog = DialogResult.OK Then
            ThemeResolutionService.LoadPackageFile(dialog.FileName)
            ' Whichever file was chosen, the application theme is switched to this name. The
            ' package must define a theme called ALLEVANStandard.
            ThemeResolutionService.ApplicationThemeName = "ALLEVANStandard"
        Else
            MsgBox("Theme wurde nicht geladen")
        End If
    End Sub

#Region "Background-Management"
    Public Property UseFadedBackground As Boolean
        Get
            Return _UseFadedBackground
        End Get
        Set(value As Boolean)
            _UseFadedBackground = value
        End Set
    End Property
#End Region

    Public Sub OverlayGrafikErzeugen()
        ' Calls from other threads are queued asynchronously on the UI thread and return at once.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf OverlayGrafikErzeugen))
            Return
        End If

        'Hintergrund-Bitmap für unscharfen Hintergrund erzeugen
        Dim bmp = New Bitmap(PnlBasis.Width, PnlBasis.Height)
        Dim g = Graphics.FromImage(bmp)
        Try
            'Form als Bourgrund erstellen
            Dim aktX = PnlBasis.Left
            Dim aktY = PnlBasis.Top
            Dim size = PnlBasis.Size
            ' The panel's current appearance becomes the snapshot that the splash panel shows.
            PnlBasis.DrawToBitmap(bmp, New Rectangle(0, 0, PnlBasis.Width, PnlBasis.Height))
            If UseFadedBackground Then
                Dim schirm = New Rectangle(0, 0, size.Width, size.Height)
                ' The fade colour is painted over the snapshot, so its alpha decides how much of
                ' the panel shows through.
                g.FillRectangle(New SolidBrush(BackgroundFadeColor), schirm)
            End If

        Catch ex As Exception
            ' If capturing fails, the splash falls back to a plain white background.
            g.Clear(Color.White)
        End Try

        PnlSplash.BackgroundImage = bmp
    End Sub

End Class
