Partial Public Class BereichBeurteilungen

    Inherits Basiselement

#Region "Properties"

#End Region

#Region "Fields"

#End Region

#Region "DokumentAktionen"

    ''' <summary>
    ''' Fills the clipboard from the selected documents. The previous contents are replaced only
    ''' when the selection is not empty.
    ''' </summary>
    Private Sub DokumentKopieraktionInitialisieren(aktionstyp As Globales.KopierAktionsTyp)

        NLogger.Log.Trace("")

        Try

            Dim selectedDocIds As List(Of Integer) = AusgewaehlteDokumenteIds
            ' An empty list passes this check, and the Any test below then leaves the existing
            ' clipboard state untouched.
            If selectedDocIds Is Nothing Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst ein Dokument, indem Sie auf den entsprechenden Eintrag in der Liste klicken.",
                                          MsgBoxStyle.Exclamation, "Auswahl erforderlich")
                Return
            End If

            If aktionstyp = Globales.KopierAktionsTyp.Verschieben Then

                ' Permission is checked here only for a cut. A copy is checked when it is pasted
                ' (see DokumentEinfuegen).
                Dim ret As ReturnValue = BerechtigungPruefen(Nothing, False)

                If ret = False Then
                    AuswahlDialog.SingleUse("Das Dokument kann nicht verschoben werden." & vbCrLf & ret.Message,
                                              MsgBoxStyle.Exclamation, "Fehler")
                    Return
                End If

            End If


            If selectedDocIds.Any Then

                ' The type is reset to Keiner before loading. If every document fails to load, the
                ' type stays Keiner and DokumentEinfuegen refuses to paste.
                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = Globales.KopierElementTyp.Keiner

                Dim docIds As New List(Of Integer)
                For Each id As Integer In selectedDocIds
                    ' Each document is reloaded from the database. A document that fails to load
                    ' is reported and skipped, and the rest are still queued. The loaded objects
                    ' are what get saved at paste time.
                    Dim orgDoc As New OrganisationsDokument With {.Id = id}
                    If orgDoc.LadenAusDB.Success Then
                        ZuKopierendeElemente.Add(orgDoc)
                        docIds.Add(id)
                    Else
                        AuswahlDialog.SingleUse("Das Dokument mit der ID " & id & " kann aktuell weder kopiert noch verschoben werden. Bitte versuchen Sie es später noch einmal.",
                                                  MsgBoxStyle.Exclamation, "Fehler")
                    End If
                Next

                ' Type and action are set only when at least one document loaded, and always
                ' together. Kopieraktion is read only while the type is Dokument.
                If ZuKopierendeElemente.Any Then

                    ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument
                    Kopieraktion = aktionstyp

                    If JV_DEBUG_DEV Then
                        If Kopieraktion = Globales.KopierAktionsTyp.Kopieren Then
                            AuswahlDialog.SingleUse("Die Dokumente " & If(JV_DEBUG_DEV, " [JV_DEBUG_DEV] (IDs " & String.Join(",", docIds.ToArray) & ") ", "") & "werden kopiert.",
                                                      MsgBoxStyle.Information, "Kopieren")
                        ElseIf Kopieraktion = Globales.KopierAktionsTyp.Verschieben Then
                            AuswahlDialog.SingleUse("Die Dokumente " & If(JV_DEBUG_DEV, " [JV_DEBUG_DEV] (IDs " & String.Join(",", docIds.ToArray) & ") ", "") & "werden ausgeschnitten.",
                                                     MsgBoxStyle.Information, "Ausschneiden")
                        End If
                    End If

                End If

            End If


        Catch ex As Exception

            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren/Ausschneiden des Dokuments: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")

        End Try

    End Sub

    Private Sub DokumentEinfuegen(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")

        Try

            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument Then

                ' Permission is checked again at paste time, because the selected node may have
                ' changed since the copy.
                Dim ret As ReturnValue = BerechtigungPruefen(Nothing, False)

                If ret = False Then
                    AuswahlDialog.SingleUse("An dieser Stelle kann kein Dokument eingefügt werden." & vbCrLf & ret.Message,
                                              MsgBoxStyle.Exclamation, "Fehler")
                    Return
                End If

                Dim fehlermeldung As ReturnValue = DokumentKopieraktionAusfuehren()

                If fehlermeldung = True Then
                    DokumenteLadenUndAnzeigen(True, False)
                Else
                    AuswahlDialog.SingleUse("Das Dokument konnte nicht eingefügt werden!" & vbCrLf & fehlermeldung.Message,
                                              MsgBoxStyle.Exclamation, "Fehler")

                End If

                ' The clipboard state is reset after a failed paste as well as a successful one,
                ' so each cut or copy can be pasted only once.
                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = Globales.KopierElementTyp.Keiner
                Kopieraktion = Globales.KopierAktionsTyp.Keiner

            Else
                ' Other types, such as Beurteilung set by a drop, are only logged here.
                NLogger.Log.Warn("ZuKopierendeElementeTyp " & ZuKopierendeElementeTyp.ToString & " hier nicht erlaubt.")

            End If

        Catch ex As Exception

            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen des Dokuments: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")

        End Try

    End Sub

    ''' <summary>
    ''' Moves or copies the queued documents to the target unit. Errors are returned in the
    ''' ReturnValue rather than thrown.
    ''' </summary>
    Private Function DokumentKopieraktionAusfuehren(Optional zielKnoten As TreeNode = Nothing) As ReturnValue

        NLogger.Log.Trace("")

        Dim result As New ReturnValue(False, "")

        ' The menu paste uses the selected node, while a caller can pass a different target.
        If zielKnoten Is Nothing Then
            zielKnoten = TvBaum.SelectedNode
        End If

        Try

            Select Case ZuKopierendeElementeTyp

                Case Globales.KopierElementTyp.Dokument

                    Select Case Kopieraktion

                        Case Globales.KopierAktionsTyp.Verschieben

                            ' A node without a Tag makes oe.Id throw. The Catch below turns that
                            ' into a failed result.
                            Dim oe As Organisationseinheit = zielKnoten.Tag

                            ' The unit is reloaded only in the network edition with the
                            ' fast-connection option; otherwise the object in the node's Tag is
                            ' used as it is. On failure the tree is rebuilt and expanded.
                            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then

                                Dim ret As ReturnValue = oe.LadenAusDB
                                If ret = False Then
                                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & ret.Message, MsgBoxStyle.OkOnly, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return result
                                End If

                            End If

                            ' The loop stops at the first failed save. Documents saved before the
                            ' failure keep their new OrgId. The returned result stays False with
                            ' an empty message, because the user has already seen a dialog.
                            Dim zaehler As Integer = 0
                            For Each element As Object In ZuKopierendeElemente

                                zaehler += 1
                                Dim orgDoc As OrganisationsDokument = element
                                orgDoc.OrgId = oe.Id
                                Dim ret As ReturnValue = orgDoc.SpeichernInDB(False)
                                If Not ret.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Verschieben des Dokuments " & ret.Message &
                                                            If(zaehler < ZuKopierendeElemente.Count, vbCrLf & "Der Vorgang wird für die weiteren Beurteilungen abgebrochen", ""),
                                                              MsgBoxStyle.Critical, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return result
                                End If

                            Next

                            ' Every failure returns early, so reaching this line means zaehler
                            ' equals the number of queued documents.
                            result.SetValues(True, zaehler & " Dokument(e) verschoben.")

                        Case Globales.KopierAktionsTyp.Kopieren

                            Dim ziel As Organisationseinheit = zielKnoten.Tag

                            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then

                                Dim ret As ReturnValue = ziel.LadenAusDB
                                If ret = False Then
                                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & ret.Message, MsgBoxStyle.OkOnly, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return result
                                End If

                            End If

                            Dim zaehler As Integer = 0
                            For Each element As Object In ZuKopierendeElemente

                                zaehler += 1
                                Dim orgDoc As OrganisationsDokument = element
                                Dim kopie As OrganisationsDokument = orgDoc.Copy(True)
                                ' OrgId is compared before the copy is retargeted. Copying "Plan"
                                ' within unit 7 yields "Kopie von Plan", while copying it into
                                ' unit 9 keeps "Plan".
                                If orgDoc.OrgId = ziel.Id Then
                                    kopie.Bezeichnung = "Kopie von " & kopie.Bezeichnung
                                End If
                                kopie.OrgId = ziel.Id
                                Dim ret As ReturnValue = kopie.SpeichernInDB(True)

                                If Not ret.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Kopieren des Dokuments. " & ret.Message &
                                                            If(zaehler < ZuKopierendeElemente.Count, vbCrLf & "Der Vorgang wird für die weiteren Dokumente abgebrochen", ""),
                                                              MsgBoxStyle.Critical, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return result
                                End If

                            Next

                            result.SetValues(True, zaehler & " Dokument(e) kopiert.")

                        Case Else

                            result.SetValues(False, "KopierAktionsTyp '" & Kopieraktion.ToString & "' nicht unterstützt.")
                            NLogger.Log.Warn(result.Message)

                    End Select

                Case Else

                    result.SetValues(False, "KopierElementTyp '" & ZuKopierendeElementeTyp.ToString & "' nicht unterstützt.")
                    NLogger.Log.Warn(result.Message)

            End Select


        Catch ex As Exception

            NLogger.Log.Error(ex)

            result.SetValues(False, ex.Message)

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Deletes the selected documents after loading each one and asking for confirmation.
    ''' </summary>
    Private Sub DokumentLoeschen(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")

        Try

            Dim selectedDocIds As List(Of Integer) = AusgewaehlteDokumenteIds
            If selectedDocIds Is Nothing OrElse selectedDocIds.Count = 0 Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst ein Dokument, indem Sie auf den entsprechenden Eintrag in der Liste klicken.",
                                          MsgBoxStyle.Exclamation, "Auswahl erforderlich")
                Exit Sub
            End If

            Dim ret As ReturnValue = BerechtigungPruefen(Nothing, False)

            If ret = False Then
                ' In debug mode, "Ignorieren" lets a deletion continue despite a failed permission
                ' check.
                If JV_DEBUG_DEV Then
                    Dim antwort As String = AuswahlDialog.SingleUse("Das angehängte Dokument kann nicht gelöscht werden. [JV_DEBUG_DEV]..." & vbCrLf & ret.Message, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Fehler")
                    If antwort = "OK" Then Exit Sub
                Else
                    AuswahlDialog.SingleUse("Das angehängte Dokument kann nicht gelöscht werden." & vbCrLf & ret.Message,
                                              MsgBoxStyle.Exclamation, "Fehler")
                    Exit Sub
                End If
            End If

            Dim dokumente As New List(Of OrganisationsDokument)
            For Each id As Integer In selectedDocIds
                Dim orgDok As New OrganisationsDokument With {.Id = id}
                If orgDok.LadenAusDB.Success Then
                    dokumente.Add(orgDok)
                Else

                    ' With several documents selected, the user may skip one that fails to load. A
                    ' single failing document aborts the whole deletion.
                    If selectedDocIds.Count > 1 Then
                        Dim antwort As String = AuswahlDialog.SingleUse("Eines der Dokument kann momentan nicht gelöscht werden. Vorgang für weitere Dokumente fortsetzen?",
                                                    New List(Of String) From {"Fortsetzen", "Abbrechen"}, "Fortsetzen", "Abbrechen", "Löschen")
                        If antwort = "Abbrechen" Then
                            Exit Sub
                        Else
                            Continue For
                        End If
                    Else
                        AuswahlDialog.SingleUse("Das Dokument kann momentan nicht gelöscht werden. Bitte versuchen Sie es später noch einmal.",
                                                  MsgBoxStyle.Exclamation, "Löschen")
                        Exit Sub
                    End If

                End If
            Next

            ' The list is empty when every load failed and the user chose to continue each time.
            If dokumente.Count = 0 Then
                Exit Sub
            ElseIf dokumente.Count = 1 Then
                Dim antwort As String = AuswahlDialog.SingleUse("Soll das Dokument '" & dokumente(0).Bezeichnung & "' " & If(JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & dokumente(0).Id & ") ", "") &
                                          "wirklich gelöscht werden?" & vbCrLf & vbCrLf &
                                          "Hinweis: Es wird nur die programminterne Verknüpfung auf das Dokument gelöscht, die Datei selbst bleibt erhalten.",
                                        New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen")
                If antwort = "Abbrechen" Then Exit Sub
            Else
                Dim antwort As String = AuswahlDialog.SingleUse("Sollen die " & dokumente.Count & " Dokumente wirklich gelöscht werden?" & vbCrLf & vbCrLf &
                                        "Hinweis: Es wird nur die programminterne Verknüpfung auf das Dokument gelöscht, die Datei selbst bleibt erhalten.",
                                        New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen")
                If antwort = "Abbrechen" Then Exit Sub
            End If

            Dim anzahlGeloeschtereDokumente As Integer = 0
            Dim anzahlNichtGeloeschtereDokumente As Integer = 0

            For Each dokument As OrganisationsDokument In dokumente

                Dim result As ReturnValue = dokument.LoeschenInDB
                If Not result Then
                    anzahlNichtGeloeschtereDokumente += 1
                    Dim antwort As String = AuswahlDialog.SingleUse("Das Dokument '" & dokument.Bezeichnung & "' konnte nicht gelöscht werden." & vbCrLf &
                                                                        result.Message & vbCrLf &
                                                                        "Vorgang für weitere Dokumente fortsetzen?",
                                                                        New List(Of String) From {"Fortsetzen", "Abbrechen"}, "Fortsetzen", "Abbrechen", "Löschen")
                    ' "Abbrechen" stops further deletions, but documents already deleted stay
                    ' deleted. Documents skipped after the abort are counted in neither total.
                    If antwort = "Abbrechen" Then
                        Exit For
                    Else
                        Continue For
                    End If
                Else
                    anzahlGeloeschtereDokumente += 1
                End If

            Next

            If anzahlGeloeschtereDokumente > 0 Then

                Dim antwort As String = ""

                If dokumente.Count = 1 Then
                    antwort = "Das Dokument wurde gelöscht."
                Else
                    antwort = "Die Dokumente wurden gelöscht."
                    If anzahlNichtGeloeschtereDokumente > 0 Then
                        antwort &= vbCrLf & anzahlNichtGeloeschtereDokumente & " der " & dokumente.Count & " Dokumente konnten dabei nicht gelöscht werden."
                    End If
                End If

                AuswahlDialog.SingleUse(antwort, MsgBoxStyle.Information, "Löschen")

            End If


            ' The list is refreshed only when the confirmation was accepted, whatever the
            ' individual results were.
            DokumenteLadenUndAnzeigen(True, False)


        Catch ex As Exception

            ' Exceptions are only logged; no dialog is shown.
            NLogger.Log.Error(ex)

        End Try

    End Sub

#End Region

#Region "Baumsteuerung"

    Private Sub TvBaum_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TvBaum.AfterSelect
        NLogger.Log.Trace("")
        Try

            Dim selNode As TreeNode = Nothing
            KnotenSelektieren(selNode)

            ' AktiverUnterbereich is saved before BeurteilungSchliessen and put back only when it
            ' was the document list. That keeps the document list active while the user browses
            ' the tree.
            Dim AktiverUnterbereichSicherung As String = AktiverUnterbereich
            BeurteilungSchliessen()
            If AktiverUnterbereichSicherung = DokumenteListe.Name Then AktiverUnterbereich = DokumenteListe.Name

            BrotkrumenpfadAktualisieren()

            ' A node without a Tag gets the generic panel text.
            AktuelleOrgEinheit = TvBaum.SelectedNode.Tag
            If AktuelleOrgEinheit IsNot Nothing Then
                PnlBeurteilungenDirektZugeordnet.Text = "Der Organisationseinheit '" & AktuelleOrgEinheit.Bezeichnung1 & "' zugeordnete Beurteilungen:"
            Else
                PnlBeurteilungenDirektZugeordnet.Text = "Der gewählten Organisationseinheit zugeordnete Beurteilungen:"
            End If

            BeurteilungenLadenUndAnzeigen(False, False)
            DokumenteLadenUndAnzeigen(False, False)

            ' Loading the lists can move focus, so it is returned to the tree.
            TvBaum.Select()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub TvBaum_MouseClick(Sender As Object, e As MouseEventArgs) Handles TvBaum.MouseClick
        NLogger.Log.Trace("")
        ' A right-click selects the node under the cursor so the context menu acts on it. Clicking
        ' empty space sets SelectedNode to Nothing.
        If e.Button = MouseButtons.Right Then
            Dim knoten As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(Control.MousePosition))
            TvBaum.SelectedNode = knoten
        End If
    End Sub

    Private Sub Tvbaum_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles TvBaum.ItemDrag
        NLogger.Log.Trace("")
        Try
            Dim knoten As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(Control.MousePosition))
            TvBaum.SelectedNode = knoten
            ' Only a left-button drag of a non-root node (Level > 0) starts a drag. Both effects
            ' are offered, and DragOver picks one.
            If e.Button = MouseButtons.Left AndAlso Not IsNothing(TvBaum.SelectedNode) AndAlso TvBaum.SelectedNode.Level > 0 Then
                TvBaum.DoDragDrop(e.Item, DragDropEffects.Copy Or DragDropEffects.Move)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub TvBaum_DragOver(sender As Object, e As DragEventArgs) Handles TvBaum.DragOver
        NLogger.Log.Trace("")
        Try
            Dim knoten As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(Control.MousePosition))
            If IsNothing(knoten) Then
                e.Effect = DragDropEffects.None
            Else
                ' Hovered nodes are expanded so that deeper targets can be reached during the
                ' drag.
                knoten.Expand()
                If Not IsNothing(e.Data.GetData("System.Windows.Forms.TreeNode")) Then
                    ' KeyState bit 8 is the Ctrl key, so Ctrl+drag copies and a plain drag moves.
                    ' The same rule applies to tree nodes and to grid rows.
                    If (e.KeyState And 8) = 8 Then
                        TvBaum_DragOverEffekt_Knoten(knoten, e, False)
                    Else
                        TvBaum_DragOverEffekt_Knoten(knoten, e, True)
                    End If

                ElseIf Not IsNothing(e.Data.GetData("System.Windows.Forms.DataGridViewSelectedRowCollection")) Then
                    ' Grid rows from either list use the same permission-only check. The active
                    ' list matters only on drop.
                    If AktiverUnterbereich = BeurteilungListe.Name Then
                        If (e.KeyState And 8) = 8 Then
                            TvBaum_DragOverEffekt_AndereObjekte(knoten, e, False)
                        Else
                            TvBaum_DragOverEffekt_AndereObjekte(knoten, e, True)
                        End If
                    ElseIf AktiverUnterbereich = DokumenteListe.Name Then
                        If (e.KeyState And 8) = 8 Then
                            TvBaum_DragOverEffekt_AndereObjekte(knoten, e, False)
                        Else
                            TvBaum_DragOverEffekt_AndereObjekte(knoten, e, True)
                        End If
                    Else
                        NLogger.Log.Warn("DragDrop Quelle nicht unterstützt.")
                    End If
                Else
                    NLogger.Log.Warn("DragDrop Quelle nicht unterstützt.")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Protected Sub TvBaum_DragOverEffekt_Knoten(ueberflugKnoten As TreeNode, e As DragEventArgs, verschieben As Boolean)
        NLogger.Log.Trace("")
        Try
            ' The source is the selected node, which is the dragged node only because ItemDrag
            ' selected it before DoDragDrop started.
            If TvBaum_KnotenEinfuegenZulaessig(TvBaum.SelectedNode, ueberflugKnoten, verschieben) = False Then
                e.Effect = DragDropEffects.None
            Else
                If verschieben = True Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.Copy
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Protected Sub TvBaum_DragOverEffekt_AndereObjekte(ueberflugKnoten As TreeNode, e As DragEventArgs, verschieben As Boolean)
        NLogger.Log.Trace("")
        Try
            Dim OrgEinheit As Organisationseinheit = ueberflugKnoten.Tag
            ' Grid rows need only permission on the hovered unit; the self-insertion and depth
            ' rules apply only to tree nodes.
            If Not BerechtigungPruefen(OrgEinheit, False) Then
                e.Effect = DragDropEffects.None
            Else
                If verschieben = True Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.Copy
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether a tree node may be inserted under zielknoten. The checks are permission,
    ''' self-insertion, descendant and depth, in that order.
    ''' </summary>
    Private Function TvBaum_KnotenEinfuegenZulaessig(quellknoten As TreeNode, zielknoten As TreeNode, verschieben As Boolean) As ReturnValue
        NLogger.Log.Trace("")
        Dim errormessage As New ReturnValue(False, "")
        Try

            ' A node without an Organisationseinheit in its Tag cannot receive units.
            If zielknoten Is Nothing OrElse zielknoten.Tag Is Nothing Then
                errormessage.SetValues(False, "Bitte wählen Sie zunächst eine Organisationseinheit im Baum, unterhalb derer Sie eine weitere Organisationseinheit erstellen möchten.")
                Return errormessage
            End If

            Dim zielOrgEinheit As Organisationseinheit = zielknoten.Tag
            Dim retberechtigung As ReturnValue = BerechtigungPruefen(zielOrgEinheit, False)
            If retberechtigung = False Then
                errormessage.SetValues(False, "Eine Organisationseinheit kann an dieser Stelle nicht eingefügt werden." & vbCrLf & retberechtigung.Message)
                Return errormessage
            End If

            If quellknoten Is zielknoten Then
                errormessage.SetValues(False, "Eine Organisationseinheit kann nicht in sich selbst eingefügt werden.")
                Return errormessage
            End If

            ' Every descendant of the source is refused as a target, because dropping a unit into
            ' its own subtree would detach it from the tree.
            Dim Nachfahren As New List(Of TreeNode)
            If quellknoten IsNot Nothing Then
                AlleNachfahrenErmitteln(Nachfahren, quellknoten)
            End If
            If Nachfahren.Contains(zielknoten) Then
                errormessage.SetValues(False, "Eine Organisationseinheit kann nicht unter sich selbst eingefügt werden.")
                Return errormessage
            End If

            ' The depth rule: zielknoten.Level is 0-based and OeEbenenTiefe is the subtree depth
            ' as left by BaumtiefeErmitteln, starting at 1. For example, a value of 2 fits under a
            ' target at Level 3 (3 + 2 = 5) but not at Level 4 (4 + 2 = 6). With no source node
            ' the depth stays 1, so targets up to Level 4 are accepted.
            Dim OeEbenenTiefe As Integer = 1
            If quellknoten IsNot Nothing Then
                BaumtiefeErmitteln(OeEbenenTiefe, quellknoten)
            End If
            If zielknoten.Level + OeEbenenTiefe > 5 Then
                errormessage.SetValues(False, "Es kann keine weitere untergeordnete OE an dieser Stelle erstellt werden, da die maximale Anzahl an Ebenen erreicht ist.")
                Return errormessage
            End If

            errormessage.SetValues(True, "")

        Catch ex As Exception
            NLogger.Log.Error(ex)
            errormessage.SetValues(False, "Einfügen an dieser Stelle nicht möglich.")
        End Try
        Return errormessage
    End Function

    Private Sub TvBaum_DragDrop(sender As Object, e As DragEventArgs) Handles TvBaum.DragDrop
        NLogger.Log.Trace("")
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim knoten As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(Control.MousePosition))
            ' A drop on empty space does nothing.
            If IsNothing(knoten) Then
            Else
                If Not IsNothing(e.Data.GetData("System.Windows.Forms.TreeNode")) Then
                    TvBaum_Einfuegen_Knoten(knoten, e)
                ElseIf Not IsNothing(e.Data.GetData("System.Windows.Forms.DataGridViewSelectedRowCollection")) Then
                    If AktiverUnterbereich = BeurteilungListe.Name Then
                        ' The drop path sets the element type from the active list before
                        ' delegating. The rows themselves travel in e.Data.
                        ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung
                        TvBaum_Einfuegen_AndereObjekte(knoten, e)
                    ElseIf AktiverUnterbereich = DokumenteListe.Name Then
                        ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument
                        TvBaum_Einfuegen_AndereObjekte(knoten, e)
                    Else
                        NLogger.Log.Warn("DragDrop Quelle nicht unterstützt.")
                    End If
                Else
                    NLogger.Log.Warn("DragDrop Quelle nicht unterstützt.")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        ' This line sits after the Try, and every exception is caught, so the cursor is always
        ' restored.
        Me.Cursor = Cursors.Default
    End Sub

#End Region

End Class
