Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Telerik.WinControls.UI

Partial Public Class BereichBeurteilungen
    Inherits Basiselement

#Region "Beurteilung Gridview"
    Private Sub DgvBeurteilungenDirekt_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvBeurteilungenDirekt.MouseDown
        NLogger.Log.Trace("")
        Try
            _AktivesBeurteilungsDataGridView = DgvBeurteilungenDirekt
            DgvBeurteilungenUntergeordnet.ClearSelection()
            DgvBeurteilungenUntergeordnet.CurrentCell = Nothing
            ' With MultiSelect off, the selection is rebuilt by hand from the click position. With
            ' MultiSelect on, the grid handles the click itself.
            If DgvBeurteilungenDirekt.MultiSelect = False Then
                DgvBeurteilungenDirekt.ClearSelection()
                DgvBeurteilungenDirekt.CurrentCell = Nothing
                If e IsNot Nothing Then
                    Dim hti As DataGridView.HitTestInfo = DgvBeurteilungenDirekt.HitTest(e.X, e.Y)
                    ' A hit outside any row, such as a header or the empty space below the last
                    ' row, selects row 0 when the grid has rows. On an empty grid nothing is
                    ' selected.
                    If hti.RowIndex < 0 And DgvBeurteilungenDirekt.Rows.Count > 0 Then
                        DgvBeurteilungenDirekt.Rows(0).Selected = True
                    ElseIf hti.RowIndex >= 0 Then
                        DgvBeurteilungenDirekt.Rows(hti.RowIndex).Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub DgvBeurteilungenDirekt_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvBeurteilungenDirekt.CellDoubleClick
        NLogger.Log.Trace("")
        Try
            ' Double-clicks on the column header (RowIndex -1) or row header (ColumnIndex -1) do
            ' not open anything.
            If e.RowIndex <> -1 AndAlso e.ColumnIndex <> -1 Then
                BeurteilungOeffnenUndBearbeiten(True)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub DgvBeurteilungenUntergeordnet_Enter(sender As Object, e As EventArgs) Handles DgvBeurteilungenUntergeordnet.Enter
        NLogger.Log.Trace("")
        Try
            _AktivesBeurteilungsDataGridView = DgvBeurteilungenUntergeordnet
            DgvBeurteilungenDirekt.ClearSelection()
            DgvBeurteilungenDirekt.CurrentCell = Nothing
            ' Entering by keyboard or focus change selects the first row, because there is no
            ' click position to hit-test.
            If DgvBeurteilungenUntergeordnet.MultiSelect = False Then
                DgvBeurteilungenUntergeordnet.ClearSelection()
                DgvBeurteilungenUntergeordnet.CurrentCell = Nothing
                If DgvBeurteilungenUntergeordnet.Rows.Count > 0 Then
                    DgvBeurteilungenUntergeordnet.Rows(0).Selected = True
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub DgvBeurteilungenUntergeordnet_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvBeurteilungenUntergeordnet.MouseDown
        NLogger.Log.Trace("")
        Try
            _AktivesBeurteilungsDataGridView = DgvBeurteilungenUntergeordnet
            DgvBeurteilungenDirekt.ClearSelection()
            DgvBeurteilungenDirekt.CurrentCell = Nothing
            If DgvBeurteilungenUntergeordnet.MultiSelect = False Then
                DgvBeurteilungenUntergeordnet.ClearSelection()
                DgvBeurteilungenUntergeordnet.CurrentCell = Nothing
                If e IsNot Nothing Then
                    Dim hti As DataGridView.HitTestInfo = DgvBeurteilungenUntergeordnet.HitTest(e.X, e.Y)
                    If hti.RowIndex < 0 And DgvBeurteilungenUntergeordnet.Rows.Count > 0 Then
                        DgvBeurteilungenUntergeordnet.Rows(0).Selected = True
                    ElseIf hti.RowIndex >= 0 Then
                        DgvBeurteilungenUntergeordnet.Rows(hti.RowIndex).Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub DgvBeurteilungenUntergeordnet_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvBeurteilungenUntergeordnet.CellDoubleClick
        NLogger.Log.Trace("")
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex <> -1 Then
                BeurteilungOeffnenUndBearbeiten(True)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This handler is shared by both assessment grids; sender is the grid that got the key.
    ''' Handled stops the grid's own handling, for example Enter moving to the next row.
    ''' </summary>
    Private Sub DgvBeurteilungen_KeyShortcuts(sender As Object, e As KeyEventArgs)
        'Öffnen durch Enter
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            BeurteilungOeffnenUndBearbeiten(True)
        End If
        'Löschen durch Delete
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            BeurteilungLoeschen(sender, e)
        End If
        If e.Control Then
            'Kopieren/Verschieben mit Strg+C/Strg+X
            If e.KeyCode = Keys.C Then
                e.Handled = True
                BeurteilungKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
            End If
            If e.KeyCode = Keys.X Then
                e.Handled = True
                BeurteilungKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
            End If
            'Einfügen mit Strg+V
            If sender.Name = DgvBeurteilungenDirekt.Name Then
                If e.KeyCode = Keys.V Then
                    e.Handled = True
                    ' The list is reloaded only when the paste reports success.
                    If BeurteilungKopieraktionAusfuehren(Nothing) Then BeurteilungenLadenUndAnzeigen(True, True)
                End If
            End If
            'Alles markieren mit Strg+A
            If e.KeyCode = Keys.A Then
                e.Handled = True
                Try
                    ' Ctrl+A selects every row of the grid that got the key. An error here is
                    ' shown to the user, not logged.
                    For Each row As DataGridViewRow In CType(sender, AllevanDataGridView).Rows
                        row.Selected = True
                    Next
                Catch ex As Exception
                    AuswahlDialog.SingleUse($"Fehler bei der Auswahl der Daten: {ex.Message}", MsgBoxStyle.Exclamation, "Fehler")
                End Try
            End If
        End If
    End Sub

