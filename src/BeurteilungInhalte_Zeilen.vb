Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports C1.Win.C1List
Imports GefBU_ALLEVAN.Glossar_NS
Imports Telerik.WinControls.Data

Partial Public Class BeurteilungInhalte
    Inherits Basiselement

    ''' <summary>
    ''' Returns False with a German message on failure; exceptions are logged and turned into a
    ''' False result.
    ''' </summary>
    Private Function ZeileSpeichern(ByRef zeile As GefaehrdungsZeile, zeileIstNeu As Boolean) As ReturnValue
        NLogger.Log.Trace()

        Dim retval As New ReturnValue(False)

        Try
            retval = zeile.SpeichernInDB(Not zeileIstNeu)
            If retval = True Then
                ' Only an existing row also re-saves the assessment; new rows leave that to the
                ' caller, which saves order and editing status after inserting them.
                If Not zeileIstNeu AndAlso AktuelleBeurteilung IsNot Nothing Then
                    retval = AktuelleBeurteilung.SpeichernInDB(False)
                    If retval = False Then
                        retval.Message = "Die Beurteilung konnte nicht aktualisiert werden!" & vbNewLine & retval.Message
                    End If
                End If
            Else
                retval.Message = "Die Zeile konnte nicht gespeichert werden!" & vbNewLine & retval.Message
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            retval.Message = "Der Datensatz konnte nicht aktualisiert werden!" & vbNewLine & ex.Message
        End Try

        Return retval
    End Function

    Friend Function ZeileNeuAusKatalog(Optional neueZeilen As ZeileNeuAngelegtEventArgs = Nothing) As ReturnValue
        NLogger.Log.Trace()

        Dim retVal As New ReturnValue(False)

        Try
            ' The wizard is hidden while the modal catalogue search is open and shown again in
            ' Finally, also after an exception.
            If ConfigurationManager.WizardAnzeigen AndAlso Globales.Wizard IsNot Nothing Then
                Globales.Wizard.Visible = False
            End If

            Dim SucheFormular As KatalogSucheFormular = KatalogSucheFormular.CreateInstance()
            SucheFormular.NurAnzeigen = False
            SucheFormular.KiSucheAnzeigen = True
            If Me.ParentForm IsNot Nothing Then
                SucheFormular.ShowDialog(Me.ParentForm)
            Else
                SucheFormular.ShowDialog()
            End If

            ' Closing the search without taking over rows leaves retVal False with no message.
            If SucheFormular.ZeilenUebernommen AndAlso Not SucheFormular.GewaehlteZeilenIds.Count = 0 Then
                If neueZeilen Is Nothing Then
                    neueZeilen = New ZeileNeuAngelegtEventArgs(SucheFormular.GewaehlteZeilenIds)
                Else
                    ' A caller-supplied argument object gets its ids replaced by the selection;
                    ' its ZeileGeklickt is kept.
                    neueZeilen.KatalogzeilenIds = SucheFormular.GewaehlteZeilenIds
                End If
                If neueZeilen.ZeileGeklickt Is Nothing Then
                    neueZeilen.ZeileGeklickt = MarkierteZeileErmitteln(True)
                End If
                retVal = ZeileNeuAnlegen(Me, neueZeilen)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            retVal.SetValues(False, ex.Message)
        Finally
            If ConfigurationManager.WizardAnzeigen AndAlso Globales.Wizard IsNot Nothing Then
                Globales.Wizard.Visible = True
            End If
        End Try

        Return retVal
    End Function

    Friend Function ZeileNeuAnlegen(sender As Object, e As ZeileNeuAngelegtEventArgs) As ReturnValue
        NLogger.Log.Trace()

        Dim retval As New ReturnValue(False)

        Try
            ' ParentForm must be set here; the cursor is reset in Finally, also on the early
            ' Returns.
            Me.ParentForm.Cursor = Cursors.WaitCursor
            Dim neueZeile As GefaehrdungsZeile
            ' An empty id list creates one blank row with default values.
            If e.KatalogzeilenIds.Count = 0 Then
                neueZeile = New GefaehrdungsZeile() With {.GefaehrdungsbeurteilungId = AktuelleBeurteilung.Id}
                ZeileStandardwerteSetzen(neueZeile)
                retval = ZeileSpeichern(neueZeile, True)
                If retval.Success = False Then
                    retval.Message = "Fehler beim Speichern der Zeile: " & vbNewLine & retval.Message
                    AuswahlDialog.SingleUse(retval.Message, MsgBoxStyle.Exclamation, "Fehler")
                    Return retval
                End If

                If e.ZeileGeklickt IsNot Nothing Then
                    ' The clicked row is found by reference (Is), so the new row lands directly
                    ' after that exact object.
                    AktuelleBeurteilung.GefaehrdungsZeilen.Insert(AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is e.ZeileGeklickt).FirstOrDefault) + 1, neueZeile)
                Else
                    AktuelleBeurteilung.GefaehrdungsZeilen.Add(neueZeile)
                End If

                AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
                AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)

                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            Else
                ' Works on a copy of the catalogue data, so the Katalog_ and KatalogVersion_
                ' columns are dropped only from the copy and Katalog.Daten keeps them.
                Dim dv As New DataView(Katalog.Daten)

                Dim dvTable As DataTable = dv.ToTable

                ' Columns are removed inside the loop, so it runs backwards; counting up would
                ' skip the column after each removed one.
                For i As Integer = dvTable.Columns.Count - 1 To 0 Step -1
                    Dim c As DataColumn = dvTable.Columns.Item(i)
                    If c.ColumnName.StartsWith("Katalog_") Or c.ColumnName.StartsWith("KatalogVersion_") Then
                        dvTable.Columns.Remove(c)
                    End If
                Next

                dv = New DataView(dvTable)

                If e.KatalogzeilenIds.Count > 0 Then
                    Dim index = 0
                    For i As Integer = 0 To e.KatalogzeilenIds.Count - 1
                        Dim row As DataRowView

                        dv.RowFilter = "KatalogZeile_Id=" & e.KatalogzeilenIds(i)
                        ' Item(0) throws when no catalogue row has this id; the outer Catch then
                        ' reports the error.
                        row = dv.Item(0)
                        Dim neueGefaehrdungsZeile As New GefaehrdungsZeile(New KatalogZeile(row.Row)) With {.GefaehrdungsbeurteilungId = AktuelleBeurteilung.Id}
                        ZeileStandardwerteSetzen(neueGefaehrdungsZeile)
                        retval = ZeileSpeichern(neueGefaehrdungsZeile, True)
                        If retval.Success = False Then
                            retval.Message = "Fehler beim Speichern der Zeile: " & vbNewLine & retval.Message
                            AuswahlDialog.SingleUse(retval.Message, MsgBoxStyle.Exclamation, "Fehler")
                            Return retval
                        End If
                        ' The insert position is taken only for the first id and then grows by one
                        ' per row, so the new rows keep the order of KatalogzeilenIds directly
                        ' after the clicked row. Without a clicked row index stays 0 and the rows
                        ' go to the top.
                        If i = 0 AndAlso e.ZeileGeklickt IsNot Nothing Then
                            index = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is e.ZeileGeklickt).FirstOrDefault) + 1
                        End If
                        AktuelleBeurteilung.GefaehrdungsZeilen.Insert(index, neueGefaehrdungsZeile)
                        index += 1
                    Next
                    AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
                    AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)
                End If

                ' An effectively empty clicked row is replaced by the inserted rows and deleted
                ' without asking. ZeileLoeschen refreshes the display after a successful delete,
                ' so the refresh in Else covers the case where nothing is deleted.
                If e.ZeileGeklickt IsNot Nothing AndAlso CBool(e.ZeileGeklickt.IstEigentlichLeer) Then
                    ZeileLoeschen(sender, New ZeileBearbeitenEventArgs(e.ZeileGeklickt), True)
                Else
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                End If

                If ConfigurationManager.DialogVerbergen(DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString) = False Then
                    Dim Dialog As New Hinweis_Dialog("Die gewählten Zeilen wurden eingefügt." & vbNewLine & vbNewLine & "Bitte beachten Sie:" & vbNewLine & "Sie müssen die Inhalte der soeben kopierten Vorlagen noch an die individuellen Gegebenheiten in Ihrem Unternehmen anpassen!", "Anpassung erforderlich", "", DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString)
                    Dialog.StartPosition = FormStartPosition.CenterScreen
                    Dialog.ShowDialog()
                End If

            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try

        Return retval
    End Function

    Friend Sub ZeileAusblendenEinblenden(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        Try
            Dim Ausgeblendet As Boolean = e.ZeileGeklickt.IstAusgeblendet
            ' The flag is flipped before saving; saving as an existing row also re-saves the
            ' assessment.
            e.ZeileGeklickt.IstAusgeblendet = Not Ausgeblendet
            Dim retval = ZeileSpeichern(e.ZeileGeklickt, False)
            If retval = True Then
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            Else
                AuswahlDialog.SingleUse("Fehler beim Aktualisieren der ausgeblendeten/eingeblendeten Zeile: " & vbNewLine & retval.Message, MsgBoxStyle.Exclamation, "Fehler")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Ausblenden/Einblenden der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Friend Sub ZeileLoeschen(sender As Object, e As ZeileBearbeitenEventArgs, Optional ohneNachfrage As Boolean = False)
        NLogger.Log.Trace()

        Try
            Dim Antwort As Boolean = False

            ' ohneNachfrage skips every prompt, including the base catalogue check;
            ' ZeileNeuAnlegen uses it to remove an empty clicked row.
            If ohneNachfrage Then
                Antwort = True
            Else
                ' A visible base catalogue row can be hidden instead: "Ja" hides, "Nein" deletes,
                ' "Abbrechen" does nothing. A hidden one only asks for confirmation.
                If CBool(e.ZeileGeklickt.IstBasiszeile) Then
                    If Not CBool(e.ZeileGeklickt.IstAusgeblendet) Then
                        Dim Hinweis As New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie die Zeile lieber nur ausblenden statt sie zu löschen?", New List(Of String) From {"Ja", "Nein", "Abbrechen"}, "Ja", "Abbrechen", "Zeile ausblenden?")
                        Hinweis.ShowDialog()
                        Select Case Hinweis.SelectedOption
                            Case "Ja"
                                ZeileAusblendenEinblenden(sender, e)
                            Case "Nein"
                                Antwort = True
                        End Select
                    Else
                        Dim Hinweis As New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie diese Zeile wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Zeil löschen?")
                        Hinweis.ShowDialog()
                        Select Case Hinweis.SelectedOption
                            Case "Ja"
                                Antwort = True
                        End Select
                    End If
                Else
                    If AuswahlDialog.SingleUse("Möchten Sie diese Zeile " & If(JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & e.ZeileGeklickt.Id & ") ", "") & "wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen?") = "Ja" Then
                        Antwort = True
                    End If
                End If
            End If
            If Antwort Then
                ' The database delete comes first, and the row leaves the list only after it
                ' succeeded, so a failed delete leaves list and display unchanged.
                Dim retval As ReturnValue = e.ZeileGeklickt.LoeschenInDB
                If retval = True Then
                    AktuelleBeurteilung.GefaehrdungsZeilen.RemoveAt(AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is e.ZeileGeklickt).FirstOrDefault))
                    AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
                    AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                Else
                    AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbNewLine & retval.Message, MsgBoxStyle.Exclamation, "Fehler")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Friend Sub ZeileVerschiebenHoch(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        ZeileVerschieben(e.ZeileGeklickt, -1)
    End Sub

    Friend Sub ZeileVerschiebenRunter(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        ZeileVerschieben(e.ZeileGeklickt, 1)
    End Sub

    Private Sub ZeileVerschieben(zeile As GefaehrdungsZeile, position As Integer)
        NLogger.Log.Trace()

        Try
            Dim zeilenPosition As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is zeile).FirstOrDefault)

            If ZeilenSchnellfilter1.AnzeigenWahl Then 'Verschiebt die eigene Zeile bis zur nächsten Zeile, die in der Anzeige sichtbar ist
                ' The bounds checks come first and use AndAlso, so Item is read only for an index
                ' inside the list. While the quick filter is on, the step grows past every row
                ' whose hidden state differs from the moved row. Example: visible row at 5, hidden
                ' rows at 4 and 3, visible row at 2; moving up ends with position -3, and
                ' RemoveAt(5) plus Insert(2) puts the row directly above the former row 2.
                While zeilenPosition + position >= 0 AndAlso zeilenPosition + position < AktuelleBeurteilung.GefaehrdungsZeilen.Count AndAlso
                (Not zeile.IstAusgeblendet And AktuelleBeurteilung.GefaehrdungsZeilen.Item(zeilenPosition + position).IstAusgeblendet Or
                 zeile.IstAusgeblendet And Not AktuelleBeurteilung.GefaehrdungsZeilen.Item(zeilenPosition + position).IstAusgeblendet)
                    If position < 0 Then
                        position -= 1
                    Else
                        position += 1
                    End If
                End While
            End If
            ' At either end of the list, or when the filter loop ran past an end, nothing moves
            ' and no order is saved.
            If zeilenPosition + position < 0 Then
                Exit Sub
            ElseIf zeilenPosition + position >= AktuelleBeurteilung.GefaehrdungsZeilen.Count Then
                Exit Sub
            End If
            AktuelleBeurteilung.GefaehrdungsZeilen.RemoveAt(zeilenPosition)
            ' Insert after RemoveAt works in both directions because the removal shifts later rows
            ' up by one: moving down from 5 with position 1 removes at 5 and inserts at 6, behind
            ' the row that was at 6.
            AktuelleBeurteilung.GefaehrdungsZeilen.Insert(zeilenPosition + position, zeile)
            ' Only the order is saved; the moved row itself is not re-saved.
            AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
            ' When the new position leaves the visible window, the first shown row moves by one
            ' and the view scrolls with it.
            If (zeile.AnzeigeZeileIndex + position) < AktuellObersteZeileIndex Then
                ZeilenAnzeigen(AktuellObersteZeileIndex - 1)
                VerticalScrollen(-1)
            ElseIf (zeile.AnzeigeZeileIndex + position) >= AktuellObersteZeileIndex + AnzahlDarstellbarerZeilen Then
                ZeilenAnzeigen(AktuellObersteZeileIndex + 1)
                VerticalScrollen(1)
            Else
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
            End If

            RTFZoomen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Verschieben der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Friend Sub ZeileKopieren(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        Try
            KopierteZeile = e.ZeileGeklickt.Copy
            ZeilenAnzeigen(-1)
            HorizontalScrollen()
            VerticalScrollen()
            RTFZoomen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren der Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Friend Sub ZeileKopieEinfuegen(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace()

        Try
            If KopierteZeile IsNot Nothing Then
                ' Without a clicked row the copy goes below the marked row.
                If e Is Nothing OrElse e.ZeileGeklickt Is Nothing Then
                    e = New ZeileBearbeitenEventArgs(MarkierteZeileErmitteln(True))
                End If
                Dim vorgaengerIndex As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf((From z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen Where z Is e.ZeileGeklickt).FirstOrDefault)
                ' KopierteZeile is not cleared here, so the same copied row can be pasted any
                ' number of times.
                Dim neueZeile As GefaehrdungsZeile = KopierteZeile.Copy(True)
                neueZeile.GefaehrdungsbeurteilungId = AktuelleBeurteilung.Id
                If neueZeile.RisikoMatrix.Id <> AktuelleBeurteilung.Matrix.Id Then 'Kopierte Zeile aus einer anderen Matrix besitzt nicht die selben Eigenschaften
                    ' With a different matrix the row takes the assessment's matrix, and both risk
                    ' values are reset to level "0" of that matrix.
                    neueZeile.RisikoMatrixAusBeurteilungLaden(Nothing)
                    neueZeile.RisikoRisiko = neueZeile.RisikoMatrix.RisikoErmitteln("0")
                    neueZeile.WirksamkeitRisikoRisiko = neueZeile.RisikoMatrix.RisikoErmitteln("0")
                End If
                neueZeile.AnzeigeZeileAusgewaehlt = False
                ' Saved directly instead of through ZeileSpeichern, so the assessment record is
                ' not re-saved here; order and editing status follow after the insert.
                Dim retval = neueZeile.SpeichernInDB(True)
                If retval = True Then
                    AktuelleBeurteilung.GefaehrdungsZeilen.Insert(vorgaengerIndex + 1, neueZeile)
                    AktuelleBeurteilung.GefaehrdungsZeilenSortierungSpeichernInDB(True)
                    AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                Else
                    AuswahlDialog.SingleUse("Eine Kopie der Zeile konnte nicht erstellt werden." & vbNewLine & retval.Message, MsgBoxStyle.Exclamation, "Fehler")
                End If
            Else
                AuswahlDialog.SingleUse("Bitte kopieren Sie zuerst eine Zeile.", MsgBoxStyle.Information, "Einfügen")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen der kopierte Zeile: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Public Sub Skalieren()
        NLogger.Log.Trace()

        Try
            Me.PnlScrollbarX.SuspendLayout()
            Select Case ConfigurationManager.SpaltenZoommodus
                Case GefbuInhalteZoommodus.Eingepasst
                    ' Fit mode: the zoom is the control width divided by the 100 % width of the
                    ' visible columns, e.g. 900 / (1600 - 400) = 0.75.
                    Me.Zoomfaktor = Me.Width / (BreiteTabelle100Prozent - Me.BreiteAllerAusgeblendeteSpalten100Prozent)
                    PnlScrollbarX.AutoScrollMinSize = New Drawing.Size(0, 0)
                Case GefbuInhalteZoommodus.Benutzerdefiniert
                    Me.ZoomfaktorProzent = ConfigurationManager.SpaltenZoomfaktor
                    ' Custom mode: the scroll area is the visible width at 100 % times the zoom,
                    ' e.g. 1200 * 1.5 = 1800 px, so a narrower control scrolls horizontally.
                    Dim tmpWidth As Single = (BreiteTabelle100Prozent - BreiteAllerAusgeblendeteSpalten100Prozent) * Me.Zoomfaktor
                    PnlScrollbarX.AutoScrollMinSize = New Drawing.Size(CInt(tmpWidth), 0)
            End Select

            ' Called directly with Nothing arguments so the size handler runs with the new zoom
            ' even when the size did not change.
            Me_SizeChanged(Nothing, Nothing)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            ' ResumeLayout sits in Finally so the panel is not left suspended after an exception.
            PnlScrollbarX.ResumeLayout()
        End Try
    End Sub

    Protected Friend Sub RTFZoomen()
        NLogger.Log.Trace()

        ' Fonts are built on each call at StandardSchriftgroesse times the zoom, e.g. 10 pt * 0.75
        ' = 7.5 pt.
        Dim zeilenInhaltFontBold As New System.Drawing.Font("Arial Narrow", StandardSchriftgroesse * Zoomfaktor, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Dim zeilenInhaltFont As New System.Drawing.Font("Arial", StandardSchriftgroesse * Zoomfaktor, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        If ColsContainer IsNot Nothing AndAlso ColsContainer.Panels IsNot Nothing AndAlso ColsContainer.Panels.Count > 0 Then
            For Each panelLoop As C1.Win.C1SplitContainer.C1SplitterPanel In ColsContainer.Panels
                ' The action column is skipped. Every other panel must hold a TableLayoutPanel as
                ' its first control; a failing cast there is outside the inner Try and leaves
                ' RTFZoomen, which has no handler of its own.
                If panelLoop.Name <> Cols.col00_ZeilenAktion.ToString AndAlso panelLoop.Controls.Count > 0 Then
                    Dim tlp = CType(panelLoop.Controls(0), TableLayoutPanel)
                    ' Only the control in column 0 of each layout row is zoomed.
                    For i As Integer = 0 To tlp.RowCount - 1
                        Dim c = tlp.GetControlFromPosition(0, i)
                        If c IsNot Nothing Then
                            ' Each control has its own Try, so one failing control does not stop
                            ' the others.
                            Try
                                ' Exact type match: only RTBNoFlicker itself gets ZoomFactor,
                                ' every other control, subclasses included, gets the regular font.
                                If c.GetType Is GetType(RTBNoFlicker) Then
                                    TryCast(c, RTBNoFlicker).ZoomFactor = Zoomfaktor
                                    If Math.Round(CType(c, RTBNoFlicker).ZoomFactor, 3) <> Math.Round(Zoomfaktor, 3) Then
                                        TryCast(c, RTBNoFlicker).ZoomFactor = Zoomfaktor
                                    End If
                                Else
                                    c.Font = zeilenInhaltFont
                                End If
                            Catch ex As Exception
                                NLogger.Log.Error(ex)
                            End Try
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        NLogger.Log.Trace()

        Try
            ' Only fit mode follows size changes; in custom mode the zoom stays fixed and the
            ' panel scrolls. IstInitialisiert keeps this from running before setup.
            If Me.IstInitialisiert AndAlso ConfigurationManager.SpaltenZoommodus = GefbuInhalteZoommodus.Eingepasst Then
                Me.Skalieren()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

End Class
