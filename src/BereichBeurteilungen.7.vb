Partial Public Class BereichBeurteilungen
    Inherits Basiselement

    ''' <summary>
    ''' Deletes the selected unit recursively with its assessments after a permission check and
    ''' confirmation. Deleting a company also raises UnternehmenGeschlossen.
    ''' </summary>
    Private Sub OeLoeschen(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")

        Try

            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then
                NLogger.Log.Warn("TvBaum.SelectedNode.Tag nicht vorhanden")
                Exit Sub
            End If

            Dim zuLoeschendeOe As Organisationseinheit = CType(TvBaum.SelectedNode.Tag, Organisationseinheit)

            ' In the network version with fast connection, the unit is reloaded from the database
            ' so the checks and the dialog use current data. On failure the tree is rebuilt
            ' because the selected node may be outdated.
            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                Dim rvl As ReturnValue = zuLoeschendeOe.LadenAusDB()
                If rvl = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvl.Message, vbOKOnly, "")
                    BaumLaden(Nothing)
                    BaumAusklappen()
                    Exit Sub
                End If
            End If

            Dim rv As ReturnValue = BerechtigungPruefen(zuLoeschendeOe, False)
            If rv = False Then
                AuswahlDialog.SingleUse("Die Organisationseinheit kann nicht gelöscht werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                Exit Sub
            End If

            Dim msg As String = "Sind Sie sicher, dass Sie die gewählte Organisationseinheit '" & zuLoeschendeOe.Bezeichnung1 & "' " & If(Globales.JV_DEBUG_DEV, " [JV_DEBUG_DEV](ID " & zuLoeschendeOe.Id & ") ", "") & ", einschließlich evtl. darin enthaltener Beurteilungen, löschen wollen?"
            If zuLoeschendeOe.IstUnternehmen Then
                msg = "Sind Sie sicher, dass sie das GESAMTE Unternehmen '" & zuLoeschendeOe.Bezeichnung1 & "' " & If(Globales.JV_DEBUG_DEV, " [JV_DEBUG_DEV] (ID " & zuLoeschendeOe.Id & ") ", "") & "löschen wollen?"
            End If

            Dim antw As String = AuswahlDialog.SingleUse(msg, New List(Of String) From {"Ja", "Abbrechen"}, "", "Abbrechen", "Löschen?")
            ' Any answer other than "Ja", including the default "Abbrechen", cancels.
            If antw <> "Ja" Then Exit Sub

            Dim beurteilungBasiertAufBasiskatalog As Boolean = False
            For Each b As GefaehrdungsBeurteilung In zuLoeschendeOe.Gefaehrdungsbeurteilungen
                ' In Redaktion mode no base-catalogue warning is given. Otherwise the first
                ' matching assessment is enough to ask once.
                If Not Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    If b.BasiertAufBasiskatalog Then
                        beurteilungBasiertAufBasiskatalog = True
                        Exit For
                    End If
                End If
            Next

            If beurteilungBasiertAufBasiskatalog Then
                msg = "Achtung, in der Organisationseinheit ist mindestens eine Beurteilung enthalten, die auf einem obligatorischen Basiskatalog basiert. Soll sie wirklich gelöscht werden?"
                antw = AuswahlDialog.SingleUse(msg, New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Löschen")
                If antw = "Nein" Then Exit Sub
            End If

            ' No delete call comes before this point; it runs only after all confirmations.
            zuLoeschendeOe.LoeschenRekursiv()

            If zuLoeschendeOe.IstUnternehmen Then
                ' The event carries Globales.AktuellesUnternehmen.Id.
                RaiseEvent UnternehmenGeschlossen(Me, New BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs(Globales.AktuellesUnternehmen.Id))
            End If

            BaumLaden(Nothing)
            BaumAusklappen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Löschen der Organisationseinheit: " & vbNewLine & ex.Message, vbCritical, "Fehler")
        End Try
    End Sub

    Public Sub BaumKnotenNachObenVerschieben()
        NLogger.Log.Trace("")

        Try
            ' With no selection, SelectedNode is Nothing and the access throws; the exception is
            ' only logged. A first node has no PrevNode, so nothing is swapped.
            KnotenPositionTauschen(TvBaum.SelectedNode, TvBaum.SelectedNode.PrevNode)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub BaumKnotenNachUntenVerschieben()
        NLogger.Log.Trace("")

        Try
            KnotenPositionTauschen(TvBaum.SelectedNode, TvBaum.SelectedNode.NextNode)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub KnotenPositionTauschen(ByVal knotenA As TreeNode, ByVal knotenB As TreeNode)
        NLogger.Log.Trace("")

        Try

            ' A missing neighbour, as when the first node is moved up or the last is moved down,
            ' ends here without saving and without reloading the tree.
            If knotenA Is Nothing Or knotenB Is Nothing Then Exit Sub

            Dim rv As ReturnValue

            Dim oeA As Organisationseinheit = CType(knotenA.Tag, Organisationseinheit)
            Dim oeB As Organisationseinheit = CType(knotenB.Tag, Organisationseinheit)

            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                rv = oeA.LadenAusDB()
                If rv = True Then rv = oeB.LadenAusDB()

                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rv.Message, vbOKOnly, "")
                    BaumLaden(Nothing)
                    BaumAusklappen()
                    Exit Sub
                End If
            End If

            ' Permission is checked for oeA, the selected unit. Leaving here also skips the tree
            ' reload at the end.
            rv = BerechtigungPruefen(oeA, False)
            If rv = False Then
                AuswahlDialog.SingleUse("Die Organisationseinheit kann nicht verschoben werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                Exit Sub
            End If

            ' The old position of oeA is kept before it is overwritten. Example: oeA at 3 and oeB
            ' at 2 end as oeA at 2 and oeB at 3.
            Dim position As Integer = oeA.PositionInEbene
            oeA.PositionInEbene = oeB.PositionInEbene
            oeA.SpeichernInDB(False)

            oeB.PositionInEbene = position
            oeB.SpeichernInDB(False)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        ' The reload after the Try also runs when an exception was logged, so the tree shows the
        ' order stored in the database.
        BaumLaden(Nothing)
        BaumAusklappen()
    End Sub

    ''' <summary>
    ''' Collects the ids of all descendants depth first, without the node itself. Example: children
    ''' B (with child C) and D give [B, C, D]. Nothing gives an empty list; after an error, the ids
    ''' gathered so far are returned.
    ''' </summary>
    Private Function AlleIdsDerUntergeordnetenKnoten(ByVal knoten As TreeNode) As List(Of Integer)
        NLogger.Log.Trace("")
        Dim ids As New List(Of Integer)

        Try

            If knoten IsNot Nothing Then

                For Each unterknoten As TreeNode In knoten.Nodes
                    Dim unterknotenOE As Organisationseinheit = CType(unterknoten.Tag, Organisationseinheit)

                    ids.Add(unterknotenOE.Id)

                    ids.AddRange(AlleIdsDerUntergeordnetenKnoten(unterknoten))
                Next
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        Return ids
    End Function

    Private Function PositionInEbeneErmittelnFürNeuenKnoten(ByVal knoten As TreeNode) As Integer
        NLogger.Log.Trace("")
        ' Falls back to 1 when the node is Nothing, its Tag is not an Organisationseinheit or the
        ' database lookup throws.
        Dim anz As Integer = 1

        Try
            Dim untergeordneteOe As Organisationseinheit = CType(knoten.Tag, Organisationseinheit)

            anz = untergeordneteOe.PositionInEbeneErmittelnAusDatenbank()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        Return anz
    End Function

    Private Sub BuNeuAnlegen(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")

        Try
            ' Permission is checked against the current company before the selection is examined.
            ' In debug mode "Ignorieren" continues despite the failed check.
            Dim rv As ReturnValue = BerechtigungPruefen(Globales.AktuellesUnternehmen, False)
            If rv = False Then
                If Globales.JV_DEBUG_DEV Then
                    Dim antwBerechtigung As String = AuswahlDialog.SingleUse("An dieser Stelle kann keine neue Beurteilung angelegt werden. [JV_DEBUG_DEV]..." & vbNewLine & rv.Message, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Fehler")
                    If antwBerechtigung = "OK" Then
                        Exit Sub
                    End If
                Else
                    AuswahlDialog.SingleUse("An dieser Stelle kann keine neue Beurteilung angelegt werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                    Exit Sub
                End If
            End If

            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst eine Organisationseinheit, der die neue Beurteilung zugeordnet werden soll.", vbExclamation, "Auswahl erforderlich")
                Exit Sub
            End If

            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                Dim untergeordneteOe As Organisationseinheit = CType(TvBaum.SelectedNode.Tag, Organisationseinheit)
                rv = untergeordneteOe.LadenAusDB()

                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rv.Message, vbOKOnly, "")
                    BaumLaden(Nothing)
                    BaumAusklappen()
                    Exit Sub
                End If
            End If

            BeurteilungAnlegen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any earlier clipboard content. Each assessment is read fresh from the database;
    ''' ones that fail to load are reported and left out, the rest are kept.
    ''' </summary>
    Private Sub BeurteilungKopieraktionInitialisieren(aktionstyp As Globales.KopierAktionsTyp)
        NLogger.Log.Trace("")

        Try

            Dim ids As List(Of Integer) = AusgewaehlteBeurteilungenIds
            If ids Is Nothing OrElse ids.Count = 0 Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst eine Gefährdungsbeurteilung, indem Sie auf den entsprechenden Eintrag in der Liste klicken.", vbExclamation, "Auswahl erforderlich")
                Exit Sub
            End If

            If aktionstyp = Globales.KopierAktionsTyp.Verschieben Then
                ' Only cutting is checked at this point; pasting checks permission for both copy
                ' and cut.
                Dim rv As ReturnValue = BerechtigungPruefen(Nothing, True)
                If rv = False Then
                    AuswahlDialog.SingleUse("Die Gefährdungsbeurteilung kann nicht verschoben werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                    Exit Sub
                End If
            End If

            If ids.Any() Then

                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = Globales.KopierElementTyp.Keiner

                Dim idsErfolgreichGelesen As New List(Of Integer)

                For Each id As Integer In ids
                    Dim beurteilung As New GefaehrdungsBeurteilung With {
                        .Id = id
                    }

                    If beurteilung.LadenAusDB.Success = True Then
                        ZuKopierendeElemente.Add(beurteilung)
                        idsErfolgreichGelesen.Add(id)
                    Else
                        AuswahlDialog.SingleUse("Die Beurteilung mit der ID " & id & " kann aktuell weder kopiert noch verschoben werden. Bitte versuchen Sie es später noch einmal.", vbExclamation, "Fehler")
                    End If
                Next
                ' If no assessment could be loaded, the type stays Keiner and a later paste only
                ' logs a warning.
                If ZuKopierendeElemente.Any() Then
                    ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung
                    Kopieraktion = aktionstyp

                    If Globales.JV_DEBUG_DEV Then
                        Select Case Kopieraktion
                            Case Globales.KopierAktionsTyp.Kopieren
                                AuswahlDialog.SingleUse("Die Beurteilungen " & If(Globales.JV_DEBUG_DEV, " [JV_DEBUG_DEV] (IDs " & String.Join(",", idsErfolgreichGelesen.ToArray()) & ") ", "") & "werden kopiert.", vbInformation, "Kopieren")
                            Case Globales.KopierAktionsTyp.Verschieben
                                AuswahlDialog.SingleUse("Die Beurteilungen " & If(Globales.JV_DEBUG_DEV, " [JV_DEBUG_DEV] (ID " & String.Join(",", idsErfolgreichGelesen.ToArray()) & ") ", "") & "werden ausgeschnitten.", vbInformation, "Ausschneiden")
                        End Select
                    End If
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren/Ausschneiden der Beurteilung: " & vbNewLine & ex.Message, vbCritical, "Fehler")
        End Try
    End Sub

    Private Sub BeurteilungEinfuegen(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")

        Try

            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung Then

                ' Wir prüfen schon hier die Berechtigung der Organisationseinheit, da es bei Netzwerkprogrammen Nutzern unzulässigerweise möglich sein wird, Beurteilungen auszuschneiden und an einer Position einzufügen,
                ' an der sie eigentlich nicht einfügen dürfen. Diese Prüfung überspringen wir im Nachgang. Das manuell einpflegen einer GBU wird somit z.B. kein Problem mehr sein. 
                Dim berechtigung As ReturnValue = BerechtigungPruefen(Nothing, True)
                If berechtigung = False Then
                    AuswahlDialog.SingleUse("An dieser Stelle kann keine Gefährdungsbeurteilung eingefügt werden." & vbNewLine & berechtigung.Message, vbExclamation, "Fehler")
                    Exit Sub
                End If

                Dim rv As ReturnValue = BeurteilungKopieraktionAusfuehren(Nothing)
                If CBool(rv) Then
                    BeurteilungenLadenUndAnzeigen(True, True)
                Else
                    AuswahlDialog.SingleUse("Die Beurteilung konnte nicht eingefügt werden!" & vbNewLine & rv.Message, vbExclamation, "Fehler")
                End If
                ' The clipboard is reset after every paste attempt, whether it succeeded or
                ' failed. A copied or cut set can therefore be pasted only once and must be copied
                ' again for another target.
                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = Globales.KopierElementTyp.Keiner
                Kopieraktion = Globales.KopierAktionsTyp.Keiner
            Else
                NLogger.Log.Warn("ZuKopierendeElementeTyp " & ZuKopierendeElementeTyp.ToString & " hier nicht erlaubt.")
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen der Beurteilung: " & vbNewLine & ex.Message, vbCritical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Copies or moves the clipboard assessments into the target unit. Returns success with a count
    ''' message, or False.
    ''' </summary>
    Private Function BeurteilungKopieraktionAusfuehren(Optional ByVal zielKnoten As TreeNode = Nothing) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False, "")

        ' Without a target the selected node is used; its Tag must be an Organisationseinheit.
        If zielKnoten Is Nothing Then zielKnoten = TvBaum.SelectedNode

        Try

            Select Case ZuKopierendeElementeTyp
                Case Globales.KopierElementTyp.Beurteilung

                    Select Case Kopieraktion
                        Case Globales.KopierAktionsTyp.Verschieben

                            Dim zieloe As Organisationseinheit = CType(zielKnoten.Tag, Organisationseinheit)
                            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                                Dim rvl As ReturnValue = zieloe.LadenAusDB()
                                If Not rvl.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvl.Message, vbOKOnly, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    ' Returns the initial result, which is still False with an
                                    ' empty message. BeurteilungEinfuegen then shows its own
                                    ' failure dialog after this one.
                                    Return rv
                                End If
                            End If

                            Dim anzahl As Integer = 0

                            For Each beurteilungsobj In ZuKopierendeElemente
                                ' The counter is raised before saving, so it numbers the current
                                ' item. With 3 items and a failure at the second, 2 < 3 and the
                                ' notice about aborting the rest is added.
                                anzahl += 1
                                Dim beurteilung As GefaehrdungsBeurteilung = CType(beurteilungsobj, GefaehrdungsBeurteilung)

                                beurteilung.OrgId = zieloe.Id

                                beurteilung.GeaendertAm = Nothing
                                beurteilung.GeaendertDurchBenutzerId = Globales.AktuellerBenutzer.Id

                                Dim rvl As ReturnValue = beurteilung.SpeichernInDB(False)
                                If Not rvl.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Verschieben der Beurteilung. " & rvl.Message & If(anzahl < ZuKopierendeElemente.Count, vbNewLine & "Der Vorgang wird für die weiteren Beurteilungen abgebrochen", ""), vbCritical, "")

                                    BaumLaden(Nothing)
                                    BaumAusklappen()

                                    ' Nothing is undone here: assessments saved before the failing
                                    ' one stay in the target unit.
                                    Return rv
                                End If
                            Next

                            rv.SetValues(True, anzahl & " Beurteilung(en) verschoben.")
                        Case Globales.KopierAktionsTyp.Kopieren

                            Dim zieloe As Organisationseinheit = CType(zielKnoten.Tag, Organisationseinheit)
                            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                                Dim rvl As ReturnValue = zieloe.LadenAusDB()
                                If Not rvl.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvl.Message, vbOKOnly, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return rv
                                End If
                            End If

                            Dim anzahl As Integer = 0

                            For Each beurteilungsobj In ZuKopierendeElemente
                                anzahl += 1
                                Dim beurteilung As GefaehrdungsBeurteilung = CType(beurteilungsobj, GefaehrdungsBeurteilung)

                                Dim beurteilungKopie As GefaehrdungsBeurteilung

                                beurteilungKopie = beurteilung.Copy(True)

                                ' The prefix is added only when pasting into the unit the source
                                ' already belongs to. Copies into another unit keep the original
                                ' title.
                                If beurteilung.OrgId = zieloe.Id Then beurteilungKopie.Bezeichnung = "Kopie von " & beurteilungKopie.Bezeichnung

                                beurteilungKopie.OrgId = zieloe.Id

                                ' The copy is recorded as created and changed by the current user.
                                ' Its lock fields are cleared and its catalogue version link is
                                ' dropped.
                                beurteilungKopie.ErstelltAm = Nothing
                                beurteilungKopie.ErstelltDurchBenutzerId = Globales.AktuellerBenutzer.Id

                                beurteilungKopie.GeaendertAm = Nothing
                                beurteilungKopie.GeaendertDurchBenutzerId = Globales.AktuellerBenutzer.Id

                                beurteilungKopie.GesperrtAm = Nothing
                                beurteilungKopie.GesperrtDurchBenutzerId = Nothing

                                beurteilungKopie.KatalogVersionId = Nothing


                                Dim rvl As ReturnValue = beurteilungKopie.SpeichernInDB(True)
                                If Not rvl.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Kopieren der Beurteilung. " & rvl.Message & If(anzahl < ZuKopierendeElemente.Count, vbNewLine & "Der Vorgang wird für die weiteren Beurteilungen abgebrochen", ""), vbCritical, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return rv
                                End If
                            Next

                            rv.SetValues(True, anzahl & " Beurteilung(en) kopiert.")
                        Case Else
                            rv.SetValues(False, "KopierAktionsTyp '" & Kopieraktion.ToString & "' nicht unterstützt.")
                            NLogger.Log.Warn(rv.Message)
                    End Select
                Case Else
                    rv.SetValues(False, "KopierElementTyp '" & ZuKopierendeElementeTyp.ToString & "' nicht unterstützt.")
                    NLogger.Log.Warn(rv.Message)
            End Select
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        Finally
            ' The list is emptied on every path, including early returns and exceptions.
            ' BeurteilungEinfuegen additionally resets the element and action type.
            ZuKopierendeElemente.Clear()
        End Try

        Return rv
    End Function

    Private Sub BeurteilungLoeschen(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")

        Try
            Dim beurteilungIds As List(Of Integer) = AusgewaehlteBeurteilungenIds

            If beurteilungIds Is Nothing OrElse beurteilungIds.Count = 0 Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst eine Gefährdungsbeurteilung, indem Sie auf den entsprechenden Eintrag in der Liste klicken.", vbExclamation, "Auswahl erforderlich")
                Exit Sub
            End If

            Dim rv As ReturnValue = BerechtigungPruefen(Nothing, True)
            If rv = False Then
                If Globales.JV_DEBUG_DEV Then
                    Dim antwBerechtigung As String = AuswahlDialog.SingleUse("Die Gefährdungsbeurteilung kann nicht gelöscht werden. [JV_DEBUG_DEV](Ignorieren Option)" & vbNewLine & rv.Message, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Fehler")
                    If antwBerechtigung = "OK" Then
                        Exit Sub
                    End If
                Else
                    AuswahlDialog.SingleUse("Die Gefährdungsbeurteilung kann nicht gelöscht werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                    Exit Sub
                End If
            End If

            ' With one selected assessment it is loaded only to name it in the question. If that
            ' load fails, the question omits the name.
            Dim nachr As String = ""
            Select Case beurteilungIds.Count
                Case 0
                    Exit Sub
                Case 1
                    Dim beurteilung = New GefaehrdungsBeurteilung With {
                        .Id = beurteilungIds(0)
                    }
                    If beurteilung.LadenAusDB.Success Then
                        nachr = "Soll die Beurteilung '" & beurteilung.Bezeichnung & "' " & If(Globales.JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & beurteilung.Id & ") ", "") & "wirklich gelöscht werden?"

                    Else
                        nachr = "Soll die Beurteilung " & If(Globales.JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & beurteilung.Id & ") ", "") & "wirklich gelöscht werden?"
                    End If
                Case Else
                    nachr = "Sollen die " & beurteilungIds.Count & " Beurteilungen wirklich gelöscht werden?"
            End Select

            Dim antw As String = AuswahlDialog.SingleUse(nachr, New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen")
            If antw = "Abbrechen" Then Exit Sub

            ' This loop only collects. Nothing is deleted until every selected assessment has been
            ' checked, so aborting inside it leaves all of them intact.
            Dim zuLoeschendeElemente As New List(Of GefaehrdungsBeurteilung)

            For Each beurteilungId As Integer In beurteilungIds

                Dim beurteilung = New GefaehrdungsBeurteilung With {
                    .Id = beurteilungId
                }
                If beurteilung.LadenAusDB.Success Then

                    If Not Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        If beurteilung.BasiertAufBasiskatalog Then
                            nachr = "Die Beurteilung '" & beurteilung.Bezeichnung & "' basiert auf einem obligatorischen Basiskatalog. Soll sie wirklich gelöscht werden?"
                            antw = AuswahlDialog.SingleUse(nachr, New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Löschen")
                            ' "Nein" skips just this assessment; the others are still processed.
                            If antw = "Nein" Then Continue For
                        End If
                    End If

                    zuLoeschendeElemente.Add(beurteilung)
                Else

                    ' Wenn mehrere Elemente enthalten sind
                    If beurteilungIds.Count > 1 Then
                        antw = AuswahlDialog.SingleUse("Eine der Beurteilungen kann momentan nicht gelöscht werden. Vorgang für weitere Beurteilungen fortsetzen?", New List(Of String) From {"Fortsetzen", "Abbrechen"}, "Fortsetzen", "Abbrechen", "Löschen")
                        If antw <> "Abbrechen" Then Continue For
                        Exit Sub
                    End If
                    ' With a single selection, a load failure ends the whole action.
                    AuswahlDialog.SingleUse("Die Beurteilung kann momentan nicht gelöscht werden. Bitte versuchen Sie es später noch einmal.", vbExclamation, "Löschen")
                    Exit Sub
                End If
            Next

            Dim anzahlAnBeurteilungen As Integer = 0
            Dim anzahlAnNichtGeloeschtenBeurteilungen As Integer = 0

            ' Failures are counted. "Abbrechen" stops the remaining deletions, while those already
            ' deleted stay deleted.
            For Each beurteilung As GefaehrdungsBeurteilung In zuLoeschendeElemente

                Dim rvl As ReturnValue = beurteilung.LoeschenInDB()

                If Not rvl Then
                    anzahlAnNichtGeloeschtenBeurteilungen += 1
                    antw = AuswahlDialog.SingleUse("Die Beurteilung '" & beurteilung.Bezeichnung & "' konnte nicht gelöscht werden." & vbNewLine & rvl.Message & vbNewLine & "Vorgang für weitere Beurteilung fortsetzen?", New List(Of String) From {"Fortsetzen", "Abbrechen"}, "Fortsetzen", "Abbrechen", "Löschen")
                    If antw <> "Abbrechen" Then Continue For
                    Exit For
                End If

                anzahlAnBeurteilungen += 1

            Next

            ' Example: 4 are collected, one fails and the user continues, so 3 are deleted and the
            ' message reports "1 der 4".
            If anzahlAnBeurteilungen > 0 Then

                Dim msg As String = ""

                If zuLoeschendeElemente.Count = 1 Then
                    msg = "Die Beurteilung wurde gelöscht."
                Else
                    msg = "Die Beurteilungen wurden gelöscht."
                    If anzahlAnNichtGeloeschtenBeurteilungen > 0 Then msg &= vbNewLine & anzahlAnNichtGeloeschtenBeurteilungen & " der " & zuLoeschendeElemente.Count & " Beurteilungen konnten dabei nicht gelöscht werden."
                End If

                AuswahlDialog.SingleUse(msg, vbInformation, "Löschen")
            End If

            ' The list is reloaded even when nothing was deleted.
            BeurteilungenLadenUndAnzeigen(True, True)

        Catch ex As Exception
            NLogger.Log.Error(ex)

            AuswahlDialog.SingleUse("Fehler beim Löschen der Beurteilung: " & vbNewLine & ex.Message, vbCritical, "Fehler")
        End Try
    End Sub


End Class
