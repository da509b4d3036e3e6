Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Reflection
Imports C1.Win
Imports C1.Win.C1Command
Imports C1.Win.C1SplitContainer
Imports GefBU_DAO_SqlServer.SqlServer
Imports GefBU_ALLEVAN.C1Aktionscontainer

Partial Public Class KatalogInhalte
    Inherits Basiselement


    ''' <summary>
    ''' Rows are inserted only when the search dialog reports rows were taken over and at least
    ''' one id is chosen; otherwise the result stays False with an empty message. Ids passed in
    ''' neueZeilen are replaced by the selection.
    ''' </summary>
    Friend Function ZeileNeuAusKatalog(Optional neueZeilen As ZeileNeuAngelegtEventArgs = Nothing) As ReturnValue
        NLog.NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False, "")
        Try
            If ConfigurationManager.WizardAnzeigen = True Then
                If Globales.Wizard IsNot Nothing Then Globales.Wizard.Visible = False
            End If
            Dim sf As KatalogSucheFormular = KatalogSucheFormular.CreateInstance
            sf.NurAnzeigen = False
            sf.KiSucheAnzeigen = True
            If ParentForm IsNot Nothing Then sf.ShowDialog(ParentForm) Else sf.ShowDialog()

            If sf.ZeilenUebernommen AndAlso sf.GewaehlteZeilenIds.Count > 0 Then
                If neueZeilen Is Nothing Then
                    neueZeilen = New ZeileNeuAngelegtEventArgs(sf.GewaehlteZeilenIds)
                Else
                    neueZeilen.KatalogzeilenIds = sf.GewaehlteZeilenIds
                End If
                If neueZeilen.ZeileGeklickt Is Nothing Then
                    neueZeilen.ZeileGeklickt = MarkierteZeileErmitteln(True)
                End If
                ret = ZeileNeuAnlegen(Me, neueZeilen)
            End If
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        Finally
            ' The wizard is made visible again even when the dialog or the insert fails.
            If ConfigurationManager.WizardAnzeigen = True Then
                If Globales.Wizard IsNot Nothing Then Globales.Wizard.Visible = True
            End If
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' An empty KatalogzeilenIds list creates one blank row; otherwise each id is copied from a
    ''' catalogue template.
    ''' </summary>
    Friend Function ZeileNeuAnlegen(sender As Object, e As ZeileNeuAngelegtEventArgs) As ReturnValue
        NLog.NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False, "")
        Try
            ' ParentForm must be set; the Finally block dereferences it as well.
            ParentForm.Cursor = System.Windows.Forms.Cursors.WaitCursor

            If e.KatalogzeilenIds.Count = 0 Then
                'Eine neue, noch leere Zeile anlegen
                '------------------------------------------
                Dim neueZeile As New KatalogZeile With {
                    .KatalogVersionId = AktuelleKatalogversion.Id
                }
                ' The row is saved before it joins the list. If saving fails, the list and its
                ' sort order stay unchanged.
                ret = ZeileSpeichern(neueZeile, True)
                If ret.Success.IsFalse Then
                    ret.Message = "Fehler beim Speichern der Zeile: " & vbCrLf & ret.Message
                    Call AuswahlDialog.SingleUse(ret.Message, MsgBoxStyle.Exclamation, "Fehler")
                    Return ret
                End If
                'Position ermitteln
                If e.ZeileGeklickt IsNot Nothing Then 'Angeklickte Zeile einfügen, die neue Zeile *unter* die geklickte Zeile einfügen
                    ' The Where(x Is …) lookup matches the same instance, not an equal row. If
                    ' the clicked row is not in the list, IndexOf gives -1 and the new row
                    ' goes to the top.
                    AktuelleKatalogversion.KatalogZeilen.Insert(AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault) + 1, neueZeile)
                Else 'Keine Zeile angeklickt, neue Zeile an Ende der Gliederung anfügen
                    AktuelleKatalogversion.KatalogZeilen.Add(neueZeile)
                End If
                ' Every structural change saves the sort order and then redraws. RTFZoomen
                ' runs last so the zoom reaches the cell controls shown by ZeilenAnzeigen.
                AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            Else
                'Eine oder mehrere vorgefertigte Vorlagezeilen aus dem Katalog kopieren und anfügen
                '--------------------------------------------------------------------------------------
                'Position ermitteln
                Dim position As Integer = 0

                'Zeile(n) anlegen:
                '-----------------
                Dim dv As New DataView(Katalog.Daten)
                Dim zelleny = dv.ToTable
                ' Columns are removed from a copy of Katalog.Daten, iterating backwards so a
                ' removal does not shift columns not yet visited. This keeps catalogue-level
                ' fields of the template out of the new KatalogZeile.
                For i = zelleny.Columns.Count - 1 To 0 Step -1
                    Dim column = zelleny.Columns(i)
                    If column.ColumnName.StartsWith("Katalog_") Or column.ColumnName.StartsWith("KatalogVersion_") Then
                        zelleny.Columns.Remove(column)
                    End If
                Next
                dv = New DataView(zelleny)
                If e.KatalogzeilenIds.Count > 0 Then
                    For i = 0 To e.KatalogzeilenIds.Count - 1
                        ' If an id matches no row, dv(0) throws. The outer Catch reports it,
                        ' and rows saved in earlier iterations stay in the list.
                        dv.RowFilter = "KatalogZeile_Id=" & e.KatalogzeilenIds(i)
                        'Die neue Katalogzeile aus der Datenbank laden: Begründung
                        '- Das DataRowView-Objekt dv[0] allein ist nur eine vorläufige Repräsentation, in der zum Beispiel auch
                        '  Metafelder wie Katalog_Liste noch unformatiert sind.
                        '- Da das Anfügen der Zeile und Zellen an die Gliederung bzw. einzelne Zellen-Elmente erst auf Basis der Repräsentation
                        '  aus der Datenbank erfolgt, gehören die neuen Elemente dann ja auch zu ihrer neuen Gliederung
                        Dim neueZeile As New KatalogZeile(dv(0).Row) With {
                            .KatalogVersionId = AktuelleKatalogversion.Id
                        }
                        ret = ZeileSpeichern(neueZeile, True)
                        If ret.Success.IsFalse Then
                            ret.Message = "Fehler beim Speichern der Zeile: " & vbCrLf & ret.Message
                            Call AuswahlDialog.SingleUse(ret.Message, MsgBoxStyle.Exclamation, "Fehler")
                            Return ret
                        End If
                        'Position ermitteln
                        If i = 0 AndAlso e.ZeileGeklickt IsNot Nothing Then 'Nur die erste Vorlagezeile an die Position einfügen, die kopierte untere Zeilen werden beliebig positioniert
                            position = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault) + 1 ' Die Vorlagezeile *unter* die angeklickte Zeile einfügen
                        End If
                        AktuelleKatalogversion.KatalogZeilen.Insert(position, neueZeile)
                        position += 1
                    Next
                    ' The sort order is saved once, after all templates are inserted.
                    AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                End If
                'Eine etwaig für die Kopierfunktion neu angelegte leere Zeile wieder löschen
                '--------------------------------------------------------------------------
                If e.ZeileGeklickt IsNot Nothing AndAlso CType(e.ZeileGeklickt, KatalogZeile).IstEigentlichLeer Then
                    ZeileLoeschen(sender, New ZeileBearbeitenEventArgs(e.ZeileGeklickt), True)
                Else
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                End If
                If ConfigurationManager.DialogVerbergen(Globales.DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString) = False Then
                    Dim rhv As New HinweisMitNichtMehrAnzeigen("Die gewählten Zeilen wurden eingefügt." & vbCrLf & vbCrLf & "Bitte beachten Sie:" & vbCrLf & "Sie müssen die Inhalte der soeben kopierten Vorlagen noch an die individuellen Gegebenheiten in Ihrem Unternehmen anpassen!", Globales.DialogVerbergenDialognamen.ZeileEingefügtAnpassungErforderlich.ToString, "Anpassung erforderlich") With {
                        .StartPosition = FormStartPosition.CenterScreen
                    }
                    rhv.ShowDialog()
                End If
            End If
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Einfügen der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            ParentForm.Cursor = System.Windows.Forms.Cursors.Default
        End Try
        Return ret
    End Function
    Friend Sub ZeileAusblendenEinblenden(sender As Object, e As ZeileBearbeitenEventArgs)
        NLog.NLogger.Log.Trace("")
        Try
            Dim ausgeblendet As Boolean = CType(e.ZeileGeklickt, KatalogZeile).IstAusgeblendet
            CType(e.ZeileGeklickt, KatalogZeile).IstAusgeblendet = Not ausgeblendet
            Dim ret As ReturnValue = ZeileSpeichern(e.ZeileGeklickt, False)
            If ret = True Then
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            Else
                Call AuswahlDialog.SingleUse("Fehler beim Aktualisieren der ausgeblendeten/eingeblendeten Zeile: " & vbCrLf & ret.Message, MsgBoxStyle.Exclamation, "Fehler")
            End If
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Ausblenden/Einblenden der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' ohneNachfrage skips every confirmation. For a base-catalogue row that is still visible,
    ''' "Ja" hides it instead of deleting it. An already hidden base row needs a second
    ''' confirmation.
    ''' </summary>
    Friend Sub ZeileLoeschen(sender As Object, e As ZeileBearbeitenEventArgs, Optional ohneNachfrage As Boolean = False)
        NLog.NLogger.Log.Trace("")
        Try
            Dim lg As Boolean = False
            If ohneNachfrage = True Then
                lg = True
            ElseIf CType(e.ZeileGeklickt, KatalogZeile).IstBasiszeile = True Then
                If Not CType(e.ZeileGeklickt, KatalogZeile).IstAusgeblendet Then 'Noch nicht ausgeblendet, was tun?
                    Dim ad = New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie die Zeile lieber nur ausblenden statt sie zu löschen?", New List(Of String) From {"Ja", "Nein", "Abbrechen"}, "Ja", "Abbrechen", "Zeile ausblenden?")
                    ad.ShowDialog()
                    Select Case ad.SelectedOption
                        Case "Ja"
                            Call ZeileAusblendenEinblenden(sender, e)
                        Case "Nein"
                            lg = True
                        Case Else    'Abbrechen, Closebutton, ESC
                            'tu nichts
                    End Select
                Else 'Bereits ausgebledet, jetzt nocheinmal löschen?
                    'Nochmalige Sicherheitsfrage, ob Löschen gewünscht ist
                    '-----------------------------------------------------
                    Dim ad = New AuswahlDialog("Diese Zeile basiert auf einer Zeile aus einem obligatorischen Basiskatalog. Möchten Sie diese Zeile wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Zeil löschen?")
                    ad.ShowDialog()
                    Select Case ad.SelectedOption
                        Case "Ja"
                            lg = True
                        Case Else    'Abbrechen, Closebutton, ESC
                            'tu nichts
                    End Select
                End If
            Else
                'Nochmalige Sicherheitsfrage, ob Löschen gewünscht ist
                '-----------------------------------------------------
                If AuswahlDialog.SingleUse("Möchten Sie diese Zeile " & If(JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & CType(e.ZeileGeklickt, KatalogZeile).Id & ") ", "") & "wirklich löschen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen?") = "Ja" Then
                    lg = True
                End If
            End If
            If lg Then
                ' The row is deleted in the database first. The list and the sort order change
                ' only when that succeeds.
                Dim ret As ReturnValue = CType(e.ZeileGeklickt, KatalogZeile).LoeschenInDB
                If ret = True Then
                    AktuelleKatalogversion.KatalogZeilen.RemoveAt(AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault))
                    AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                Else
                    Call AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbCrLf & ret.Message, MsgBoxStyle.Exclamation, "Fehler")
                End If
            End If
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Löschen der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Friend Sub ZeileVerschiebenHoch(sender As Object, e As ZeileBearbeitenEventArgs)
        NLog.NLogger.Log.Trace("")
        Call ZeileVerschieben(CType(e.ZeileGeklickt, KatalogZeile), -1)
    End Sub
    Friend Sub ZeileVerschiebenRunter(sender As Object, e As ZeileBearbeitenEventArgs)
        NLog.NLogger.Log.Trace("")
        Call ZeileVerschieben(CType(e.ZeileGeklickt, KatalogZeile), 1)
    End Sub
    ''' <summary>
    ''' Moves the row by one step among rows with the same hidden state: the offset grows past
    ''' neighbours whose IstAusgeblendet differs from the moved row. Example: a visible row at
    ''' index 5 moving up, rows 4 and 3 hidden, row 2 visible: the offset becomes -3 and the row
    ''' lands at index 2. If no row with the same state lies in that direction, the offset runs
    ''' out of range and nothing moves.
    ''' </summary>
    Private Sub ZeileVerschieben(zeile As KatalogZeile, position As Integer)
        NLog.NLogger.Log.Trace("")
        Try
            Dim zeilenIndex = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is zeile).FirstOrDefault)
            'Nach Möglichkeit keine ausgeblendete Zeile in die Map der einzublendeden Zeilen einsortieren
            While (zeilenIndex + position >= 0) AndAlso (zeilenIndex + position < AktuelleKatalogversion.KatalogZeilen.Count) AndAlso (((Not zeile.IstAusgeblendet) And (AktuelleKatalogversion.KatalogZeilen(zeilenIndex + position).IstAusgeblendet)) Or (zeile.IstAusgeblendet And (Not AktuelleKatalogversion.KatalogZeilen(zeilenIndex + position).IstAusgeblendet)))
                If position < 0 Then
                    position -= 1
                Else
                    position += 1
                End If
            End While
            If (zeilenIndex + position >= 0) AndAlso (zeilenIndex + position < AktuelleKatalogversion.KatalogZeilen.Count) Then
                ' After RemoveAt, the rows below shift up by one, so inserting at zeilenIndex
                ' + position places a downward-moved row after its target. Example: index 2,
                ' rows 3 and 4 hidden, row 5 visible: offset +3; after removal the former row
                ' 5 sits at 4, and the moved row is inserted at 5, below it.
                AktuelleKatalogversion.KatalogZeilen.RemoveAt(zeilenIndex)
                AktuelleKatalogversion.KatalogZeilen.Insert(zeilenIndex + position, zeile)
                AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
                ' Set only when a move actually happened.
                ZeileGeradeVerschoben = True
            End If
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Verschieben der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Friend Sub ZeileKopieren(sender As Object, e As ZeileBearbeitenEventArgs)
        NLog.NLogger.Log.Trace("")
        Try
            KopierteZeile = CType(e.ZeileGeklickt.Copy, KatalogZeile)
            ZeilenAnzeigen(-1)
            HorizontalScrollen()
            VerticalScrollen()
            RTFZoomen()
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Kopieren der Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    Friend Sub ZeileKopieEinfuegen(sender As Object, e As ZeileBearbeitenEventArgs)
        NLog.NLogger.Log.Trace("")
        Try
            If KopierteZeile IsNot Nothing Then
                ' Without a clicked row, the marked row is used. If that is not in the list
                ' either, positionAnger is -1 and the paste goes to the top.
                If e Is Nothing OrElse e.ZeileGeklickt Is Nothing Then
                    e = New ZeileBearbeitenEventArgs(MarkierteZeileErmitteln(True))
                End If
                Dim positionAnger As Integer = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault)
                ' KopierteZeile stays set, so the same row can be pasted repeatedly, each time
                ' as a new Copy(True) saved on its own.
                Dim neueZeile As KatalogZeile = CType(KopierteZeile.Copy(True), KatalogZeile)
                neueZeile.KatalogVersionId = AktuelleKatalogversion.Id
                ' The pasted row starts out unselected.
                neueZeile.AnzeigeZeileAusgewaehlt = False
                Dim ret As ReturnValue = neueZeile.SpeichernInDB(True)
                If ret = True Then
                    'Neue Zeile einfügen
                    '-------------------
                    AktuelleKatalogversion.KatalogZeilen.Insert(positionAnger + 1, neueZeile)
                    AktuelleKatalogversion.KatalogZeilenSortierungSpeichernInDB(True)
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                Else
                    Call AuswahlDialog.SingleUse("Eine Kopie der Zeile konnte nicht erstellt werden." & vbCrLf & ret.Message, MsgBoxStyle.Exclamation, "Fehler")
                End If
            Else
                Call AuswahlDialog.SingleUse("Bitte kopieren Sie zuerst eine Zeile.", MsgBoxStyle.Information, "Einfügen")
            End If
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Fehler beim Einfügen der kopierte Zeile: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Public Sub Skalieren()
        NLog.NLogger.Log.Trace("")

        Try
            PnlScrollbarX.SuspendLayout()

            Dim mango = ConfigurationManager.SpaltenZoommodus
            Select Case mango
                Case Globales.GefbuInhalteZoommodus.Eingepasst
                    ' Fits the visible columns to the view width. Example: Width 900, table
                    ' 1200, hidden columns 300 gives 1.0; Width 450 gives 0.5. Requires the
                    ' visible width at 100 % to be non-zero. No minimum scroll width is set,
                    ' so no horizontal scrollbar is forced.
                    Zoomfaktor = Me.Width / (BreiteTabelle100Prozent - BreiteAllerAusgeblendeteSpalten100Prozent)
                    PnlScrollbarX.AutoScrollMinSize = New System.Drawing.Size(0, 0)
                Case Globales.GefbuInhalteZoommodus.Benutzerdefiniert
                    ZoomfaktorProzent = ConfigurationManager.SpaltenZoomfaktor
                    ' Example: a visible width of 900 at a Zoomfaktor of 1.5 needs 1350
                    ' pixels, and the panel scrolls horizontally when it is narrower.
                    Dim pixelbreite As Single = (BreiteTabelle100Prozent - BreiteAllerAusgeblendeteSpalten100Prozent) * Zoomfaktor
                    PnlScrollbarX.AutoScrollMinSize = New System.Drawing.Size(pixelbreite, 0)
            End Select

            Call Me_SizeChanged(Nothing, Nothing)

        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
        Finally
            ' ResumeLayout is in Finally so the panel's layout is resumed even when scaling
            ' fails.
            PnlScrollbarX.ResumeLayout()
        End Try

    End Sub
    Protected Friend Sub RTFZoomen()
        NLog.NLogger.Log.Trace("")
        ' The font size scales with the zoom, for example 10 pt at a factor of 0.8 gives 8 pt.
        ' Header cells get bold Arial Narrow, other non-RTB cells get regular Arial.
        Dim fnt As New System.Drawing.Font("Arial Narrow", StandardSchriftgroesse * Zoomfaktor, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Dim fntRtb As New System.Drawing.Font("Arial", StandardSchriftgroesse * Zoomfaktor, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        If ColsContainer IsNot Nothing AndAlso ColsContainer.Panels IsNot Nothing AndAlso ColsContainer.Panels.Count > 0 Then
            For Each panel As C1SplitterPanel In ColsContainer.Panels
                If panel.Controls.Count > 0 Then
                    ' Each splitter panel's first control must be a TableLayoutPanel. A
                    ' different control makes this cast throw, and this method does not catch
                    ' it. Only column 0 of each table is zoomed.
                    Dim tlpnl As TableLayoutPanel = CType(panel.Controls(0), TableLayoutPanel)
                    For r = 0 To tlpnl.RowCount - 1
                        Dim c As Control = tlpnl.GetControlFromPosition(0, r)
                        If c IsNot Nothing Then
                            If r = 0 Then
                                ' Each cell has its own Try, so one failing cell is logged and
                                ' the remaining rows are still zoomed.
                                Try
                                    ' GetType Is compares exact types, so a subclass of
                                    ' RichTextBox in the header row gets the font instead of
                                    ' the zoom.
                                    If c.GetType Is GetType(RichTextBox) Then
                                        CType(c, RichTextBox).ZoomFactor = Zoomfaktor
                                    Else
                                        c.Font = fnt
                                    End If
                                    Continue For
                                Catch ex As Exception
                                    NLog.NLogger.Log.Error(ex)
                                    Continue For
                                End Try
                            Else
                                Try
                                    If c.GetType Is GetType(RTBNoFlicker) Then
                                        CType(c, RTBNoFlicker).ZoomFactor = Zoomfaktor
                                        ' The zoom is set a second time when the value read
                                        ' back differs from the requested one at three
                                        ' decimals.
                                        If Math.Round(CType(c, RTBNoFlicker).ZoomFactor, 3) <> Math.Round(Zoomfaktor, 3) Then
                                            CType(c, RTBNoFlicker).ZoomFactor = Zoomfaktor
                                        End If
                                    Else
                                        c.Font = fntRtb
                                    End If
                                Catch ex As Exception
                                    NLog.NLogger.Log.Error(ex)
                                End Try
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        NLog.NLogger.Log.Trace("")
        Try
            ' Only the fitted mode depends on the view width, and scaling is skipped until the
            ' view is initialised.
            If IstInitialisiert AndAlso ConfigurationManager.SpaltenZoommodus = GefbuInhalteZoommodus.Eingepasst Then
                Call Skalieren()
            End If
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
        End Try
    End Sub

    Protected Friend Sub Zelle_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        NLog.NLogger.Log.Trace("")
        Try
            ' A negative delta means scrolling down. Each wheel event moves exactly one
            ' SmallChange, whatever the delta's size, clamped to Minimum and Maximum.
            If e.Delta < 0 Then
                If Sbar.Value + Sbar.SmallChange > Sbar.Maximum Then
                    Sbar.Value = Sbar.Maximum
                Else
                    Sbar.Value += Sbar.SmallChange
                End If
            Else
                If Sbar.Value - Sbar.SmallChange < Sbar.Minimum Then
                    Sbar.Value = Sbar.Minimum
                Else
                    Sbar.Value -= Sbar.SmallChange
                End If
            End If
            If e.Delta <> 0 Then
                ' Assigning Sbar.Value does not raise the Scroll event, so the handler is
                ' called directly to redraw the rows.
                Call Sbar_Scroll(Me, New ScrollEventArgs(ScrollEventType.ThumbTrack, Sbar.Value, ScrollOrientation.VerticalScroll))
            End If
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub Sbar_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Sbar.MouseWheel
        NLog.NLogger.Log.Trace("")
    End Sub
    Private Sub Sbar_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles Sbar.Scroll
        NLog.NLogger.Log.Trace("")
        Dim anzeigeZeilenAnzahl As Integer = AnzuzeigendeZeilen.Count
        Dim zl As Integer = AnzahlDarstellbarerZeilen
        If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then
            ' The vertical offset is stored before the rows are redrawn.
            LastVerticalScrollPostion = e.NewValue
            ' Converts the pixel offset to the first row shown, rounding up. Example: NewValue
            ' 95 with Zeilenhoehe 20 gives 4.75, so row 5. Rows are redrawn only while that
            ' index lies inside AnzuzeigendeZeilen.
            Dim erste As Integer = Math.Ceiling(e.NewValue / Zeilenhoehe)
            If erste < AnzuzeigendeZeilen.Count Then
                Call ZeilenAnzeigen(erste)
            End If
        End If
        Call HorizontalScrollen()
        Call RTFZoomen()
    End Sub
    Private Sub ColsContainer_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ColsContainer.MouseWheel
        NLog.NLogger.Log.Trace("")
        ' OnMouseWheel is not public on the scrollbar, so it is called through reflection.
        ' Setting Handled stops the container from also handling the wheel itself.
        Sbar.GetType.GetMethod("OnMouseWheel", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Sbar, New Object() {e})
        CType(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub
    Private Sub PnlInhaltScrollbarXauto_Scroll(sender As Object, e As ScrollEventArgs) Handles PnlScrollbarX.Scroll
        NLog.NLogger.Log.Trace("")
        Try
            ' Only horizontal offsets are stored here.
            If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
                LastHorizontalScrollPostion = e.NewValue
            End If
        Catch ex As Exception
            NLog.NLogger.Log.Error(ex)
        End Try
    End Sub

End Class