#End Region
#Region "Dokumente Gridview"
    ''' <summary>
    ''' Unlike the assessment grids, the document grids always reset to row 0 on Enter, whatever
    ''' MultiSelect is set to.
    ''' </summary>
    Private Sub DgvDokumenteDirekt_Enter(sender As Object, e As EventArgs) Handles DgvDokumenteDirekt.Enter
        NLogger.Log.Trace("")
        Try
            _AktivesDokumenteDataGridView = DgvDokumenteDirekt
            DgvDokumenteUntergeordnet.ClearSelection()
            DgvDokumenteUntergeordnet.CurrentCell = Nothing
            DgvDokumenteDirekt.ClearSelection()
            DgvDokumenteDirekt.CurrentCell = Nothing
            If DgvDokumenteDirekt.Rows.Count > 0 Then DgvDokumenteDirekt.Rows(0).Selected = True
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Clicking a document grid only clears the other grid and leaves row selection to the grid
    ''' itself.
    ''' </summary>
    Private Sub DgvDokumenteDirekt_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvDokumenteDirekt.MouseDown
        NLogger.Log.Trace("")
        Try
            _AktivesDokumenteDataGridView = DgvDokumenteDirekt
            DgvDokumenteUntergeordnet.ClearSelection()
            DgvDokumenteUntergeordnet.CurrentCell = Nothing
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub DgvDokumenteDirekt_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvDokumenteDirekt.CellDoubleClick
        NLogger.Log.Trace("")
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex <> -1 Then
                DokumentOeffnen()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub DgvDokumenteUntergeordnet_Enter(sender As Object, e As EventArgs) Handles DgvDokumenteUntergeordnet.Enter
        NLogger.Log.Trace("")
        Try
            _AktivesDokumenteDataGridView = DgvDokumenteUntergeordnet
            DgvDokumenteDirekt.ClearSelection()
            DgvDokumenteDirekt.CurrentCell = Nothing
            DgvDokumenteUntergeordnet.ClearSelection()
            DgvDokumenteUntergeordnet.CurrentCell = Nothing
            If DgvDokumenteUntergeordnet.Rows.Count > 0 Then DgvDokumenteUntergeordnet.Rows(0).Selected = True
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub DgvDokumenteUntergeordnet_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvDokumenteUntergeordnet.MouseDown
        NLogger.Log.Trace("")
        Try
            _AktivesDokumenteDataGridView = DgvDokumenteUntergeordnet
            DgvDokumenteDirekt.ClearSelection()
            DgvDokumenteDirekt.CurrentCell = Nothing
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub DgvDokumenteUntergeordnet_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvDokumenteUntergeordnet.CellDoubleClick
        NLogger.Log.Trace("")
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex <> -1 Then
                DokumentOeffnen()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub DgvDokumente_KeyShortcuts(sender As Object, e As KeyEventArgs)
        'Öffnen durch ENTER
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            DokumentOeffnen()
        End If
        'Löschen durch Delete
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            DokumentLoeschen(sender, e)
        End If
        If e.Control Then
            'Kopieren/Verschieben mit Strg+C/Strg+X
            If e.KeyCode = Keys.C Then
                e.Handled = True
                DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
            End If
            If e.KeyCode = Keys.X Then
                e.Handled = True
                DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
            End If
            'Einfügen mit Strg+V
            If sender.Name = DgvDokumenteDirekt.Name Then
                If e.KeyCode = Keys.V Then
                    e.Handled = True
                    If DokumentKopieraktionAusfuehren(Nothing) Then DokumenteLadenUndAnzeigen(True, False)
                End If
            End If
            'Alles markieren mit Strg+A
            If e.KeyCode = Keys.A Then
                e.Handled = True
                Try
                    For Each row As DataGridViewRow In CType(sender, AllevanDataGridView).Rows
                        row.Selected = True
                    Next
                Catch ex As Exception
                    AuswahlDialog.SingleUse($"Fehler bei der Auswahl der Daten: {ex.Message}", MsgBoxStyle.Exclamation, "Fehler")
                End Try
            End If
        End If
    End Sub

