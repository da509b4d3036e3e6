Imports C1.Win.C1List
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data

Partial Public Class BereichBeurteilungen
    Inherits Basiselement

#Region "Treeview Beurteilungsbaum"

    ''' <summary>
    ''' Drops an organisational unit onto another node. The selected node is the source and the
    ''' hovered node is the target; a Nothing target does nothing.
    ''' </summary>
    Private Sub TvBaum_Einfuegen_Knoten(ueberflugKnoten As TreeNode, e As DragEventArgs)
        NLogger.Log.Trace("")
        Try
            If IsNothing(ueberflugKnoten) Then Return
            ' The move flag passed here is Kopieraktion as it stands before the drop effect is
            ' read below, not the effect of this drop.
            Dim KannEinfuegenZulaessigRet = TvBaum_KnotenEinfuegenZulaessig(TvBaum.SelectedNode, ueberflugKnoten, Kopieraktion = KopierAktionsTyp.Verschieben)
            If KannEinfuegenZulaessigRet = False Then
                AuswahlDialog.SingleUse(KannEinfuegenZulaessigRet.Message, MsgBoxStyle.Exclamation, "Fehler")
                Exit Sub
            End If

            ZuKopierendeElementeTyp = KopierElementTyp.OE
            ZuKopierendeElemente.Clear()
            ' The source must be queued before the selection moves to the target on the next line,
            ' or the target would be queued instead.
            ZuKopierendeElemente.Add(TvBaum.SelectedNode)

            TvBaum.SelectedNode = ueberflugKnoten

            If e.Effect = DragDropEffects.Move Then
                Kopieraktion = KopierAktionsTyp.Verschieben
            Else
                Kopieraktion = KopierAktionsTyp.Kopieren
            End If

            Dim KopieraktionRet = OeKopieraktionAusfuehren()
            Select Case Kopieraktion
                Case KopierAktionsTyp.Kopieren
                    If Not KopieraktionRet = True Then
                        AuswahlDialog.SingleUse($"Es konnte keine Kopie der Organisationseinheit erstellt werden. {KopieraktionRet.Message}", MsgBoxStyle.Exclamation, "Einfügen")
                    End If
                Case KopierAktionsTyp.Verschieben
                    If Not KopieraktionRet = True Then
                        AuswahlDialog.SingleUse($"Die Organisationseinheit konnte nicht verschoben werden. {KopieraktionRet.Message}", MsgBoxStyle.Exclamation, "Einfügen")
                    End If
            End Select

            ' The queue and action are reset whether the copy succeeded or not, so a later paste
            ' cannot repeat this drop. An exception skips this reset.
            ZuKopierendeElemente.Clear()
            ZuKopierendeElementeTyp = KopierElementTyp.Keiner
            Kopieraktion = KopierAktionsTyp.Keiner
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse($"Fehler beim Einfügen der Organisationseinheit: {vbNewLine}{ex.Message}", MsgBoxStyle.Critical, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Drops queued assessments or documents onto a node. There is no Try block here, so exceptions
    ''' from the copy reach the caller.
    ''' </summary>
    Protected Sub TvBaum_Einfuegen_AndereObjekte(ueberflugKnoten As TreeNode, e As DragEventArgs)
        If e.Effect = DragDropEffects.Move Then
            Kopieraktion = KopierAktionsTyp.Verschieben
        Else
            Kopieraktion = KopierAktionsTyp.Kopieren
        End If

        If ZuKopierendeElementeTyp = KopierElementTyp.Beurteilung Then
            BeurteilungKopieraktionInitialisieren(Kopieraktion)
            Dim ret = BeurteilungKopieraktionAusfuehren(ueberflugKnoten)
            If ret Then
                BeurteilungenLadenUndAnzeigen(True, True)
            Else
                AuswahlDialog.SingleUse($"Die Beurteilung(en) konnte(n) nicht eingefügt werden!{vbNewLine}{ret.Message}", MsgBoxStyle.Exclamation, "Fehler")
            End If
        ElseIf ZuKopierendeElementeTyp = KopierElementTyp.Dokument Then
            DokumentKopieraktionInitialisieren(Kopieraktion)
            Dim ret = DokumentKopieraktionAusfuehren(ueberflugKnoten)
            If ret = True Then
                DokumenteLadenUndAnzeigen(True, True)
            Else
                AuswahlDialog.SingleUse($"Das Dokument konnte nicht eingefügt werden!{vbNewLine}{ret.Message}", MsgBoxStyle.Exclamation, "Fehler")
            End If
        Else
            ' Other element types are only logged, but the queue is still cleared below.
            NLogger.Log.Warn($"KopierElementTyp '{ZuKopierendeElementeTyp.ToString}' nicht unterstützt.")
        End If

        ZuKopierendeElemente.Clear()
        ZuKopierendeElementeTyp = KopierElementTyp.Keiner
        Kopieraktion = KopierAktionsTyp.Keiner
    End Sub

    ''' <summary>
    ''' Returns the number of levels in the subtree, counting the node itself. Example: node at
    ''' level 2 with its deepest descendant at level 4 gives 4 - (2 - 1) = 3. A leaf gives 1.
    ''' </summary>
    Public Sub BaumtiefeErmitteln(ByRef maxTiefe As Integer, node As TreeNode)
        maxTiefe = node.Level
        Dim nachfahren As New List(Of TreeNode)
        AlleNachfahrenErmitteln(nachfahren, node)
        For Each n As TreeNode In nachfahren
            If n.Level > maxTiefe Then
                maxTiefe = n.Level
            End If
        Next
        maxTiefe -= node.Level - 1
    End Sub

    ''' <summary>
    ''' Appends depth-first, each parent before its children. The node itself is not added, and the
    ''' list is not cleared first.
    ''' </summary>
    Public Sub AlleNachfahrenErmitteln(ByRef nachfahren As List(Of TreeNode), knoten As TreeNode)
        For Each k As TreeNode In knoten.Nodes
            nachfahren.Add(k)
            AlleNachfahrenErmitteln(nachfahren, k)
        Next
    End Sub

    ''' <summary>
    ''' Appends the nearest parent first, up to the root. The node itself is not added.
    ''' </summary>
    Public Sub AlleVorfahrenErmitteln(ByRef vorfahren As List(Of TreeNode), knoten As TreeNode)
        If knoten.Parent IsNot Nothing Then
            vorfahren.Add(knoten.Parent)
            AlleVorfahrenErmitteln(vorfahren, knoten.Parent)
        End If
    End Sub

    Private Sub TvBaum_KeyShortcuts(sender As Object, e As KeyEventArgs)
        ' Enter and Ctrl+A are marked handled with no action, so the control does not run its own
        ' handling for them.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        End If
        If e.KeyCode = Keys.F2 Then
            e.Handled = True
            OeUmbenennen(sender, e)
        End If
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            OeLoeschen(sender, e)
        End If
        If e.Control Then
            If e.KeyCode = Keys.C Then
                e.Handled = True
                OeKopieraktionInitialisieren(KopierAktionsTyp.Kopieren)
            End If
            If e.KeyCode = Keys.X Then
                e.Handled = True
                OeKopieraktionInitialisieren(KopierAktionsTyp.Verschieben)
            End If
            ' Copy and cut work from any sender, but paste only from the tree itself.
            If sender.Name = TvBaum.Name Then
                If e.KeyCode = Keys.V Then
                    e.Handled = True
                    OeEinfuegen(sender, e)
                End If
            End If
            If e.KeyCode = Keys.A Then
                e.Handled = True
            End If
        End If
    End Sub
#End Region


#Region "Berechtigungsprüfung"

    ''' <summary>
    ''' Checks run in order and the first failure wins; Exit Try leaves ret as it is.
    ''' oeNothingIsGefbu only picks the message used when oe is Nothing.
    ''' </summary>
    Private Function BerechtigungPruefen(oe As Organisationseinheit, Optional oeNothingIsGefbu As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(True)
        Try
            ' SuperUser skips every later check, including the Muster and lock checks.
            If AktuellerBenutzer IsNot Nothing AndAlso AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                ret.SetValues(True, "Für SuperUser gibt es keine gesperrten Datensätze.")
                Exit Try
            End If

            ' This relies on the enum order: any level below ReadWrite is refused.
            If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung < BenutzerBerechtigung.ReadWrite Then
                If Not oe Is Nothing Then
                    If oe.IstUnternehmen Then
                        ret.SetValues(False, "Sie haben nicht das Recht, ein Unternehmen zu bearbeiten.")
                    Else
                        ret.SetValues(False, "Sie haben nicht das Recht, eine Organisationseinheit zu bearbeiten.")
                    End If
                ElseIf oeNothingIsGefbu Then
                    ret.SetValues(False, "Sie haben nicht das Recht, eine Gefährdungsbeurteilung zu bearbeiten.")
                Else
                    ret.SetValues(False, "Sie haben nicht das Recht, einen Eintrag zu bearbeiten.")
                End If
                Exit Try
            End If

            If AktuellesUnternehmen Is Nothing Then
                ret.SetValues(False, "Es ist keine Unternehmen geladen.")
                Exit Try
            End If

            ' Outside Redaktion mode only the Muster checks apply, and everything else succeeds.
            ' The status, lock and role checks below run only in Redaktion mode.
            If Not AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If AktuellesUnternehmen.IstMuster Then
                    ret.SetValues(False, "Dieses Unternehmen ist ein Muster. Muster können nicht verändert werden.")
                    Exit Try
                End If
                If Not oe Is Nothing AndAlso oe.IstMuster Then
                    ret.SetValues(False, "Diese Organisationseinheit ist ein Muster. Muster können nicht verändert werden.")
                    Exit Try
                End If
                Exit Try
            End If

            If Not AktuellesUnternehmen.AktivStatus = AktivStatus.Neu Then
                ret.SetValues(False, $"Dieses Unternehmen ist ""{ToDescription(AktuellesUnternehmen.AktivStatus)}"", Sie können es deshalb nicht bearbeiten.{vbNewLine}Nur Unternehmen im Aktiv Status ""{ToDescription(AktivStatus.Neu)}"" können bearbeitet werden.")
                Exit Try
            End If

            ' This relies on SperrStatus order: only values above Gesperrt allow editing.
            If Not AktuellesUnternehmen.SperrStatus > SperrStatus.Gesperrt Then
                ret.SetValues(False, "Sie sind nicht als Bearbeiter dieses Unternehmens festgelegt, Sie können es deshalb nicht bearbeiten.")
                Exit Try
            End If

            If ret.Success Then
                If AktuellerBenutzer IsNot Nothing And AktuellesUnternehmen IsNot Nothing Then
                    Dim Benutzerrolle = AktuellerBenutzer.BranchenRollen.RolleErmitteln(AktuellesUnternehmen.Branche)
                    ' Only Unbekannt and Beobachter are refused; any role not listed keeps
                    ' success.
                    Select Case Benutzerrolle
                        Case BenutzerRolle.Unbekannt, BenutzerRolle.Beobachter
                            ret.SetValues(False, "Ihre Benutzer-Rolle ermöglicht es nicht, Unternehmen dieser Branche zu bearbeiten.")
                        Case BenutzerRolle.Bearbeiter, BenutzerRolle.Admin
                    End Select
                Else
                    ret.SetValues(False, "Ihre Benutzer-Rolle ermöglicht es nicht, etwas zu bearbeiten.")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, $"Fehler beim Prüfen der Berechtigung:  {vbNewLine}{ex.Message}")
        End Try
        Return ret
    End Function
#End Region


#Region "Anzeigesteuerung"
    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")
        Try
            ' With Nothing, no per-unit Muster check is made, so the menus reflect only the user,
            ' company and mode checks.
            Dim berechtigt As Boolean = BerechtigungPruefen(Nothing)
            BtnBeurteilungenLeerInfo.Enabled = berechtigt
            BtnDokumenteLeerInfo.Enabled = berechtigt
            For Each i In MiOrganisationsstruktur.DropDownItems
                ' The exact type is compared, so separators and subclasses of ToolStripMenuItem
                ' are never changed.
                If i.GetType Is GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    ' Entries that only read or copy stay enabled without edit rights.
                    If Not i.Name = MiOrganisationsstruktur_OeKopieren.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In MiBeurteilung.DropDownItems
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    ' MiBeurteilung_Inhalt stays enabled so its submenu can be opened; its own
                    ' entries are set in the next loop.
                    If Not i.Name = MiBeurteilung_Oeffnen.Name And Not i.Name = MiBeurteilung_Kopieren.Name And Not i.Name = MiBeurteilung_Inhalt.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In MiBeurteilung_Inhalt.DropDownItems
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = MiBeurteilung_Inhalt_ZeileKopieren.Name And Not i.Name = MiBeurteilung_Inhalt_ZeileBearbeiten.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In MiDokumente.DropDownItems
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = MiDokumente_Oeffnen.Name And Not i.Name = MiDokumente_Kopieren.Name And i.Enabled = berechtigt Then
                    End If
                End If
            Next
            For Each i In CmsBaum.Items
                If i.GetType Is GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = CmsBaum_OeKopieren.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In CmsDgvBeurteilungenDirekt.Items
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = CmsDgvBeurteilungenDirekt_Oeffnen.Name And Not i.Name = CmsDgvBeurteilungenDirekt_Kopieren.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In CmsDgvBeurteilungenUntergeordnet.Items
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    ' Neu and Einfuegen in the subordinate grids stay enabled regardless of the
                    ' result.
                    If Not i.Name = CmsDgvBeurteilungenUntergeordnet_Oeffnen.Name And Not i.Name = CmsDgvBeurteilungenUntergeordnet_Kopieren.Name And Not i.Name = CmsDgvBeurteilungenUntergeordnet_Neu.Name And Not i.Name = CmsDgvBeurteilungenUntergeordnet_Einfuegen.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In CmsDgvDokumenteDirekt.Items
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = CmsDgvDokumenteDirekt_Oeffnen.Name And Not i.Name = CmsDgvDokumenteDirekt_Kopieren.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In CmsDgvDokumenteUntergeordnet.Items
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = CmsDgvDokumenteUntergeordnet_Oeffnen.Name And Not i.Name = CmsDgvDokumenteUntergeordnet_Kopieren.Name And Not i.Name = CmsDgvDokumenteUntergeordnet_Neu.Name And Not i.Name = CmsDgvDokumenteUntergeordnet_Einfuegen.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks this grid as the active assessment grid and clears the other grid's selection, so only
    ''' one grid shows a selection.
    ''' </summary>
    Private Sub DgvBeurteilungenDirekt_Enter(sender As Object, e As EventArgs) Handles DgvBeurteilungenDirekt.Enter
        NLogger.Log.Trace("")
        Try
            _AktivesBeurteilungsDataGridView = DgvBeurteilungenDirekt
            DgvBeurteilungenUntergeordnet.ClearSelection()
            DgvBeurteilungenUntergeordnet.CurrentCell = Nothing
            ' In single-select mode the selection is reset to the first row. An empty grid is left
            ' with no selection.
            If DgvBeurteilungenDirekt.MultiSelect = False Then
                DgvBeurteilungenDirekt.ClearSelection()
                DgvBeurteilungenDirekt.CurrentCell = Nothing
                If DgvBeurteilungenDirekt.Rows.Count > 0 Then
                    DgvBeurteilungenDirekt.Rows(0).Selected = True
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

End Class
