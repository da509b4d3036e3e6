' Shows the current company's organisational units as a tree and the risk assessments of the
' selected unit and all units below it as a checkable grid. It exports either the selected unit
' with its subtree or the checked assessments to a .vbgx file through ImExport.Exportieren. Data
' flows from Globales.AktuellesUnternehmen through BaumLaden into TvBaum; the tree's selection
' drives BeurteilungenLadenUndAnzeigen, which filters and sorts assessments into
' DatensaetzeAngezeigt, and that setter rebuilds the grid rows. The checked state lives only in
' the grid's ColAuswahl cells, and DatensaetzeAusgewaehlt turns it back into objects by matching
' the ZeileId column against _DatensaetzeAngezeigt. Initialisieren must run once before use
' because it wires every event handler, and AnzeigeUmschalten runs after each selection or tab
' change to recompute which export actions are enabled.
Imports System.ComponentModel
Imports System.Linq.Expressions

Public Class BereichExport
    Inherits Basiselement
    Private Const MaximaleBaumTiefe As Integer = 5
    ''' <summary>
    ''' Guards the one-time setup block in Initialisieren.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False
    Public Property IstGeladen As Boolean = False
    ''' <summary>
    ''' Root node of TvBaum, tagged with the loaded company. BaumLaden replaces it on every run and
    ''' sets it to Nothing when no company is loaded; AnzeigeUmschalten then disables the unit
    ''' export, and BaumAusklappen uses it as the default selection. Before the first BaumLaden it
    ''' is a detached node without a Tag.
    ''' </summary>
    Private _WurzelknotenUnternehmen As New TreeNode
    ''' <summary>
    ''' Assessments of the selected unit and its descendants that passed the filter, in source
    ''' order. Each BeurteilungenLadenUndAnzeigen call clears and refills it before copying and
    ''' sorting.
    ''' </summary>
    Private Property AngezeigteGefaehrdungsbeurteilungen As New List(Of GefaehrdungsBeurteilung)
    ''' <summary>
    ''' When True, becoming visible skips the full reload in BereichExport_VisibleChanged, and only
    ''' the button states are refreshed.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Each member's Description text holds the user-facing message for one empty-list situation.
    ''' </summary>
    Private Enum LeerZustand
        <Description("-")>
        AllesOK
        <Description("Zu dieser Organisationseinheit sind noch keine Beurteilungen erfasst." & vbCrLf & vbCrLf & "Klicken Sie HIER um einer erste Beurteilung zu erstellen." & vbCrLf & vbCrLf & "Weitere Beurteilungen können über [ Beurteilung > Neue Beurteilung anlegen ] erstellt werden.")>
        AllesLeer
        <Description("In dieser OE sind keine Beurteilungen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & vbCrLf & "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        EingeblendetLeerGefiltert = 5
    End Enum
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
    ''' Source list of the grid rows. DatensaetzeAusgewaehlt resolves checked rows back to objects
    ''' in this list by Id, so a row counts as selected only while its assessment is still in here.
    ''' </summary>
    Private Property _DatensaetzeAngezeigt As New List(Of GefaehrdungsBeurteilung)
    ''' <summary>
    ''' Hidden keeps the designer from serializing the list into designer code. Assigning stores the
    ''' given list as is and rebuilds every grid row, which clears all check marks because rows are
    ''' re-added unchecked.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DatensaetzeAngezeigt As List(Of GefaehrdungsBeurteilung)
        Get
            Return _DatensaetzeAngezeigt
        End Get
        Set(value As List(Of GefaehrdungsBeurteilung))
            _DatensaetzeAngezeigt = value
            DatensaetzeAnzeigen()
        End Set
    End Property
    ''' <summary>
    ''' The getter builds a fresh list on each access by scanning the grid in its current sorted row
    ''' order. In design mode, or if reading a cell fails, it returns what it has collected so far,
    ''' which may be empty.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DatensaetzeAusgewaehlt As List(Of GefaehrdungsBeurteilung)
        Get
            Dim ausgewaehlt As New List(Of GefaehrdungsBeurteilung)
            If Me.DesignMode = False Then
                Try
                    'Die Liste DatensaetzeAngezeigt durchsuchen und die ausgewählten anhand der die die Id (Spalte "ZeileId") zur markierten Zeile hinzufügen
                    For i As Integer = 0 To DgvDatensatzAuswahl_BUs.Rows.Count - 1
                        ' The Id cell holds the text written by DatensaetzeAnzeigen, so CInt
                        ' converts it back; for example "42" becomes 42.
                        Dim BuId As Integer = CInt(DgvDatensatzAuswahl_BUs.Rows(i).Cells(Me.ColZeileId.Name).Value)
                        ' The check cell starts as the text "False" from DatensaetzeAnzeigen and
                        ' later holds a Boolean set by the toggle handlers; CBool accepts both
                        ' forms.
                        If CBool(DgvDatensatzAuswahl_BUs.Rows(i).Cells(Me.ColAuswahl.Name).Value) Then
                            ' FirstOrDefault yields Nothing when the Id is not in the current
                            ' list, and such rows are skipped.
                            Dim bu As GefaehrdungsBeurteilung = _DatensaetzeAngezeigt.Where(Function(b) b.Id = BuId).FirstOrDefault
                            If bu IsNot Nothing Then
                                ausgewaehlt.Add(bu)
                            End If
                        End If
                    Next
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                End Try
            End If
            Return ausgewaehlt
        End Get
        Set(value As List(Of GefaehrdungsBeurteilung))
            ' Setting only changes check marks, never the displayed list, and assessments whose Id
            ' has no row are ignored. AnzeigeUmschalten then refreshes the export buttons and the
            ' select-all button text.
            If Me.DesignMode = False Then
                DatensaetzeAuswaehlen(value)
                AnzeigeUmschalten()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each call refreshes the button states through AnzeigeUmschalten, while the setup block
    ''' inside runs only until it has once completed without error. It reads ParentForm, so the
    ''' control must already sit on a form; otherwise the exception is logged and setup stays
    ''' incomplete.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace()
        Try
            If IstInitialisiert = False Then
                Init()
                ' Runs before the grid is configured, so with no data loaded yet the select-all
                ' button starts disabled.
                Me.BUsAlleAuswaehlenButtonAktivieren()
                Me.DataGridEinstellungenVornehmen()
                AddHandlers()
                FarbschemaAnwenden()
                Me.TvBaum.BackColor = Me.ParentForm.BackColor
                IstGeladen = True
                ' Set last, so a failure in any earlier step leaves it False and the next call
                ' repeats every step, including AddHandlers.
                Me.IstInitialisiert = True
            End If
            AnzeigeUmschalten()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Wires all handlers in code instead of Handles clauses, so it must run only once; a second
    ''' run would attach every handler again and each event would fire it twice. Parameterless
    ''' methods such as FarbschemaAnwenden can be attached because Visual Basic relaxes delegate
    ''' signatures.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden
        AddHandler Me.VisibleChanged, AddressOf Me.BereichExport_VisibleChanged
        ' Menu colours depend on each item's Enabled state, so the scheme is re-applied whenever
        ' the export menu or its item changes Enabled.
        AddHandler Me.MiExportieren.EnabledChanged, AddressOf Me.FarbschemaAnwenden
        AddHandler Me.MsMenueExport.EnabledChanged, AddressOf Me.FarbschemaAnwenden
        AddHandler Me.MiExportieren_OEs.Click, AddressOf Me.Exportieren_OEs_Click
        AddHandler Me.MiExportieren_BUs.Click, AddressOf Me.Exportieren_BUs_Click
        AddHandler Me.BtnExport.Click, AddressOf Me.Exportieren_OdUBUs_Click
        AddHandler Me.TabExporte.Selected, AddressOf Me.Anzeige_aendern
        AddHandler Me.DgvDatensatzAuswahl_BUs.Leave, AddressOf Me.DgvDatensatzAuswahl_BUs_Leave
        AddHandler Me.DgvDatensatzAuswahl_BUs.KeyDown, AddressOf Me.DgvDatensatzAuswahl_BUs_KeyDown
        AddHandler Me.DgvDatensatzAuswahl_BUs.KeyUp, AddressOf Me.DgvDatensatzAuswahl_BUs_KeyUp
        AddHandler Me.DgvDatensatzAuswahl_BUs.MouseClick, AddressOf Me.DgvDatensatzAuswahl_BUs_MouseClick
        AddHandler Me.BtnAlleAuswaehlen_BUs.Click, AddressOf Me.BtnAlleAuswaehlen_BUs_Click
        AddHandler Me.ChkOptionBilderDateien.CheckedChanged, AddressOf Me.ChkOptionBilderDateien_CheckedChanged
        AddHandler Me.ChkOptionBilderVerweise.CheckedChanged, AddressOf Me.ChkOptionBilderVerweise_CheckedChanged

    End Sub

    ''' <summary>
    ''' EditProgrammatically together with the read-only check column means check marks change only
    ''' through the KeyUp and MouseClick handlers, which then call AnzeigeUmschalten. MultiSelect
    ''' False keeps a single current row for those toggles.
    ''' </summary>
    Private Sub DataGridEinstellungenVornehmen()
        NLogger.Log.Trace()
        Me.DgvDatensatzAuswahl_BUs.AutoGenerateColumns = False
        Me.DgvDatensatzAuswahl_BUs.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.DgvDatensatzAuswahl_BUs.EditMode = DataGridViewEditMode.EditProgrammatically
        Me.ColAuswahl.ReadOnly = True ' Mono schaltet das Häkchen sonst selbst zusätzlich um
        Me.DgvDatensatzAuswahl_BUs.MultiSelect = False
        Me.DgvDatensatzAuswahl_BUs.StandardTab = True
        Me.DgvDatensatzAuswahl_BUs.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        Me.DgvDatensatzAuswahl_BUs.AllowUserToAddRows = False
        Me.DgvDatensatzAuswahl_BUs.AllowUserToDeleteRows = False
        Me.DgvDatensatzAuswahl_BUs.AllowUserToResizeColumns = True
        Me.DgvDatensatzAuswahl_BUs.AllowUserToResizeRows = True
        Me.DgvDatensatzAuswahl_BUs.AllowUserToOrderColumns = False

        ' This later assignment overrides the None set above, so rows are sized to their displayed
        ' cells.
        Me.DgvDatensatzAuswahl_BUs.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from _DatensaetzeAngezeigt. The string array is filled in column order
    ''' (check mark, Bezeichnung, Id, Brotkrumen), so it must stay in step with the designer's
    ''' column order. All rows are cleared first, so every previous check mark is lost.
    ''' </summary>
    Private Sub DatensaetzeAnzeigen()
        NLogger.Log.Trace()
        If Me.DesignMode = False Then
            Try
                DgvDatensatzAuswahl_BUs.Rows.Clear()
                For Each daten As GefaehrdungsBeurteilung In _DatensaetzeAngezeigt
                    DgvDatensatzAuswahl_BUs.Rows.Add(New String() {CStr(False), daten.Bezeichnung, CStr(daten.Id), daten.Brotkrumen})
                Next
                ' Sorts ascending by ColSortierung, and DatensaetzeAusgewaehlt returns its items
                ' in this order.
                DgvDatensatzAuswahl_BUs.Sort(ColSortierung, System.ComponentModel.ListSortDirection.Ascending)
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Clears every check mark, then checks each row whose Id cell matches an assessment in the
    ''' list, so afterwards exactly the given list is checked. The work grows with rows times list
    ''' size. A Nothing list throws, and the exception is only logged, leaving all rows unchecked.
    ''' </summary>
    Private Sub DatensaetzeAuswaehlen(ausgewaehlt As List(Of GefaehrdungsBeurteilung))
        NLogger.Log.Trace()
        Try
            'Alle Auswahlhäkchen löschen
            For i As Integer = 0 To DgvDatensatzAuswahl_BUs.Rows.Count - 1
                DgvDatensatzAuswahl_BUs.Rows(i).Cells(Me.ColAuswahl.Name).Value = False
            Next
            For Each beurteilung As GefaehrdungsBeurteilung In ausgewaehlt
                For i As Integer = 0 To DgvDatensatzAuswahl_BUs.Rows.Count - 1
                    ' The cell holds the Id as text, and comparing the Object value with an
                    ' Integer converts it to a number, so "7" matches Id 7.
                    If DgvDatensatzAuswahl_BUs.Rows(i).Cells(Me.ColZeileId.Name).Value = beurteilung.Id Then
                        DgvDatensatzAuswahl_BUs.Rows(i).Cells(Me.ColAuswahl.Name).Value = True
                    End If
                Next
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Disables the select-all button when no assessments are displayed. It resets the text to
    ''' select mode when none are displayed or none are checked, so the toggle in
    ''' BtnAlleAuswaehlen_BUs_Click starts by selecting. For example, 3 rows with 0 checked gives an
    ''' enabled button with the select text, while 3 rows with 2 checked keep whatever text the
    ''' button had.
    ''' </summary>
    Private Sub BUsAlleAuswaehlenButtonAktivieren()
        NLogger.Log.Trace()
        Dim gueltig As Boolean = True
        If Me.DatensaetzeAngezeigt Is Nothing OrElse Me.DatensaetzeAngezeigt.Count = 0 Then gueltig = False
        If gueltig = False OrElse Me.DatensaetzeAusgewaehlt.Count = 0 Then Me.BtnAlleAuswaehlen_BUs.Text = "Alle Beurteilungen auswählen"
        Me.BtnAlleAuswaehlen_BUs.Enabled = gueltig
    End Sub

    ''' <summary>
    ''' Asks for a target file, then exports either the checked assessments (nurBUs True) or the
    ''' selected tree node's unit with its subtree, and optionally locks the checked assessments.
    ''' The result starts as success. It becomes False with "Vorgang abgebrochen." when the dialog
    ''' is cancelled, and carries the export error text otherwise; errors are also shown in a
    ''' dialog.
    ''' </summary>
    Public Function Exportieren(nurBUs As Boolean, optionen As ImExportOptionen) As ReturnValue
        NLogger.Log.Trace()
        Exportieren = New ReturnValue(True)
        Try
            'Return: Fehlermeldung
            Dim ret As New ReturnValue(False)
            'Dateien und Öertlichkeiten definieren
            Dim datei As New PathInfo
            'Ausgaben vorbereiten
            Dim liste As New List(Of ImExportDateiDefinition)
            ' The default name is a fixed prefix, a 14-digit timestamp from year down to seconds,
            ' and the extension .oe.vbgx, or .bu.vbgx for assessment exports.
            Dim standardName As String = "GEDOKU-OE-Export_" & Now.ToString("yyyyMMddHHmmss") & ".oe.vbgx"
            If nurBUs Then
                standardName = "GEDOKU-BU-Export_" & Now.ToString("yyyyMMddHHmmss") & ".bu.vbgx"
            End If

            ' A True result is treated as a confirmed choice, and datei.FullPath then holds the
            ' target passed to ImExport.Exportieren.
            If datei.SaveFileDialog(standardName,
                                    "ALLEVAN-Export (*.vbgx)|*.vbgx|Alle Dateien (*.*)|*.*",
                                    "Geben Sie den Ort an, an dem die Datei gespeichert werden soll.",
                                    Nothing) Then
                ' DoEvents lets the wait cursor appear before the blocking export. The Finally
                ' block resets the cursor on every path, including cancel and errors.
                Me.UseWaitCursor = True
                Application.DoEvents()
                If nurBUs Then
                    'Beurteilungen exportieren
                    Dim anzahlDaten As Integer = Me.DatensaetzeAusgewaehlt.Count
                    ' With no checked assessment, ret keeps its initial failure value, so the
                    ' error branch below reports "Fehler beim Export: " with ret's message.
                    If anzahlDaten > 0 Then
                        For i As Integer = 0 To anzahlDaten - 1
                            'Die Einträge einzeln zur Liste hinzufügen
                            Dim dsa As GefaehrdungsBeurteilung = Me.DatensaetzeAusgewaehlt(i)
                            Dim export As New ImExportDateiDefinition(dsa)
                            liste.Add(export)
                        Next
                        ret = ImExport.Exportieren(ImExport.ImExportObjektTyp.GefaehrdungsBeurteilung, liste, datei.FullPath, optionen)
                    End If
                Else
                    'Organisationseinheit exportieren
                    Dim oe As Organisationseinheit = CType(TvBaum.SelectedNode.Tag, Organisationseinheit)
                    Dim export As New ImExportDateiDefinition(oe)
                    liste.Add(export)
                    ret = ImExport.Exportieren(ImExport.ImExportObjektTyp.Organisationseinheit, liste, datei.FullPath, optionen)
                End If
                ' On success, ret.Message is later handed to Explorer as the file to highlight.
                If ret.Success Then
                    Exportieren.SetValues(True, "")
                    Dim msg As String = "Die gewählten Daten wurden erfolgreich exportiert."

                    ' Locking works on the grid's checked assessments in both export modes. Each
                    ' one is either locked or has its name added to the problem list, which is
                    ' appended to the success message.
                    If optionen.BeurteilungSperren Then
                        Dim problemfallList As New List(Of String)
                        For i As Integer = 0 To Me.DatensaetzeAusgewaehlt.Count - 1
                            Dim datensatz As GefaehrdungsBeurteilung = Me.DatensaetzeAusgewaehlt(i)
                            ' Only assessments with a SperrStatus of -1 or higher are attempted;
                            ' lower values go to the problem list without a lock call.
                            If datensatz.SperrStatus > -1 Then
                                Dim Result As New ReturnValue(False)
                                Result = Me.Beurteilung_Sperren(datensatz)
                                ' Beurteilung_Sperren returns Success Nothing for undecided
                                ' outcomes, for example when the user declines or lacks rights, so
                                ' Nothing counts as a failure here just like False.
                                If Result.Success Is Nothing OrElse Result.Success = False Then problemfallList.Add(datensatz.Bezeichnung)
                            Else
                                problemfallList.Add(datensatz.Bezeichnung)
                            End If
                        Next
                        If problemfallList.Count > 0 Then
                            msg &= vbCrLf & "Die folgenden Beurteilungen konnten nicht gesperrt werden:" & vbCrLf & String.Join(vbCrLf, problemfallList.ToArray)
                        End If
                    End If
                    ' The dialog returns the chosen button caption, and only "Ordner öffnen"
                    ' contains "öffnen". With JV_DEBUG_DEV set, ret's raw message is appended for
                    ' diagnosis.
                    If AuswahlDialog.SingleUse(msg & If(JV_DEBUG_DEV, vbCrLf & "[JV_DEBUG_DEV]" & vbCrLf & ret.Message, ""), New List(Of String) From {"OK", "Ordner öffnen"}, "OK", "OK", "Export").ToLower.Contains("öffnen") Then
                        ' /select with the quoted path opens the folder in Explorer with the
                        ' exported file highlighted.
                        Process.Start("explorer.exe", "/select,""" & ret.Message & """")
                    End If
                Else
                    Exportieren.SetValues(False, "Fehler beim Export: " & ret.Message)
                    AuswahlDialog.SingleUse(Exportieren.Message, MsgBoxStyle.Critical, "Fehler")
                End If
            Else
                Exportieren.SetValues(False, "Vorgang abgebrochen.")
                'nop
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Exportieren.SetValues(False, "Fehler beim Export: " & ex.Message)
            AuswahlDialog.SingleUse(Exportieren.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            Me.UseWaitCursor = False
            Application.DoEvents()
        End Try
    End Function
    ''' <summary>
    ''' Clearing the selection first leaves BaumLaden no previous node to restore, so BaumAusklappen
    ''' selects the root and the resulting AfterSelect reloads the assessments. Without a company,
    ''' the AfterSelect handler is called directly, which empties the assessment list.
    ''' </summary>
    Public Sub DatenLaden()
        Me.TvBaum.SelectedNode = Nothing
        If Globales.AktuellesUnternehmen IsNot Nothing Then
            ' Refreshes the company's assessments before the tree counts and the grid read them.
            Globales.AktuellesUnternehmen.GefaehrdungsbeurteilungenLaden()
        Else
            TvBaum_AfterSelect(Nothing, Nothing)
        End If
        Me.AktuellesUnternehmenAnzeigen()
        ' Redraws the grid from the current list, which also clears all check marks.
        DatensaetzeAnzeigen()
    End Sub
    ''' <summary>
    ''' IstGeladen is False while the tree is rebuilt. BaumAusklappen may select a node and so
    ''' already reload the list through AfterSelect. The explicit reload afterwards keeps the list
    ''' in step with the tree when the selection did not change.
    ''' </summary>
    Public Sub AktuellesUnternehmenAnzeigen()
        NLogger.Log.Trace()
        Try
            Me.IstGeladen = False
            Me.BaumLaden(Me.TvBaum)
            Me.BaumAusklappen(Me.TvBaum)
            Me.IstGeladen = True

            Me.BeurteilungenLadenUndAnzeigen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps every assessment of the current company that belongs to the selected unit or any unit
    ''' below it in the tree and for which BeurteilungFiltern returns False. It then sorts them and
    ''' assigns them to DatensaetzeAngezeigt. With a company loaded but no selected node, the cast
    ''' throws; the exception is logged and the grid keeps its previous rows.
    ''' </summary>
    Public Sub BeurteilungenLadenUndAnzeigen()
        NLogger.Log.Trace()
        Try
            AngezeigteGefaehrdungsbeurteilungen.Clear()
            Dim beurteilungen As New List(Of GefaehrdungsBeurteilung)
            If Globales.AktuellesUnternehmen IsNot Nothing Then
                For Each oe In Globales.AktuellesUnternehmen.Gefaehrdungsbeurteilungen
                    If oe.OrgId = CType(TvBaum.SelectedNode.Tag, Organisationseinheit).Id Then
                        ' BeurteilungFiltern returning False means the assessment passes the
                        ' filter and stays visible.
                        If FilterAuswertung.BeurteilungsFilter.BeurteilungFiltern(oe) = False Then AngezeigteGefaehrdungsbeurteilungen.Add(oe)
                    ElseIf AlleIdsDerUntergeordnetenKnoten(TvBaum.SelectedNode).Contains(oe.OrgId) Then
                        If FilterAuswertung.BeurteilungsFilter.BeurteilungFiltern(oe) = False Then AngezeigteGefaehrdungsbeurteilungen.Add(oe)
                    End If
                Next
                ' Sets the unit order for sorting: the selected unit first, then the units from
                ' ListeLadenAusDB in the order returned.
                Dim oeListe As New List(Of Organisationseinheit)
                oeListe.Add(CType(TvBaum.SelectedNode.Tag, Organisationseinheit))
                oeListe.AddRange(Organisationseinheit.ListeLadenAusDB(CType(TvBaum.SelectedNode.Tag, Organisationseinheit).Id, 0, True, True))
                beurteilungen.AddRange(AngezeigteGefaehrdungsbeurteilungen)
                For Each b As GefaehrdungsBeurteilung In beurteilungen
                    ' Each assessment gets the index of its unit in oeListe. A unit that is not
                    ' found makes Find return Nothing and IndexOf return -1, which sorts before
                    ' all others.
                    b.Sortierreihenfolge = oeListe.IndexOf(oeListe.Find(Function(p As Organisationseinheit) p.Id = b.OrgId))
                Next
                ' Sorts by unit position, then by name. For example, unit A at index 0 with
                ' "Zugang" and unit B at index 1 with "Lager" and "Büro" give the order Zugang,
                ' Büro, Lager.
                beurteilungen = beurteilungen.OrderBy(Function(x) x.Sortierreihenfolge).ThenBy(Function(y) y.Bezeichnung).ToList
                For Each b As GefaehrdungsBeurteilung In beurteilungen
                    ' Overwrites Sortierreihenfolge with the final rank 0, 1, 2 and so on, so it
                    ' no longer holds the unit index. Find by Id returns the first entry with that
                    ' Id.
                    b.Sortierreihenfolge = beurteilungen.IndexOf(beurteilungen.Find(Function(p As GefaehrdungsBeurteilung) p.Id = b.Id))
                Next

            End If
            ' The property setter rebuilds the grid; with no company this is an empty list, so the
            ' grid is emptied.
            Me.DatensaetzeAngezeigt = beurteilungen
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub TvBaum_Validating(sender As Object, e As CancelEventArgs) Handles TvBaum.Validating

    End Sub
    ''' <summary>
    ''' Keeps the hint label 6 pixels narrower than the tree whenever the tree is resized.
    ''' </summary>
    Private Sub TvBaum_Resize(sender As Object, e As EventArgs) Handles TvBaum.Resize
        Me.LblHinweisBaum.Width = Me.TvBaum.Width - 6
    End Sub
    ''' <summary>
    ''' Resets the colours of the tree, optionally moves the selection, then paints the selected
    ''' node with the system highlight colours, so exactly one node appears highlighted. Passing
    ''' Nothing only repaints the current selection.
    ''' </summary>
    Private Sub KnotenSelektieren(Optional ByRef knoten As TreeNode = Nothing)
        NLogger.Log.Trace()
        Try
            KnotenEntfaerben()
            If knoten IsNot Nothing Then Me.TvBaum.SelectedNode = knoten
            If Me.TvBaum IsNot Nothing AndAlso Me.TvBaum.SelectedNode IsNot Nothing Then
                Me.TvBaum.SelectedNode.BackColor = SystemColors.Highlight
                Me.TvBaum.SelectedNode.ForeColor = SystemColors.HighlightText
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Recursively restores the tree's own colours on a node and all its descendants. Without an
    ''' argument it starts at the first top-level node only, which covers the whole tree because
    ''' BaumLaden adds at most one root.
    ''' </summary>
    Private Sub KnotenEntfaerben(Optional ByVal knoten As TreeNode = Nothing)
        Try
            If knoten Is Nothing AndAlso Me.TvBaum IsNot Nothing AndAlso Me.TvBaum.Nodes.Count > 0 Then
                knoten = Me.TvBaum.Nodes(0)
            End If
            If knoten IsNot Nothing Then
                knoten.ForeColor = Me.TvBaum.ForeColor
                knoten.BackColor = Me.TvBaum.BackColor

                For Each childNode In knoten.Nodes
                    KnotenEntfaerben(CType(childNode, TreeNode))
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the tree from the given unit, or from the current company when none is passed, in
    ''' which case the company's units are reloaded first. The previously selected node is
    ''' remembered before clearing and re-selected afterwards by its unit Id. The Finally block
    ''' always refreshes the buttons through AnzeigeUmschalten. Errors, including those rethrown by
    ''' BaumknotenLaden, are logged and shown in a dialog.
    ''' </summary>
    Public Sub BaumLaden(ByRef baum As TreeView, Optional ByVal unternehmen As Organisationseinheit = Nothing)
        NLogger.Log.Trace()
        Try
            'Die Markierung des ausgewählten Knotens muss sich diesem (bzw. dessen OrgId) immer anpassen
            Dim AktuellerKnoten As TreeNode = baum.SelectedNode

            'Baum aufbereiten (Wenn es das Unternehmen nicht gibt, wird "leer" übergeben, um den Baum zu leeren)
            baum.Nodes.Clear()
            'Unternehmen als Wurzelknoten hinzufügen
            If unternehmen Is Nothing Then
                If Globales.AktuellesUnternehmen IsNot Nothing Then
                    Globales.AktuellesUnternehmen.OrganisationseinheitenLaden(True, False)
                    If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                        ' With the extra functions switched on, the root text gets the number of
                        ' assessments filed directly on the company. For example, a company with 3
                        ' such assessments shows its name followed by " [3]", and 0 adds no
                        ' suffix.
                        Dim anzahlBus As Integer = Globales.AktuellesUnternehmen.Gefaehrdungsbeurteilungen.Where(Function(x) x.OrgId = Globales.AktuellesUnternehmen.Id).Count
                        If anzahlBus > 0 Then
                            _WurzelknotenUnternehmen = baum.Nodes.Add(Globales.AktuellesUnternehmen.Bezeichnung1 & " [" & anzahlBus & "]")
                        Else
                            _WurzelknotenUnternehmen = baum.Nodes.Add(Globales.AktuellesUnternehmen.Bezeichnung1)
                        End If
                    Else
                        _WurzelknotenUnternehmen = baum.Nodes.Add(Globales.AktuellesUnternehmen.Bezeichnung1)
                    End If
                    _WurzelknotenUnternehmen.Tag = Globales.AktuellesUnternehmen
                Else
                    ' With no company, the tree stays empty, the hint label becomes visible and
                    ' the unit export is disabled.
                    _WurzelknotenUnternehmen = Nothing
                End If
            Else
                ' A passed unit becomes the root as is, and its child units are not reloaded here.
                _WurzelknotenUnternehmen = baum.Nodes.Add(unternehmen.Bezeichnung1)
                _WurzelknotenUnternehmen.Tag = unternehmen
            End If

            ' The old selected node was detached by Nodes.Clear but keeps its Tag, so its unit Id
            ' still finds the matching node in the new tree.
            If _WurzelknotenUnternehmen IsNot Nothing Then
                BaumknotenLaden(_WurzelknotenUnternehmen)
                'Den vormals ausgewählten Knoten wieder auswählen
                BaumknotenAuswaehlen(baum, AktuellerKnoten)
            End If
            ' The hint label belongs to TvBaum only, so it is updated only when that tree is the
            ' one being built.
            If baum.Name = TvBaum.Name Then LblHinweisBaum.Visible = (_WurzelknotenUnternehmen Is Nothing)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden des Baums: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            Me.AnzeigeUmschalten()
        End Try
    End Sub
    ''' <summary>
    ''' Adds a child node for each sub-unit of the parent's unit, recursing into units that have
    ''' sub-units of their own. When the extra functions are on, it appends the unit's assessment
    ''' count as " [n]". The recursive call's return value is not added, so each count covers only
    ''' the unit's own assessments. Errors are rethrown wrapped so that BaumLaden shows them.
    ''' </summary>
    Private Function BaumknotenLaden(vaterKnoten As TreeNode) As Integer
        NLogger.Log.Trace()
        Dim anzahlBU As Integer = 0
        Try
            For Each organisationseinheit As Organisationseinheit In CType(vaterKnoten.Tag, Organisationseinheit).Organisationseinheiten
                Dim anzahlBUOe As Integer = 0
                Dim newChildNode As New TreeNode(organisationseinheit.Bezeichnung1)
                newChildNode.Tag = organisationseinheit
                If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                    anzahlBUOe += organisationseinheit.Gefaehrdungsbeurteilungen.Count
                End If
                If organisationseinheit.Organisationseinheiten.Count > 0 Then BaumknotenLaden(newChildNode)
                If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung AndAlso anzahlBUOe > 0 Then newChildNode.Text &= " [" & anzahlBUOe & "]"
                anzahlBU += anzahlBUOe
                ' The child is attached only after its subtree and text are complete.
                vaterKnoten.Nodes.Add(newChildNode)
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Throw New Exception("Fehler beim Laden des Baumknotens: " & ex.Message, ex)
        End Try
        Return anzahlBU
    End Function

    ''' <summary>
    ''' Nothing means there was no previous selection, and nothing is done. Otherwise every node of
    ''' the same unit is expanded and selected.
    ''' </summary>
    Public Sub BaumknotenAuswaehlen(ByRef baum As TreeView, ByVal knoten As TreeNode)
        NLogger.Log.Trace()
        Try
            If knoten Is Nothing Then Exit Sub
            ExpandiereKnotenNachOrgId(baum, CType(knoten.Tag, Organisationseinheit).Id)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' If several nodes carry the same unit Id, each path is expanded in turn and the last one
    ''' stays selected.
    ''' </summary>
    Public Sub ExpandiereKnotenNachOrgId(ByRef baum As TreeView, ByVal OrgId As Integer)
        NLogger.Log.Trace()
        Try
            For Each knoten As TreeNode In SucheKnotenNachOrgId(baum, OrgId)
                If knoten IsNot Nothing Then ExpandiereBaumpfad(baum, knoten.FullPath)
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Splits the node's full text path on the tree's separator and walks it from the top. Matching
    ''' is by text, including any " [n]" suffix, so the first sibling with the same text wins. A
    ''' text containing the separator splits into extra segments, and the walk stops where no text
    ''' matches.
    ''' </summary>
    Public Sub ExpandiereBaumpfad(ByRef baum As TreeView, ByVal knotenPfad As String)
        NLogger.Log.Trace()
        Try
            Dim pfad As List(Of String) = knotenPfad.Split(baum.PathSeparator).ToList
            ExpandiereBaumpfad(baum, pfad, Nothing)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Consumes the list from the front: each matching node is expanded and selected, its segment
    ''' removed, and the rest walked below it. Every selection raises AfterSelect, so the assessment
    ''' list is rebuilt once per level. If no top-level text matches, the loop below runs on Nothing
    ''' and the exception is logged.
    ''' </summary>
    Private Sub ExpandiereBaumpfad(ByRef baum As TreeView, ByVal knotenPfadListe As List(Of String), node As TreeNode)
        NLogger.Log.Trace()
        Try

            If knotenPfadListe.Count > 0 Then
                If node Is Nothing Then
                    'Oberste Ebene
                    For Each n As TreeNode In baum.Nodes
                        If n.Text = knotenPfadListe(0) Then
                            n.Expand()
                            KnotenSelektieren(n)
                            knotenPfadListe.RemoveAt(0)
                            ExpandiereBaumpfad(baum, knotenPfadListe, n)
                            Exit Sub
                        End If
                    Next
                End If
                For Each n As TreeNode In node.Nodes
                    If n.Text = knotenPfadListe(0) Then
                        n.Expand()
                        KnotenSelektieren(n)
                        knotenPfadListe.RemoveAt(0)
                        ExpandiereBaumpfad(baum, knotenPfadListe, n)
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search that collects every node whose unit Id equals OrgId into nodeList, which
    ''' is passed down the recursion so all levels fill the same list. Every node's Tag must be an
    ''' Organisationseinheit. For an empty tree, nodes stays Nothing, the loop throws, the error is
    ''' logged and an empty list is returned.
    ''' </summary>
    Private Function SucheKnotenNachOrgId(ByRef baum As TreeView, ByVal OrgId As Integer, Optional nodes As TreeNodeCollection = Nothing, Optional ByRef nodeList As List(Of TreeNode) = Nothing) As List(Of TreeNode)
        NLogger.Log.Trace()
        Try
            If nodeList Is Nothing Then nodeList = New List(Of TreeNode)
            If nodes Is Nothing AndAlso baum.Nodes.Count > 0 Then nodes = baum.Nodes

            For Each node As TreeNode In nodes
                If CType(node.Tag, Organisationseinheit).Id = OrgId Then
                    nodeList.Add(node)
                End If
                If node.Nodes.Count > 0 Then
                    SucheKnotenNachOrgId(baum, OrgId, node.Nodes, nodeList)
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return nodeList
    End Function

    ''' <summary>
    ''' Expands every node. If nothing is selected, it selects the company root, or else the first
    ''' node; that selection raises AfterSelect and so reloads the assessments.
    ''' </summary>
    Public Sub BaumAusklappen(ByRef baum As TreeView)
        NLogger.Log.Trace()
        baum.ExpandAll()
        If baum.SelectedNode Is Nothing Then
            If _WurzelknotenUnternehmen IsNot Nothing Then
                baum.SelectedNode = _WurzelknotenUnternehmen
            ElseIf baum.Nodes.Count <> 0 Then
                baum.SelectedNode = baum.Nodes(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the unit Ids of all nodes below the given one in pre-order, without the node's own
    ''' Id. For example, A with children B (which has child C) and D gives [B, C, D]. Nothing yields
    ''' an empty list.
    ''' </summary>
    Private Function AlleIdsDerUntergeordnetenKnoten(knoten As TreeNode) As List(Of Integer)
        NLogger.Log.Trace()
        AlleIdsDerUntergeordnetenKnoten = New List(Of Integer)
        Try
            If knoten IsNot Nothing Then
                For Each kind As TreeNode In knoten.Nodes
                    Dim oe As Organisationseinheit = CType(kind.Tag, Organisationseinheit)
                    AlleIdsDerUntergeordnetenKnoten.Add(oe.Id)
                    AlleIdsDerUntergeordnetenKnoten.AddRange(AlleIdsDerUntergeordnetenKnoten(kind))
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Function
    ''' <summary>
    ''' Starts at 1 and keeps that value when the node is Nothing or the database call fails.
    ''' </summary>
    Private Function PositionInEbeneErmittelnFürNeuenKnoten(knoten As TreeNode) As Integer
        NLogger.Log.Trace()
        PositionInEbeneErmittelnFürNeuenKnoten = 1
        Try
            PositionInEbeneErmittelnFürNeuenKnoten = CType(knoten.Tag, Organisationseinheit).PositionInEbeneErmittelnAusDatenbank
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns in maxTiefe how many levels the subtree spans, counting the node itself: the deepest
    ''' descendant level minus node.Level plus 1. For example, a node at level 1 with a grandchild
    ''' at level 3 gives 3 - (1 - 1) = 3, and a leaf at level 2 gives 1.
    ''' </summary>
    Public Sub BaumtiefeErmitteln(ByRef maxTiefe As Integer, node As TreeNode)
        maxTiefe = node.Level
        Dim nachfahren As New List(Of TreeNode)
        Me.AlleNachfahrenErmitteln(nachfahren, node)
        For Each n In nachfahren
            If n.Level > maxTiefe Then maxTiefe = n.Level
        Next
        maxTiefe = maxTiefe - (node.Level - 1)
    End Sub
    ''' <summary>
    ''' Appends all descendants in pre-order to the given list without clearing it, so callers can
    ''' collect several subtrees into one list.
    ''' </summary>
    Public Sub AlleNachfahrenErmitteln(ByRef nachfahren As List(Of TreeNode), knoten As TreeNode)
        For Each child As TreeNode In knoten.Nodes
            nachfahren.Add(child)
            Me.AlleNachfahrenErmitteln(nachfahren, child)
        Next
    End Sub
    ''' <summary>
    ''' Appends parents from the nearest upward, ending with the top-level node.
    ''' </summary>
    Public Sub AlleVorfahrenErmitteln(ByRef vorfahren As List(Of TreeNode), knoten As TreeNode)
        If knoten.Parent IsNot Nothing Then
            vorfahren.Add(knoten.Parent)
            AlleVorfahrenErmitteln(vorfahren, knoten.Parent)
        End If
    End Sub
    ''' <summary>
    ''' Repaints the highlight on the new selection, rebuilds the assessment list for it, refreshes
    ''' the buttons and returns focus to the tree. DatenLaden also calls it directly with Nothing
    ''' arguments, which it never reads.
    ''' </summary>
    Private Sub TvBaum_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TvBaum.AfterSelect
        NLogger.Log.Trace()
        Try
            Dim kein As TreeNode = Nothing
            KnotenSelektieren(kein)
            If TvBaum.SelectedNode IsNot Nothing Then Dim oe As Organisationseinheit = CType(TvBaum.SelectedNode.Tag, Organisationseinheit)
            Me.BeurteilungenLadenUndAnzeigen()
            AnzeigeUmschalten()
            TvBaum.Select()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' A right click selects the node under the mouse and refreshes the buttons. Clicking empty
    ''' space sets the selection to Nothing, which disables the unit export.
    ''' </summary>
    Private Sub TvBaum_MouseClick(Sender As Object, e As MouseEventArgs) Handles TvBaum.MouseClick
        NLogger.Log.Trace()
        If e.Button = MouseButtons.Right Then
            Dim knoten As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(MousePosition))
            TvBaum.SelectedNode = knoten
            AnzeigeUmschalten()
        End If
    End Sub

    ''' <summary>
    ''' SuperUser passes every check. Below Schreiben, the message depends on what was passed.
    ''' Outside Betriebsmodus.Redaktion only samples (Muster) are refused. In that mode the company
    ''' must have AktivStatus.Neu and a SperrStatus of at least FreiFuerAktuellenBenutzer, and the branch
    ''' role must not be Keine. Success stays True unless a branch sets it.
    ''' </summary>
    Private Function BerechtigungPruefen(oe As Organisationseinheit, Optional oeNothingIsGefbu As Boolean = False) As ReturnValue
        NLogger.Log.Trace()
        BerechtigungPruefen = New ReturnValue(True)
        Try
            ' A missing user is treated as not SuperUser and then fails the Schreiben check below.
            If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung <> BenutzerBerechtigung.SuperUser Then
                'Allgemein: Berechtigungsstufe erforderich
                If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung < BenutzerBerechtigung.Schreiben Then
                    If oe IsNot Nothing Then
                        If oe.IstUnternehmen Then
                            'Wenn eine OE übergeben wurde
                            BerechtigungPruefen.SetValues(False, "Sie haben nicht das Recht, ein Unternehmen zu bearbeiten.")
                        Else
                            BerechtigungPruefen.SetValues(False, "Sie haben nicht das Recht, eine Organisationseinheit zu bearbeiten.")
                        End If
                    Else
                        ' Without a unit, the flag chooses between the assessment message and the
                        ' generic entry message.
                        If oeNothingIsGefbu Then
                            BerechtigungPruefen.SetValues(False, "Sie haben nicht das Recht, eine Gefährdungsbeurteilung zu bearbeiten.")
                        Else
                            BerechtigungPruefen.SetValues(False, "Sie haben nicht das Recht, einen Eintrag zu bearbeiten.")
                        End If
                    End If
                    'Prüfung aktuelles Unternehmen auf Sondersituationen
                ElseIf AktuellesUnternehmen Is Nothing Then
                    BerechtigungPruefen.SetValues(False, "Es ist keine Unternehmen geladen.")
                    'Sondersituation 1: keine Korrekturmodus
                ElseIf AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                    If AktuellesUnternehmen.IstMuster Then
                        BerechtigungPruefen.SetValues(False, "Dieses Unternehmen ist ein Muster. Muster können nicht verändert werden.")
                    Else
                        If oe IsNot Nothing AndAlso oe.IstMuster Then
                            BerechtigungPruefen.SetValues(False, "Diese Organisationseinheit ist ein Muster. Muster können nicht verändert werden.")
                        End If
                    End If
                Else
                    'Normal: Aktivstatus ist zu prüfen:
                    If AktuellesUnternehmen.AktivStatus <> AktivStatus.Neu Then
                        ' The message shows the company's current status through its Description
                        ' text next to the required status Neu.
                        BerechtigungPruefen.SetValues(False, "Dieses Unternehmen ist """ & Globales.ToDescription(AktuellesUnternehmen.AktivStatus) & """, Sie können es deshalb nicht bearbeiten." & vbCrLf & "Nur Unternehmen im Aktiv Status """ & ToDescription(AktivStatus.Neu) & """ können bearbeitet werden.")
                    Else
                        If AktuellesUnternehmen.SperrStatus < GefbuSperrstatus.FreiFuerAktuellenBenutzer Then
                            BerechtigungPruefen.SetValues(False, "Sie sind nicht als Bearbeiter dieses Unternehmens festgelegt, Sie können es deshalb nicht bearbeiten.")
                        Else
                            'Normal: Benutzer und Branchen-Rolle überprüfen
                            If BerechtigungPruefen.Success <> False Then
                                'Branchen-Rolle
                                If AktuellerBenutzer IsNot Nothing And AktuellesUnternehmen IsNot Nothing Then
                                    ' The role is looked up for the company's Branche. Leser,
                                    ' Redakteur and Chefredakteur pass, and only Keine fails.
                                    Dim branchenRolle As BenutzerRolle = AktuellerBenutzer.BranchenRollen.RolleErmitteln(AktuellesUnternehmen.Branche)
                                    Select Case branchenRolle
                                        Case BenutzerRolle.Keine
                                            BerechtigungPruefen.SetValues(False, "Ihre Benutzer-Rolle ermöglicht es nicht, Unternehmen dieser Branche zu bearbeiten.")
                                        Case BenutzerRolle.Leser
                                            'Muss eigentlich mit der allgem. Berechtigung schon abgefangen sein, ist aber als Absicherung doppelt
                                        Case BenutzerRolle.Redakteur
                                            'OK
                                        Case BenutzerRolle.Chefredakteur
                                            'OK
                                    End Select
                                Else
                                    BerechtigungPruefen.SetValues(False, "Ihre Benutzer-Rolle ermöglicht es nicht, etwas zu bearbeiten.")
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                BerechtigungPruefen.SetValues(True, "Für SuperUser gibt es keine gesperrten Datensätze.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Any exception during the checks yields failure with the exception text.
            BerechtigungPruefen.SetValues(False, "Fehler beim Prüfen der Berechtigung:  " & vbCrLf & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Computes one flag for all export actions. On the assessments tab at least one row must be
    ''' checked; on the unit tab a company root and a selected node must exist. The flag drives the
    ''' export button, the options group and every plain menu item under MiExportieren, and the
    ''' method needs a selected tab.
    ''' </summary>
    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace()
        Try
            Dim berechtigungGegeben As Boolean = True
            Me.BUsAlleAuswaehlenButtonAktivieren()
            If Me.TabExporte.SelectedTab.Equals(Me.TabExport_BUs) Then
                Me.BtnExport.Text = "Nur Beurteilungen exportieren"
                If Me.DatensaetzeAusgewaehlt.Count = 0 Then berechtigungGegeben = False
            Else
                Me.BtnExport.Text = "Gewählte OE (und Untergeordnete) exportieren"
                If Me._WurzelknotenUnternehmen Is Nothing OrElse Me.TvBaum.SelectedNode Is Nothing Then berechtigungGegeben = False
            End If
            Me.BtnExport.Enabled = berechtigungGegeben
            Me.GrpOptionenBUs.Enabled = berechtigungGegeben
            ' The exact type comparison skips separators and other item types in the dropdown.
            For Each objekt As Object In Me.MiExportieren.DropDownItems
                If objekt.GetType = GetType(ToolStripMenuItem) Then
                    objekt = CType(objekt, ToolStripMenuItem)
                    objekt.Enabled = berechtigungGegeben
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Searches the top-level nodes and all their descendants in pre-order and returns the first
    ''' node whose unit Id equals the assessment's OrgId. It returns Nothing when none matches or
    ''' the assessment is Nothing.
    ''' </summary>
    Private Function BaumknotenZuBeurteilungErmitteln(bu As GefaehrdungsBeurteilung) As TreeNode
        NLogger.Log.Trace()
        Try
            Dim gesamtListe As New List(Of TreeNode)
            For Each knoten As TreeNode In TvBaum.Nodes
                gesamtListe.Add(knoten)
                Me.AlleNachfahrenErmitteln(gesamtListe, knoten)
            Next
            'Die übergeordnete OE ist ID
            For Each knoten As TreeNode In gesamtListe
                If CType(knoten.Tag, Organisationseinheit).Id = bu.OrgId Then Return knoten
            Next
            Return Nothing
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Locks an assessment only in the network edition; other editions and a Nothing argument
    ''' return success without locking. Success Nothing marks an outcome not yet decided: such cases
    ''' go on to the lock call when the user has rights, and Exportieren treats a final Nothing as
    ''' failure.
    ''' </summary>
    Private Function Beurteilung_Sperren(beurteilung As GefaehrdungsBeurteilung) As ReturnValue
        NLogger.Log.Trace()
        'Funktionswert
        Dim ret As New ReturnValue(Nothing)
        Try
            'Die Datei wird nur gelesen, weil auch Leseberechtigungen hier "aktiv" sind.
            If beurteilung IsNot Nothing Then
                If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Then
                    '...nur Netzwerk (weil die Leserechte hier eine Rolle spielen)...
                    Dim sstatus As GefbuSperrstatus = beurteilung.SperrStatus
                    Dim msgManuell As String = ""
                    ' Builds the lock description from the lock time (dd.MM.yyyy, two spaces,
                    ' HH:mm), the locking user's name and the stored reason, or "gesperrt" when no
                    ' reason is stored. For example: "Die Beurteilung ist durch 'N' gesperrt."
                    If beurteilung.GesperrtAm.HasValue = True Or beurteilung.GesperrtDurchBenutzerId.HasValue = True Then msgManuell = "Die Beurteilung ist" & If(beurteilung.GesperrtAm.HasValue, " seit " & beurteilung.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm"), "") & If(beurteilung.GesperrtDurchBenutzerId.HasValue, " durch '" & Benutzer.BenutzerlisteNameZuIdErmitteln(beurteilung.GesperrtDurchBenutzerId) & "'", "") & " " & If(beurteilung.GesperrtGrund <> "", beurteilung.GesperrtGrund, "gesperrt") & "." & vbCrLf
                    '...nachfragen, wenn gesperrt oder SuperUser in fremdem Unternehmen...
                    Select Case sstatus
                        Case GefbuSperrstatus.FreiFuerAdmin
                            ' Answering "Nein" returns at once with Success Nothing. "Ja" leaves
                            ' Success Nothing, so locking proceeds below.
                            If AuswahlDialog.SingleUse(msgManuell & "Möchten Sie die Beurteilung auf sich sperren?", New List(Of String) From {"Ja", "Nein"}, "Nein", "Nein", "Sperren") = "Nein" Then
                                ret.Success = Nothing
                                ret.Message = "Die Beurteilung wurde vom Administrator geöffnet aber nicht gesperrt."
                                Return ret
                            End If
                        Case GefbuSperrstatus.Frei
                            ret.Success = Nothing
                            ret.Message = "Die Beurteilung ist auf keinen Benutzer gesperrt."
                        Case GefbuSperrstatus.FreiFuerAktuellenBenutzer
                            ret.Success = Nothing
                            ' Already locked for this user, so locking again renews the lock
                            ' period.
                            ret.Message = "Die Beurteilung ist bereits auf diesen Benutzer gesperrt, die Sperrfrist sollte aber erneuert werden."
                        Case GefbuSperrstatus.Gesperrt
                            ' Locked for another user, so the result fails with the lock
                            ' description and no lock attempt is made.
                            ret.Success = False
                            ret.Message = msgManuell
                    End Select
                    '...bei Exception warnen...
                    If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung < 1 Then
                        ' Users with rights below 1 get no lock, and this note is added only while
                        ' the outcome is still undecided.
                        If ret.Success Is Nothing Then ret.Message &= vbCrLf & "Die Beurteilung kann nicht für Sie gesperrt werden, weil Sie nicht die entsprechenden Rechte besitzen."
                    Else
                        '...und sperren...
                        If ret.Success Is Nothing Then
                            ' Locks with the reason Exportiert. If that fails on a renewal, the
                            ' result still counts as success because the assessment stays locked
                            ' for this user; otherwise it fails with the database message.
                            Dim retLock As ReturnValue = beurteilung.Sperren(GefbuSperrgrund.Exportiert)
                            If retLock.Success = False Then
                                If Not sstatus = GefbuSperrstatus.FreiFuerAktuellenBenutzer Then
                                    ret.SetValues(False, "Die Beurteilung konnte in der Datenbank nicht gesperrt werden." & vbCrLf & retLock.Message)
                                Else
                                    'Bereits gesperrt, die Sperrzeit konnte nicht aktualisiert werden.
                                    ret.SetValues(True, "Die Beurteilung ist bereits auf diesen Benutzer gesperrt, die Sperrfrist konnte aber nicht aktualisiert werden." & vbCrLf & retLock.Message)
                                End If
                            Else
                                ret.SetValues(True, "Die Beurteilung wurde in der Datenbank erfolgreich gesperrt.")
                            End If
                            'bei Erfolg einen gültigen "SperrtAm"-Zeitpunkt hinzufügen
                        ElseIf ret.Success Then
                            beurteilung.GesperrtAm = Now
                        End If
                    End If
                Else
                    '...sonst keine.
                    ret.SetValues(True, "Die Beurteilung muss in der Einzelplatzfassung nicht gesperrt werden.")
                End If
            Else
                ret.SetValues(True, "Keine Beurteilung vorhanden, die gesperrt werden müsste.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Shadows hides a base member of the same name. Each top-level item of MsMenueExport gets its
    ''' font style and colours from the active scheme according to its Enabled state. Every item
    ''' must be a ToolStripMenuItem, because the typed loop variable casts each one.
    ''' </summary>
    Private Shadows Sub FarbschemaAnwenden()
        NLogger.Log.Trace()
        MsMenueExport.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
        For Each nav_menue As ToolStripMenuItem In MsMenueExport.Items
            If nav_menue.Enabled Then
                ' A new Font is built from the current one with the scheme's style, because a Font
                ' object cannot be changed in place.
                nav_menue.Font = New Font(nav_menue.Font, Globales.AngewendetesFarbschema.UntermenueAktivierbar.Schriftformat)
                nav_menue.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
                nav_menue.ForeColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Vordergrund
            Else
                nav_menue.Font = New Font(nav_menue.Font, Globales.AngewendetesFarbschema.UntermenueInaktiv.Schriftformat)
                nav_menue.BackColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Hintergrund
                nav_menue.ForeColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Vordergrund
            End If
        Next
    End Sub
    ''' <summary>
    ''' When shown, it reloads tree and assessments unless DatenGeaendert is set, and it always
    ''' refreshes the button states.
    ''' </summary>
    Private Sub BereichExport_VisibleChanged(sender As Object, e As EventArgs)
        If Me.Visible = True Then
            If Me.DatenGeaendert = False Then
                Me.DatenLaden()
            End If
            AnzeigeUmschalten()
        End If
    End Sub

    ''' <summary>
    ''' Collects the option check boxes and exports the selected unit. The result is not used here
    ''' because Exportieren shows its own messages.
    ''' </summary>
    Private Sub Exportieren_OEs_Click(sender As Object, e As EventArgs)
        'ImExportOptionen(Beurteilungen: sperren, Bilder: Verweise, Bilder: Dateien, Rechnernahmen, Termine)
        Dim optionen As New ImExportOptionen With {
            .BeurteilungSperren = Me.ChkOptionBeurteilungenSperren.Checked,
            .BilderDateien = Me.ChkOptionBilderDateien.Checked,
            .BilderVerweise = Me.ChkOptionBilderVerweise.Checked,
            .Namen = Me.ChkOptionNamen.Checked,
            .Termine = Me.ChkOptionTermine.Checked
        }
        Me.Exportieren(False, optionen)
    End Sub
    ''' <summary>
    ''' Uses the same options but exports the checked assessments.
    ''' </summary>
    Private Sub Exportieren_BUs_Click(sender As Object, e As EventArgs)
        'ImExportOptionen(Beurteilungen: sperren, Bilder: Verweise, Bilder: Dateien, Rechnernahmen, Termine)
        Dim optionen As New ImExportOptionen With {
            .BeurteilungSperren = Me.ChkOptionBeurteilungenSperren.Checked,
            .BilderDateien = Me.ChkOptionBilderDateien.Checked,
            .BilderVerweise = Me.ChkOptionBilderVerweise.Checked,
            .Namen = Me.ChkOptionNamen.Checked,
            .Termine = Me.ChkOptionTermine.Checked
        }
        Me.Exportieren(True, optionen)
    End Sub
    ''' <summary>
    ''' Uses the same options; the active tab decides between assessment export and unit export.
    ''' </summary>
    Private Sub Exportieren_OdUBUs_Click(sender As Object, e As EventArgs)
        'ImExportOptionen(Beurteilungen: sperren, Bilder: Verweise, Bilder: Dateien, Rechnernahmen, Termine)
        Dim optionen As New ImExportOptionen With {
            .BeurteilungSperren = Me.ChkOptionBeurteilungenSperren.Checked,
            .BilderDateien = Me.ChkOptionBilderDateien.Checked,
            .BilderVerweise = Me.ChkOptionBilderVerweise.Checked,
            .Namen = Me.ChkOptionNamen.Checked,
            .Termine = Me.ChkOptionTermine.Checked
        }
        If Me.TabExporte.SelectedTab.Equals(Me.TabExport_BUs) Then
            Me.Exportieren(True, optionen)
        Else
            Me.Exportieren(False, optionen)
        End If
    End Sub
    ''' <summary>
    ''' Switching tabs changes which condition enables the export actions.
    ''' </summary>
    Private Sub Anzeige_aendern(sender As Object, e As TabControlEventArgs)
        Me.AnzeigeUmschalten()
    End Sub

    ''' <summary>
    ''' Removes the highlight and current cell when the grid loses focus, so no row looks selected
    ''' while another control is active.
    ''' </summary>
    Private Sub DgvDatensatzAuswahl_BUs_Leave(sender As Object, e As EventArgs)
        NLogger.Log.Trace()
        Try
            If TypeOf sender Is DataGridView Then
                Dim dgv As DataGridView = CType(sender, DataGridView)

                dgv.ClearSelection()
                dgv.CurrentCell = Nothing
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Marks Enter as handled so the grid does not move to the next row; KeyUp then toggles the
    ''' current row.
    ''' </summary>
    Private Sub DgvDatensatzAuswahl_BUs_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter or Space toggles the check mark of the current row and refreshes the export buttons;
    ''' without a current cell nothing changes.
    ''' </summary>
    Private Sub DgvDatensatzAuswahl_BUs_KeyUp(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Space Then
            If Me.DgvDatensatzAuswahl_BUs.CurrentCell IsNot Nothing Then
                Me.DgvDatensatzAuswahl_BUs.Rows(Me.DgvDatensatzAuswahl_BUs.CurrentCell.RowIndex).Cells(Me.ColAuswahl.Name).Value = Not CBool(Me.DgvDatensatzAuswahl_BUs.Rows(Me.DgvDatensatzAuswahl_BUs.CurrentCell.RowIndex).Cells(Me.ColAuswahl.Name).Value)
                AnzeigeUmschalten()
            End If
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Toggles only when the click lands on the check column cell of the current row and the
    ''' current cell is in that column, so clicks on other columns only move the selection.
    ''' </summary>
    Private Sub DgvDatensatzAuswahl_BUs_MouseClick(sender As Object, e As MouseEventArgs)
        Dim treffer As DataGridView.HitTestInfo = Me.DgvDatensatzAuswahl_BUs.HitTest(e.X, e.Y)
        If Me.DgvDatensatzAuswahl_BUs.CurrentCell IsNot Nothing AndAlso Me.DgvDatensatzAuswahl_BUs.CurrentCell.ColumnIndex = Me.ColAuswahl.Index AndAlso treffer.Type = DataGridViewHitTestType.Cell AndAlso treffer.RowIndex = Me.DgvDatensatzAuswahl_BUs.CurrentCell.RowIndex AndAlso treffer.ColumnIndex = Me.ColAuswahl.Index Then
            Me.DgvDatensatzAuswahl_BUs.Rows(Me.DgvDatensatzAuswahl_BUs.CurrentCell.RowIndex).Cells(Me.ColAuswahl.Name).Value = Not CBool(Me.DgvDatensatzAuswahl_BUs.Rows(Me.DgvDatensatzAuswahl_BUs.CurrentCell.RowIndex).Cells(Me.ColAuswahl.Name).Value)
            AnzeigeUmschalten()
        End If
    End Sub
    ''' <summary>
    ''' Picks the mode from the button text: "Alle Beurteilungen auswählen" contains "auswählen",
    ''' while "Alle Beurteilungen abwählen" does not. Selecting assigns the displayed list, whose
    ''' setter checks every row and calls AnzeigeUmschalten, and deselecting assigns an empty list.
    ''' The text is set afterwards, so it ends as shown here.
    ''' </summary>
    Private Sub BtnAlleAuswaehlen_BUs_Click(sender As Object, e As EventArgs)
        Try
            'ts: Toggle Select All Button 
            If Me.BtnAlleAuswaehlen_BUs.Text.Contains("auswählen") Then
                'Auswählen (Button-Text: Alle Beurteilungen a|uswählen)
                'Alle Einträge auswählen
                Me.DatensaetzeAusgewaehlt = Me.DatensaetzeAngezeigt
                'Button-Beschreibung
                Me.BtnAlleAuswaehlen_BUs.Text = "Alle Beurteilungen abwählen"
            Else
                'Abwählen (Button-Text: Alle Beurteilungen a|bwählen)
                'Alle Beurteilungen  abwählen
                Me.DatensaetzeAusgewaehlt = New List(Of GefaehrdungsBeurteilung)
                'Button-Beschreibung
                Me.BtnAlleAuswaehlen_BUs.Text = "Alle Beurteilungen auswählen"
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        'AnzeigeUmschalten() wird durch Property: DatensaetzeAusgewaehlt ausgelößt

    End Sub
    ''' <summary>
    ''' Image files imply image references, so checking files also checks references. The change
    ''' raises the other handler once, and its condition is then false, so no loop arises.
    ''' </summary>
    Private Sub ChkOptionBilderDateien_CheckedChanged(sender As Object, e As EventArgs)
        If Me.ChkOptionBilderDateien.Checked = True AndAlso Me.ChkOptionBilderVerweise.Checked = False Then
            Me.ChkOptionBilderVerweise.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Counterpart rule: unchecking references also unchecks files, which in turn finds its own
    ''' condition false.
    ''' </summary>
    Private Sub ChkOptionBilderVerweise_CheckedChanged(sender As Object, e As EventArgs)
        If Me.ChkOptionBilderVerweise.Checked = False AndAlso Me.ChkOptionBilderDateien.Checked = True Then
            Me.ChkOptionBilderDateien.Checked = False
        End If
    End Sub
End Class