#End Region
#Region "Öffnen, Schließen, Initialisierung"

    ''' <summary>
    ''' Befehl zum internen Öffnen und Laden einer ausgewählten Beurteilung aus der DB Laden und Sperren wird versucht.
    ''' Hier werden keine Parameter zur Beurteilung im Dialogbereich geändert. Einfach nur die Beurteilung geladen.
    ''' </summary>
    Public Function BeurteilungOeffnen(Optional beurteilungsId As Integer? = Nothing) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue
        Try
            Cursor = Cursors.WaitCursor

            If beurteilungsId Is Nothing Then
                Dim lstIds = AusgewaehlteBeurteilungenIds
                ' With several rows selected, only the first id is opened.
                If lstIds IsNot Nothing AndAlso lstIds.Count > 0 Then beurteilungsId = lstIds.Select(Function(i) i).First
            End If

            ' With no id passed in and nothing selected, the method returns early; Finally still
            ' resets the cursor.
            If beurteilungsId Is Nothing Then
                rv.SetValues(False, "Es wurde keine Id übergeben und es konnte keine gewählte Beurteilung ermittelt werden.")
                Return rv
            End If

            rv = AktuelleBeurteilung_LadenVonId(beurteilungsId)
            If rv = True Then
                BrotkrumenpfadAktualisieren()
                ' An assessment whose OrgId matches no node in the loaded tree is refused, and the
                ' remembered id is cleared so it is not opened again on the next start.
                If BaumknotenZuBeurteilungErmitteln(AktuelleBeurteilung) Is Nothing Then
                    rv.SetValues(False, "Die angeforderte Gefährdungsbeurteilung ist keiner Organisationseinheit dieses Unternehmens zugeordnet.")
                    If ConfigurationManager.LetzteBeurteilungOeffnen = True Then
                        ConfigurationManager.LetzteBeurteilungID = -1
                    End If
                End If
            End If
            If rv = True Then
                ' Redaktion mode never locks the assessment, so BeurteilungSchliessen only
                ' releases a lock outside that mode. Keep both branches in step.
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    Dim rvBerechtigung = BerechtigungPruefen(Nothing, True)
                    ' A failed permission check in Redaktion mode is not an error: Success is set
                    ' to Nothing, which later opens the assessment read-only instead of refusing
                    ' it.
                    If Not rvBerechtigung Then rv.Success = Nothing : rv.Message = rvBerechtigung.Message
                Else
                    rv = AktuelleBeurteilung_Sperren()
                End If
                If rv.Success = False Then
                    ConfigurationManager.LetzteBeurteilungID = -1
                    AuswahlDialog.SingleUse($"Die angeforderte Gefährdungsbeurteilung konnte nicht geöffnet werden.{vbNewLine}{rv.Message}", MsgBoxStyle.Exclamation, "Sperren")
                Else
                    ' Success has three states here: False refuses the open, Nothing opens
                    ' read-only (Bearbeitungsmodus.Keiner) and True opens for editing.
                    If rv.Success Is Nothing Then
                        BearbeitungsModus = Bearbeitungsmodus.Keiner
                        AuswahlDialog.SingleUse($"{rv.Message}{vbNewLine}Die Beurteilung wird nur lesend geöffnet.", MsgBoxStyle.Exclamation, "Sperren")
                    Else
                        BearbeitungsModus = Bearbeitungsmodus.Bearbeiten
                    End If
                    ' The id is only remembered when reopening the last assessment is enabled; -1
                    ' means none.
                    If ConfigurationManager.LetzteBeurteilungOeffnen = True Then
                        ConfigurationManager.LetzteBeurteilungID = AktuelleBeurteilung.Id
                    Else
                        ConfigurationManager.LetzteBeurteilungID = -1
                    End If
                End If
            Else
                AuswahlDialog.SingleUse($"Die angeforderte Gefährdungsbeurteilung konnte nicht geladen werden.{vbNewLine}{rv.Message}", MsgBoxStyle.Exclamation, "Sperren")
            End If
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        Finally
            ' The wait cursor is reset on every path, including the early return and exceptions.
            Cursor = Cursors.Default
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Befehl zum internen Öffnen und Laden einer neuen oder ausgewählten Beurteilung aus der DB Laden und Sperren --> dann öffnen.
    ''' Parameterübergabe zum anzeigen aller Inhalte.
    ''' </summary>
    Private Sub BeurteilungOeffnenUndBearbeiten(Optional inhaltAnzeigen As Boolean = False)
        NLogger.Log.Trace("")
        Dim rv = BeurteilungOeffnen(Nothing)
        ' Nothing counts as opened, so a read-only assessment is still shown. BearbeitungsModus
        ' was set by BeurteilungOeffnen and decides the mode used below.
        If rv.Success Is Nothing OrElse rv.Success Then
            'Es wurde eine Beurteilung geöffnet
            BeurteilungBearbeiten(BearbeitungsModus, inhaltAnzeigen)
            FilterOptionenAnpassen()
        End If
    End Sub

    ''' <summary>
    ''' Befehl zum internen Öffnen und Laden einer frisch angelegten oder geöffneten Beurteilung.
    ''' </summary>
    Public Sub BeurteilungBearbeiten(Optional bearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten, Optional inhaltAutomatischAnzeigen As Boolean = True)
        NLogger.Log.Trace("")
        Try
            ' The sub-areas are reset before the header and rows of the new assessment are loaded
            ' into them.
            UnterbereicheInitialisieren()
            BeurteilungKopfzeile1.Laden(bearbeitungsModus)
            BeurteilungInhalteZeilen1.ZeilenFuerAktuelleBeurteilungLadenUndAnzeigen(bearbeitungsModus)
            If inhaltAutomatischAnzeigen Then
                AktiverUnterbereich_InhalteAnzeigenFallsPflichtfelderOkSonstKopfzeile()
            Else
                AktiverUnterbereich = BeurteilungKopfzeile1.Name
                If BeurteilungKopfzeile1.PflichtfelderGefuellt(False) = True Then
                    Steuerungsmenu.BtnInhalte.Enabled = True
                Else
                    Steuerungsmenu.BtnInhalte.Enabled = False
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Befehl zum internen (neuen) Anlegen einer Beurteilung.
    ''' </summary>
    Public Sub BeurteilungAnlegen()
        NLogger.Log.Trace("")
        Try
            UnterbereicheInitialisieren()
            ' A new assessment starts in the header with the contents button disabled; no content
            ' rows are loaded.
            BeurteilungKopfzeile1.Laden(Globales.Bearbeitungsmodus.Neuanlage)
            AktiverUnterbereich = BeurteilungKopfzeile1.Name
            Steuerungsmenu.BtnInhalte.Enabled = False
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Befehl zum freigeben der aktuell geöffneten Beurteilung.
    ''' </summary>
    Public Sub BeurteilungSchliessen()
        NLogger.Log.Trace("")
        ' Nothing happens unless an assessment is loaded.
        If IstGeladen = True Then
            Try

                ' The selected ids are read before the view switches back to the list, so the
                ' assessment can be selected again afterwards.
                Dim lstBu_Ids = AusgewaehlteBeurteilungenIds
                Dim lstDok_Ids = AusgewaehlteDokumenteIds
                Dim aktuelleBeurteilungId As Integer? = Nothing
                Dim aktuellesDokumentId As Integer? = Nothing
                If lstBu_Ids IsNot Nothing AndAlso lstBu_Ids.Count > 0 Then aktuelleBeurteilungId = lstBu_Ids.Select(Function(i) i).First
                If lstDok_Ids IsNot Nothing AndAlso lstDok_Ids.Count > 0 Then aktuellesDokumentId = lstDok_Ids.Select(Function(i) i).First

                ' Releasing mirrors the locking in BeurteilungOeffnen; in Redaktion mode there is
                ' nothing to release.
                If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                    Dim rv = AktuelleBeurteilung_Freigeben()
                    ' If releasing fails, the remembered id is kept and the user is told, but the
                    ' view still returns to the list.
                    If rv = False Then
                        AuswahlDialog.SingleUse($"Die Beurteilung wurde nicht freigegeben.{vbNewLine}{rv.Message}", MsgBoxStyle.Exclamation, "Freigeben")
                    Else
                        ' -1 clears the remembered assessment, so only the first open right after
                        ' start reopens it.
                        ConfigurationManager.LetzteBeurteilungID = -1 'Reset. Nur eine Öffnung direkt nach dem Start soll erfolgen und eine gewählte Beurteilung nur im laufenden Session offen gehalten werden.
                    End If
                Else
                    ConfigurationManager.LetzteBeurteilungID = -1 'Reset. Nur eine Öffnung direkt nach dem Start soll erfolgen und eine gewählte Beurteilung nur im laufenden Session offen gehalten werden.
                End If

                AktiverUnterbereich = BeurteilungListe.Name
                BeurteilungImGridAuswaehlen(aktuelleBeurteilungId)
                Steuerungsmenu.BtnSchliessen.Enabled = True
                Steuerungsmenu.BtnKopfzeile.Enabled = True
                Steuerungsmenu.BtnInhalte.Enabled = True
                Steuerungsmenu.BtnDokumente.Enabled = True
                FilterAnwenden(True)
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenUebersicht
                BrotkrumenpfadAktualisieren()
                FilterOptionenAnpassen()
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
        End If
    End Sub

    Private Sub BrotkrumenpfadAktualisieren()
        NLogger.Log.Trace("")
        Try
            Dim tn As TreeNode
            ' The breadcrumb comes from the node of the current assessment and, when none is open,
            ' from the tree selection. The assessment name is appended when one is open.
            If AktuelleBeurteilung IsNot Nothing Then
                tn = BaumknotenZuBeurteilungErmitteln(AktuelleBeurteilung)
            Else
                tn = TvBaum.SelectedNode
            End If
            If tn IsNot Nothing Then
                PnlBeurteilungenUndInfo.Text = Organisationseinheit.BrotkrumenpfadErmitteln(tn.Tag)
                If AktuelleBeurteilung IsNot Nothing Then _
                PnlBeurteilungenUndInfo.Text &= $": {AktuelleBeurteilung.Bezeichnung}"
            Else
                PnlBeurteilungenUndInfo.Text = ""
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' A placeholder shows that the path could not be built; the error is only logged.
            PnlBeurteilungenUndInfo.Text = "..."
        End Try
    End Sub

    Public Sub UnterbereicheInitialisieren()
        NLogger.Log.Trace("")
        BeurteilungKopfzeile1.Initialisieren()
        BeurteilungInhalteZeilen1.Initialisieren()
    End Sub

    Public Sub AktiverUnterbereich_InhalteAnzeigenFallsPflichtfelderOkSonstKopfzeile()
        NLogger.Log.Trace("")
        ' Contents are shown only when the mandatory header fields are filled and the header has
        ' no unsaved changes. Otherwise the header stays active.
        If BeurteilungKopfzeile1.PflichtfelderGefuellt(False) = True And Not BeurteilungKopfzeile1.DatenGeaendert = True Then
            AktiverUnterbereich = BeurteilungInhalteZeilen1.Name
            Steuerungsmenu.BtnInhalte.Enabled = True
        Else
            AktiverUnterbereich = BeurteilungKopfzeile1.Name
            Steuerungsmenu.BtnInhalte.Enabled = False
        End If
    End Sub
    Private Function AktuelleBeurteilung_LadenVonId(beurteilungsId As Integer) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue()
        ' A fresh object is loaded each time. It is set to Nothing on failure so callers never see
        ' a partly loaded assessment.
        AktuelleBeurteilung = New GefaehrdungsBeurteilung
        rv = AktuelleBeurteilung.LadenAusDB(beurteilungsId, Nothing)
        If rv.Success = False Then AktuelleBeurteilung = Nothing
        Return rv
    End Function

    ''' <summary>
    ''' Findet den passenden Knoten anhand des Tag-Werts, dessen Id der OrgId der übergebenen Gefaehrdungsbeurteilung entspricht
    ''' </summary>
    ''' <param name="bu">Gefaehrdungsbeurteilung</param>
    Private Function BaumknotenZuBeurteilungErmitteln(bu As GefaehrdungsBeurteilung) As TreeNode
        NLogger.Log.Trace("")
        Try
            ' Every root and whatever AlleNachfahrenErmitteln adds for it are gathered into one
            ' flat list, then searched in order. The first node whose Organisationseinheit Id
            ' equals OrgId wins.
            Dim nodesPopulatedToSearch As New List(Of TreeNode)
            For Each knoten As TreeNode In TvBaum.Nodes
                nodesPopulatedToSearch.Add(knoten)
                AlleNachfahrenErmitteln(nodesPopulatedToSearch, knoten)
            Next
            For Each knoten As TreeNode In nodesPopulatedToSearch
                ' Each Tag must be an Organisationseinheit. A different Tag, or bu being Nothing,
                ' throws and ends up as Nothing through the Catch.
                Dim ou = CType(knoten.Tag, Organisationseinheit)
                If (ou.Id = bu.OrgId) Then Return knoten
            Next
            Return Nothing
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return Nothing
        End Try
    End Function

#End Region

End Class
