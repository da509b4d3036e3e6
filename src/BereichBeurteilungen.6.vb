Imports GefBU_ALLEVAN.GefaehrdungsBeurteilungen
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI

Partial Public Class BereichBeurteilungen
    Inherits Basiselement

#Region "TvBaum.."


    Private Sub KnotenEntfaerben(Optional ByVal knoten As TreeNode = Nothing)
        Try
            If knoten Is Nothing Then
                knoten = TvBaum.Nodes(0)
            End If
            knoten.ForeColor = TvBaum.ForeColor
            knoten.BackColor = TvBaum.BackColor
            For Each k In knoten.Nodes
                KnotenEntfaerben(k)
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    Public Sub BaumLaden(Optional ByVal unternehmen As GefBU_ALLEVAN.Organisationseinheit = Nothing)
        NLogger.Log.Trace("")
        Try

            ' The old node is detached by Clear below, but its Tag still holds the unit, so
            ' BaumknotenAuswaehlen can find its replacement by Id in the rebuilt tree.
            Dim selektierterKnoten As TreeNode = TvBaum.SelectedNode
            TvBaum.Nodes.Clear()
            If unternehmen Is Nothing Then
                If AktuellesUnternehmen IsNot Nothing Then
                    'Organisationseinheiten aus DB laden, aber nur wenn sie noch nicht vorhanden sind
                    AktuellesUnternehmen.OrganisationseinheitenLaden(True, False)

                    If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                        ' Only assessments whose OrgId is the company itself are counted. Those of
                        ' sub-units are not included in the root label.
                        Dim GefBu_count = AktuellesUnternehmen.Gefaehrdungsbeurteilungen.Where(Function(g) g.OrgId = AktuellesUnternehmen.Id).Count
                        If GefBu_count > 0 Then
                            _WurzelknotenUnternehmen = TvBaum.Nodes.Add(AktuellesUnternehmen.Bezeichnung1 & " [" & GefBu_count & "]")
                        Else
                            _WurzelknotenUnternehmen = TvBaum.Nodes.Add(AktuellesUnternehmen.Bezeichnung1)
                        End If
                    Else
                        _WurzelknotenUnternehmen = TvBaum.Nodes.Add(AktuellesUnternehmen.Bezeichnung1) 'Wurzelknoten für den Unternehmensnamen hinzufügen
                    End If

                    _WurzelknotenUnternehmen.Tag = AktuellesUnternehmen 'Unternehmen (als Basis-OE) in den Tag-Daten des Wurzelknotens speichern

                Else
                    ' The tree is already cleared at this point, so this only resets the detached
                    ' previous root object. The Finally block still runs AnzeigeUmschalten.
                    _WurzelknotenUnternehmen.Tag = Nothing
                    _WurzelknotenUnternehmen.Text = ""
                    Exit Sub
                End If
            Else
                _WurzelknotenUnternehmen = TvBaum.Nodes.Add(unternehmen.Bezeichnung1)
                _WurzelknotenUnternehmen.Tag = unternehmen
            End If

            BaumknotenLaden(_WurzelknotenUnternehmen)
            BaumknotenAuswaehlen(selektierterKnoten)

            ' The hint is shown when the root has no sub-units.
            LblHinweisBaum.Visible = (_WurzelknotenUnternehmen.Nodes.Count = 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden des Baums: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            AnzeigeUmschalten()
        End Try
    End Sub

    Private Function BaumknotenLaden(ByVal vaterKnoten As TreeNode) As Integer
        NLogger.Log.Trace("")
        Dim Ret As Integer = 0
        Try
            For Each oe As Organisationseinheit In DirectCast(vaterKnoten.Tag, Organisationseinheit).Organisationseinheiten
                Dim GefBu_count As Integer = 0
                Dim neuerKnoten As New TreeNode(oe.Bezeichnung1) With {
                    .Tag = oe
                }

                If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                    GefBu_count += oe.Gefaehrdungsbeurteilungen.Count()
                End If

                If oe.Organisationseinheiten.Count > 0 Then
                    ' The return value of the recursive call is not added to GefBu_count, so every
                    ' label and every Ret only counts the unit's own assessments, not those of its
                    ' sub-units.
                    BaumknotenLaden(neuerKnoten)
                End If

                ' The suffix is appended after the subtree is built, and it becomes part of
                ' FullPath. Path matching in ExpandiereBaumpfad compares these full labels, e.g.
                ' "Lager [2]".
                If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung AndAlso GefBu_count > 0 Then
                    neuerKnoten.Text &= " [" & GefBu_count & "]"
                End If

                Ret += GefBu_count

                ' The node is attached only after its whole subtree and label are complete.
                vaterKnoten.Nodes.Add(neuerKnoten)
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Each recursion level wraps the error again, so the message gains one prefix per
            ' level before BaumLaden shows it.
            Throw New Exception("Fehler beim Laden des Baumknotens: " & ex.Message, ex)
        End Try
        Return Ret

    End Function

    Public Sub BaumknotenAuswaehlen(ByVal knoten As TreeNode)
        NLogger.Log.Trace("")
        Try
            If knoten Is Nothing Then
                Exit Sub
            End If
            ExpandiereKnotenNachOrgId(DirectCast(knoten.Tag, Organisationseinheit).Id)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub ExpandiereKnotenNachOrgId(ByVal OrgId As Integer)
        NLogger.Log.Trace("")
        Try
            Dim nodeList As List(Of TreeNode) = SucheKnotenNachOrgId(OrgId)
            ' Several nodes can carry the same OrgId. Each path is expanded, and the selection
            ' ends on the last one found.
            For Each knoten In nodeList
                If knoten IsNot Nothing Then
                    ExpandiereBaumpfad(knoten.FullPath)
                End If
            Next knoten
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub ExpandiereBaumpfad(ByVal knotenPfad As String)
        NLogger.Log.Trace("")
        Try
            ' A unit name that contains the path separator splits into extra segments. Matching
            ' then stops at that unit, leaving the path only partly expanded.
            Dim knotenPfadListe As List(Of String) = knotenPfad.Split(TvBaum.PathSeparator).ToList()
            ExpandiereBaumpfad(knotenPfadListe, Nothing)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub ExpandiereBaumpfad(ByVal knotenPfadListe As List(Of String), ByVal node As TreeNode)
        NLogger.Log.Trace("")
        Try
            If knotenPfadListe.Count > 0 Then
                If node Is Nothing Then
                    For Each wurzelknoten As TreeNode In TvBaum.Nodes
                        ' Nodes are matched by text, so among siblings with the same label the
                        ' first one wins and later ones are never expanded.
                        If wurzelknoten.Text = knotenPfadListe(0) Then
                            wurzelknoten.Expand()
                            ' Every node on the path is selected in turn, so the deepest matched
                            ' node ends up selected.
                            KnotenSelektieren(wurzelknoten)
                            knotenPfadListe.RemoveAt(0)
                            ExpandiereBaumpfad(knotenPfadListe, wurzelknoten)
                            Exit Sub
                        End If
                    Next
                End If
                For Each unterknoten As TreeNode In node.Nodes
                    If unterknoten.Text = knotenPfadListe(0) Then
                        unterknoten.Expand()
                        KnotenSelektieren(unterknoten)
                        knotenPfadListe.RemoveAt(0)
                        ExpandiereBaumpfad(knotenPfadListe, unterknoten)
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Function SucheKnotenNachOrgId(ByVal OrgId As Integer, Optional ByVal nodes As TreeNodeCollection = Nothing, Optional ByRef nodeList As List(Of TreeNode) = Nothing) As List(Of TreeNode)
        NLogger.Log.Trace("")
        Try
            If nodeList Is Nothing Then
                nodeList = New List(Of TreeNode)
            End If
            If nodes Is Nothing AndAlso TvBaum.Nodes.Count > 0 Then
                nodes = TvBaum.Nodes
            End If
            ' Every Tag must be an Organisationseinheit, or DirectCast throws and the list found
            ' so far is returned.
            For Each n As TreeNode In nodes
                If DirectCast(n.Tag, GefBU_ALLEVAN.Organisationseinheit).Id = OrgId Then
                    nodeList.Add(n)
                End If
                If n.Nodes.Count > 0 Then
                    ' nodeList is passed ByRef, so all recursion levels add to the one list
                    ' returned at the top.
                    SucheKnotenNachOrgId(OrgId, n.Nodes, nodeList)
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return nodeList
    End Function
    Public Sub BaumAusklappen()
        NLogger.Log.Trace("")
        TvBaum.ExpandAll()
        ' An existing selection is kept. Otherwise the company root, or failing that the first
        ' node, is selected.
        If TvBaum.SelectedNode Is Nothing Then
            If _WurzelknotenUnternehmen IsNot Nothing Then
                TvBaum.SelectedNode = _WurzelknotenUnternehmen
            ElseIf TvBaum.Nodes.Count <> 0 Then
                TvBaum.SelectedNode = TvBaum.Nodes(0)
            End If
        End If
    End Sub


#Region "OE, Dok, Beurteilung Aktionen: Einfügen, Neu anlegen, Umbenennen"

    Private Sub OeBuDokEinfuegen(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")
        ' Anything but OE, Beurteilung or Dokument, including Keiner, is only logged.
        If ZuKopierendeElementeTyp = KopierElementTyp.OE Then
            OeEinfuegen(sender, e)
        ElseIf ZuKopierendeElementeTyp = KopierElementTyp.Beurteilung Then
            BeurteilungEinfuegen(sender, e)
        ElseIf ZuKopierendeElementeTyp = KopierElementTyp.Dokument Then
            DokumentEinfuegen(sender, e)
        Else
            NLogger.Log.Warn("ZuKopierendeElementeTyp " & ZuKopierendeElementeTyp.ToString & " hier nicht erlaubt.")
        End If
    End Sub

    Private Sub OeNeuAnlegen(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")

        Try

            Dim rvKnoteneinfuegenZulaessig = TvBaum_KnotenEinfuegenZulaessig(Nothing, TvBaum.SelectedNode, False)
            If rvKnoteneinfuegenZulaessig = False Then
                If JV_DEBUG_DEV Then
                    Dim message As String = "Hier kann keine Organisationseinheit angelegt werden. [JV_DEBUG_DEV]..." & vbNewLine & rvKnoteneinfuegenZulaessig.Message
                    If AuswahlDialog.SingleUse(message, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Neue Organisationseinheit") = "OK" Then
                        Exit Sub
                    End If
                Else
                    AuswahlDialog.SingleUse("Hier kann keine Organisationseinheit angelegt werden." & vbNewLine & rvKnoteneinfuegenZulaessig.Message, MsgBoxStyle.Exclamation, "Neue Organisationseinheit")
                    Exit Sub
                End If
            End If
            Dim parent As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)

            ''''' Organisationseinheit neu anlegen

            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                Dim rv As ReturnValue
                ' In the network edition with a fast connection, the parent is reread first. On
                ' failure the tree is rebuilt from the database and nothing is created.
                rv = parent.LadenAusDB()
                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rv.Message, MsgBoxStyle.OkOnly, "")
                    BaumLaden()
                    BaumAusklappen()
                    Exit Sub
                End If
            End If

            Dim OrgTypCode As Integer = 2
            Dim NameDerNeuenOe As String = ""

            Dim ed As EingabeDialog = New EingabeDialog("Bitte geben Sie die Bezeichnung der neuen OE ein:",
                                                        New List(Of String) _
                                                          From {"Speichern", "Abbrechen"},
                                                        "Speichern", "Abbrechen",
                                                        "Neue Organisationseinheit anlegen",
                                                        "Neue Organisationseinheit")
            ed.Owner = Me.ParentForm
            ed.ShowDialog()
            If ed.SelectedOption = "Speichern" Then
                NameDerNeuenOe = ed.InputValue.Trim
            Else
                Exit Sub
            End If

            ' An input of only blanks ends without a message.
            If NameDerNeuenOe.Trim = "" Then
                Exit Sub
            End If

            Dim positionInEbene = PositionInEbeneErmittelnFürNeuenKnoten(TvBaum.SelectedNode) 'PositionInEbene für neuen Knoten ermitteln
            Dim neueOE As New Organisationseinheit With {
                .OrgIdUnternehmen = AktuellesUnternehmen.Id,
                .OrgIdVater = parent.Id,
                .PositionInEbene = positionInEbene,
                .OrganisationsTypCode = OrgTypCode,
                .ErstelltDurchBenutzerId = AktuellerBenutzer.Id,
                .Bezeichnung1 = NameDerNeuenOe
                }
            ' The new unit is added to the parent's children only if saving succeeded. BaumLaden
            ' reads the tree from these collections.
            If neueOE.SpeichernInDB(False).Success Then
                parent.Organisationseinheiten.Add(neueOE)
            End If
            BaumLaden() 'Baum im GUI neu aufbauen
            BaumAusklappen()
            ExpandiereKnotenNachOrgId(neueOE.Id) 'Neue OE expandieren

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub OeUmbenennen(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")

        Try
            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then
                NLogger.Log.Warn("TvBaum.SelectedNode.Tag nicht vorhanden")
                Exit Sub
            End If
            Dim zuBearbeitendeOE As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)

            ''''' Organisationseinheit umbenennen

            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                Dim rv As ReturnValue
                ' The unit is reread before the permission check, so the check sees the current
                ' database state.
                rv = zuBearbeitendeOE.LadenAusDB()
                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rv.Message, MsgBoxStyle.OkOnly, "")
                    BaumLaden()
                    BaumAusklappen()
                    Exit Sub
                End If
            End If
            Dim rvBerechtigungPruefen = BerechtigungPruefen(zuBearbeitendeOE, False)
            If rvBerechtigungPruefen = False Then
                AuswahlDialog.SingleUse("Die Organisationseinheit kann nicht umbenannt werden." & vbNewLine & rvBerechtigungPruefen.Message, MsgBoxStyle.Exclamation, "Fehler")
                Exit Sub
            End If

            ' The company root is renamed only on its master data page.
            If zuBearbeitendeOE.IstUnternehmen Then
                AuswahlDialog.SingleUse("Bitte verwenden Sie die Stammdatenseite des Unternehmens, um das Unternehmen umzubenennen und andere Änderungen daran vorzunehmen.", MsgBoxStyle.Information, "Umbenennen")
                Exit Sub
            End If

            Dim NeueBez As String = ""

            Dim ed As EingabeDialog = New EingabeDialog("Bitte geben Sie die Bezeichnung der OE ein:",
                                                        New List(Of String) _
                                                          From {"Speichern", "Abbrechen"},
                                                        "Speichern", "Abbrechen",
                                                        "Organisationseinheit umbenennen",
                                                        zuBearbeitendeOE.Bezeichnung1)
            ed.Owner = Me.ParentForm
            ed.ShowDialog()
            If ed.SelectedOption = "Speichern" Then
                NeueBez = ed.InputValue.Trim
            Else
                Exit Sub
            End If

            If NeueBez.Trim = "" Then Exit Sub

            ' The label comes from the object, so the rebuilt tree shows the new name.
            zuBearbeitendeOE.Bezeichnung1 = NeueBez
            zuBearbeitendeOE.SpeichernInDB(False)
            BaumLaden()
            BaumAusklappen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region


    Private Sub OeKopieraktionInitialisieren(aktionstyp As KopierAktionsTyp)
        NLogger.Log.Trace("")
        Try
            If aktionstyp = KopierAktionsTyp.Verschieben Then
                'Berechtigung prüfen
                Dim zuVerschiebendeOE As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)
                Dim rvBerechtigungPruefen = BerechtigungPruefen(zuVerschiebendeOE, False)
                If rvBerechtigungPruefen = False Then
                    AuswahlDialog.SingleUse("Die Organisationseinheit kann nicht verschoben werden." & vbNewLine & rvBerechtigungPruefen.Message, MsgBoxStyle.Exclamation, "Fehler")
                    Exit Sub
                End If
            End If
            'ggf vorhandene Copy/Verschiebe-Aktion abbrechen
            Kopieraktion = aktionstyp
            ZuKopierendeElementeTyp = KopierElementTyp.OE

            ZuKopierendeElemente.Clear()
            ' The TreeNode is stored, not the unit. After any BaumLaden it is detached from the
            ' tree, but its Tag still refers to the unit that is later pasted.
            ZuKopierendeElemente.Add(TvBaum.SelectedNode)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim '" & Kopieraktion.ToString & "' der Organisationseinheit.", MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Private Sub OeEinfuegen(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")
        Try
            If ZuKopierendeElementeTyp = KopierElementTyp.OE Then
                Dim rvKnoteneinfuegenZulaessig = TvBaum_KnotenEinfuegenZulaessig(ZuKopierendeElemente.FirstOrDefault, TvBaum.SelectedNode, False)
                If rvKnoteneinfuegenZulaessig = False Then
                    AuswahlDialog.SingleUse(rvKnoteneinfuegenZulaessig.Message, MsgBoxStyle.Exclamation, "Einfügen")
                    Exit Sub
                End If

                rvKnoteneinfuegenZulaessig = OeKopieraktionAusfuehren()
                If rvKnoteneinfuegenZulaessig = False Then
                    Select Case Kopieraktion
                        Case KopierAktionsTyp.Kopieren
                            AuswahlDialog.SingleUse("Eine Kopie der Organisationseinheit konnte nicht erstellt werden." & vbNewLine & rvKnoteneinfuegenZulaessig.Message, MsgBoxStyle.Exclamation, "Fehler")
                        Case KopierAktionsTyp.Verschieben ' ausschneiden
                            AuswahlDialog.SingleUse("Die Organisationseinheit konnte nicht verschoben werden." & vbNewLine & rvKnoteneinfuegenZulaessig.Message, MsgBoxStyle.Exclamation, "Fehler")
                    End Select
                End If

                ' The clipboard is cleared even when the paste failed, so a retry needs a new copy
                ' or cut.
                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = KopierElementTyp.Keiner
                Kopieraktion = KopierAktionsTyp.Keiner
            Else
                NLogger.Log.Warn("ZuKopierendeElementeTyp " & ZuKopierendeElementeTyp.ToString & " hier nicht erlaubt.")
            End If


        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen der Organisationseinheit: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try

    End Sub

    Private Function OeKopieraktionAusfuehren() As ReturnValue
        NLogger.Log.Trace("")
        ' Starts as failure, so an unsupported type or action returns False with a message.
        Dim rv As ReturnValue = New ReturnValue(False, "")
        Try
            If ZuKopierendeElementeTyp = KopierElementTyp.OE Then
                Select Case Kopieraktion
                    Case KopierAktionsTyp.Kopieren
                        Dim oeZiel As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)
                        ' The position is computed from the selected target before the dialogs and
                        ' the reload.
                        Dim PositionInEbeneNeu = PositionInEbeneErmittelnFürNeuenKnoten(TvBaum.SelectedNode)
                        Dim oeZuKopieren As Organisationseinheit = DirectCast(DirectCast(ZuKopierendeElemente.FirstOrDefault, TreeNode).Tag, Organisationseinheit)

                        Dim gefBusKopieren As Boolean = False
                        If AuswahlDialog.SingleUse("Sollen alle evtl. vorhandenen Gefährdungsbeurteilungen mit kopiert werden?", New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "GefBus kopieren?") = "Ja" Then
                            gefBusKopieren = True
                        End If
                        Dim dokumenteKopieren As Boolean = False
                        If AuswahlDialog.SingleUse("Sollen alle evtl. vorhandenen Verweise auf Dokumente mit kopiert werden?", New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Dokumente kopieren?") = "Ja" Then
                            dokumenteKopieren = True
                        End If

                        If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                            ' The source is reloaded only if the target loaded, and a failure in
                            ' either one rebuilds the tree and aborts.
                            Dim rvLaden As ReturnValue = oeZiel.LadenAusDB()
                            If rvLaden = True Then rvLaden = oeZuKopieren.LadenAusDB()
                            If rvLaden = False Then
                                rv.SetValues(False, "Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvLaden.Message)
                                BaumLaden()
                                BaumAusklappen()
                                Return rv
                            End If
                        End If

                        Dim oeKopie As Organisationseinheit = oeZuKopieren.Copy(True, True, gefBusKopieren, dokumenteKopieren, False)
                        oeKopie.OrgIdVater = oeZiel.Id
                        ' Unlike a move, a copy always takes the current company's Id, whatever
                        ' the target is.
                        oeKopie.OrgIdUnternehmen = AktuellesUnternehmen.Id
                        oeKopie.PositionInEbene = PositionInEbeneNeu
                        ' The copy starts with reset creation, change and lock data, so it is not
                        ' locked by the source's lock holder.
                        oeKopie.ErstelltAm = Nothing
                        oeKopie.ErstelltDurchBenutzerId = AktuellerBenutzer.Id
                        oeKopie.GeaendertAm = Nothing
                        oeKopie.GeaendertDurchBenutzerId = AktuellerBenutzer.Id
                        oeKopie.GesperrtAm = Nothing
                        oeKopie.GesperrtDurchBenutzerId = Nothing
                        rv = oeKopie.SpeichernInDB(True)
                        BeurteilungenLadenUndAnzeigen(gefBusKopieren, True)
                        DokumenteLadenUndAnzeigen(dokumenteKopieren, False)

                    Case KopierAktionsTyp.Verschieben ' ausschneiden
                        Dim oeZiel As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)
                        Dim PositionInEbeneNeu = PositionInEbeneErmittelnFürNeuenKnoten(TvBaum.SelectedNode)
                        Dim oeAVerschieben As Organisationseinheit = DirectCast(DirectCast(ZuKopierendeElemente.FirstOrDefault, TreeNode).Tag, Organisationseinheit)

                        If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                            Dim rvLaden As ReturnValue = oeZiel.LadenAusDB()
                            If rvLaden = True Then rvLaden = oeAVerschieben.LadenAusDB()
                            If rvLaden = False Then
                                rv.SetValues(False, "Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvLaden.Message)
                                BaumLaden()
                                BaumAusklappen()
                                Return rv
                            End If
                        End If

                        oeAVerschieben.OrgIdVater = oeZiel.Id
                        ' The company id comes from the target. If the target is a company, it is
                        ' its own Id, otherwise its OrgIdUnternehmen; e.g. a target company 7
                        ' gives 7.
                        oeAVerschieben.OrgIdUnternehmen = If(oeZiel.IstUnternehmen, oeZiel.Id, oeZiel.OrgIdUnternehmen)
                        oeAVerschieben.PositionInEbene = PositionInEbeneNeu
                        oeAVerschieben.GeaendertAm = Nothing
                        oeAVerschieben.GeaendertDurchBenutzerId = AktuellerBenutzer.Id
                        rv = oeAVerschieben.SpeichernInDB(False)
                        ' Sub-units are saved only after the moved unit itself was saved
                        ' successfully.
                        If CBool(rv) = True Then
                            oeAVerschieben.OrganisationseinheitenSpeichern(True)
                        End If
                        BaumLaden()
                        BaumAusklappen()

                    Case Else
                        NLogger.Log.Warn("KopierAktionsTyp '" & Kopieraktion.ToString & "' nicht unterstützt.")
                        rv.SetValues(False, "Der KopierAktionsTyp '" & Kopieraktion.ToString & "' wird von dieser Funktion nicht unterstützt.")
                End Select
            Else
                NLogger.Log.Warn("KopierElementTyp '" & ZuKopierendeElementeTyp.ToString & "' nicht unterstützt.")
                rv.SetValues(False, "Der KopierElementTyp '" & ZuKopierendeElementeTyp.ToString & "' wird von dieser Funktion nicht unterstützt.")
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, "Fehler beim Einfügen der Organisationseinheit: " & vbCrLf & ex.Message)
        End Try
        Return rv
    End Function
#End Region


End Class
