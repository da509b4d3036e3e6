Partial Public Class BeurteilungszeileErfassen_RTF
    Inherits GefBU_ALLEVAN.BasisForm

#Region "Hilfsfunktionen"

#Region "Bilder"

    ''' <summary>
    '''     Das ausgewählte Bild wird geöffnet.
    ''' </summary>
    Private Sub Bilder_Oeffnen()
        Log.Trace("")
        Try
            If LbBilder.SelectedItem IsNot Nothing Then
                Dim BildzeilePfad As GefaehrdungsBild = LbBilder.SelectedItem
                ' The path is handed to the shell, which opens it with its associated program. A
                ' missing file or missing association throws and ends in the message below.
                System.Diagnostics.Process.Start(BildzeilePfad.Pfad)
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Bild konnte nicht geöffnet werden: ", vbNewLine, ex.Message, "."), MsgBoxStyle.Exclamation, "Hinweis")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Dokument wird geöffnet.
    ''' </summary>
    Private Sub Dokumente_Oeffnen()
        Log.Trace("")
        Try
            If LbDokumente.SelectedItem IsNot Nothing Then
                Dim DokumentPfad As GefaehrdungsDokument = LbDokumente.SelectedItem
                ' Opened through the shell association; failures are caught and reported, not
                ' rethrown.
                System.Diagnostics.Process.Start(DokumentPfad.Pfad)
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Dokument konnte nicht geöffnet werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Ein vorhandenes Bild wird ausgewählt und als neuer Bildeintrag hinzugefügt.
    ''' </summary>
    Private Sub Bilder_Hinzufuegen()
        Log.Trace("")
        Try
            Using BilderAuswahl As New BeurteilungszeileBildauswahl
                BilderAuswahl.Owner = Me.ParentForm
                BilderAuswahl.ShowDialog(Me)
                If BilderAuswahl.DialogResult = DialogResult.OK Then
                    ' The new picture is bound to the displayed record by its Id and added to both
                    ' the record collection and the list box, so both stay in step.
                    Dim BildZeile As New GefaehrdungsBild With {.Pfad = BilderAuswahl.Pfad, .BildAusrichtung = BilderAuswahl.BildAusrichtung, .Bezeichnung = BilderAuswahl.Bezeichnung, .Hinweise = BilderAuswahl.Hinweise, .GefaehrdungszeileId = AngezeigterDatensatz.Id}
                    AngezeigterDatensatz.GefaehrdungsBilder.Add(BildZeile)
                    LbBilder.Items.Add(BildZeile)
                    BilderButtonsUmschalten()
                    ' Marks the form as changed so the addition is saved with the record.
                    DatenAendern(True)
                End If
            End Using
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Bild konnte nicht hinzugefügt werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Ein vorhandenes Dokument wird ausgewählt und als neuer Eintrag hinzugefügt.
    ''' </summary>
    Private Sub Dokumente_Hinzufuegen()
        Log.Trace("")
        Try
            Using DokumentAuswahl As New BeurteilungszeileDokumentauswahl
                DokumentAuswahl.ShowDialog(Me)
                If DokumentAuswahl.DialogResult = DialogResult.OK Then
                    ' The new document is bound to the displayed record by Id and added to the
                    ' record and the list box together.
                    Dim DokumentZeile As New GefaehrdungsDokument With {.Pfad = DokumentAuswahl.Pfad, .Bezeichnung = DokumentAuswahl.Bezeichnung, .GefaehrdungszeileId = AngezeigterDatensatz.Id}
                    AngezeigterDatensatz.GefaehrdungsDokumente.Add(DokumentZeile)
                    LbDokumente.Items.Add(DokumentZeile)
                    DokumenteButtonsUmschalten()
                    DatenAendern(True)
                End If
            End Using
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Dokument konnte nicht hinzugefügt werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Bild wird ersetzt.
    ''' </summary>
    Private Sub Bilder_Bearbeiten()
        Log.Trace("")
        Try
            If LbBilder.SelectedItem IsNot Nothing Then
                Dim BildZeile As GefaehrdungsBild = LbBilder.SelectedItem
                Using BilderAuswahl As New BeurteilungszeileBildauswahl
                    BilderAuswahl.BildAusrichtung = BildZeile.BildAusrichtung
                    BilderAuswahl.Pfad = BildZeile.Pfad
                    BilderAuswahl.Bezeichnung = BildZeile.Bezeichnung
                    BilderAuswahl.Hinweise = BildZeile.Hinweise
                    BilderAuswahl.Owner = Me
                    BilderAuswahl.ShowDialog(Me)
                    ' Fields change only on OK, so cancelling leaves the entry as it was. The list
                    ' is still rebuilt and reselected below in both cases.
                    If BilderAuswahl.DialogResult = DialogResult.OK Then
                        ' PathInf is rebuilt from the new path so it matches the Pfad set on the
                        ' next line.
                        BildZeile.PathInf = New PathInfo(BilderAuswahl.Pfad)
                        BildZeile.Pfad = BilderAuswahl.Pfad
                        BildZeile.Bezeichnung = BilderAuswahl.Bezeichnung
                        BildZeile.Hinweise = BilderAuswahl.Hinweise
                        BildZeile.BildAusrichtung = BilderAuswahl.BildAusrichtung
                        DatenAendern(True)
                    End If
                End Using
                GefaehrdungsBilderAnzeigen()
                ' Reselection uses the same edited object, so it only selects something if the
                ' rebuilt list holds that instance.
                LbBilder.SelectedItem = BildZeile
                BilderButtonsUmschalten()
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Bild konnte nicht bearbeitet werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Dokument wird ersetzt.
    ''' </summary>
    Private Sub Dokumente_Bearbeiten()
        Log.Trace("")

        Try
            If LbDokumente.SelectedItem IsNot Nothing Then
                Dim DokumentZeile As GefaehrdungsDokument = LbDokumente.SelectedItem
                Using DokumentAuswahl As New BeurteilungszeileDokumentauswahl
                    DokumentAuswahl.Pfad = DokumentZeile.Pfad
                    DokumentAuswahl.Bezeichnung = DokumentZeile.Bezeichnung
                    DokumentAuswahl.ShowDialog(Me)
                    If DokumentAuswahl.DialogResult = DialogResult.OK Then
                        ' PathInf is rebuilt from the chosen path so it matches Pfad.
                        DokumentZeile.PathInf = New PathInfo(DokumentAuswahl.Pfad)
                        DokumentZeile.Pfad = DokumentAuswahl.Pfad
                        DokumentZeile.Bezeichnung = DokumentAuswahl.Bezeichnung
                        DatenAendern(True)
                    End If
                End Using
                GefaehrdungsDokumenteAnzeigen()
                LbDokumente.SelectedItem = DokumentZeile
                DokumenteButtonsUmschalten()
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Dokument konnte nicht bearbeitet werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Bild wird gelöscht.
    ''' </summary>
    Private Sub Bilder_Loeschen()
        Log.Trace("")
        Try
            If LbBilder.SelectedItem IsNot Nothing Then
                ' The result is compared with the button caption "Ja", so the caption in the list
                ' and the comparison must change together.
                If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie die Bild-Zuordnung aufheben wollen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Bild-Zuordnung aufheben?") = "Ja" Then
                    Dim BildZeile As GefaehrdungsBild = LbBilder.SelectedItem
                    ' Deletion only flags the entry and takes it out of the list box. The object
                    ' stays in AngezeigterDatensatz.GefaehrdungsBilder, so the saved record can
                    ' still see it with LoeschenVorgemerkt set.
                    BildZeile.LoeschenVorgemerkt = True
                    LbBilder.Items.Remove(BildZeile)
                    DatenAendern(True)
                    BilderButtonsUmschalten()
                End If
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Bild konnte nicht gelöscht werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Dokument wird gelöscht.
    ''' </summary>
    Private Sub Dokumente_Loeschen()
        Log.Trace("")
        Try
            If LbDokumente.SelectedItem IsNot Nothing Then
                ' The result is compared with the caption "Ja"; renaming the button without
                ' changing this check turns confirmation into cancel.
                If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie die Dokumenten-Zuordnung aufheben wollen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Dokumenten-Zuordnung aufheben?") = "Ja" Then
                    Dim DokumentZeile As GefaehrdungsDokument = LbDokumente.SelectedItem
                    ' As with pictures, the document stays in
                    ' AngezeigterDatensatz.GefaehrdungsDokumente and is only flagged. The list box
                    ' and the record collection differ from here on.
                    DokumentZeile.LoeschenVorgemerkt = True
                    LbDokumente.Items.Remove(DokumentZeile)
                    DatenAendern(True)
                    DokumenteButtonsUmschalten()
                End If
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Dokument konnte nicht gelöscht werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Legt fest, wie die Einträge der Bilderliste angezeigt werden sollen.
    ''' </summary>
    Private Sub BildeintragZeichnen(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' DrawItem also fires with Index -1, for example for an empty list; indexing Items with it
        ' would throw.
        If e.Index >= 0 Then
            ' Clearing the background first removes the old text and paints the selection
            ' highlight that the white text sits on.
            e.DrawBackground()
            Dim Bild As GefaehrdungsBild = LbBilder.Items(e.Index)
            ' The file check comes before the selection check, so a missing file is drawn red even
            ' when selected. It runs on every repaint, so a file removed while the form is open
            ' shows red at the next redraw.
            If Not System.IO.File.Exists(Bild.Pfad) Then
                e.Graphics.DrawString(String.Concat("Nicht gefunden: ", Bild.DisplayMember), LbBilder.Font, New SolidBrush(Color.Red), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            ElseIf (((e.State = (DrawItemState.Selected Or DrawItemState.NoAccelerator)) Or (e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus))) Or
             ((e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus Or DrawItemState.Selected)) Or (e.State = (DrawItemState.NoAccelerator Or DrawItemState.NoFocusRect Or DrawItemState.Selected)))) Or
             ((e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus Or DrawItemState.NoFocusRect Or DrawItemState.Selected)))
                e.Graphics.DrawString(Bild.DisplayMember, LbBilder.Font, New SolidBrush(Color.White), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            Else
                e.Graphics.DrawString(Bild.DisplayMember, LbBilder.Font, New SolidBrush(LbBilder.ForeColor), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End If
        End If
    End Sub

    ''' <summary>
    '''     Legt fest, wie die Einträge der Dokumentenliste angezeigt werden sollen.
    ''' </summary>
    Private Sub DokumenteneintragZeichnen(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Index -1 arrives for an empty list and must not reach Items.
        If e.Index >= 0 Then
            e.DrawBackground()
            Dim Dokument As GefaehrdungsDokument = LbDokumente.Items(e.Index)
            ' A missing file wins over selection and is always drawn red with the prefix.
            If Not System.IO.File.Exists(Dokument.Pfad) Then
                e.Graphics.DrawString(String.Concat("Nicht gefunden: ", Dokument.DisplayMember), LbDokumente.Font, New SolidBrush(Color.Red), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            ElseIf (((e.State = (DrawItemState.Selected Or DrawItemState.NoAccelerator)) Or (e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus))) Or
             ((e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus Or DrawItemState.Selected)) Or (e.State = (DrawItemState.NoAccelerator Or DrawItemState.NoFocusRect Or DrawItemState.Selected)))) Or
             ((e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus Or DrawItemState.NoFocusRect Or DrawItemState.Selected)))
                e.Graphics.DrawString(Dokument.DisplayMember, LbDokumente.Font, New SolidBrush(Color.White), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            Else
                e.Graphics.DrawString(Dokument.DisplayMember, LbDokumente.Font, New SolidBrush(LbDokumente.ForeColor), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    '''     Legt die Anzeige-Eigenschaften der Steuerelemente entsprechend des Bearbeitungsmodus fest
    ''' </summary>
    Private Sub AnzeigeUmschalten(Optional anzeigeModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        Log.Trace("")
        Try
            AktuellerAnzeigemodus = anzeigeModus

            TxtArbeitsbereich.Enabled = IstBeschreibbar
            TxtArbeitsumgebung.Enabled = IstBeschreibbar
            TxtTeilbereich.Enabled = IstBeschreibbar
            RtfGefaehrdung.Enabled = IstBeschreibbar

            RtfSchutzmassnahmen.Enabled = IstBeschreibbar

            RtfInfotexte.Enabled = IstBeschreibbar
            TxtKommentar.Enabled = IstBeschreibbar

            ' The formatting tool strips are only ever disabled here. In writable mode they keep
            ' whatever state they had.
            If Not IstBeschreibbar Then
                TsFormatierungGefaehrdung.Enabled = False
                TsFormatierungSchutzmassnahmen.Enabled = False
                TsFormatierungInfotexte.Enabled = False
            End If

            GrpBilder.Enabled = IstBeschreibbar
            BtnBilderNeu.Enabled = IstBeschreibbar
            ' Runs after BtnBilderNeu so edit and delete follow both the item count and the mode.
            BilderButtonsUmschalten()
            LbBilder.Enabled = IstBeschreibbar

            GrpDokumente.Enabled = IstBeschreibbar
            BtnDokumenteNeu.Enabled = IstBeschreibbar
            DokumenteButtonsUmschalten()
            LbDokumente.Enabled = IstBeschreibbar

            GrpMa.Enabled = IstBeschreibbar
            CboMassnahmeWer.Enabled = IstBeschreibbar
            BtnVerantwortlicherNeu.Enabled = IstBeschreibbar
            DtpMassnahmeWann.Enabled = IstBeschreibbar
            RbnMassnahmeWieJa.Enabled = IstBeschreibbar
            RbnMassnahmeWieNein.Enabled = IstBeschreibbar

            GrpWi.Enabled = IstBeschreibbar
            CboWirksamkeitWer.Enabled = IstBeschreibbar
            BtnPrueferNeu.Enabled = IstBeschreibbar
            DtpWirksamkeitWann.Enabled = IstBeschreibbar
            RbnWirksamkeitWieJa.Enabled = IstBeschreibbar
            RbnWirksamkeitWieNein.Enabled = IstBeschreibbar
            RbnWirksamkeitWieGeplant.Enabled = IstBeschreibbar

            RisikoFestlegen1.Enabled = IstBeschreibbar
            ' Save is only switched off here. In writable mode its state is left to other code.
            If Not IstBeschreibbar Then
                BtnSpeichern.Enabled = False
            End If
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Öffnet die KI-Suchfunktion
    ''' </summary>
    Private Sub KiSucheOeffnen(ByVal suchText As String)
        Log.Trace("")
        Try

            ' The hint appears until the user ticks "do not show again", stored under the
            ' KiSucheMarkierhinweis name.
            If Not ConfigurationManager.DialogVerbergen(Globales.DialogVerbergenDialognamen.KiSucheMarkierhinweis.ToString) Then
                Dim HinweisDialog As New HinweisMitNichtMehrAnzeigen("Sie können einen Text an die Suche übergeben, indem Sie ihn markieren, bevor Sie den Button drücken.", Globales.DialogVerbergenDialognamen.KiSucheMarkierhinweis.ToString, "Text markieren zum Suchen")
                HinweisDialog.StartPosition = FormStartPosition.CenterScreen
                HinweisDialog.ShowDialog()
            End If

            Dim suche As KatalogSucheFormular = CType(KatalogSucheFormular.CreateInstance, KatalogSucheFormular)
            suche.NurAnzeigen = True
            suche.KatalogFilterId = -1
            suche.SuchenMitKI = True
            ' VB compares Nothing as equal to "", so both an empty and a missing text leave
            ' SuchText at its default.
            If suchText <> "" Then
                suche.SuchText = suchText
            End If
            ' Non-modal; when the form is hosted in a parent, that parent owns the search window,
            ' otherwise it opens without owner.
            If Me.ParentForm IsNot Nothing Then
                suche.Show(Me.ParentForm)
            Else
                suche.Show()
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Fehler: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet den KI-Chat
    ''' </summary>
    Private Sub KiChatOeffnen(ByVal suchText As String)
        Log.Trace("")
        Try
            HinweisC1_Chat.SingleUse()
            KIChat_WebWrapper.Show()
            KIChat_WebWrapper.BringToFront()
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Fehler: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub


#Region "_GUI"

    Private Sub DokumenteButtonsUmschalten()
        ' Enabled by item count and mode, not by selection. The edit and delete routines return
        ' without action when nothing is selected.
        BtnDokumenteBearbeiten.Enabled = (LbDokumente.Items.Count > 0 And IstBeschreibbar)
        BtnDokumenteLoeschen.Enabled = (LbDokumente.Items.Count > 0 And IstBeschreibbar)
    End Sub

    Private Sub BilderButtonsUmschalten()
        ' Enabled when the list has items and the form is writable; a missing selection is handled
        ' inside the edit and delete routines.
        BtnBilderBearbeiten.Enabled = (LbBilder.Items.Count > 0 And IstBeschreibbar)
        BtnBilderLoeschen.Enabled = (LbBilder.Items.Count > 0 And IstBeschreibbar)
    End Sub

#End Region

#End Region


    Private Sub Bilder_Oeffnen_Taste(sender As Object, e As KeyEventArgs)
        ' Key value 13 is Enter; each of these handlers runs the same action as the matching
        ' button.
        If e.KeyValue = 13 Then
            Bilder_Oeffnen()
        End If
    End Sub

    Private Sub ErstesBildAuswaehlen()
        ' Selecting the first item gives the enabled edit and delete buttons a target. An existing
        ' selection is left alone.
        If LbBilder.Items.Count > 0 And LbBilder.SelectedItems.Count = 0 Then
            LbBilder.SelectedIndex = 0
        End If
    End Sub

    Private Sub Bilder_Hinzufuegen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            Bilder_Hinzufuegen()
        End If
    End Sub

    Private Sub Bilder_Bearbeiten_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            Bilder_Bearbeiten()
        End If
    End Sub

    Private Sub Bilder_Loeschen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            Bilder_Loeschen()
        End If
    End Sub

    Private Sub Dokumente_Oeffnen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            Dokumente_Oeffnen()
        End If
    End Sub

    Private Sub ErstesDokumentAuswaehlen()
        ' Only acts when items exist and none is selected, so a user's selection is kept.
        If LbDokumente.Items.Count > 0 And LbDokumente.SelectedItems.Count = 0 Then
            LbDokumente.SelectedIndex = 0
        End If
    End Sub

    Private Sub Dokumente_Hinzufuegen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            Dokumente_Hinzufuegen()
        End If
    End Sub

    Private Sub Dokumente_Bearbeiten_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            Dokumente_Bearbeiten()
        End If
    End Sub

    Private Sub Dokumente_Loeschen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            Dokumente_Loeschen()
        End If
    End Sub

    Private Sub Speichern_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            GefaehrdungszeileSpeichern()
        End If
    End Sub

    Private Sub Zuruecksetzen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            GefaehrdungszeileZuruecksetzen()
        End If
    End Sub

    Private Sub Schliessen()
        Close()
    End Sub

    Private Sub Schliessen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            ' Same as Schliessen, called directly on Enter.
            Close()
        End If
    End Sub

    Private Sub Drucken_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = 13 Then
            GefaehrdungszeileDrucken()
        End If
    End Sub

    ''' <summary>
    ''' Öffnet einen Dialog zur Zuordnung von Lesezeichen.
    ''' </summary>
    Private Sub LesezeichenZuordnen()
        ' The dialog works on the record Id, so the record must already have one.
        Dim Zuordner As New BeurteilungszeileLesezeichenZuordnen(AngezeigterDatensatz.Id)
        Zuordner.ShowDialog()
        ' The bookmark display is refreshed only on OK; a cancelled dialog leaves it unchanged.
        If Zuordner.DialogResult = Windows.Forms.DialogResult.OK Then
            LesezeichenAnzeigen()
        End If
    End Sub


    Private Sub ArbeitsbereichMarkieren(sender As Object, e As EventArgs)
        ' Controls are passed to ElementAuswaehlen by their Name, so renaming a control changes
        ' the key it is looked up by.
        ElementAuswaehlen(TxtArbeitsbereich.Name)
    End Sub


    Private Sub ArbeitsbeschreibungMarkieren()
        ElementAuswaehlen(TxtArbeitsumgebung.Name)
    End Sub

    Private Sub TeilbereichMarkieren()
        ElementAuswaehlen(TxtTeilbereich.Name)
    End Sub

    Private Sub GefaehrdungMarkieren()
        ElementAuswaehlen(RtfGefaehrdung.Name)
    End Sub

    Private Sub InfotexteMarkieren()
        ElementAuswaehlen(RtfInfotexte.Name)
    End Sub

    Private Sub SchutzmassnahmenMarkieren()
        ElementAuswaehlen(RtfSchutzmassnahmen.Name)
    End Sub
    Private Sub KommentarMarkieren()
        ElementAuswaehlen(TxtKommentar.Name)
    End Sub


    Private Sub MassnahmeTerminMarkieren()
        ' Date and person fields are focused directly instead of going through ElementAuswaehlen.
        DtpMassnahmeWann.Select()
    End Sub

    Private Sub MassnahmeWerMarkieren()
        CboMassnahmeWer.Select()
    End Sub

End Class
