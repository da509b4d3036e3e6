' A WinForms import panel that reads an export file, shows its organisation units in a source tree
' and its beurteilungen in a check-box grid, and copies the chosen ones into the open company's
' tree. ImportLesen fills TvBaumImportquelle and the grid from the file; the user then picks a
' target node in TvBaum and starts BUsImportieren or OEsImportieren. Both ask how attached files
' are handled through ImportDateianhangBehandlungWaehlen and keep the answer in
' ImportDateianhangBehandlung and ImportBilderPfad. They may then extract those files from the
' export archive into a chosen folder. The *Aktivieren methods and AnzeigeUmschalten recompute
' button states after each selection change, based on BerechtigungPruefen.
Imports System.ComponentModel
Imports System.IO.Compression

''' <summary>
''' Holds one import session at a time: the file read last, its parsed units and beurteilungen, and
''' the attachment mode of the running import all live in fields of this control.
''' </summary>
Public Class BereichImport
    Inherits Basiselement
#Region "Properties"
    ''' <summary>
    ''' Deepest allowed tree level after an OE import. OEimportButtonsAktivieren compares the target
    ''' node's Level plus the imported depth against it, so with 5 a single unit can still go under
    ''' a node of Level 4 but not of Level 5.
    ''' </summary>
    Const MaximaleBaumTiefe As Integer = 5

    ''' <summary>
    ''' Guards Initialisieren so the one-time setup, above all AddHandlers, runs only once; adding
    ''' the handlers a second time would make each event run its handler twice.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False
    ''' <summary>
    ''' False while AktuellesUnternehmenAnzeigen rebuilds TvBaum, true once the tree is complete.
    ''' </summary>
    Public Property IstGeladen As Boolean = False

    ''' <summary>
    ''' Root node of whichever tree BaumLaden filled last, TvBaum or TvBaumImportquelle.
    ''' BaumAusklappen selects it when its tree has no selection, so BaumLaden and BaumAusklappen
    ''' have to be called on the same tree one after the other.
    ''' </summary>
    Private _WurzelknotenUnternehmen As TreeNode = New TreeNode

    ''' <summary>
    ''' Working list of BeurteilungenLadenUndAnzeigen, cleared and refilled on each call with the
    ''' filtered beurteilungen of the selected node and its descendants.
    ''' </summary>
    Private Property AngezeigteGefaehrdungsbeurteilungen As List(Of GefaehrdungsBeurteilung) = New List(Of GefaehrdungsBeurteilung)
    ''' <summary>
    ''' When true, the panel does not reload its data on becoming visible; AnzeigeUmschalten still
    ''' runs.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Set to true after a successful import into an existing company; it is public and not read
    ''' inside this class.
    ''' </summary>
    Public Property DatenExternNeuLaden As Boolean = False
    ''' <summary>
    ''' The Description texts are user-facing messages for an empty grid; the numeric values 0, 1
    ''' and 5 are explicit, so anything that stores or compares them depends on those numbers, not
    ''' on the declaration order.
    ''' </summary>
    Private Enum LeerZustand
        <Description("-")>
        AllesOK = 0
        <Description("Zu dieser Organisationseinheit sind noch keine Beurteilungen erfasst." & vbCrLf & vbCrLf &
                     "Klicken Sie HIER um einer erste Beurteilung zu erstellen." & vbCrLf & vbCrLf &
                     "Weitere Beurteilungen können über [ Beurteilung > Neue Beurteilung anlegen ] erstellt werden.")>
        AllesLeer = 1
        <Description("In dieser OE sind keine Beurteilungen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & vbCrLf &
                     "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        EingeblendetLeerGefiltert = 5
    End Enum
    ''' <summary>
    ''' Plain pass-through to the backing property _BeurteilungenLeerInfo, with no extra logic.
    ''' </summary>
    Private Property BeurteilungenLeerInfo As LeerZustand
        Get
            Return _BeurteilungenLeerInfo
        End Get
        Set(value As LeerZustand)
            _BeurteilungenLeerInfo = value
        End Set
    End Property
    Private Property _BeurteilungenLeerInfo As LeerZustand

    ''' <summary>
    ''' Backing list of DatensaetzeAngezeigt. The selection getter looks rows up in it by Uuid, so
    ''' it has to hold the same objects that were last drawn into the grid.
    ''' </summary>
    Private Property _DatensaetzeAngezeigt As List(Of GefaehrdungsBeurteilung) = New List(Of GefaehrdungsBeurteilung)
    ''' <summary>
    ''' Hidden from designer serialization, so the designer writes no value that would rebuild the
    ''' grid through the setter.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DatensaetzeAngezeigt As List(Of GefaehrdungsBeurteilung)
        Get
            Return _DatensaetzeAngezeigt
        End Get
        Set(value As List(Of GefaehrdungsBeurteilung))
            ' Assigning replaces the whole list and redraws the grid with every check box cleared,
            ' so a selection has to be set after this, never before.
            _DatensaetzeAngezeigt = value
            DatensaetzeAnzeigen()
        End Set
    End Property

    ''' <summary>
    ''' This property holds no list of its own: reading it derives the selection from the grid's
    ''' check column, and writing it sets those check boxes.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DatensaetzeAusgewaehlt As List(Of GefaehrdungsBeurteilung)
        Get
            ' The getter returns a list in every case, empty in design mode. If reading a row
            ' throws, the rows checked before the error are still returned.
            Dim Liste As New List(Of GefaehrdungsBeurteilung)
            If Not Me.DesignMode Then
                Try
                    For i As Integer = 0 To DgvDatensatzAuswahl.Rows.Count - 1
                        ' Each row keeps its beurteilung's Uuid as text in ColZeileId; that text
                        ' is the only link from a row back to its object.
                        Dim ZeileId As String = CStr(DgvDatensatzAuswahl.Rows(i).Cells(ColZeileId.Name).Value)
                        If CBool(DgvDatensatzAuswahl.Rows(i).Cells(ColAuswahl.Name).Value) Then
                            ' Rows are matched by comparing Uuid strings. If two displayed
                            ' beurteilungen share a Uuid, the first one in the list is returned
                            ' for both rows; a row whose Uuid is no longer in the list is skipped.
                            Dim BU As GefaehrdungsBeurteilung = _DatensaetzeAngezeigt.Where(Function(x) x.Uuid.ToString = ZeileId).FirstOrDefault
                            If BU IsNot Nothing Then
                                Liste.Add(BU)
                            End If
                        End If
                    Next
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                End Try
            End If
            Return Liste
        End Get
        Set(value As List(Of GefaehrdungsBeurteilung))
            If Not Me.DesignMode Then
                ' Checks exactly the rows whose Uuid appears in the value; Nothing or an empty
                ' list unchecks every row.
                DatensaetzeAuswaehlen(value)
                ' The import button depends on whether anything is checked, so it is recomputed
                ' after every change of the selection.
                BUimportButtonsAktivieren()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared across all instances and cleared in ImportLesen before each file is parsed.
    ''' </summary>
    Public Shared Property PersonalImport As List(Of Personal) = New List(Of Personal)
    ''' <summary>
    ''' Shared setting chosen right before each import: VorhandeneAktualisieren when the personnel
    ''' option applies, EinfachImportieren otherwise.
    ''' </summary>
    Public Shared Property PersonalImportAbgleich As ImExport.ImportAbgleichOption = ImExport.ImportAbgleichOption.VorhandeneAktualisieren
#End Region

    ''' <summary>
    ''' May be called repeatedly: the first call builds the control and attaches the handlers, later
    ''' calls only reload the data. Both paths end in AnzeigeUmschalten, which disables the import
    ''' controls when BerechtigungPruefen fails.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try
            If IstInitialisiert = False Then
                ' Grid settings come before DatenLaden because DatenLaden ends in ImportLesen,
                ' which writes to the grid; the handlers are attached only after that first load.
                Init()
                ImportDateiAuswahl.DateiFilter = "ALLEVAN-Export (*.vbgx)|*.vbgx|Alle Dateien (*.*)|*.*"
                BUsAlleAuswaehlenButtonAktivieren()
                BUimportButtonsAktivieren()
                OEimportButtonsAktivieren()
                DataGridEinstellungenVornehmen()

                DatenLaden()

                AddHandlers()

                FarbschemaAnwenden()
                ' Needs the control to sit on a form. Without one, ParentForm is Nothing, the
                ' exception ends the setup before IstInitialisiert is set, and the next call
                ' repeats the whole setup.
                TvBaum.BackColor = ParentForm.BackColor
                IstGeladen = True

                IstInitialisiert = True
            Else
                DatenLaden()
            End If

            AnzeigeUmschalten()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        ' A scheme change, or a menu item becoming enabled or disabled, restyles the import menu
        ' through the same handler.
        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden

        ' Each time the panel becomes visible it reloads unless DatenGeaendert is set, then
        ' reapplies the permission-based enabling.
        AddHandler VisibleChanged, Sub()
                                       If [Visible] = True Then
                                           If Me.DatenGeaendert = False Then
                                               Me.DatenLaden()
                                           End If
                                           Me.AnzeigeUmschalten()
                                       End If
                                   End Sub

        'MiImportieren
        AddHandler MiImportieren.EnabledChanged, AddressOf FarbschemaAnwenden
        AddHandler MsMenueImport.EnabledChanged, AddressOf FarbschemaAnwenden

        'OEs importieren
        AddHandler MiImportieren_OEs.Click, Sub() If BtnImport_OEstruktur.Enabled Then OEsImportieren(True, False)
        ' The three buttons map to OEsImportieren(untergeordneteKopieren, alsUnternehmenAnlegen):
        ' structure (True, False), single unit (False, False), new company (True, True). The OE
        ' menu entry above acts only while the structure button is enabled, so it inherits the
        ' depth and permission checks; the BU entries rely on BUsImportieren's own checks.
        AddHandler BtnImport_OEstruktur.Click, Sub() OEsImportieren(True, False)
        AddHandler BtnImport_OEeinzeln.Click, Sub() OEsImportieren(False, False)
        AddHandler BtnImport_OEunternehmen.Click, Sub() OEsImportieren(True, True)
        AddHandler MiImportieren_BUs.Click, Sub() BUsImportieren()
        AddHandler BtnImport_BUs.Click, Sub() BUsImportieren()
        ' Choosing another file reparses it at once; DatenLaden also calls ImportLesen directly
        ' after it resets the path.
        AddHandler ImportDateiAuswahl.PfadGeaendert, Sub() ImportLesen()

        ' Leaving the grid clears the row highlight and the current cell; the check boxes keep
        ' their values.
        AddHandler DgvDatensatzAuswahl.Leave,
            Sub(sender As Object, e As EventArgs)
                NLogger.Log.Trace("")
                Try
                    Dim Grid As DataGridView = TryCast(sender, DataGridView)
                    If Grid IsNot Nothing Then
                        Grid.ClearSelection()
                        Grid.CurrentCell = Nothing
                    End If
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                End Try
            End Sub
        ' Enter is swallowed on KeyDown so the grid does not move to the next row before KeyUp
        ' toggles the current one.
        AddHandler DgvDatensatzAuswahl.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                                    If e.KeyValue = Keys.Enter Then
                                                        e.Handled = True
                                                    End If
                                                End Sub

        ' Enter or Space flips the check box of the current row, whichever column holds the
        ' current cell. The check column is read-only and edits are programmatic, so these
        ' handlers and the select-all button do all the toggling.
        AddHandler DgvDatensatzAuswahl.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                  If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Space Then
                                                      If Me.DgvDatensatzAuswahl.CurrentCell IsNot Nothing Then
                                                          Me.DgvDatensatzAuswahl.Rows(Me.DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value = Not CBool(Me.DgvDatensatzAuswahl.Rows(Me.DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value)
                                                          Me.BUimportButtonsAktivieren()
                                                      End If
                                                      e.Handled = True
                                                  End If
                                              End Sub

        AddHandler DgvDatensatzAuswahl.MouseClick, Sub(sender As Object, e As MouseEventArgs)
                                                       ' The click toggles only when the hit row is the
                                                       ' current cell's row and both the hit column and the
                                                       ' current column are ColAuswahl. Clicks on header
                                                       ' areas report row index -1 and never match a
                                                       ' current cell.
                                                       Dim treffer As DataGridView.HitTestInfo = Me.DgvDatensatzAuswahl.HitTest(e.X, e.Y)
                                                       If Me.DgvDatensatzAuswahl.CurrentCell IsNot Nothing AndAlso treffer.RowIndex = Me.DgvDatensatzAuswahl.CurrentCell.RowIndex Then
                                                           ' Only a click on the current cell in the check column
                                                           ' toggles. Clicks on other columns just select the row.
                                                           If Me.DgvDatensatzAuswahl.CurrentCell.ColumnIndex = ColAuswahl.Index AndAlso treffer.ColumnIndex = ColAuswahl.Index Then
                                                               Me.DgvDatensatzAuswahl.Rows(Me.DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value = Not CBool(Me.DgvDatensatzAuswahl.Rows(Me.DgvDatensatzAuswahl.CurrentCell.RowIndex).Cells(ColAuswahl.Name).Value)
                                                               Me.BUimportButtonsAktivieren()
                                                           End If
                                                       End If
                                                   End Sub
        ' The button text doubles as the toggle state. While it contains "auswählen", a click
        ' checks every displayed row and switches the text to "abwählen"; otherwise it unchecks
        ' all. BUsAlleAuswaehlenButtonAktivieren resets the text whenever it disables the button.
        AddHandler BtnAlleAuswaehlen_BUs.Click, Sub()
                                                    ' Funktionalität: Alle vorauswählen und umgekehrt
                                                    Try
                                                        If BtnAlleAuswaehlen_BUs.Text.Contains("auswählen") Then
                                                            ' Using the displayed list as the selection checks
                                                            ' every row, since each row's Uuid comes from that
                                                            ' list.
                                                            Me.DatensaetzeAusgewaehlt = Me.DatensaetzeAngezeigt
                                                            BtnAlleAuswaehlen_BUs.Text = "Alle Beurteilungen abwählen"
                                                        Else
                                                            Me.DatensaetzeAusgewaehlt = New List(Of GefaehrdungsBeurteilung)
                                                            BtnAlleAuswaehlen_BUs.Text = "Alle Beurteilungen auswählen"
                                                        End If
                                                    Catch ex As Exception
                                                        NLogger.Log.Error(ex)
                                                    End Try
                                                End Sub

    End Sub

    ''' <summary>
    ''' Enables the BU import when at least one row is checked, the user passes BerechtigungPruefen
    ''' and TvBaum has a selected target node.
    ''' </summary>
    Private Sub BUimportButtonsAktivieren()
        Dim aktiv As Boolean = True

        ' Vorauswählen: irgendwas gewählt?
        If Me.DatensaetzeAusgewaehlt Is Nothing OrElse Me.DatensaetzeAusgewaehlt.Count = 0 Then
            aktiv = False
        End If

        ' The permission is queried only when something is checked; a failed check disables the
        ' button without showing its message.
        If aktiv Then
            ' Berechtigung?
            aktiv = BerechtigungPruefen(Nothing).ToBoolean
        End If

        ' Zielknoten ausgewählt?
        If TvBaum Is Nothing OrElse TvBaum.SelectedNode Is Nothing Then
            aktiv = False
        End If

        BtnImport_BUs.Enabled = aktiv
    End Sub
    ''' <summary>
    ''' Enables the select-all button only when rows are displayed and TvBaum has a target node.
    ''' </summary>
    Private Sub BUsAlleAuswaehlenButtonAktivieren()
        Dim aktiv As Boolean = True

        ' Anzuzeigende BUs vorhanden?
        If DatensaetzeAngezeigt Is Nothing OrElse DatensaetzeAngezeigt.Count = 0 Then
            aktiv = False
        End If

        ' Zielknoten ausgewählt?
        If TvBaum Is Nothing OrElse TvBaum.SelectedNode Is Nothing Then
            aktiv = False
        End If

        ' A disabled button is put back into its select state, so the first click after it is
        ' enabled again checks everything.
        If aktiv = False Then BtnAlleAuswaehlen_BUs.Text = "Alle Beurteilungen auswählen"

        BtnAlleAuswaehlen_BUs.Enabled = aktiv

    End Sub
    ''' <summary>
    ''' Recomputes the three OE import buttons and their hint labels. The labels are hidden first
    ''' and later failing checks overwrite their text, so the last failing check's message is the
    ''' one shown; the depth checks run last.
    ''' </summary>
    Private Sub OEimportButtonsAktivieren()
        NLogger.Log.Trace("")

        Try
            LblImport_OEeinzeln.Visible = False
            LblImport_OEstruktur.Visible = False
            LblImport_OEunternehmen.Visible = False
            Dim aktiv As Boolean = True

            ' Berechtigung?
            aktiv = BerechtigungPruefen(Nothing).ToBoolean
            If aktiv = False Then
                LblImport_OEeinzeln.Text = "Sie haben keine Berechtigung für diese Aktion."
                LblImport_OEeinzeln.Visible = True
                LblImport_OEstruktur.Text = "Sie haben keine Berechtigung für diese Aktion."
                LblImport_OEstruktur.Visible = True
                LblImport_OEunternehmen.Text = "Sie haben keine Berechtigung für diese Aktion."
                LblImport_OEunternehmen.Visible = True
            End If

            ' A missing or empty source tree disables all three buttons without a hint; an empty
            ' source tree is the normal state before a unit file is read.
            If TvBaumImportquelle Is Nothing Then
                aktiv = False
            ElseIf TvBaumImportquelle.Nodes.Count = 0 Then
                aktiv = False
            ElseIf TvBaumImportquelle.SelectedNode Is Nothing Then
                aktiv = False
                LblImport_OEeinzeln.Text = "keine zu importierende OE gewählt"
                LblImport_OEeinzeln.Visible = True
                LblImport_OEstruktur.Text = "keine zu importierende OE gewählt"
                LblImport_OEstruktur.Visible = True
                LblImport_OEunternehmen.Text = "keine zu importierende OE gewählt"
                LblImport_OEunternehmen.Visible = True
            End If
            ' The company import needs only a source node, so its button is fixed here, before the
            ' target check below.
            BtnImport_OEunternehmen.Enabled = aktiv

            ' Single and structure imports additionally need a target node in TvBaum.
            If TvBaum Is Nothing OrElse TvBaum.SelectedNode Is Nothing Then
                aktiv = False
                LblImport_OEeinzeln.Text = "keine Ziel-OE gewählt"
                LblImport_OEeinzeln.Visible = True
                LblImport_OEstruktur.Text = "keine Ziel-OE gewählt"
                LblImport_OEstruktur.Visible = True
            End If
            BtnImport_OEeinzeln.Enabled = aktiv
            BtnImport_OEstruktur.Enabled = aktiv

            'Berücksichtigung der max. Tiefe
            Dim TiefeImportBaum As Integer = 0
            ' The source depth counts the levels of the selected subtree including the selected
            ' node; the target depth is the target node's Level, where a root has Level 0.
            Dim TiefeZielBaum As Integer = 0
            If TvBaumImportquelle.SelectedNode IsNot Nothing Then BaumtiefeErmitteln(TiefeImportBaum, TvBaumImportquelle.SelectedNode)
            If TvBaum.SelectedNode IsNot Nothing Then TiefeZielBaum = TvBaum.SelectedNode.Level
            ' A single import adds one level below the target. Example: a target at Level 5 gives
            ' 5 + 1 = 6 > 5 and disables the button; a target at Level 4 gives 5 and keeps it
            ' enabled.
            If TiefeZielBaum + 1 > MaximaleBaumTiefe Then
                BtnImport_OEeinzeln.Enabled = False
                LblImport_OEeinzeln.Text = "resultierende Maximaltiefe des Baums würde überschritten"
                LblImport_OEeinzeln.Visible = True
            End If
            ' A structure import adds the whole source subtree. Example: a source node with
            ' children and grandchildren has depth 3; under a target at Level 2 that gives 5 and
            ' is allowed, under Level 3 it gives 6 and is blocked. The company button is not
            ' limited here.
            If TiefeImportBaum + TiefeZielBaum > MaximaleBaumTiefe Then
                BtnImport_OEstruktur.Enabled = False
                LblImport_OEstruktur.Text = "resultierende Maximaltiefe des Baums würde überschritten"
                LblImport_OEstruktur.Visible = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' On any error all three OE buttons are disabled and the user sees the message.
            AuswahlDialog.SingleUse("Fehler beim Prüfen der Tiefe der Organisationsstruktur: " & vbCrLf &
                                    ex.Message,
                                    MsgBoxStyle.Critical, "Fehler")
            BtnImport_OEeinzeln.Enabled = False
            BtnImport_OEstruktur.Enabled = False
            BtnImport_OEunternehmen.Enabled = False
        End Try
    End Sub
    ''' <summary>
    ''' Parses the file chosen in ImportDateiAuswahl and fills the source side. The type of the
    ''' first file entry decides the branch: a unit file fills TvBaumImportquelle and lists the
    ''' beurteilungen found in it, beurteilung files only fill the grid.
    ''' </summary>
    Private Sub ImportLesen()
        NLogger.Log.Trace("")

        Try
            ' The wait cursor is set on the parent; the Finally block resets it on every path,
            ' including each Exit Sub inside the Try block.
            Me.Parent.Cursor = Cursors.WaitCursor
            Dim Erfolgsinfo As New ReturnValue(Nothing, "")

            ' The BU import stays disabled until the grid is refilled and rows are checked again.
            BtnImport_BUs.Enabled = False

            ' An empty path, or a path that is not an existing file, resets the whole source side:
            ' source tree, grid and selection are cleared and the buttons recomputed.
            If ImportDateiAuswahl.DateiPfad = "" OrElse ImportDateiAuswahl.DateiPfadInfo.IsExistingFile = False Then
                Me.TvBaumImportquelle.Nodes.Clear()
                Me.DatensaetzeAngezeigt = Nothing
                Me.DatensaetzeAusgewaehlt = Nothing
                OEimportButtonsAktivieren()
                BUsAlleAuswaehlenButtonAktivieren()
                Exit Sub
            End If

            'Dateiloader PrepareImortList
            Dim Dateien As List(Of ImExportDateiDefinition) = ImExport.ObjekteZumImportVerfuegbar(ImExport.ImExportObjektTyp.GefaehrdungsBeurteilung, ImportDateiAuswahl.DateiPfad, True)
            ' Dateien comes from ObjekteZumImportVerfuegbar for the chosen path. InhaltLesen then
            ' fills each entry's DateiInhalt; if it fails, the method stops without touching the
            ' current display.
            Dim DateiInhalt As String = ""
            If Not ImExport.InhaltLesen(Dateien).Success Then
                Exit Sub
            Else
                ' Only the first entry's content and ObjektTyp decide the branch; with no entries
                ' nothing on screen changes.
                If Dateien.Count > 0 Then
                    DateiInhalt = Dateien.Item(0).DateiInhalt
                    If DateiInhalt = "" Then
                        AuswahlDialog.SingleUse("Fehler beim Laden der Daten: " &
                                                "Inhalt der Datei ist leer. " & Erfolgsinfo.Message,
                                                MsgBoxStyle.Critical, "Fehler")
                        Exit Sub
                    End If
                    ' The shared personnel list is emptied before every parse.
                    PersonalImport.Clear()
                    If Dateien.Item(0).ObjektTyp = ImExport.ImExportObjektTyp.Organisationseinheit Then
                        ' The content has to start with the matching root tag, compared in upper
                        ' case so the check ignores case; anything else is rejected before
                        ' parsing.
                        If Not DateiInhalt.ToUpper.StartsWith("<ORGANISATIONSEINHEIT") Then
                            AuswahlDialog.SingleUse("Fehler beim Laden der Daten: " &
                                                    "Inhalt der Datei nicht passend zum gewünschten Import. " & Erfolgsinfo.Message,
                                                    MsgBoxStyle.Critical, "Fehler")
                            Exit Sub
                        End If
                        Dim OE As New Organisationseinheit
                        ' Parses the text into a new unit; on failure the message is shown and the
                        ' source tree is not rebuilt.
                        Erfolgsinfo = OE.ImportAusString(DateiInhalt, ImExport.ImExportObjektTyp.Organisationseinheit, ImExport.ImportAbgleichOption.EinfachImportieren)
                        If Not Erfolgsinfo.Success Then
                            AuswahlDialog.SingleUse("Fehler beim Laden der OE: " & Erfolgsinfo.Message,
                                                    MsgBoxStyle.Critical, "Fehler")
                        Else
                            ' The source tree uses the parsed unit as its root, with its
                            ' beurteilung count in brackets, and is fully expanded.
                            BaumLaden(TvBaumImportquelle, OE)
                            BaumAusklappen(TvBaumImportquelle)
                            OEimportButtonsAktivieren()
                        End If

                        Dim NeueBUs As New List(Of GefaehrdungsBeurteilung)
                        ' Lists the beurteilungen contained in the parsed unit so they can also be
                        ' imported one by one; the selection is cleared after the display is set.
                        ImExport.AlleBeurteilungenAusOrganisationseinheiten(NeueBUs, OE, True)
                        Me.DatensaetzeAngezeigt = NeueBUs
                        Me.DatensaetzeAusgewaehlt = Nothing
                        BUsAlleAuswaehlenButtonAktivieren()
                        ' A unit file without any beurteilungen brings the OE tab to the front
                        ' instead.
                        If NeueBUs.Count = 0 Then
                            TabCollectionImportOptionen.SelectedTab = Me.TabImportOEs
                        End If
                    End If

                    ' Beurteilung files clear the source tree, which leaves the OE buttons
                    ' disabled, and bring the BU tab to the front.
                    If Dateien.Item(0).ObjektTyp = ImExport.ImExportObjektTyp.GefaehrdungsBeurteilung Then
                        If Not DateiInhalt.ToUpper.StartsWith("<GEFAEHRDUNGSBEURTEILUNG") Then
                            AuswahlDialog.SingleUse("Fehler beim Laden der Daten: " &
                                                     "Inhalt der Datei nicht passend zum gewünschten Import. " & Erfolgsinfo.Message,
                                                     MsgBoxStyle.Critical, "Fehler")
                            Exit Sub
                        End If
                        TvBaumImportquelle.Nodes.Clear()
                        OEimportButtonsAktivieren()
                        TabCollectionImportOptionen.SelectedTab = Me.TabImportBUs
                        Dim NeueBUs As New List(Of GefaehrdungsBeurteilung)
                        Dim nichtGeladen As Integer = 0
                        Dim erfolgreichGeladen As Integer = 0
                        ' Parsing stops once ten entries have failed; successful entries do not
                        ' count toward the limit. Example: if entries 3 to 12 all fail, the loop
                        ' exits on reaching entry 13, leaving entries 1 and 2 loaded.
                        Dim ladeAnzahl As Integer = 10
                        For Each Datei In Dateien
                            DateiInhalt = Datei.DateiInhalt
                            If nichtGeladen >= ladeAnzahl Then Exit For
                            Dim neueBU As New GefaehrdungsBeurteilung
                            ' Each entry gets its own new object; only entries whose
                            ' ImportAusString returns True reach the grid.
                            If neueBU.ImportAusString(DateiInhalt, ImExport.ImportAbgleichOption.EinfachImportieren) = True Then
                                NeueBUs.Add(neueBU)
                                erfolgreichGeladen += 1
                            Else
                                nichtGeladen += 1
                            End If
                        Next

                        Me.DatensaetzeAngezeigt = NeueBUs
                        Me.DatensaetzeAusgewaehlt = Nothing
                        BUsAlleAuswaehlenButtonAktivieren()

                    End If
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Me.Parent.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Sets the grid up so only code changes cells: programmatic editing plus a read-only check
    ''' column leave toggling to the key and mouse handlers, and single-row selection keeps
    ''' CurrentCell meaningful for them.
    ''' </summary>
    Private Sub DataGridEinstellungenVornehmen()
        DgvDatensatzAuswahl.AutoGenerateColumns = False
        DgvDatensatzAuswahl.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DgvDatensatzAuswahl.EditMode = DataGridViewEditMode.EditProgrammatically
        ColAuswahl.ReadOnly = True ' Mono schaltet das Häkchen sonst selbst zusätzlich um
        DgvDatensatzAuswahl.MultiSelect = False
        DgvDatensatzAuswahl.StandardTab = True

        ' AutoSizeRowsMode is assigned again at the end; that later value, DisplayedCells, is the
        ' one in effect.
        DgvDatensatzAuswahl.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        DgvDatensatzAuswahl.AllowUserToAddRows = False
        DgvDatensatzAuswahl.AllowUserToDeleteRows = False
        DgvDatensatzAuswahl.AllowUserToResizeColumns = True
        DgvDatensatzAuswahl.AllowUserToResizeRows = True
        DgvDatensatzAuswahl.AllowUserToOrderColumns = False
        DgvDatensatzAuswahl.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from _DatensaetzeAngezeigt: one row per beurteilung with an unchecked box,
    ''' its Bezeichnung, its Uuid and its BrotkrumenCache text, then sorted ascending by
    ''' ColSortierung. Nothing leaves the grid empty.
    ''' </summary>
    Private Sub DatensaetzeAnzeigen()
        If Not Me.DesignMode Then
            Try
                DgvDatensatzAuswahl.Rows.Clear()

                If _DatensaetzeAngezeigt IsNot Nothing Then
                    For Each BU In _DatensaetzeAngezeigt
                        Dim BrotkrumenInfo As String = BU.BrotkrumenCache
                        ' The check value is the string "False", which CBool in the selection
                        ' getter reads as False; DatensaetzeAuswaehlen later writes Booleans into
                        ' the same cells.
                        DgvDatensatzAuswahl.Rows.Add(CStr(False), BU.Bezeichnung, BU.Uuid.ToString, BrotkrumenInfo)
                    Next
                    ' Sorting changes only the row order; rows are still tied to their objects by
                    ' the Uuid text, not by index.
                    DgvDatensatzAuswahl.Sort(Me.ColSortierung, System.ComponentModel.ListSortDirection.Ascending)
                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Unchecks all rows, then checks each row whose Uuid text equals a Uuid in the list. Every
    ''' listed item scans all rows, so the cost grows with list size times row count.
    ''' </summary>
    Private Sub DatensaetzeAuswaehlen(ausgewaehlt As List(Of GefaehrdungsBeurteilung))
        Try
            For i As Integer = 0 To DgvDatensatzAuswahl.Rows.Count - 1
                DgvDatensatzAuswahl.Rows(i).Cells(ColAuswahl.Name).Value = False
            Next


            If ausgewaehlt IsNot Nothing Then
                For Each BU In ausgewaehlt
                    For i As Integer = 0 To DgvDatensatzAuswahl.Rows.Count - 1
                        ' The cell value is an Object compared with a String, so this comparison
                        ' is late-bound.
                        If DgvDatensatzAuswahl.Rows(i).Cells(ColZeileId.Name).Value = BU.Uuid.ToString Then
                            DgvDatensatzAuswahl.Rows(i).Cells(ColAuswahl.Name).Value = True
                        End If
                    Next
                Next
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Entry point of the BU button and menu. It checks that TvBaum has a target and that rows are
    ''' checked, resets the attachment mode so the user is asked again, and imports the checked rows
    ''' into the target node's unit.
    ''' </summary>
    Public Function BUsImportieren() As ReturnValue
        NLogger.Log.Trace("")
        Dim Erfolgsinfo As New ReturnValue(True, "")

        Try
            If TvBaum.SelectedNode Is Nothing Then
                Erfolgsinfo.SetValues(False, "Keine Organisationseinheit gewählt.")
                Return Erfolgsinfo
            End If

            ' The target is the unit held in the selected node's Tag; BaumLaden puts an
            ' Organisationseinheit into every node.
            Dim ImportOrganisationseinheit As Organisationseinheit = CType(TvBaum.SelectedNode.Tag, Organisationseinheit)

            If Me.DatensaetzeAusgewaehlt Is Nothing OrElse Me.DatensaetzeAusgewaehlt.Count = 0 Then
                Erfolgsinfo.SetValues(False, "Keine Beurteilungen gewählt.")
                Return Erfolgsinfo
            End If

            ' Resetting to Keine makes ImportDateianhangBehandlungWaehlen ask again; any other
            ' value would be reused without a question.
            ImportDateianhangBehandlung = ImportDateiBehandlung.Keine
            ImportBilderPfad = Nothing
            ' The selection is read from the grid once more here, after the checks above.
            Erfolgsinfo = BUsImportieren(ImportOrganisationseinheit, Me.DatensaetzeAusgewaehlt)
            ' ReturnValue is used directly as a condition; on success TvBaum is rebuilt so its
            ' counts include the new beurteilungen.
            If Erfolgsinfo Then
                AktuellesUnternehmenAnzeigen()
                DatenExternNeuLaden = True
                AuswahlDialog.SingleUse("Der Import der Beurteilungen wurden abgeschlossen.",
                                        MsgBoxStyle.Information, "Import")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Erfolgsinfo.SetValues(False, ex.Message)
        End Try

        Return Erfolgsinfo
    End Function
    ''' <summary>
    ''' Folder for extracted attachments; it holds a path only after one of the two file-saving
    ''' options was chosen and a folder was picked.
    ''' </summary>
    Private Property ImportBilderPfad As PathInfo = Nothing
    ''' <summary>
    ''' Attachment mode of the running import. Keine means not chosen yet:
    ''' ImportDateianhangBehandlungWaehlen asks only in that state, so callers reset it to Keine to
    ''' force a new question.
    ''' </summary>
    Private Property ImportDateianhangBehandlung As ImportDateiBehandlung = ImportDateiBehandlung.Keine
    ''' <summary>
    ''' Keine is the only value that lets ImportDateianhangBehandlungWaehlen ask. LinksEntfernen
    ''' strips attachments; the two Dateien values extract archive files, and only
    ''' DateienAblegenUndErsetzen overwrites existing files.
    ''' </summary>
    Enum ImportDateiBehandlung
        Keine = 0
        LinksNichtVeraendern = 1
        LinksEntfernen = 2
        DateienAblegenUndErsetzen = 3
        DateienAblegenAlsNeue = 4
    End Enum
    ''' <summary>
    ''' Tests whether datei lies inside ordner after both are made absolute with GetFullPath, so
    ''' ".." segments are resolved first. The appended separator keeps sibling folders with a shared
    ''' prefix apart: base C:\Bilder becomes C:\Bilder\, so C:\Bilder2\a.jpg fails while
    ''' C:\Bilder\x\a.jpg passes. Case is ignored.
    ''' </summary>
    Private Shared Function LiegtImOrdner(datei As PathInfo, ordner As PathInfo) As Boolean
        Dim Basis As String = System.IO.Path.GetFullPath(ordner.FullPath)
        If Not Basis.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString) Then Basis &= System.IO.Path.DirectorySeparatorChar
        Dim Ziel As String = System.IO.Path.GetFullPath(datei.FullPath)
        Return Ziel.StartsWith(Basis, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Decides once per import how attachments are handled and stores the result in
    ''' ImportDateianhangBehandlung and ImportBilderPfad. It scans the given beurteilungen for
    ''' pictures or documents and the given units for documents; it asks only when something is
    ''' found. A mode already set is kept and reported as success, so nested BUsImportieren calls
    ''' inside an OE import skip the question once a mode exists.
    ''' </summary>
    Public Function ImportDateianhangBehandlungWaehlen(Optional BUsZuPruefen As List(Of GefaehrdungsBeurteilung) = Nothing, Optional OEsZuPruefen As List(Of Organisationseinheit) = Nothing) As ReturnValue
        Dim Erfolgsinfo As New ReturnValue(False, "")
        Try
            Dim HatZuImpotierendeAnlagen As Boolean = False
            Dim BegruendungHatZuImportierendeAnlagen As String = ""

            If Not ImportDateianhangBehandlung = ImportDateiBehandlung.Keine Then
                Erfolgsinfo.SetValues(True, "Die Behandlung der Dateien wurde bereits gesetzt.")
                Return Erfolgsinfo
            End If

            ' Exit For leaves only the row loop; the next beurteilung is still scanned and may
            ' overwrite the reason text with its own finding.
            If HatZuImpotierendeAnlagen = False AndAlso BUsZuPruefen IsNot Nothing Then
                For Each BU As GefaehrdungsBeurteilung In BUsZuPruefen
                    For Each GefZeile As GefaehrdungsZeile In BU.GefaehrdungsZeilen
                        If GefZeile.GefaehrdungsBilder.Count > 0 Then
                            HatZuImpotierendeAnlagen = True
                            BegruendungHatZuImportierendeAnlagen = "In einer der Beurteilungen sind Bilder enthalten."
                            Exit For
                        ElseIf GefZeile.GefaehrdungsDokumente.Count > 0 Then
                            HatZuImpotierendeAnlagen = True
                            BegruendungHatZuImportierendeAnlagen = "In einer der Beurteilungen sind Dokumente enthalten."
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Units are checked only when no beurteilung had attachments, so the beurteilung
            ' reason takes precedence.
            If HatZuImpotierendeAnlagen = False AndAlso OEsZuPruefen IsNot Nothing Then
                For Each OE As Organisationseinheit In OEsZuPruefen
                    If OE.OrganisationsDokumente.Count > 0 Then
                        HatZuImpotierendeAnlagen = True
                        BegruendungHatZuImportierendeAnlagen = "In einer der Organisationseinheiten sind Dokumente enthalten."
                        Exit For
                    End If
                Next
            End If

            'Anhänge gefunden: festlegen, wohin die Importdateien gelegt werden sollen
            Select Case HatZuImpotierendeAnlagen
                ' Cancelling the first dialog, the second dialog or the folder browser falls back
                ' to LinksNichtVeraendern with ImportBilderPfad cleared, and the user is told so.
                Case True
                    Dim auswahl As New AuswahlDialog(BegruendungHatZuImportierendeAnlagen &
                                                     " Wie möchten Sie mit diesen verfahren?",
                                                     New List(Of String) From {
                                                     "Verweise unverändert übernehmen",
                                                     "Verweise entfernen",
                                                     "Bilder/Dokumente (falls vorhanden) als Dateien speichern"},
                                                     "Verweise unverändert übernehmen",
                                                     "Verweise unverändert übernehmen",
                                                     "Import")
                    ' A fresh PathInfo is created before asking; it keeps a folder only if the
                    ' folder browser returns one.
                    ImportBilderPfad = New PathInfo
                    If auswahl.ShowDialog = DialogResult.OK Then
                        Select Case auswahl.SelectedOption
                            Case "Verweise unverändert übernehmen"
                                ImportDateianhangBehandlung = ImportDateiBehandlung.LinksNichtVeraendern
                                Erfolgsinfo.SetValues(True, "Verweise beibehalten")
                            Case "Verweise entfernen"
                                ImportDateianhangBehandlung = ImportDateiBehandlung.LinksEntfernen
                                Erfolgsinfo.SetValues(True, "Verweise entfernen")
                            Case "Bilder/Dokumente (falls vorhanden) als Dateien speichern"
                                Dim auswahl2 As New AuswahlDialog("Wie soll mit bereits vorhandenen Dateien gleichen Namens verfahren werden?", New List(Of String) From {
                                                                  "Vorhandene ersetzen",
                                                                  "Unter neuem Namen speichern"},
                                                                  "Vorhandene ersetzen", "Vorhandene ersetzen", "Import")
                                If auswahl2.ShowDialog = DialogResult.OK Then
                                    Select Case auswahl2.SelectedOption
                                        Case "Vorhandene ersetzen"
                                            ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenUndErsetzen
                                            Erfolgsinfo.SetValues(True, "Dateien ablegen und ersetzen")
                                        Case "Unter neuem Namen speichern"
                                            ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenAlsNeue
                                            Erfolgsinfo.SetValues(True, "Dateien ablegen und umbenennen")
                                    End Select
                                    ' jetzt Bildspeicherort setzen
                                    Dim StartOrdner As String = Environment.GetFolderPath(System.Environment.SpecialFolder.MyComputer)
                                    ' The browser starts at the MyComputer special folder; the
                                    ' extra hint about shared locations appears only in the
                                    ' network edition.
                                    If Not ImportBilderPfad.OpenFolderBrowserDialog(StartOrdner, "Wählen Sie einen Ordner aus, in dem die Bilder und Dokumente FÜR DIESES UNTERNEHMEN gespeichert werden sollen." &
                                        If(ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk, vbCrLf & "Bitte bedenken Sie, dass die Bilder von allen Nutzern erreichbar sein sollten und deshalb z.B. auf einem Netzlaufwerk abgelegt werden sollten.", ""), Me.ParentForm) Then
                                        ImportBilderPfad = Nothing
                                        ImportDateianhangBehandlung = ImportDateiBehandlung.LinksNichtVeraendern
                                        Erfolgsinfo.SetValues(True, "Da kein Ordner gewählt wurde, wird der Import der Anhänge übersprungen und die Verweise bleiben unverändert.")
                                        AuswahlDialog.SingleUse(Erfolgsinfo.Message, MsgBoxStyle.Information, "Import")
                                    End If
                                Else
                                    ImportBilderPfad = Nothing
                                    ImportDateianhangBehandlung = ImportDateiBehandlung.LinksNichtVeraendern
                                    Erfolgsinfo.SetValues(True, "Da keine Behandlung gleichnamiger Dateien gewählt wurde, wird der Import der Anhänge übersprungen und die Verweise bleiben unverändert.")
                                    AuswahlDialog.SingleUse(Erfolgsinfo.Message, MsgBoxStyle.Information, "Import")
                                End If
                        End Select
                    Else
                        ImportBilderPfad = Nothing
                        ImportDateianhangBehandlung = ImportDateiBehandlung.LinksNichtVeraendern
                        Erfolgsinfo.SetValues(True, "Da keine Option gewählt wurde, wird der Import der Anhänge übersprungen und die Verweise bleiben unverändert.")
                        AuswahlDialog.SingleUse(Erfolgsinfo.Message, MsgBoxStyle.Information, "Import")
                    End If
                Case Else
                    'keine Anhänge gefunden
                    Erfolgsinfo.SetValues(True, "Keine Dateien zum Import vorhanden.")
            End Select

        Catch ex As Exception
            ' On an error the mode is left as it was and False is returned.
            Erfolgsinfo.SetValues(False, "Fehler beim Ermitteln der Importbehandlung: " &
                                                ex.Message)

        End Try
        Return Erfolgsinfo
    End Function
    ''' <summary>
    ''' Imports each given beurteilung as a copy into zielOE. A beurteilung with the same Uuid
    ''' already inside the open company brings up a dialog to insert it as new, replace the existing
    ''' one or skip it. The copy is then saved and, in the Dateien modes, its attachments are
    ''' extracted. A failed save stops the loop, with earlier items already saved.
    ''' </summary>
    Public Function BUsImportieren(zielOE As Organisationseinheit, quellBUs As List(Of GefaehrdungsBeurteilung)) As ReturnValue
        NLogger.Log.Trace("")
        Dim Erfolgsinfo As New ReturnValue(True, "")
        Try
            Dim internErfolgsinfo As New ReturnValue(False, "")

            ' Personnel are matched only when the BU tab is active and the option is checked;
            ' OEsImportieren reads the same check box without the tab condition.
            If TabCollectionImportOptionen.SelectedTab.Name = TabImportBUs.Name AndAlso ChkOptionPersonalAbgleichen.Checked Then
                PersonalImportAbgleich = ImExport.ImportAbgleichOption.VorhandeneAktualisieren
            Else
                PersonalImportAbgleich = ImExport.ImportAbgleichOption.EinfachImportieren
            End If

            'hier nachfragen, ob Anhänge kopiert werden sollen und wenn ja, wohin
            Erfolgsinfo = Me.ImportDateianhangBehandlungWaehlen(quellBUs)

            ' The attachment choice's result becomes the method's result unless a later save
            ' fails; a failed choice does not stop the loop.
            For Each IP_BU As GefaehrdungsBeurteilung In quellBUs
                ' All later changes go to the result of Copy(False), IM_BU.
                Dim IM_BU As GefaehrdungsBeurteilung = IP_BU.Copy(False)

                'BU suchen mit gleicher GUID und wenn vorhanden, prüfen, wohin der Datensatz gehört
                'alter Datensatz kann -unter Umständen- auf eine andere OE zeigen!
                If zielOE IsNot Nothing Then
                    'Aus der Liste der BU (IM_BU) nur MasterBu von der ZielOE übernehmen
                    IM_BU.OrgId = zielOE.Id
                End If
                ' AT_BU is built from the copy's Uuid and is then read as the beurteilung already
                ' stored under that Uuid: its OrgId, Bezeichnung, GeaendertAm and SperrStatus
                ' drive the conflict dialog.
                Dim AT_BU As New GefaehrdungsBeurteilung(IM_BU.Uuid)
                Dim NeuAnzulegen As Boolean = False
                'Zielunternehmen vorhanden? Suche nach Beurteilung mit gleicher GUID
                If AT_BU.Uuid = Guid.Empty Then
                    ' An empty Uuid skips the conflict check, and the copy is saved as it is.
                    NeuAnzulegen = False
                Else
                    Dim AT_OE As Organisationseinheit = Nothing
                    ' A conflict is recognised only inside the open company: AT_BU's OrgId has to
                    ' be the company itself or one of its units.
                    If Globales.AktuellesUnternehmen IsNot Nothing Then
                        If Globales.AktuellesUnternehmen.Id = AT_BU.OrgId Then
                            AT_OE = Globales.AktuellesUnternehmen
                        Else
                            AT_OE = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(AT_BU.OrgId)
                        End If
                    End If
                    ' With no matching unit in the open company, the copy is saved as new and its
                    ' Uuid is cleared below.
                    If AT_OE Is Nothing Then
                        NeuAnzulegen = True
                    Else
                        ' The message names the existing title only when it differs from the
                        ' imported one, ignoring case and outer spaces.
                        Dim Message As String = "Die zu importierende Beurteilung '" & IM_BU.Bezeichnung.Trim & "' ist bereits "
                        If (Not IM_BU.Bezeichnung.ToLower.Trim = AT_BU.Bezeichnung.ToLower.Trim) Then
                            Message &= "unter dem Namen '" & AT_BU.Bezeichnung.Trim & "' "
                        End If
                        If JV_DEBUG_DEV Then
                            Message &= vbCrLf & "[JV_DEBUG_DEV] mit gleicher GUID " & IP_BU.Uuid.ToString("B") & " " & vbCrLf
                        End If
                        Message &= "in der Organisationseinheit '" & AT_OE.Bezeichnung1 & "' vorhanden."

                        If IM_BU.GeaendertAm.HasValue AndAlso AT_BU.GeaendertAm.HasValue Then
                            ' Fractions of a second are dropped from the existing timestamp before
                            ' comparing. Example: existing 10:00:00.700 and imported 10:00:00.000
                            ' compare as equal, so no warning about a newer version is added.
                            AT_BU.GeaendertAm = New DateTime(AT_BU.GeaendertAm.Value.Year, AT_BU.GeaendertAm.Value.Month, AT_BU.GeaendertAm.Value.Day, AT_BU.GeaendertAm.Value.Hour, AT_BU.GeaendertAm.Value.Minute, AT_BU.GeaendertAm.Value.Second, AT_BU.GeaendertAm.Value.Kind)
                            If IM_BU.GeaendertAm < AT_BU.GeaendertAm Then
                                Message &= vbCrLf & "Die vorhandene ist allerdings neuer als die zu importierende!"
                            End If
                        End If

                        Dim NeuOderErsetzenOderNichts As New List(Of String) From {"Als neue einfügen", "Bereits vorhandene ersetzen", "Nicht importieren"}
                        ' A beurteilung locked by another user cannot be replaced, so the replace
                        ' option is removed from the list.
                        If AT_BU.SperrStatus = GefbuSperrstatus.Gesperrt Then
                            Message &= vbCrLf & "Sie ist momentan gesperrt und kann nicht ersetzt werden."
                            NeuOderErsetzenOderNichts = New List(Of String) From {"Als neue einfügen", "Nicht importieren"}
                        End If
                        Message &= vbCrLf & "Wie möchten Sie mit dieser Beurteilung verfahren?"
                        Dim AuswahlNeu As New AuswahlDialog(Message, NeuOderErsetzenOderNichts, "Als neue einfügen", "Nicht importieren", "Import")
                        AuswahlNeu.ShowDialog()

                        ' BU ersetzen?
                        Select Case AuswahlNeu.SelectedOption
                            ' Skipping neither saves the copy nor changes Erfolgsinfo.
                            Case "Nicht importieren"
                                ' setze Fehlerstatus nicht.
                                Continue For
                            ' Replacing moves the copy to the existing record's unit and deletes
                            ' that record first. If the deletion fails, the copy is inserted as
                            ' new without a suffix; if it succeeds, the copy keeps the Uuid and
                            ' gets the import suffix.
                            Case "Bereits vorhandene ersetzen"
                                ' BU aus dem Zielunternehmen löschen
                                IM_BU.OrgId = AT_BU.OrgId
                                Dim LoeschErfolgsinfo As ReturnValue = AT_BU.LoeschenInDB
                                If Not LoeschErfolgsinfo.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Löschen der vorhandenen Beurteilung: " & LoeschErfolgsinfo.Message & vbCrLf &
                                                        "Die Beurteilung wird als neue importiert.", MsgBoxStyle.OkOnly, "")
                                    NeuAnzulegen = True
                                Else
                                    ' The suffix uses the format dd.MM.yyyy  HH:mm with two spaces
                                    ' between date and time, filled with the current time.
                                    IM_BU.Bezeichnung &= " (Importiert " & Now.ToString("dd.MM.yyyy  HH:mm") & ")"
                                    NeuAnzulegen = False
                                End If
                            ' Any answer other than the two named ones, including the default "Als
                            ' neue einfügen", inserts the copy as new with the import suffix.
                            Case Else
                                ' Als neue anlegen, Bezeichnung anpassen
                                IM_BU.Bezeichnung &= " (Importiert " & Now.ToString("dd.MM.yyyy  HH:mm") & ")"
                                NeuAnzulegen = True
                        End Select
                    End If
                End If

                ' Clearing the Uuid separates the copy from the existing record's identity before
                ' it is saved.
                If NeuAnzulegen Then
                    IM_BU.Uuid = Guid.Empty
                End If

                ' With LinksEntfernen the copy's pictures and documents are cleared before the
                ' save.
                If ImportDateianhangBehandlung = ImportDateiBehandlung.LinksEntfernen Then
                    'löschen der Anhänge, falls gewünscht
                    For Each BUZeile In IM_BU.GefaehrdungsZeilen
                        BUZeile.GefaehrdungsBilder.Clear()
                        BUZeile.GefaehrdungsDokumente.Clear()
                    Next
                End If

                'Rückmeldung auswerten --> abort ?
                internErfolgsinfo = IM_BU.SpeichernInDB(True)
                ' A failed save stops the whole import; beurteilungen saved in earlier iterations
                ' stay in the database.
                If Not internErfolgsinfo Then
                    AuswahlDialog.SingleUse("Fehler beim Import der Beurteilung: " & internErfolgsinfo.Message & vbCrLf &
                                            "Der weitere Import wird abgebrochen!",
                                                MsgBoxStyle.Critical, "Fehler")
                    Erfolgsinfo = internErfolgsinfo

                    'Importvorgang beenden, klar machen, dass vorherige gefährdungsbeurteilungen geadded wurden
                    Exit For
                End If

                ' Extraction runs only in the two Dateien modes and only while the chosen import
                ' file still exists, since the attachments are read from it as a zip archive.
                If ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenUndErsetzen Or
                    ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenAlsNeue Then
                    Try
                        If Me.ImportDateiAuswahl.DateiPfadInfo.IsExistingFile = True Then

                            ' Archive entries are looked up as _ExterneDateien/ followed by each
                            ' attachment's Hash.
                            Dim ZieldateiSubOrdner = "_ExterneDateien"
                            Dim ZielBilderPfad As New PathInfo(ImportBilderPfad.FullPath)
                            ZielBilderPfad = ZielBilderPfad.Append("\")
                            ZielBilderPfad.Create()
                            ' The archive is opened read-only with code page 850 as the entry-name
                            ' encoding, once for each beurteilung.
                            Using archive As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.Open(Me.ImportDateiAuswahl.DateiPfad, System.IO.Compression.ZipArchiveMode.Read, System.Text.Encoding.GetEncoding(850))
                                For Each Zeile As GefaehrdungsZeile In IM_BU.GefaehrdungsZeilen
                                    'Bilder suchen und kopieren
                                    For Each BuZeileBild As GefaehrdungsBild In Zeile.GefaehrdungsBilder
                                        ' Entries are matched by exact full name; an attachment
                                        ' without an entry is skipped and keeps its stored path.
                                        Dim ZipQuelldatei As System.IO.Compression.ZipArchiveEntry = archive.Entries.Where(Function(e As System.IO.Compression.ZipArchiveEntry) e.FullName = ZieldateiSubOrdner & "/" & BuZeileBild.Hash).FirstOrDefault
                                        If ZipQuelldatei IsNot Nothing Then
                                            Try
                                                Dim Zieldatei As New PathInfo
                                                ' If the stored folder already contains the chosen
                                                ' folder's path as a substring, the stored path is
                                                ' reused unchanged.
                                                If BuZeileBild.PathInf.PathWithoutFilename.Contains(ZielBilderPfad.PathWithoutFilename) Then
                                                    Zieldatei.LoadPathFromString(BuZeileBild.PathInf.ToString)
                                                Else
                                                    'Auflösen der Gemeinsamkeiten zum Hauptordner lässt relativen Pfad zurück
                                                    Dim gemeinsamesSegment As Integer = 0
                                                    ' Otherwise the target is rebuilt from segments: the
                                                    ' common leading segments, then the rest of the base
                                                    ' folder, then the file name. Example: base C:,
                                                    ' Daten, Bilder and source C:, Daten, Alt share two
                                                    ' segments, giving C:\Daten\Bilder plus the file
                                                    ' name, so the file lands directly in the chosen
                                                    ' folder.
                                                    Dim BasisPfadSegmente As List(Of String) = ZielBilderPfad.GetPathElements
                                                    Dim VollerpfadDesQuellDocumentsSegmente As List(Of String) = BuZeileBild.PathInf.GetPathElements
                                                    gemeinsamesSegment = 0
                                                    For i As Integer = 0 To VollerpfadDesQuellDocumentsSegmente.Count - 1
                                                        If BasisPfadSegmente.Count >= i Then
                                                            If Not BasisPfadSegmente(i) = VollerpfadDesQuellDocumentsSegmente(i) Then Exit For
                                                            gemeinsamesSegment += 1
                                                        End If
                                                    Next
                                                    VollerpfadDesQuellDocumentsSegmente = VollerpfadDesQuellDocumentsSegmente.GetRange(0, gemeinsamesSegment)
                                                    BasisPfadSegmente = BasisPfadSegmente.GetRange(gemeinsamesSegment, BasisPfadSegmente.Count - gemeinsamesSegment)
                                                    VollerpfadDesQuellDocumentsSegmente.AddRange(BasisPfadSegmente)
                                                    VollerpfadDesQuellDocumentsSegmente.Add(BuZeileBild.PathInf.FileName)
                                                    Zieldatei.SetPathFromElements(VollerpfadDesQuellDocumentsSegmente)
                                                End If
                                                ' Each attempt extends the previous name, not the
                                                ' original. Example: with a.jpg and a (1).jpg
                                                ' present, the file becomes a (1) (2).jpg.
                                                If ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenAlsNeue Then
                                                    Dim i As Integer = 0
                                                    While Zieldatei.IsExistingFile
                                                        i += 1
                                                        Dim neuerName As String = Zieldatei.FileNameWithoutExtension & " (" & i.ToString & ")" & Zieldatei.FileExtension
                                                        Zieldatei = Zieldatei.ParentDir.Append(neuerName)
                                                        If i = 99 Then Exit While 'verhindert Endlosschleife, wenn die permission zum Ablegen der Datei auf dem Zielpfad nicht gegeben ist
                                                    End While
                                                End If
                                                ' The containment check runs once the name is final;
                                                ' a path outside the chosen folder throws, and only
                                                ' this attachment is skipped.
                                                If Not LiegtImOrdner(Zieldatei, ZielBilderPfad) Then Throw New InvalidOperationException("Zielpfad liegt außerhalb des gewählten Ordners: " & Zieldatei.FullPath)
                                                If Not Zieldatei.ParentDir.IsExistingDirectory Then Zieldatei.ParentDir.Create()
                                                ' Overwriting is allowed only in
                                                ' DateienAblegenUndErsetzen; in the other mode an
                                                ' existing file at the final name makes
                                                ' ExtractToFile throw, and the attachment is
                                                ' skipped.
                                                ZipQuelldatei.ExtractToFile(Zieldatei.FullPath, ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenUndErsetzen)

                                                ' The attachment's stored path is switched to the
                                                ' extracted file and saved on its own.
                                                BuZeileBild.Pfad = Zieldatei.FullPath
                                                BuZeileBild.SpeichernInDB()
                                            Catch ex As Exception
                                                NLogger.Log.Error(ex)
                                            End Try
                                        End If
                                    Next
                                    'Dokumente suchen und kopieren
                                    For Each BuZeileDokument As GefaehrdungsDokument In Zeile.GefaehrdungsDokumente
                                        ' Documents get the same lookup, path, renaming and
                                        ' extraction steps as the pictures above.
                                        Dim ZipQuelldatei As System.IO.Compression.ZipArchiveEntry = archive.Entries.Where(Function(e As System.IO.Compression.ZipArchiveEntry) e.FullName = ZieldateiSubOrdner & "/" & BuZeileDokument.Hash).FirstOrDefault
                                        If ZipQuelldatei IsNot Nothing Then
                                            Try
                                                Dim Zieldatei As New PathInfo
                                                If BuZeileDokument.PathInf.PathWithoutFilename.Contains(ZielBilderPfad.PathWithoutFilename) Then
                                                    Zieldatei.LoadPathFromString(BuZeileDokument.PathInf.ToString)
                                                Else
                                                    'Auflösen der Gemeinsamkeiten zum Hauptordner lässt relativen Pfad zurück
                                                    Dim GemeinsamesSegment As Integer = 0
                                                    Dim BasisPfadSegmente As List(Of String) = ZielBilderPfad.GetPathElements
                                                    Dim VollerpfadDesQuellDocumentsSegmente As List(Of String) = BuZeileDokument.PathInf.GetPathElements
                                                    GemeinsamesSegment = 0
                                                    For i As Integer = 0 To VollerpfadDesQuellDocumentsSegmente.Count - 1
                                                        If BasisPfadSegmente.Count >= i Then
                                                            If Not BasisPfadSegmente(i) = VollerpfadDesQuellDocumentsSegmente(i) Then Exit For
                                                            GemeinsamesSegment += 1
                                                        End If
                                                    Next
                                                    VollerpfadDesQuellDocumentsSegmente = VollerpfadDesQuellDocumentsSegmente.GetRange(0, GemeinsamesSegment)
                                                    BasisPfadSegmente = BasisPfadSegmente.GetRange(GemeinsamesSegment, BasisPfadSegmente.Count - GemeinsamesSegment)
                                                    VollerpfadDesQuellDocumentsSegmente.AddRange(BasisPfadSegmente)
                                                    VollerpfadDesQuellDocumentsSegmente.Add(BuZeileDokument.PathInf.FileName)
                                                    Zieldatei.SetPathFromElements(VollerpfadDesQuellDocumentsSegmente)
                                                End If
                                                If ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenAlsNeue Then
                                                    Dim i As Integer = 0
                                                    While Zieldatei.IsExistingFile
                                                        i += 1
                                                        Dim neuerName As String = Zieldatei.FileNameWithoutExtension & " (" & i.ToString & ")" & Zieldatei.FileExtension
                                                        Zieldatei = Zieldatei.ParentDir.Append(neuerName)
                                                        If i = 99 Then Exit While 'verhindert Endlosschleife, wenn die permission zum Ablegen der Datei auf dem Zielpfad nicht gegeben ist
                                                    End While
                                                End If
                                                If Not LiegtImOrdner(Zieldatei, ZielBilderPfad) Then Throw New InvalidOperationException("Zielpfad liegt außerhalb des gewählten Ordners: " & Zieldatei.FullPath)
                                                If Not Zieldatei.ParentDir.IsExistingDirectory Then Zieldatei.ParentDir.Create()
                                                ZipQuelldatei.ExtractToFile(Zieldatei.FullPath, ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenUndErsetzen)
                                                BuZeileDokument.Pfad = Zieldatei.FullPath
                                                BuZeileDokument.SpeichernInDB()
                                            Catch ex As Exception
                                                NLogger.Log.Error(ex)
                                            End Try
                                        End If
                                    Next
                                Next
                            End Using
                            ' The target folder is deleted again when nothing ended up in it,
                            ' neither subfolders nor files.
                            If ZielBilderPfad.IsExistingDirectory AndAlso ZielBilderPfad.IODirectoryInfo.GetDirectories.Count = 0 And ZielBilderPfad.IODirectoryInfo.GetFiles.Count = 0 Then ZielBilderPfad.IODirectoryInfo.Delete(True)
                        End If
                    Catch ex As Exception
                        ' An error while opening or reading the archive only changes the message;
                        ' the success value stays as it was and the loop continues with the next
                        ' beurteilung.
                        Erfolgsinfo.Message = "Bild oder Dokument für '" & IM_BU.Bezeichnung & "' konnte nicht wiederhergestellt werden."
                        NLogger.Log.Error(ex)
                    End Try

                End If
            Next
        Catch ex As Exception
            ' Any other exception ends the whole import with False and an error dialog.
            NLogger.Log.Error(ex)
            Erfolgsinfo.SetValues(False, ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Import der Beurteilungen: " & ex.Message,
                                        MsgBoxStyle.Critical, "Fehler")

        End Try
        Return Erfolgsinfo
    End Function

#Region "import OEs"
    ''' <summary>
    ''' Copies the selected source unit either under the selected TvBaum node or as a new company.
    ''' It asks for the attachment mode, saves the copy, loads the saved units back and runs
    ''' BUsImportieren for each, then strips or extracts unit documents and the company logo. The
    ''' Finally block resets the attachment mode to Keine on every path.
    ''' </summary>
    Public Function OEsImportieren(untergeordneteKopieren As Boolean, alsUnternehmenAnlegen As Boolean) As ReturnValue
        NLogger.Log.Trace("")
        Dim Erfolgsinfo As New ReturnValue(False, "")

        Try
            Dim internErfolgsinfo As New ReturnValue(False, "")
            ' Unlike BUsImportieren, the personnel option applies here whichever tab is active.
            If ChkOptionPersonalAbgleichen.Checked Then
                PersonalImportAbgleich = ImExport.ImportAbgleichOption.VorhandeneAktualisieren
            Else
                PersonalImportAbgleich = ImExport.ImportAbgleichOption.EinfachImportieren
            End If

            If TvBaumImportquelle.SelectedNode Is Nothing Then
                Erfolgsinfo.SetValues(False, "Es wurde keine Organisationseinheit zum Import gewählt.")
                Return Erfolgsinfo
            End If

            Dim UeberOE As Organisationseinheit = Nothing
            ' Only a company import may run without a target; the other imports need a unit in the
            ' selected node's Tag.
            If Not alsUnternehmenAnlegen Then
                If TvBaum.SelectedNode IsNot Nothing Then
                    UeberOE = CType(TvBaum.SelectedNode.Tag, Organisationseinheit)
                    If UeberOE Is Nothing Then
                        Erfolgsinfo.SetValues(False, "Bitte wählen Sie eine Ziel-Organisationseinheit aus.")
                        AuswahlDialog.SingleUse(Erfolgsinfo.Message, MsgBoxStyle.Information, "Import")
                        Return Erfolgsinfo
                    End If
                Else
                    Erfolgsinfo.SetValues(False, "Bitte wählen Sie eine Ziel-Organisationseinheit aus.")
                    AuswahlDialog.SingleUse(Erfolgsinfo.Message, MsgBoxStyle.Information, "Import")
                    Return Erfolgsinfo
                End If
            End If

            ' A source node without a unit in its Tag ends the import with False and no message.
            Dim ImportOEMaster As Organisationseinheit = CType(TvBaumImportquelle.SelectedNode.Tag, Organisationseinheit)
            If ImportOEMaster Is Nothing Then Return Erfolgsinfo
            ' 1. Datensätze in der DB anlegen
            ' 1.1 Maske des Datensatzes anlegen
            Dim MaskeImportOEZuZielOE As Organisationseinheit = ImportOEMaster.Copy(True, untergeordneteKopieren, True, True, True)

            'hier nachfragen, ob Anhänge kopiert werden sollen und wenn ja, wohin
            Dim tmpListeOEs As New List(Of Organisationseinheit)
            ' The attachment scan covers the source unit plus its OrganisationseinheitenListe,
            ' passed only as the unit list; if no mode is set by this, the nested BUsImportieren
            ' calls may still ask.
            tmpListeOEs.Add(ImportOEMaster)
            tmpListeOEs.AddRange(ImportOEMaster.OrganisationseinheitenListe)
            Erfolgsinfo = Me.ImportDateianhangBehandlungWaehlen(, tmpListeOEs)


            If alsUnternehmenAnlegen Then
                ' The name is prefilled with the unit's name plus an import suffix. Speichern
                ' turns the copy into a company with no parent and no company id, Abbrechen
                ' returns False, and any other result leaves those fields unchanged.
                Dim InputBox As New EingabeDialog("Geben Sie hier den Namen des neuen Unternehmens an",
                                                     New List(Of String) From {"Speichern", "Abbrechen"},
                                                     "Speichern", "Abbrechen",
                                                     "Neues Unternehmen", MaskeImportOEZuZielOE.Bezeichnung1 & " (Importiert " & Now.ToString("dd.MM.yyyy  HH:mm") & ")")

                InputBox.ShowDialog()
                Select Case InputBox.SelectedOption
                    Case "Speichern"
                        MaskeImportOEZuZielOE.Bezeichnung1 = InputBox.InputValue
                        MaskeImportOEZuZielOE.OrganisationsTyp = Organisationstyp.Unternehmen
                        MaskeImportOEZuZielOE.OrgIdUnternehmen = Nothing
                        MaskeImportOEZuZielOE.OrgIdVater = Nothing
                    Case "Abbrechen"
                        Erfolgsinfo.SetValues(False, "Vorgang durch Benutzer abgebrochen")
                        Return Erfolgsinfo
                End Select
            Else
                'ZielOE ist Unternehmen, d.h. OrgId_UN = OrgID
                MaskeImportOEZuZielOE.OrganisationsTyp = Organisationstyp.Organisationseinheit
                ' The company id is the target itself when it is a company, otherwise the target's
                ' own company. Example: target company 7 gives OrgIdUnternehmen 7; target unit 12
                ' inside company 7 also gives 7, with OrgIdVater 12.
                If UeberOE.IstUnternehmen Then
                    MaskeImportOEZuZielOE.OrgIdUnternehmen = UeberOE.Id
                Else
                    MaskeImportOEZuZielOE.OrgIdUnternehmen = UeberOE.OrgIdUnternehmen
                End If
                MaskeImportOEZuZielOE.OrgIdVater = UeberOE.Id
            End If

            'BUs des Datensatzes anlegen
            'einstellen des Speichermodus NICHT ERSETZEN
            ' WICHTIG
            internErfolgsinfo = MaskeImportOEZuZielOE.SpeichernInDB(True)

            ' Units are loaded from the database by the new copy's id only after the copy is
            ' saved.
            If internErfolgsinfo.Success Then
                Dim listeMasterOEs As List(Of Organisationseinheit)
                If alsUnternehmenAnlegen Then
                    ' For a new company the loop stops at the first failed BUsImportieren; for a
                    ' sub-unit import it runs through every unit, and only the last result stays
                    ' in internErfolgsinfo.
                    listeMasterOEs = Organisationseinheit.ListeLadenAusDB(MaskeImportOEZuZielOE.Id, 1, False, False)
                    For Each OE In listeMasterOEs
                        internErfolgsinfo = BUsImportieren(OE, OE.Gefaehrdungsbeurteilungen)
                        If Not internErfolgsinfo.Success Then Exit For
                    Next
                Else
                    listeMasterOEs = Organisationseinheit.ListeLadenAusDB(MaskeImportOEZuZielOE.Id, 0, True, True)
                    For Each OE In listeMasterOEs
                        internErfolgsinfo = BUsImportieren(OE, OE.Gefaehrdungsbeurteilungen)
                    Next
                End If

                ' Die gewählte Einheit selbst gehört dazu; die Liste eines Unternehmens enthält schon die Dokumente aller seiner Einheiten.
                Dim dokumentOEs As New List(Of Organisationseinheit) From {MaskeImportOEZuZielOE}
                If Not MaskeImportOEZuZielOE.IstUnternehmen Then dokumentOEs.AddRange(listeMasterOEs)
                ' With LinksEntfernen the documents of the units are deleted one by one through
                ' LoeschenInDB after saving.
                If ImportDateianhangBehandlung = ImportDateiBehandlung.LinksEntfernen Then
                    'löschen der Anhänge, falls gewünscht (sie sind schon gespeichert)
                    For Each OE In dokumentOEs
                        OE.OrganisationsDokumente = Nothing
                        OE.OrganisationsDokumente.ForEach(Sub(d) d.LoeschenInDB())
                    Next
                End If

                ' Files are extracted only when the last result so far is a success.
                If internErfolgsinfo.Success Then
                    If ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenUndErsetzen Or
                        ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenAlsNeue Then
                        ' The Dateien modes are kept only when a folder was picked, so
                        ' ImportBilderPfad holds that folder here.
                        Using archive As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.Open(Me.ImportDateiAuswahl.DateiPfad, System.IO.Compression.ZipArchiveMode.Read, System.Text.Encoding.GetEncoding(850))
                            ' Unternehmenslogo importieren?
                            Dim ZipQuelldatei As System.IO.Compression.ZipArchiveEntry
                            Dim ZielBilderPfad As New PathInfo(ImportBilderPfad.FullPath)
                            ZielBilderPfad = ZielBilderPfad.Append("\")
                            ZielBilderPfad.Create()
                            ' A company logo is looked up by the last segment of its stored path,
                            ' split by the platform's directory separator. It is extracted only
                            ' when no file of that name exists in the folder, and the company is
                            ' saved again with the new logo path.
                            If MaskeImportOEZuZielOE.IstUnternehmen AndAlso Not MaskeImportOEZuZielOE.Logo.Trim = "" Then
                                Dim QuellPathInfo As New PathInfo(MaskeImportOEZuZielOE.Logo.Trim)
                                ZipQuelldatei = archive.Entries.Where(Function(e As System.IO.Compression.ZipArchiveEntry) e.FullName = "_ExterneDateien/" & MaskeImportOEZuZielOE.Logo.Split(System.IO.Path.DirectorySeparatorChar).Last.ToString).FirstOrDefault
                                If ZipQuelldatei IsNot Nothing Then
                                    Try
                                        ' The extracted logo keeps the entry's name and goes
                                        ' directly into the chosen folder.
                                        Dim Zieldatei As PathInfo = ZielBilderPfad.Append(ZipQuelldatei.Name)
                                        If Not LiegtImOrdner(Zieldatei, ZielBilderPfad) Then Throw New InvalidOperationException("Zielpfad liegt außerhalb des gewählten Ordners: " & Zieldatei.FullPath)
                                        If Not Zieldatei.IsExistingFile Then ZipQuelldatei.ExtractToFile(Zieldatei.FullPath, False)
                                        MaskeImportOEZuZielOE.Logo = Zieldatei.FullPath
                                        ' This save result replaces internErfolgsinfo, which
                                        ' decides the final message below.
                                        internErfolgsinfo = MaskeImportOEZuZielOE.SpeichernInDB(False)
                                    Catch ex As Exception
                                        NLogger.Log.Error(ex)
                                    End Try
                                End If
                            End If

                            ' Unit documents follow the same lookup, path, renaming and extraction
                            ' rules as the beurteilung attachments in BUsImportieren, and each
                            ' document's new path is saved.
                            For Each OE In dokumentOEs
                                Dim ZieldateiSubOrdner = "_ExterneDateien"
                                OE.OrganisationsDokumente = Nothing
                                For Each OrgDokument As OrganisationsDokument In OE.OrganisationsDokumente
                                    ZipQuelldatei = archive.Entries.Where(Function(e As System.IO.Compression.ZipArchiveEntry) e.FullName = ZieldateiSubOrdner & "/" & OrgDokument.Hash).FirstOrDefault
                                    If ZipQuelldatei IsNot Nothing Then
                                        Try
                                            Dim Zieldatei As New PathInfo
                                            If OrgDokument.PathInf.PathWithoutFilename.Contains(ZielBilderPfad.PathWithoutFilename) Then
                                                Zieldatei.LoadPathFromString(OrgDokument.PathInf.ToString)
                                            Else
                                                'Auflösen der Gemeinsamkeiten zum Hauptordner lässt relativen Pfad zurück
                                                Dim gemeinsamesSegment As Integer = 0
                                                Dim BasisPfadSegmente As List(Of String) = ZielBilderPfad.GetPathElements
                                                Dim VollerpfadDesQuellDocumentsSegmente As List(Of String) = OrgDokument.PathInf.GetPathElements
                                                gemeinsamesSegment = 0
                                                For i As Integer = 0 To VollerpfadDesQuellDocumentsSegmente.Count - 1
                                                    If BasisPfadSegmente.Count >= i Then
                                                        If Not BasisPfadSegmente(i) = VollerpfadDesQuellDocumentsSegmente(i) Then Exit For
                                                        gemeinsamesSegment += 1
                                                    End If
                                                Next
                                                VollerpfadDesQuellDocumentsSegmente = VollerpfadDesQuellDocumentsSegmente.GetRange(0, gemeinsamesSegment)
                                                BasisPfadSegmente = BasisPfadSegmente.GetRange(gemeinsamesSegment, BasisPfadSegmente.Count - gemeinsamesSegment)
                                                VollerpfadDesQuellDocumentsSegmente.AddRange(BasisPfadSegmente)
                                                VollerpfadDesQuellDocumentsSegmente.Add(OrgDokument.PathInf.FileName)
                                                Zieldatei.SetPathFromElements(VollerpfadDesQuellDocumentsSegmente)
                                            End If
                                            If ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenAlsNeue Then
                                                Dim i As Integer = 0
                                                While Zieldatei.IsExistingFile
                                                    i += 1
                                                    Dim neuerName As String = Zieldatei.FileNameWithoutExtension & " (" & i.ToString & ")" & Zieldatei.FileExtension
                                                    Zieldatei = Zieldatei.ParentDir.Append(neuerName)
                                                    If i = 99 Then Exit While 'verhindert Endlosschleife, wenn die permission zum Ablegen der Datei auf dem Zielpfad nicht gegeben ist
                                                End While
                                            End If
                                            If Not LiegtImOrdner(Zieldatei, ZielBilderPfad) Then Throw New InvalidOperationException("Zielpfad liegt außerhalb des gewählten Ordners: " & Zieldatei.FullPath)
                                            If Not Zieldatei.ParentDir.IsExistingDirectory Then Zieldatei.ParentDir.Create()
                                            ZipQuelldatei.ExtractToFile(Zieldatei.FullPath, ImportDateianhangBehandlung = ImportDateiBehandlung.DateienAblegenUndErsetzen)

                                            OrgDokument.Pfad = Zieldatei.FullPath
                                            OrgDokument.SpeichernInDB(False)
                                        Catch ex As Exception
                                            NLogger.Log.Error(ex)
                                        End Try

                                    End If
                                Next
                            Next
                        End Using
                    End If
                End If

                ' The outcome shown is taken from internErfolgsinfo alone.
                If Not internErfolgsinfo Then
                    AuswahlDialog.SingleUse("Fehler beim Import: " & internErfolgsinfo.Message,
                                            MsgBoxStyle.Critical, "Fehler")

                    'Importvorgang beenden, klar machen, dass vorherige gefährdungsbeurteilungen geadded wurden
                    Erfolgsinfo = internErfolgsinfo
                Else
                    ' A new company refreshes the company list and the personnel list. If no
                    ' company is open, the new one is opened and shown; otherwise the user is
                    ' pointed to the list.
                    If alsUnternehmenAnlegen Then
                        Hauptfenster.BereichUnternehmen1.BereichUnternehmenListe1.UnternehmenslisteLaden()
                        Personal.PersonalListeLadenAusDb()
                        If AktuellesUnternehmen Is Nothing Then 'Zustand 1

                            AktuellesUnternehmen = MaskeImportOEZuZielOE
                            AktuellesUnternehmenAnzeigen()
                            Hauptfenster.BereichUnternehmen1.UnternehmenOeffnen(AktuellesUnternehmen.Id)
                            Hauptfenster.HauptbereichAnzeigen(Hauptfenster.MiExtras)
                            AuswahlDialog.SingleUse("Das Unternehmen wurde importiert und bereits für Sie geöffnet.",
                                                    MsgBoxStyle.Information, "Import")
                            Erfolgsinfo.SetValues(True, "")
                        Else
                            AuswahlDialog.SingleUse("Das Unternehmen wurde importiert, Sie finden es in der Unternehmensliste.",
                                                        MsgBoxStyle.Information, "Import")
                            Erfolgsinfo.SetValues(True, "")
                        End If
                    Else
                        ' An import into the open company rebuilds TvBaum and sets
                        ' DatenExternNeuLaden.
                        AktuellesUnternehmenAnzeigen()
                        DatenExternNeuLaden = True
                        AuswahlDialog.SingleUse("Daten wurden importiert.",
                                                MsgBoxStyle.Information, "Import")
                        Erfolgsinfo.SetValues(True, "")
                    End If
                End If

            Else
                AuswahlDialog.SingleUse("Fehler beim Import: " & internErfolgsinfo.Message,
                                                    MsgBoxStyle.Critical, "Fehler")
                Erfolgsinfo = internErfolgsinfo
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Erfolgsinfo.SetValues(False, ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Import der Organisationseinheit: " & ex.Message,
                                    MsgBoxStyle.Critical, "Fehler")

        Finally
            ' The reset lets the next import ask for the attachment mode again, whatever happened
            ' in this one.
            ImportDateianhangBehandlung = ImportDateiBehandlung.Keine
        End Try

        Return Erfolgsinfo
    End Function
#End Region

#Region "Eventhandler"
    ''' <summary>
    ''' Resets the panel: the target selection is cleared before TvBaum is rebuilt, so BaumLaden has
    ''' no node to reselect; then the path is cleared and ImportLesen empties the source side.
    ''' </summary>
    Public Sub DatenLaden()
        TvBaum.SelectedNode = Nothing
        AktuellesUnternehmenAnzeigen()
        ImportDateiAuswahl.DateiPfad = ""
        ImportLesen()
    End Sub

    ''' <summary>
    ''' IstGeladen is false only while the tree is rebuilt; if loading throws, it stays false.
    ''' </summary>
    Public Sub AktuellesUnternehmenAnzeigen()
        NLogger.Log.Trace("")

        Try
            IstGeladen = False

            BaumLaden(TvBaum)
            BaumAusklappen(TvBaum)

            IstGeladen = True
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the beurteilungen of the selected node and of every node below it that pass the
    ''' filter, in tree order, and checks them all; BeurteilungFiltern returning False keeps a
    ''' beurteilung. Needs a selected node in TvBaum; without one the exception is logged and the
    ''' grid stays as it was.
    ''' </summary>
    Public Sub BeurteilungenLadenUndAnzeigen()
        NLogger.Log.Trace("")

        Try
            AngezeigteGefaehrdungsbeurteilungen.Clear()
            For Each bu As GefaehrdungsBeurteilung In Globales.AktuellesUnternehmen.Gefaehrdungsbeurteilungen
                If bu.OrgId = CType(TvBaum.SelectedNode.Tag, Organisationseinheit).Id Then
                    If FilterAuswertung.BeurteilungsFilter.BeurteilungFiltern(bu) = False Then
                        AngezeigteGefaehrdungsbeurteilungen.Add(bu)
                    End If
                ElseIf AlleIdsDerUntergeordnetenKnoten(TvBaum.SelectedNode).Contains(bu.OrgId) AndAlso FilterAuswertung.BeurteilungsFilter.BeurteilungFiltern(bu) = False Then
                    AngezeigteGefaehrdungsbeurteilungen.Add(bu)
                End If
            Next

            ' Each beurteilung first gets the index of its unit in a list of the selected unit
            ' followed by the units loaded from the database, then the list is ordered by that
            ' index and by Bezeichnung. Example: C in the selected unit (index 0) and B and A in
            ' the unit at index 1 come out as C, A, B. A unit missing from the list gives -1 and
            ' sorts first.
            Dim sortierteBUs As New List(Of GefaehrdungsBeurteilung)
            Dim sortierteOEs As New List(Of Organisationseinheit)
            sortierteOEs.Add(CType(TvBaum.SelectedNode.Tag, Organisationseinheit))
            sortierteOEs.AddRange(Organisationseinheit.ListeLadenAusDB(CType(TvBaum.SelectedNode.Tag, Organisationseinheit).Id, 0, True, True))

            sortierteBUs.AddRange(AngezeigteGefaehrdungsbeurteilungen)
            For Each bu In sortierteBUs
                bu.Sortierreihenfolge = sortierteOEs.IndexOf(sortierteOEs.Find(Function(p) p.Id = bu.OrgId))
            Next
            sortierteBUs = sortierteBUs.OrderBy(Function(x) x.Sortierreihenfolge).ThenBy(Function(x) x.Bezeichnung).ToList
            ' Sortierreihenfolge is then overwritten with each beurteilung's final position 0, 1,
            ' 2 and so on, looked up by Id; entries sharing an Id all get the first one's
            ' position.
            For Each bu In sortierteBUs
                bu.Sortierreihenfolge = sortierteBUs.IndexOf(sortierteBUs.Find(Function(p) p.Id = bu.Id))
            Next
            'sortierteBUs with hirarchy of OEs
            Me.DatensaetzeAngezeigt = sortierteBUs
            ' Display first, then selection, so every shown row ends up checked.
            Me.DatensaetzeAusgewaehlt = sortierteBUs
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub TvBaum_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TvBaum.Validating

    End Sub

    ''' <summary>
    ''' Keeps the hint label six pixels narrower than the tree.
    ''' </summary>
    Private Sub TvBaum_Resize(sender As Object, e As EventArgs) Handles TvBaum.Resize
        LblHinweisBaum.Width = TvBaum.Width - 6
    End Sub


#End Region

#Region "TVBaum"
    ''' <summary>
    ''' Highlights the selected node in system highlight colours. Colours are first reset on
    ''' knoten's subtree, or on the first root's subtree when knoten is Nothing, then knoten becomes
    ''' the selection if given. A changed SelectedNode raises AfterSelect, whose handler calls this
    ''' again without a node and so recolours from the root.
    ''' </summary>
    Private Sub KnotenSelektieren(ByRef baum As TreeView, Optional ByRef knoten As TreeNode = Nothing)
        NLogger.Log.Trace("")
        Try
            'evtl. alte Eintraege entfaerben
            KnotenEntfaerben(baum, knoten)

            If knoten IsNot Nothing Then
                baum.SelectedNode = knoten
            End If

            ' With no selected node this throws, and the error is only logged.
            baum.SelectedNode.BackColor = SystemColors.Highlight
            baum.SelectedNode.ForeColor = SystemColors.HighlightText

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recursively resets fore and back colour to the tree's own colours from knoten down; without
    ''' knoten it starts at Nodes(0), so only the first root's subtree is reset. On an empty tree
    ''' Nodes(0) throws, which is logged.
    ''' </summary>
    Private Sub KnotenEntfaerben(ByRef baum As TreeView, Optional ByVal knoten As TreeNode = Nothing)
        Try
            If knoten Is Nothing Then
                knoten = baum.Nodes(0)
            End If

            ' Entfaerben
            knoten.ForeColor = baum.ForeColor
            knoten.BackColor = baum.BackColor

            For Each subknoten In knoten.Nodes
                KnotenEntfaerben(baum, subknoten)
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a tree from a unit: the given one, or the open company when none is given. The
    ''' previous selection is remembered and reselected afterwards by its unit id. The root goes
    ''' into _WurzelknotenUnternehmen, which BaumAusklappen reads next.
    ''' </summary>
    Public Sub BaumLaden(ByRef baum As TreeView, Optional unternehmen As Organisationseinheit = Nothing)
        NLogger.Log.Trace("")

        Try
            Dim selektierterKnoten As TreeNode = baum.SelectedNode
            baum.Nodes.Clear()

            If unternehmen Is Nothing Then
                If Globales.AktuellesUnternehmen IsNot Nothing Then
                    Globales.AktuellesUnternehmen.OrganisationseinheitenLaden(True, False)
                    ' The company root shows a bracketed count only with the fast-connection
                    ' setting, and then only beurteilungen attached to the company itself; an
                    ' explicitly given unit always shows its count, even 0.
                    If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                        Dim anzahlBUs As Integer = Globales.AktuellesUnternehmen.Gefaehrdungsbeurteilungen.Where(Function(x) x.OrgId = Globales.AktuellesUnternehmen.Id).Count
                        If anzahlBUs > 0 Then
                            _WurzelknotenUnternehmen = baum.Nodes.Add(Globales.AktuellesUnternehmen.Bezeichnung1 & " [" & anzahlBUs & "]")
                        Else
                            _WurzelknotenUnternehmen = baum.Nodes.Add(Globales.AktuellesUnternehmen.Bezeichnung1)
                        End If
                    Else
                        _WurzelknotenUnternehmen = baum.Nodes.Add(Globales.AktuellesUnternehmen.Bezeichnung1)
                    End If

                    _WurzelknotenUnternehmen.Tag = Globales.AktuellesUnternehmen
                Else
                    _WurzelknotenUnternehmen = Nothing
                End If
            Else
                _WurzelknotenUnternehmen = baum.Nodes.Add(unternehmen.Bezeichnung1 & " [" & (unternehmen.Gefaehrdungsbeurteilungen.Count) & "]")
                _WurzelknotenUnternehmen.Tag = unternehmen
            End If

            If _WurzelknotenUnternehmen IsNot Nothing Then
                Me.BaumknotenLaden(_WurzelknotenUnternehmen)
                ' Reselection uses the unit in the old node's Tag; the old node itself is no
                ' longer in the tree.
                BaumknotenAuswaehlen(baum, selektierterKnoten)
            End If

            ' The hint that no company is open is handled only for TvBaum, not for the source
            ' tree.
            If baum.Name = TvBaum.Name Then _
            LblHinweisBaum.Visible = _WurzelknotenUnternehmen Is Nothing
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden des Baums: " & vbCrLf & ex.Message,
                                    MsgBoxStyle.Critical, "Fehler")
        Finally
            ' The permission-based enabling is reapplied even when loading failed.
            AnzeigeUmschalten()
        End Try
    End Sub


    ''' <summary>
    ''' Adds one child node per sub-unit and builds each child's subtree before attaching it. With
    ''' the fast-connection setting each node shows the count of its own beurteilungen when above
    ''' zero; deeper counts are not added to the parent. Returns the sum over the direct children.
    ''' </summary>
    Private Function BaumknotenLaden(vaterKnoten As TreeNode) As Integer
        NLogger.Log.Trace("")
        Dim AnzahlBeurteilungen As Integer = 0

        Try
            For Each ebene As Organisationseinheit In CType(vaterKnoten.Tag, Organisationseinheit).Organisationseinheiten
                Dim AnzahlBeurteilungenOE As Integer = 0
                Dim kindknoten As New TreeNode(ebene.Bezeichnung1)
                kindknoten.Tag = ebene
                If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                    AnzahlBeurteilungenOE = AnzahlBeurteilungenOE + ebene.Gefaehrdungsbeurteilungen.Count
                End If

                If ebene.Organisationseinheiten.Count > 0 Then
                    Me.BaumknotenLaden(kindknoten)
                End If
                If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                    If AnzahlBeurteilungenOE > 0 Then kindknoten.Text &= " [" & AnzahlBeurteilungenOE & "]"
                End If
                AnzahlBeurteilungen += AnzahlBeurteilungenOE
                vaterKnoten.Nodes.Add(kindknoten)
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Errors are rethrown wrapped, so BaumLaden's handler shows them to the user.
            Throw New Exception("Fehler beim Laden des Baumknotens: " & ex.Message, ex)
        End Try
        Return AnzahlBeurteilungen
    End Function

    ''' <summary>
    ''' Reselects the node for knoten's unit id through its text path; Nothing does nothing.
    ''' </summary>
    Public Sub BaumknotenAuswaehlen(ByRef baum As TreeView, knoten As TreeNode)
        NLogger.Log.Trace("")

        Try
            If knoten Is Nothing Then Exit Sub

            Me.ExpandiereKnotenNachOrgId(baum, CType(knoten.Tag, Organisationseinheit).Id)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every node with the given unit id is expanded and selected through its text path; with
    ''' several matches the last one processed stays selected.
    ''' </summary>
    Public Sub ExpandiereKnotenNachOrgId(ByRef baum As TreeView, OrgId As Integer)
        NLogger.Log.Trace("")
        Try
            Dim suchergebnis As List(Of TreeNode) = SucheKnotenNachOrgId(baum, OrgId)
            For Each knoten In suchergebnis
                If knoten Is Nothing Then Continue For
                ExpandiereBaumpfad(baum, knoten.FullPath)
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the node's FullPath by the tree's PathSeparator and walks it from the roots by node
    ''' text. Texts are compared exactly, bracketed counts included; among siblings with the same
    ''' text the first wins, and a text containing the separator splits into extra parts, so its
    ''' node is not found.
    ''' </summary>
    Public Sub ExpandiereBaumpfad(ByRef baum As TreeView, knotenPfad As String)
        NLogger.Log.Trace("")
        Try
            ' 1. Teile den Pfad in einzelteile
            Dim KnotenPfadTeile As List(Of String) = knotenPfad.Split(baum.PathSeparator).ToList
            ' 2. Probiere, immer tiefer gehend einzelteile zu finden
            ExpandiereBaumpfad(baum, KnotenPfadTeile, Nothing)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Consumes knotenPfadListe from the front: at each level the matching child is expanded and
    ''' selected, the first part removed, and the walk recurses into that child until the list is
    ''' empty or no child matches.
    ''' </summary>
    Private Sub ExpandiereBaumpfad(ByRef baum As TreeView, knotenPfadListe As List(Of String), node As TreeNode)
        NLogger.Log.Trace("")
        Try
            If knotenPfadListe.Count > 0 Then
                If node Is Nothing Then
                    For Each subnode As TreeNode In baum.Nodes
                        If subnode.Text = knotenPfadListe.Item(0) Then
                            subnode.Expand()
                            Me.KnotenSelektieren(baum, subnode)
                            knotenPfadListe.RemoveAt(0)
                            Me.ExpandiereBaumpfad(baum, knotenPfadListe, subnode)
                            Exit Sub
                        End If
                    Next
                End If
                For Each subnode As TreeNode In node.Nodes
                    If subnode.Text = knotenPfadListe.Item(0) Then
                        subnode.Expand()
                        Me.KnotenSelektieren(baum, subnode)
                        knotenPfadListe.RemoveAt(0)
                        Me.ExpandiereBaumpfad(baum, knotenPfadListe, subnode)
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first collection of every node whose unit has the given id, into one list passed
    ''' through the recursion; every node's Tag has to hold a unit. On an empty tree nodes stays
    ''' Nothing, the resulting exception is logged and the empty list returned.
    ''' </summary>
    Private Function SucheKnotenNachOrgId(ByRef baum As TreeView, OrgId As Integer, Optional nodes As TreeNodeCollection = Nothing, Optional ByRef nodeList As List(Of TreeNode) = Nothing) As List(Of TreeNode)
        NLogger.Log.Trace("")
        Try
            If nodeList Is Nothing Then nodeList = New List(Of TreeNode)
            If nodes Is Nothing AndAlso baum.Nodes.Count > 0 Then nodes = baum.Nodes
            For Each subknoten As TreeNode In nodes
                If CType(subknoten.Tag, Organisationseinheit).Id = OrgId Then nodeList.Add(subknoten)
                If subknoten.Nodes.Count > 0 Then
                    SucheKnotenNachOrgId(baum, OrgId, subknoten.Nodes, nodeList)
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return nodeList
    End Function

    ''' <summary>
    ''' Expands every node. If nothing is selected, the stored root is selected, or else the first
    ''' node; the stored root belongs to the tree BaumLaden filled last.
    ''' </summary>
    Public Sub BaumAusklappen(ByRef baum As TreeView)
        NLogger.Log.Trace("")

        'mark all expanded
        baum.ExpandAll()

        'hinlegen der Selektion
        If baum.SelectedNode Is Nothing Then
            If _WurzelknotenUnternehmen IsNot Nothing Then
                baum.SelectedNode = _WurzelknotenUnternehmen
            Else
                If baum.Nodes.Count = 0 Then
                Else
                    baum.SelectedNode = baum.Nodes.Item(0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ids of all descendants, depth-first; the node's own id is not included, and Nothing gives an
    ''' empty list.
    ''' </summary>
    Private Function AlleIdsDerUntergeordnetenKnoten(knoten As TreeNode) As List(Of Integer)
        NLogger.Log.Trace("")
        Dim Liste As New List(Of Integer)
        Try
            If knoten IsNot Nothing Then
                For Each subknoten As TreeNode In knoten.Nodes
                    Dim subOE As Organisationseinheit = CType(subknoten.Tag, Organisationseinheit)
                    Liste.Add(subOE.Id)
                    Liste.AddRange(AlleIdsDerUntergeordnetenKnoten(subknoten))
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return Liste
    End Function
    ''' <summary>
    ''' Returns the unit's position from the database, or 1 when that lookup throws.
    ''' </summary>
    Private Function PositionInEbeneErmittelnFürNeuenKnoten(knoten As TreeNode) As Integer
        NLogger.Log.Trace("")

        Dim Erfolgsinfo As Integer = 1
        Try
            Erfolgsinfo = DirectCast(knoten.Tag, Organisationseinheit).PositionInEbeneErmittelnAusDatenbank
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return Erfolgsinfo
    End Function

    ''' <summary>
    ''' Counts the levels of node's subtree including node itself. Example: a node at Level 1 with
    ''' grandchildren at Level 3 gives 3 - (1 - 1) = 3; a leaf gives 1. Subtracting node.Level - 1
    ''' rather than node.Level adds node's own level.
    ''' </summary>
    Public Sub BaumtiefeErmitteln(ByRef maxTiefe As Integer, node As TreeNode)
        maxTiefe = node.Level
        Dim alleNachfahren As New List(Of TreeNode)
        AlleNachfahrenErmitteln(alleNachfahren, node)
        For Each nachfahre As TreeNode In alleNachfahren
            If nachfahre.Level > maxTiefe Then
                maxTiefe = nachfahre.Level
            End If
        Next

        maxTiefe = maxTiefe - (node.Level - 1)
    End Sub

    ''' <summary>
    ''' Appends all descendants depth-first, each parent before its children.
    ''' </summary>
    Public Sub AlleNachfahrenErmitteln(ByRef nachfahren As List(Of TreeNode), knoten As TreeNode)
        For Each subknoten As TreeNode In knoten.Nodes
            nachfahren.Add(subknoten)
            AlleNachfahrenErmitteln(nachfahren, subknoten)
        Next
    End Sub

    ''' <summary>
    ''' Appends the ancestors from the direct parent up to the root.
    ''' </summary>
    Public Sub AlleVorfahrenErmitteln(ByRef vorfahren As List(Of TreeNode), knoten As TreeNode)

        If knoten.Parent IsNot Nothing Then
            vorfahren.Add(knoten.Parent)
            AlleVorfahrenErmitteln(vorfahren, knoten.Parent)
        End If

    End Sub

    ''' <summary>
    ''' A right click moves the selection to the node under the pointer, using MousePosition at
    ''' handling time converted to client coordinates; a click on empty space selects Nothing.
    ''' </summary>
    Private Sub TvBaum_MouseClick(Sender As Object, e As MouseEventArgs) Handles TvBaum.MouseClick
        NLogger.Log.Trace("")
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim node As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(MousePosition))
            TvBaum.SelectedNode = node
        End If
    End Sub
    Private Sub TvBaumImportquelle_MouseClick(Sender As Object, e As MouseEventArgs) Handles TvBaumImportquelle.MouseClick
        NLogger.Log.Trace("")
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim node As TreeNode = TvBaumImportquelle.GetNodeAt(TvBaumImportquelle.PointToClient(MousePosition))
            TvBaumImportquelle.SelectedNode = node
        End If
    End Sub


    ''' <summary>
    ''' After a target change: recolour, recompute the OE buttons, reapply permissions and keep
    ''' keyboard focus on the tree.
    ''' </summary>
    Private Sub TvBaum_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TvBaum.AfterSelect
        NLogger.Log.Trace("")

        Try
            KnotenSelektieren(TvBaum)

            OEimportButtonsAktivieren()
            AnzeigeUmschalten()

            TvBaum.Select()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' The same steps for the source tree; the depth checks use both trees, so a selection change
    ''' in either one updates the OE buttons.
    ''' </summary>
    Private Sub TvBaumImportquelle_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TvBaumImportquelle.AfterSelect
        NLogger.Log.Trace("")

        Try
            KnotenSelektieren(TvBaumImportquelle)

            OEimportButtonsAktivieren()
            AnzeigeUmschalten()

            TvBaumImportquelle.Select()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

#End Region
    ''' <summary>
    ''' Checks run in order: a SuperUser always passes. A missing user or a right below Schreiben
    ''' fails. With a company open, patterns are blocked outside Redaktion mode. In Redaktion mode
    ''' the company must be Neu and free for the current user, and the branch role must allow it.
    ''' With no company open, Schreiben or above passes.
    ''' </summary>
    Private Function BerechtigungPruefen(oe As Organisationseinheit, Optional oeNothingIsGefbu As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")

        Dim Erfolgsinfo As New ReturnValue(True, "")
        Try
            ' Berechtigung
            If AktuellerBenutzer IsNot Nothing AndAlso AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                ' SuperUser dürfen alles, egal, ob für ihn gesperrt...
                Erfolgsinfo.SetValues(True, "Für SuperUser gibt es keine gesperrten Datensätze.")
            ElseIf AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung < BenutzerBerechtigung.Schreiben Then
                ' The oe and oeNothingIsGefbu arguments only choose the wording of the refusal.
                If oe IsNot Nothing Then
                    If oe.IstUnternehmen Then
                        Erfolgsinfo.SetValues(False, "Sie haben nicht das Recht, ein Unternehmen zu bearbeiten.")
                    Else
                        Erfolgsinfo.SetValues(False, "Sie haben nicht das Recht, eine Organisationseinheit zu bearbeiten.")
                    End If
                Else
                    If oeNothingIsGefbu Then
                        Erfolgsinfo.SetValues(False, "Sie haben nicht das Recht, eine Gefährdungsbeurteilung zu bearbeiten.")
                    Else
                        Erfolgsinfo.SetValues(False, "Sie haben nicht das Recht, einen Eintrag zu bearbeiten.")
                    End If
                End If
            ElseIf AktuellesUnternehmen IsNot Nothing Then
                ' Outside Redaktion mode only the pattern checks apply; a company that is not a
                ' pattern passes.
                If Not AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    If AktuellesUnternehmen.IstMuster Then
                        Erfolgsinfo.SetValues(False, "Dieses Unternehmen ist ein Muster. Muster können nicht verändert werden.")
                    ElseIf Not oe Is Nothing Then
                        If oe.IstMuster Then
                            Erfolgsinfo.SetValues(False, "Diese Organisationseinheit ist ein Muster. Muster können nicht verändert werden.")
                        End If
                    End If
                Else
                    If Not AktuellesUnternehmen.AktivStatus = Globales.AktivStatus.Neu Then
                        Erfolgsinfo.SetValues(False, "Dieses Unternehmen ist """ & ToDescription(AktuellesUnternehmen.AktivStatus) & """, Sie können es deshalb nicht bearbeiten." & vbCrLf &
                                              "Nur Unternehmen im Aktiv Status """ & ToDescription(Globales.AktivStatus.Neu) & """ können bearbeitet werden.")
                    ElseIf AktuellesUnternehmen.SperrStatus < GefbuSperrstatus.FreiFuerAktuellenBenutzer Then
                        Erfolgsinfo.SetValues(False, "Sie sind nicht als Bearbeiter dieses Unternehmens festgelegt, Sie können es deshalb nicht bearbeiten.")
                    ElseIf Erfolgsinfo.Success = True Then
                        If Not AktuellerBenutzer Is Nothing And Not AktuellesUnternehmen Is Nothing Then
                            ' Keine refuses; Leser, Redakteur and any other role keep the success
                            ' set at the start.
                            Select Case AktuellerBenutzer.BranchenRollen.RolleErmitteln(AktuellesUnternehmen.Branche)
                                Case BenutzerRolle.Keine
                                    Erfolgsinfo.SetValues(False, "Ihre Benutzer-Rolle ermöglicht es nicht, Unternehmen dieser Branche zu bearbeiten.")
                                Case BenutzerRolle.Leser, BenutzerRolle.Redakteur
                            End Select
                        Else
                            Erfolgsinfo.SetValues(False, "Ihre Benutzer-Rolle ermöglicht es nicht, etwas zu bearbeiten.")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Erfolgsinfo.SetValues(False, "Fehler beim Prüfen der Berechtigung: " & " " & vbCrLf & ex.Message)
        End Try

        Return Erfolgsinfo
    End Function

    ''' <summary>
    ''' Only ever disables the buttons: without permission the file chooser, all four import buttons
    ''' and the menu items are turned off. With permission the chooser and menu items are enabled,
    ''' while the buttons keep what the *Aktivieren methods set.
    ''' </summary>
    Public Sub AnzeigeUmschalten()

        NLogger.Log.Trace("")

        Try
            ' The ReturnValue is converted to Boolean here, as in the other conditions of this
            ' class.
            Dim istAktiv As Boolean = BerechtigungPruefen(Nothing)
            ImportDateiAuswahl.Enabled = istAktiv
            If istAktiv = False Then
                BtnImport_BUs.Enabled = False
                BtnImport_OEeinzeln.Enabled = False
                BtnImport_OEstruktur.Enabled = False
                BtnImport_OEunternehmen.Enabled = False
            End If
            ' Only ToolStripMenuItem entries are switched; separators and other item types keep
            ' their state.
            For Each item In MiImportieren.DropDownItems
                If item.GetType = GetType(ToolStripMenuItem) Then
                    item = CType(item, ToolStripMenuItem)
                    item.Enabled = istAktiv
                End If
            Next

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Flattens the tree and returns the first node whose unit id equals the beurteilung's OrgId,
    ''' or Nothing.
    ''' </summary>
    Private Function BaumknotenZuBeurteilungErmitteln(ByRef baum As TreeView, bu As GefaehrdungsBeurteilung) As TreeNode
        NLogger.Log.Trace("")

        Try
            Dim alleKnoten As New List(Of TreeNode)
            For Each knoten As TreeNode In baum.Nodes
                alleKnoten.Add(knoten)
                Me.AlleNachfahrenErmitteln(alleKnoten, knoten)
            Next
            For Each knoten As TreeNode In alleKnoten
                If CType(knoten.Tag, Organisationseinheit).Id = bu.OrgId Then Return knoten
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Unlocks a beurteilung in the network edition. A Success of Nothing marks that unlocking is
    ''' still needed: for FreiFuerAktuellenBenutzer, for any status not listed, and for
    ''' FreiFuerAdmin unless the user answers Nein. Frei counts as already unlocked, Gesperrt fails,
    ''' and the single-user edition always succeeds.
    ''' </summary>
    Private Function Beurteilung_Freigeben(beurteilung As GefaehrdungsBeurteilung) As ReturnValue
        NLogger.Log.Trace("")
        Dim Erfolgsinfo As New ReturnValue(Nothing, "")

        Try
            If Not beurteilung Is Nothing Then
                If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Then
                    Dim SperrungLesend As GefbuSperrstatus = beurteilung.SperrStatus
                    Dim GesperrtDBInfo As String = ""
                    If beurteilung.GesperrtAm.HasValue Or beurteilung.GesperrtDurchBenutzerId.HasValue Then
                        ' The lock description names time, user and reason where present; it is
                        ' shown only in the FreiFuerAdmin question.
                        GesperrtDBInfo = "Die Beurteilung ist" & If(beurteilung.GesperrtAm.HasValue, " seit " & beurteilung.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm"), "") & (If(beurteilung.GesperrtDurchBenutzerId.HasValue, " durch " & Benutzer.BenutzerlisteNameZuIdErmitteln(beurteilung.GesperrtDurchBenutzerId), "")) & " " & If(Not beurteilung.GesperrtGrund = "", beurteilung.GesperrtGrund, "gesperrt") & "." & vbCrLf
                    End If

                    Select Case SperrungLesend
                        Case GefbuSperrstatus.FreiFuerAdmin
                            If AuswahlDialog.SingleUse(GesperrtDBInfo & "Möchten Sie den Datensatz jetzt freigeben?", New List(Of String) From {"Ja", "Nein"}, "Nein", "Nein", "Freigeben") = "Nein" Then
                                Erfolgsinfo.SetValues(True, "Der Datensatz wurde vom Administrator nicht freigegeben.")
                            End If
                        Case GefbuSperrstatus.FreiFuerAktuellenBenutzer
                            Erfolgsinfo.Success = Nothing
                            Erfolgsinfo.Message = "Der Datensatz ist auf den aktuellen Benutzer gesperrt und muss freigegeben werden."
                        Case (GefbuSperrstatus.Frei)
                            Erfolgsinfo.SetValues(True, "Der Datensatz ist bereits freigegeben, z.B. weil er nur lesend geöffnet wurde.")
                        Case (GefbuSperrstatus.Gesperrt)
                            Erfolgsinfo.SetValues(False, "Der Datensatz ist auf einen anderen Benutzer gesperrt und kann deshalb nicht freigegeben werden.")
                    End Select
                    If Erfolgsinfo.Success Is Nothing Then
                        ' Entsperren's result is used as a Boolean; on failure its message is
                        ' appended to the returned text.
                        Dim TempRetval = beurteilung.Entsperren
                        If TempRetval = False Then
                            Erfolgsinfo.SetValues(False, "Der Datensatz konnte in der Datenbank nicht entsperrt werden." & vbCrLf &
                                                  TempRetval.Message)
                        Else
                            Erfolgsinfo.SetValues(True, "Der Datensatz wurde in der Datenbank erfolgreich entsperrt.")
                        End If
                    End If
                Else
                    Erfolgsinfo.SetValues(True, "Der Datensatz muss in der Einzelplatzfassung nicht entsperrt werden.")
                End If

                beurteilung = Nothing
            Else
                Erfolgsinfo.SetValues(True, "Kein Datensatz vorhanden, der entsperrt werden müsste.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Erfolgsinfo.SetValues(False, ex.Message)
        End Try
        Return Erfolgsinfo
    End Function

    ''' <summary>
    ''' Restyles the top-level import menu items: enabled ones get the scheme's activatable style
    ''' and disabled ones its inactive style, each with a new Font built from the item's font and
    ''' the scheme's style.
    ''' </summary>
    Private Shadows Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")
        MsMenueImport.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
        For Each TsMiTopMenu As ToolStripMenuItem In MsMenueImport.Items
            If TsMiTopMenu.Enabled Then
                TsMiTopMenu.Font = New Font(TsMiTopMenu.Font, Globales.AngewendetesFarbschema.UntermenueAktivierbar.Schriftformat)
                TsMiTopMenu.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
                TsMiTopMenu.ForeColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Vordergrund
            Else
                TsMiTopMenu.Font = New Font(TsMiTopMenu.Font, Globales.AngewendetesFarbschema.UntermenueInaktiv.Schriftformat)
                TsMiTopMenu.BackColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Hintergrund
                TsMiTopMenu.ForeColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Vordergrund
            End If
        Next
    End Sub
End Class
