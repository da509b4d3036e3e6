''' <summary>
''' Runs the first-time setup wizard step where a new company gets its initial risk assessments,
''' either by copying a stored pattern company for the chosen branch or by generating assessments
''' from the active catalogs. Picking a branch in CboBranchen fills CboBranchenMuster from
''' MusterListe, and picking a pattern previews its tree in Hauptfenster.BereichBeurteilungen1. The
''' Weiter button then copies or builds the data and swaps this panel for ZusatzkatalogAuswahl. When
''' ZusatzkatalogAuswahl raises AuswahlFertig, the area is reset and the assessments list is shown.
''' AuswahlInitialisiert is cleared while combo data sources are rebound so that the
''' SelectedIndexChanged handlers ignore the events raised by the rebinding.
''' </summary>
Public Class BereichBeurteilungenMusterauswahl
    Inherits Basiselement

    Private Property AuswahlInitialisiert As Boolean = False
    Private Property IstInitialisiert As Boolean = False
    Private Property MusterListe As List(Of Organisationseinheit)

    ''' <summary>
    ''' On the first call this resets the labels and buttons, loads MusterListe, prepares the
    ''' supplementary catalog panel, fills both lists and attaches the event handlers, then sets
    ''' IstInitialisiert. Later calls only reload the branch list and the catalog list, so handlers
    ''' are never attached twice. MusterListe is read from the database only on the first call, so
    ''' patterns added later do not appear in the selection until a new instance is created.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then
                Me.Init()

                LblWeiterInfo.Text = ""

                MusterListe = Organisationseinheit.ListeLadenAusDB(0, 1, False, False)

                BtnWeiter.Visible = False
                BtnMusterAusBranchenkatalog.Visible = False
                ' The button that builds a pattern from the branch catalog structure is shown only
                ' in the developer build flag.
                If JV_DEBUG_DEV Then BtnMusterAusBranchenkatalog.Visible = True

                MusterAuswahl.Visible = True
                ZusatzkatalogAuswahl.Visible = False

                ZusatzkatalogAuswahl.Initialisieren()

                BranchenAuswahlLaden()
                ZusatzkatalogAuswahl.KatalogAuswahlLaden()

                ' Handlers are attached after the first BranchenAuswahlLaden, so the
                ' SelectedIndexChanged raised by the initial binding reaches no handler at all.
                AddHandlers()

                IstInitialisiert = True
            Else
                BranchenAuswahlLaden()
                ZusatzkatalogAuswahl.KatalogAuswahlLaden()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called once from Initialisieren. Both combo handlers call Select afterwards so focus returns
    ''' to the combo after the handler has shown or hidden other controls.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        AddHandler CboBranchen.SelectedIndexChanged, Sub()
                                                         BrancheWaehlen()
                                                         CboBranchen.Select()
                                                     End Sub
        AddHandler CboBranchenMuster.SelectedIndexChanged, Sub()
                                                               MusterWaehlen()
                                                               CboBranchenMuster.Select()
                                                           End Sub

        AddHandler BtnWeiter.MouseClick, AddressOf UnternehmenAnlegenWieAusgewaehlt
        ' MouseClick does not fire for keyboard activation, so Enter on the button
        ' is handled here to start the same action.
        AddHandler BtnWeiter.KeyUp, Sub(sender, e) If e.KeyValue = Keys.Enter Then UnternehmenAnlegenWieAusgewaehlt()
        AddHandler BtnMusterAusBranchenkatalog.Click, AddressOf TEST_UnternehmenAusKatalogstrukturErstellen

        ' ZusatzkatalogAuswahl raises AuswahlFertig when the user finishes choosing supplementary
        ' catalogs, which closes the whole selection flow.
        AddHandler ZusatzkatalogAuswahl.AuswahlFertig, AddressOf ZusatzkatalogAuswahlFertigstellen

        AddHandler Me.VisibleChanged, Sub()
                                          If Me.Visible = True Then
                                              If Globales.AktuellesUnternehmen.Organisationseinheiten.Any = False Then
                                              End If
                                          End If

                                      End Sub
    End Sub


    ''' <summary>
    ''' Builds the branch list from the active branches, excluding Keine and Sonstige, sorted by
    ''' their description text. A placeholder with value -1 is put first and Sonstige with value 999
    ''' is appended after sorting, so it always stays last. Index 0 is selected, so the list starts
    ''' on the placeholder and the pattern combo is hidden until a real branch is chosen.
    ''' </summary>
    Public Sub BranchenAuswahlLaden()
        NLogger.Log.Trace("")
        Try
            ' Binding a new DataSource and setting SelectedIndex raise SelectedIndexChanged; with
            ' the flag cleared, BrancheWaehlen only hides the dependent controls and returns.
            AuswahlInitialisiert = False

            Dim fullList = New List(Of KeyValuePair(Of String, Integer))

            For Each br In Globales.BranchenAktiv()
                If br <> Globales.Branche.Keine And br <> Globales.Branche.Sonstige Then
                    fullList.Add(New KeyValuePair(Of String, Integer)(br.ToDescription, CInt(br)))
                End If
            Next

            fullList = fullList.OrderBy(Function(d) d.Key).ToList

            fullList.Insert(0, New KeyValuePair(Of String, Integer)("--- Branche auswählen ---", -1))

            fullList.Add(New KeyValuePair(Of String, Integer)(Branche.Sonstige.ToDescription, 999))

            CboBranchen.DisplayMember = "Key"
            CboBranchen.ValueMember = "Value"

            CboBranchen.DataSource = New BindingSource(fullList, Nothing)

            CboBranchen.SelectedIndex = 0
            CboBranchenMuster.Visible = False

            AuswahlInitialisiert = True

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Die Branchen konnten nicht geladen werden", MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' Fills CboBranchenMuster with the active patterns of the given branch, keyed by their name
    ''' and carrying their Id as value. A placeholder (-1) comes first and a "start without pattern"
    ''' entry (0) comes last. For brancheId 0 or less the combo is left unchanged. The entry count
    ''' is what BrancheWaehlen uses to decide whether to show the combo and evaluate the selection
    ''' at once.
    ''' </summary>
    Public Sub BranchenMusterAuswahlLaden(brancheId As Integer)
        NLogger.Log.Trace("")
        Try
            AuswahlInitialisiert = False

            If brancheId > 0 Then ' 0 = keine Branche ausgewählt

                Dim keyListe As New Dictionary(Of String, Integer) From {{"--- Musterunternehmen auswählen ---", -1}}


                For Each org In MusterListe
                    If org.IstMuster = True AndAlso org.AktivStatus = Globales.AktivStatus.Aktuell AndAlso org.BrancheCode.HasValue Then
                        If org.BrancheCode = brancheId Then
                            ' Dictionary keys must be unique, so a second pattern with the same
                            ' name gets its Id appended. Example: patterns "Bäckerei" with Id 12
                            ' and Id 15 become "Bäckerei" → 12 and "Bäckerei [ID 15]" → 15.
                            If keyListe.Keys.Contains(org.Bezeichnung1) Then
                                Dim erweiterterName = org.Bezeichnung1 & " [ID " & org.Id & "]"
                                NLogger.Log.Warn("Doppeltes Muster '" & erweiterterName & "' im Dictionary.")
                                If keyListe.Keys.Contains(erweiterterName) = False Then
                                    keyListe.Add(erweiterterName, org.Id)
                                End If
                            Else
                                keyListe.Add(org.Bezeichnung1, org.Id)
                            End If
                        End If
                    End If
                Next

                keyListe.Add("Ohne Musterunternehmen starten", 0)

                ' A count of 2 means only the placeholder and the "without pattern" entry exist.
                ' The list is then reduced to a single entry with value 0, so selecting it leads
                ' straight to the fresh-start path in MusterWaehlen.
                If keyListe.Count = 2 Then
                    keyListe.Clear()
                    keyListe.Add("Momentan kein Muster verfügbar", 0)
                End If

                CboBranchenMuster.DisplayMember = "Key"
                CboBranchenMuster.ValueMember = "Value"

                CboBranchenMuster.DataSource = New BindingSource(keyListe, Nothing)

                CboBranchenMuster.SelectedIndex = 0

            End If

            AuswahlInitialisiert = True

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Die Branchen konnten nicht geladen werden", MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the branch selection changes. It first hides the pattern combo, info label and
    ''' Weiter button and clears the tree preview. Then it writes the chosen branch code into the
    ''' current company, or clears it when the placeholder is selected.
    ''' </summary>
    Private Sub BrancheWaehlen()
        NLogger.Log.Trace("")
        Try
            Me.LblWeiterInfo.Text = ""
            Me.CboBranchenMuster.Visible = False
            Me.BtnWeiter.Visible = False

            If Not AuswahlInitialisiert Then Return

            MusterAnzeigen(0)

            If Me.Visible AndAlso AktuellesUnternehmen IsNot Nothing AndAlso Not IsNothing(CboBranchen.SelectedItem) Then

                If CboBranchen.SelectedValue Is Nothing OrElse CboBranchen.SelectedValue < 0 Then

                    Globales.AktuellesUnternehmen.BrancheCode = Nothing

                Else
                    ' The branch code is stored on the company immediately, before any pattern is
                    ' chosen or anything is saved.
                    Globales.AktuellesUnternehmen.BrancheCode = CboBranchen.SelectedValue

                    BranchenMusterAuswahlLaden(CboBranchen.SelectedValue)

                    ' The count reflects the list just built by BranchenMusterAuswahlLaden. One
                    ' entry ("no pattern available", value 0) is shown and evaluated at once, so
                    ' the fresh-start text and Weiter appear. Three entries (placeholder, one
                    ' pattern, "without pattern") are also evaluated, but index 0 holds the
                    ' placeholder, so Weiter stays hidden. With more entries the combo is only
                    ' shown and the user must choose. A count of 2 cannot occur, because that list
                    ' is reduced to one entry.
                    Select Case CboBranchenMuster.Items.Count
                        Case Is <= 1
                            CboBranchenMuster.Visible = True
                            MusterWaehlen()

                        Case 3
                            CboBranchenMuster.Visible = True
                            MusterWaehlen()

                        Case Is > 3
                            CboBranchenMuster.Visible = True

                    End Select
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Interprets the selected pattern value: -1 is the placeholder, 0 is a start without a
    ''' pattern, and any positive value is a pattern Id. The method sets Globales.WizardmitMuster,
    ''' the tree preview, the explanation text and the visibility of Weiter to match. Weiter is
    ''' visible only for 0 or a positive value.
    ''' </summary>
    Private Sub MusterWaehlen()
        NLogger.Log.Trace("")
        Try
            If Not AuswahlInitialisiert Then Return

            If Me.Visible AndAlso AktuellesUnternehmen IsNot Nothing AndAlso Not IsNothing(CboBranchenMuster.SelectedItem) Then

                If CboBranchenMuster.SelectedValue Is Nothing OrElse CboBranchenMuster.SelectedValue < 0 Then
                    'No muster: Do nothing, stay in this part
                    MusterAnzeigen(0)
                    Globales.WizardmitMuster = False
                    LblWeiterInfo.Text = ""
                    BtnWeiter.Visible = False

                ElseIf CboBranchenMuster.SelectedValue = 0 Then
                    ' None selected: set flag and prepare fresh start
                    Globales.WizardmitMuster = False
                    MusterAnzeigen(0)
                    LblWeiterInfo.Text = "Sie bauen die Organisationsstruktur komplett selbst auf." & vbCrLf & vbCrLf & "Es werden automatisch Beurteilungen angelegt," & vbCrLf & "basierend auf den obligatorischen Basiskatalogen."
                    BtnWeiter.Visible = True
                Else
                    'Muster selected: Load and offer
                    'Vorbereitung WizardmitMuster
                    Globales.WizardmitMuster = True
                    MusterAnzeigen(CboBranchenMuster.SelectedValue)
                    LblWeiterInfo.Text = "Die Organisationsstruktur kann jederzeit angepasst werden." & vbCrLf & vbCrLf & "Sie erhalten speziell für dieses Muster angelegte Beurteilungen," & vbCrLf & "basierend auf den hinterlegten Katalogen."
                    BtnWeiter.Visible = True
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Shows the pattern's organisation tree in the assessments area as a preview. A musterId below
    ''' 1, or an Id that loads no pattern, shows the tree without an organisation unit. The wait
    ''' cursor is reset in Finally, so it is also restored on an error.
    ''' </summary>
    Private Sub MusterAnzeigen(musterId As Integer)
        NLogger.Log.Trace("")
        Try
            Cursor = Cursors.WaitCursor


            If musterId < 1 Then
                Hauptfenster.BereichBeurteilungen1.BaumLaden(Nothing)
                Hauptfenster.BereichBeurteilungen1.BaumAusklappen()
                Hauptfenster.BereichBeurteilungen1.LblHinweisBaum.Visible = False
                Return
            End If

            Dim muster = New Organisationseinheit(musterId)
            If muster IsNot Nothing AndAlso muster.Id > 0 Then
                Hauptfenster.BereichBeurteilungen1.BaumLaden(muster)


                ' The root node is renamed to the current company's name, so the preview looks
                ' like the company that will result from copying.
                Hauptfenster.BereichBeurteilungen1.TvBaum.Nodes(0).Text = Globales.AktuellesUnternehmen.Bezeichnung1
                ' IstGeladen is cleared only while the tree is expanded and set again afterwards,
                ' so code in the assessments area that checks this flag treats the expansion as
                ' part of loading.
                Hauptfenster.BereichBeurteilungen1.IstGeladen = False
                Hauptfenster.BereichBeurteilungen1.BaumAusklappen()
                Hauptfenster.BereichBeurteilungen1.IstGeladen = True
            Else
                Hauptfenster.BereichBeurteilungen1.BaumLaden(Nothing)
                Hauptfenster.BereichBeurteilungen1.BaumAusklappen()
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Handler for Weiter, by mouse or by Enter. Both combos need a selected item. Only a branch
    ''' value above 0 does anything. A positive pattern value copies the pattern company. A value of
    ''' 0 or less builds assessments from the base and branch catalogs instead. Either way the
    ''' supplementary catalog panel follows.
    ''' </summary>
    Private Sub UnternehmenAnlegenWieAusgewaehlt()
        NLogger.Log.Trace("")
        Try
            If IsNothing(CboBranchen.SelectedItem) Then
                AuswahlDialog.SingleUse("Bitte wählen Sie eine Branche für das Unternehmen, damit ein branchenspezifisches Musterunternehmen geladen werden kann.", MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                CboBranchen.Select()
                Exit Sub
            End If

            If IsNothing(CboBranchenMuster.SelectedItem) Then
                AuswahlDialog.SingleUse("Bitte wählen Sie ein Muster aus.", MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                CboBranchen.Select()
                Exit Sub
            End If

            ' When the placeholder branch (-1) is selected, the method ends here without a
            ' message.
            If CboBranchen.SelectedValue > 0 Then
                If CboBranchenMuster.SelectedValue > 0 Then
                    UnternehmenAusMusterunternehmenKopieren()
                    ZusatzkatalogAuswahlStarten()
                Else

                    UnternehmenMitBeurteilungenAusKatalogenBestuecken(True, False)
                    ZusatzkatalogAuswahlStarten()
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the selected pattern company into the current company. It sets the branch code, loads
    ''' the pattern by Id, and appends the copied organisation units and assessments to the current
    ''' company before saving it with True. If the Id loads no pattern, the user can cancel, or
    ''' choose "Ja" to save the company with its branch code only.
    ''' </summary>
    Private Sub UnternehmenAusMusterunternehmenKopieren()
        NLogger.Log.Trace("")
        Try

            If AktuellesUnternehmen IsNot Nothing Then
                If CboBranchen.Items.Count = 0 Then
                    ' nix
                Else
                    Globales.AktuellesUnternehmen.BrancheCode = CboBranchen.SelectedValue

                    Cursor = Cursors.WaitCursor

                    Dim musterToCopy = New Organisationseinheit(CInt(CboBranchenMuster.SelectedValue))

                    If musterToCopy Is Nothing OrElse musterToCopy.Id <= 0 Then
                        If AuswahlDialog.SingleUse("Es ist aktuell kein Musterunternehmen für die gewählte Branche verfügbar. Möchten Sie ein leeres Unternehmen mit Basis-Katalogen?",
                                                   New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Kein Muster gefunden") <> "Ja" Then
                            Exit Sub
                        Else
                            Globales.AktuellesUnternehmen.SpeichernInDB(False)
                        End If
                    Else

                        ' The copy's organisation units and assessments are moved into the current
                        ' company's collections. Nothing is stored until the SpeichernInDB call
                        ' that follows.
                        Dim kopieOrg = musterToCopy.Copy(True, True, True, True, False)

                        Globales.AktuellesUnternehmen.Organisationseinheiten.AddRange(kopieOrg.Organisationseinheiten)
                        Globales.AktuellesUnternehmen.Gefaehrdungsbeurteilungen.AddRange(kopieOrg.Gefaehrdungsbeurteilungen)

                        Globales.AktuellesUnternehmen.SpeichernInDB(True)

                    End If
                End If
            Else
                NLogger.Log.Warn("AktuellesUnternehmen oder Branchenauswahl ist nothing.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Creates assessments from the active base and general catalogs and, when requested, from the
    ''' active branch catalogs of the selected branch. If the branch list is empty or the
    ''' placeholder (-1) is chosen, branch catalogs are skipped. The returned value is successful
    ''' once the company has been saved, even when importing catalogs reported problems; those
    ''' problems are only shown to the user in a dialog.
    ''' </summary>
    Private Function UnternehmenMitBeurteilungenAusKatalogenBestuecken(branchenkatalogeImportieren As Boolean, branchekatalogeFehlenMeldung As Boolean) As ReturnValue
        'Populating Gefbus from Katalogs
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(False, "")
        Try

            ' An empty branch list disables the branch catalog part but still goes on to import
            ' base catalogs; a branch list with nothing selected stops before anything is saved.
            If CboBranchen.Items.Count = 0 Then
                branchenkatalogeImportieren = False
                branchekatalogeFehlenMeldung = False
            ElseIf IsNothing(CboBranchen.SelectedItem) OrElse CboBranchen.SelectedValue Is Nothing Then
                AuswahlDialog.SingleUse("Bitte wählen Sie eine Branche für das Unternehmen, damit branchenspezifische Gefährdungskataloge geladen werden können.", MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                CboBranchen.Select()
                Return result
            End If

            If CboBranchen.SelectedValue <= 0 Then
                branchenkatalogeImportieren = False
                branchekatalogeFehlenMeldung = False
            End If

            Cursor = Cursors.WaitCursor

            ' The selected value is written even when it is the placeholder -1, because only the
            ' import flags were switched off above.
            AktuellesUnternehmen.BrancheCode = CboBranchen.SelectedValue

            ' The company is saved before any assessment is created, and nothing further happens
            ' if that save fails.
            result = Globales.AktuellesUnternehmen.SpeichernInDB(False)
            If result = True Then

                Dim katalogAuswahlResult As New ReturnValue(True, "")

                Dim l As New List(Of Katalog)
                Dim bl As New List(Of Katalog)

                Dim fbl As List(Of Katalog)

                ' Branch catalogs must be current, of type Branche, and match the selected branch
                ' value exactly, so Sonstige (999) only finds catalogs stored with that value.
                If branchenkatalogeImportieren Then

                    'Branchenmuster hinzufügen
                    Dim bl2 = Katalog.Kataloge.Where(Function(kk) kk.AktivStatus = Globales.AktivStatus.Aktuell _
                                                      And (kk.KatalogTyp = Globales.KatalogTyp.Branche _
                                                      And kk.Branche = CboBranchen.SelectedValue)).ToList
                    For Each k In bl2
                        bl.Add(k)
                    Next

                    If bl.Count = 0 And branchekatalogeFehlenMeldung Then
                        katalogAuswahlResult.SetValues(False, "Es sind aktuell keine Branchen-Kataloge für die gewählte Branche verfügbar. Sie erhalten ein Unternehmen mit Basis-Katalogen.")

                    End If

                End If

                '---------------------------------------------------------
                'Hinzufügen der Basis-Kataloge
                fbl = New List(Of Katalog)
                For Each k In Katalog.Kataloge.Where(Function(kk) kk.AktivStatus = Globales.AktivStatus.Aktuell And (kk.KatalogTyp = Globales.KatalogTyp.Basis Or kk.KatalogTyp = Globales.KatalogTyp.Allgemein)).ToList
                    fbl.Add(k)
                Next

                ' SetValues overwrites any earlier message, and the import result assigned below
                ' replaces it again. A message from this block or the branch block therefore
                ' reaches the dialog only when both lists are empty, in which case the combined
                ' message below is the one shown.
                If fbl.Count = 0 Then
                    katalogAuswahlResult.SetValues(False, "Es sind aktuell keine Basis-Kataloge verfügbar. Sie erhalten ein Unternehmen ohne Basiskataloge.")
                End If

                '---------------------------------------------------------
                If bl.Count = 0 And fbl.Count = 0 Then
                    katalogAuswahlResult.SetValues(False, "Es sind aktuell keine Kataloge verfügbar. Sie erhalten ein Unternehmen ohne Kataloge.")
                Else
                    ' Base catalogs are imported before branch catalogs, so their assessments are
                    ' created first.
                    l.AddRange(fbl)
                    l.AddRange(bl)

                    katalogAuswahlResult = KatalogeAlsGefbuImportieren(l, Nothing)
                End If


                If katalogAuswahlResult = False Then
                    AuswahlDialog.SingleUse(katalogAuswahlResult.Message, MsgBoxStyle.Exclamation, "Information")
                End If
                result.Success = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anlegen der Beurteilungs-Kataloge!" & vbCrLf + ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            Cursor = Cursors.Default
        End Try
        Return result

    End Function
    ''' <summary>
    ''' Turns each catalog's current version into one saved assessment for oe, or for the current
    ''' company when oe is Nothing, with one row per catalog row. A catalog without a current
    ''' version, or one whose version has no rows, is skipped and noted. The result starts
    ''' successful and turns false on any skip or failure, while its message collects one line per
    ''' problem. Example: with three catalogs, one of them without a version, two assessments are
    ''' created, Success is False and the message has one line.
    ''' </summary>
    Public Shared Function KatalogeAlsGefbuImportieren(katalogListe As List(Of Katalog), Optional oe As Organisationseinheit = Nothing)

        NLogger.Log.Trace("")
        Dim result As New ReturnValue(True, "")
        Try
            For Each kat In katalogListe
                Dim katalogName = ""
                Try
                    katalogName = kat.Bezeichnung

                    If kat.KatalogVersionAktuell Is Nothing OrElse kat.KatalogVersionAktuell.Id = 0 Then
                        result.Success = False
                        result.Message &= "Keine aktuelle Version des Katalogs '" & katalogName & "' gefunden. Der Katalog wurde übersprungen." & vbCrLf
                        Continue For
                    ElseIf kat.KatalogVersionAktuell.KatalogZeilen Is Nothing OrElse kat.KatalogVersionAktuell.KatalogZeilen.Count = 0 Then
                        result.Success = False
                        result.Message &= "Keine Zeilen in der aktuellen Version des Katalogs '" & katalogName & "'. Der Katalog wurde übersprungen." & vbCrLf
                        Continue For
                    End If

                    ' oe is reassigned here, so the first usable catalog fixes the target unit for
                    ' all later catalogs in the list.
                    If oe Is Nothing Then oe = Globales.AktuellesUnternehmen


                    Dim gbur = (New GefaehrdungsBeurteilung() With {.OrgId = oe.Id,
                                                                    .KatalogVersionId = kat.KatalogVersionAktuell.Id})

                    Select Case kat.KatalogTyp
                        Case KatalogTyp.Basis
                            gbur.Bezeichnung = katalogName
                        Case KatalogTyp.Branche
                            ' Assessments from branch catalogs get " - allgemein" appended, so
                            ' they can be told apart from base catalog assessments with similar
                            ' names.
                            gbur.Bezeichnung = katalogName & " - allgemein"
                        Case Else
                            gbur.Bezeichnung = katalogName
                    End Select

                    ' The branch BuehnenUndStudios gets risk matrix code 2; every other branch
                    ' gets 1.
                    If oe.Branche = Branche.BuehnenUndStudios Then
                        gbur.RisikoMatrixCode = 2
                    Else
                        gbur.RisikoMatrixCode = 1
                    End If

                    ' Only in editorial mode does the assessment record the creation time and the
                    ' catalog version number, and Stand is set to that version.
                    If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                        gbur.ErgaenzendeAngaben = "Automatisch erstellt am " & Now.ToString("dd.MM.yyyy  HH:mm") & " aus Katalog-Version " & kat.KatalogVersionAktuell.VersionsNummer & "."
                        gbur.Stand = kat.KatalogVersionAktuell.VersionsNummer
                    End If

                    gbur.ErstelltDurchBenutzerId = AktuellerBenutzer.Id

                    ' The assessment header is saved first. Rows are attached only after that save
                    ' succeeds and are then saved with the second call, so a failed header leaves
                    ' no orphan rows.
                    Dim r = gbur.SpeichernInDB(False)
                    If r.Success Then
                        Try
                            Dim r2 = New ReturnValue(False, "")
                            'Basiskataloge doppeln
                            For Each kz In kat.KatalogVersionAktuell.KatalogZeilen
                                Dim gbz As New GefaehrdungsZeile(kz)
                                ' Rows copied from a Basis catalog are marked as base rows; rows
                                ' from other catalog types keep the default.
                                If kat.KatalogTyp = KatalogTyp.Basis Then
                                    gbz.IstBasiszeile = True
                                End If
                                gbur.GefaehrdungsZeilen.Add(gbz)
                            Next

                            r2 = gbur.SpeichernInDB(True)
                            If Not r2.Success Then
                                result.Success = False
                                result.Message &= "Fehler beim Eintragen der Gefährdungszeilen in Beurteilung '" & gbur.Bezeichnung & "': " & r2.Message & vbCrLf
                            End If
                        Catch ex As Exception
                            ' A failure while adding rows is recorded and the loop goes on with
                            ' the next catalog instead of stopping the import.
                            NLogger.Log.Error(ex)
                            result.Success = False
                            result.Message &= "Fehler beim Eintragen der Gefährdungszeilen in Beurteilung '" & gbur.Bezeichnung & "': " & ex.Message & vbCrLf
                        End Try
                    Else
                        result.Success = False
                        result.Message &= "Fehler beim Speichern der Beurteilung '" & gbur.Bezeichnung & "':" & r.Message & vbCrLf
                    End If


                Catch ex As Exception
                    NLogger.Log.Error(ex)
                    result.Success = False
                    result.Message &= "Fehler beim Anlegen der Beurteilung für Katalog '" & katalogName & "':" & ex.Message & vbCrLf
                End Try
            Next
        Catch ex As Exception
            ' An error outside the per-catalog handling is only logged; the partly filled result
            ' is still returned.
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Returns the control to its starting state. The branch list is rebuilt on the placeholder,
    ''' the pattern selection panel is shown again and the catalog selection list is reloaded.
    ''' </summary>
    Public Sub MusterAuswahlBeenden()
        BranchenAuswahlLaden()

        MusterAuswahl.Visible = True
        ZusatzkatalogAuswahl.Visible = False
        ZusatzkatalogAuswahl.KatalogAuswahlLaden()
    End Sub
    ''' <summary>
    ''' Switches from pattern selection to supplementary catalog selection; the data created before
    ''' stays in place.
    ''' </summary>
    Public Sub ZusatzkatalogAuswahlStarten()
        MusterAuswahl.Visible = False
        ZusatzkatalogAuswahl.Visible = True
    End Sub
    ''' <summary>
    ''' Runs after ZusatzkatalogAuswahl raises AuswahlFertig. It resets this control, reloads and
    ''' shows the assessment list in the assessments area, clears its tree and turns off
    ''' MusterAuswahlAnzeigen. The wizard's step 5 is opened in Finally, so it appears when its flag
    ''' is set even if the refresh failed.
    ''' </summary>
    Public Sub ZusatzkatalogAuswahlFertigstellen()
        NLogger.Log.Trace("")
        Try

            MusterAuswahlBeenden()

            Hauptfenster.BereichBeurteilungen1.BeurteilungenLadenUndAnzeigen(True, True)
            Hauptfenster.BereichBeurteilungen1.BaumLaden(Nothing)
            Hauptfenster.BereichBeurteilungen1.BaumAusklappen()
            Hauptfenster.BereichBeurteilungen1.PnlBeurteilungenUndFilterUndInfo.BringToFront()
            Hauptfenster.BereichBeurteilungen1.PnlBeurteilungenUndFilterUndInfo.Visible = True
            Hauptfenster.BereichBeurteilungen1.MusterAuswahlAnzeigen = False
        Catch ex As Exception
            AuswahlDialog.SingleUse("Fehler beim Fertigstellen der Zusatzkatalogauswahl: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            If Globales.WizardSchritt5Anzeigen Then
                Globales.WizardAnzeigen(5, Me.ParentForm)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the developer build flag is set. For each size in the list it creates
    ''' one assessment with that many identical sample rows and logs the time taken. Example: the
    ''' entry 200 produces "TEST 200" with 200 rows.
    ''' </summary>
    Public Shared Sub TEST_BeurteilungenAnlegen()

        If JV_DEBUG_DEV Then

            NLogger.Log.Debug("TestBeurteilungenAnlegen...")
            Try

                Dim zz As New List(Of Integer) From {20, 50, 100, 200, 500}
                Dim sw = New Stopwatch()

                For Each z In zz
                    ' Start only has an effect on the first pass. Later passes are timed from the
                    ' Restart at the end of the previous pass, so each logged value covers one
                    ' assessment and all of its rows.
                    sw.Start()
                    Dim gb As New GefaehrdungsBeurteilung() With {.Bezeichnung = "TEST " & z.ToString, .OrgId = AktuellesUnternehmen.Id}
                    If gb.SpeichernInDB(False) = True Then
                        Dim gz As New GefaehrdungsZeile
                        For y As Integer = 0 To z - 1
                            ' One row object is reused for every iteration, so its Id is reset to
                            ' 0 and its fields are refilled before each save.
                            gz.Id = 0
                            gz.GefaehrdungsbeurteilungId = gb.Id
                            gz.Arbeitsbereich = "Arbeitsbereich " & y.ToString
                            gz.Teilbereich = "Teilbereich " & y.ToString
                            gz.Arbeitsumgebung = "Arbeitsumgebung " & y.ToString
                            ' Each rich-text field is paired with a plain-text field holding the
                            ' same visible text.
                            gz.Gefaehrdung = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf & "{\colortbl ;\red0\green0\blue0;}" & vbCrLf & "{\*\generator Msftedit 5.41.21.2510;}\viewkind4\uc1\pard\cf1\fs20 Dies ist eine \fs24 12pt GROSSE\fs20  \b fette\b0  Gef\'e4hrdung!\cf0\fs18\par  }"
                            gz.GefaehrdungTEXT = "Dies ist eine 12pt GROSSE fette Gefährdung!"
                            gz.Schutzmassnahmen = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}" & vbCrLf & "{\f1\fnil\fcharset2 Symbol;}}" & vbCrLf & "{\colortbl ;\red0\green0\blue0;\red0\green0\blue255;\red255\green255\blue0;\red0\green128\blue0;}" & vbCrLf & "{\*\generator Msftedit 5.41.21.2510;}\viewkind4\uc1\pard{\pntext\f1\'B7\tab}{\*\pn\pnlvlblt\pnf1\pnindent0{\pntxtb\'B7}}\fi-180\li180\cf1\fs20 Erstens\cf2  blau \cf1 sein\par  {\pntext\f1\'B7\tab}Zweitens \cf3 gelb\cf1  feiern\par  {\pntext\f1\'B7\tab}Drittens \cf4 gr\'fcn\cf1  sein\cf0\fs18\par  }"
                            gz.SchutzmassnahmenTEXT = "Erstens blau sein Zweitens gelb feiern Drittens grün sein"
                            gz.SpeichernInDB(False)
                        Next
                    End If

                    NLogger.Log.Debug("TestBeurteilung " & z.ToString & " -> " & sw.ElapsedMilliseconds & "ms")
                    sw.Restart()
                Next
                sw.Stop()

            Catch ex As Exception
                NLogger.Log.Error(ex)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Developer tool behind BtnMusterAusBranchenkatalog. It builds an organisation structure in
    ''' the current company from the lowest-Id active branch catalog of the selected branch. It then
    ''' runs the normal catalog import and moves on to supplementary catalog selection. If the
    ''' branch list is empty, no catalog is queried, the loop below does nothing, and only the
    ''' catalog import runs.
    ''' </summary>
    Private Sub TEST_UnternehmenAusKatalogstrukturErstellen()
        NLogger.Log.Trace("")
        Try

            If AktuellesUnternehmen IsNot Nothing Then
                Dim branchenKataloge As New DataTable

                If CboBranchen.Items.Count <> 0 Then

                    If IsNothing(CboBranchen.SelectedItem) Then
                        AuswahlDialog.SingleUse("Bitte wählen Sie eine Branche für das Unternehmen, damit der branchenspezifische Gefährdungskatalog ausgewählt werden kann, auf Basis dessen das Muster erstellt wird.", MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                        Exit Sub
                    End If

                    Me.Cursor = Cursors.WaitCursor
                    Using cmd As New SqlClient.SqlCommand("SELECT 
                                                            TOP 1 
                                                            Katalog.* 
                                                            FROM Katalog 
                                                            WHERE Katalog.KatalogTypCode = @KatalogTypCode
                                                              And Katalog.IstAktiv = 1
                                                              And Katalog.BrancheCode = @BrancheId
                                                            ORDER BY Id", DatabaseConnectionManager.CurrentConnection)
                        Dim da As New SqlClient.SqlDataAdapter(cmd)
                        cmd.Parameters.AddWithValue("@KatalogTypCode", KatalogTyp.Branche)
                        cmd.Parameters.AddWithValue("@BrancheId", CboBranchen.SelectedValue)
                        DatabaseOperations.DebugPrintSqlQuery(cmd)
                        da.Fill(branchenKataloge)
                    End Using


                    ' Finding no catalog only shows a message; the method goes on to the catalog
                    ' import with an empty table.
                    If branchenKataloge.Rows.Count = 0 Then
                        AuswahlDialog.SingleUse("Es sind aktuell keine Branchenkataloge für die gewählte Branche verfügbar. Sie erhalten ein leeres Unternehmen mit Basis-Katalogen.", MsgBoxStyle.Exclamation, "Keinen Branchenkatalog gefunden")
                    End If
                End If

                Dim arbBer As String = "Arbeitsbereich"
                Dim teilBer As String = "Teilbereich"


                Dim oeAb = New Organisationseinheit
                Dim oeTb = New Organisationseinheit
                Dim oeGb = New Organisationseinheit

                Dim katBez As String = ""
                ' The catalog rows come from Katalog.Daten filtered by catalog Id, not from the
                ' query result. Only consecutive rows are compared, so a work area that appears
                ' again after a different one creates a second unit.
                For Each katEintrag As DataRow In branchenKataloge.Rows
                    katBez = katEintrag.Item("Bezeichnung")
                    Dim kat_Id As Integer = katEintrag.Item("Id")

                    Dim ds As New DataView(Katalog.Daten)
                    ds.RowFilter = "Katalog_Id=" & kat_Id

                    If ds.Count = 0 Then
                        AuswahlDialog.SingleUse("Es sind keine Zeilen im Katalog '" & katBez & "'. Sie erhalten ein leeres Unternehmen mit Basis-Katalogen.", MsgBoxStyle.Exclamation, "Keinen Branchenkatalog gefunden")
                        Exit For
                    Else
                        Dim gbu = New GefaehrdungsBeurteilung
                        Dim newOe As Integer = -1
                        For k As Integer = 0 To ds.Count - 1
                            newOe = -1

                            ' A change of work area creates a unit below the company and resets
                            ' the tracked sub-area, so the next sub-area is always created below
                            ' the new work area. The position is one more than that of the
                            ' previous sibling.
                            If oeAb.Bezeichnung1.Trim <> ds(k).Item(arbBer).Trim Then
                                Dim org = New Organisationseinheit With {.Bezeichnung1 = ds(k).Item(arbBer).Trim, .OrgIdUnternehmen = AktuellesUnternehmen.Id, .OrgIdVater = AktuellesUnternehmen.Id, .PositionInEbene = oeAb.PositionInEbene + 1}
                                If org.SpeichernInDB(False) = True Then
                                    oeAb = org
                                    oeTb = New Organisationseinheit
                                    oeGb = New Organisationseinheit
                                    newOe = org.Id
                                End If
                            End If

                            If oeTb.Bezeichnung1.Trim <> ds(k).Item(teilBer).Trim Then
                                Dim org = New Organisationseinheit With {.Bezeichnung1 = ds(k).Item(teilBer).Trim, .OrgIdUnternehmen = AktuellesUnternehmen.Id, .OrgIdVater = oeAb.Id, .PositionInEbene = oeTb.PositionInEbene + 1}
                                If org.SpeichernInDB(False) = True Then
                                    oeTb = org
                                    oeGb = New Organisationseinheit
                                    newOe = org.Id
                                End If
                            End If


                            ' An assessment is created only for a unit made in this row, and each
                            ' catalog row is saved into the most recent assessment. Example: rows
                            ' (A,x), (A,y), (B,x) create A and x with an assessment for x, then y
                            ' with its own assessment, then B and a new x below B with an
                            ' assessment for that x.
                            If newOe > 0 Then
                                gbu = New GefaehrdungsBeurteilung With {.OrgId = newOe, .Bezeichnung = "Beurteilung für "}
                                Select Case newOe
                                    Case oeAb.Id
                                        gbu.Bezeichnung &= oeAb.Bezeichnung1
                                    Case oeTb.Id
                                        gbu.Bezeichnung &= oeTb.Bezeichnung1
                                    Case oeGb.Id
                                        gbu.Bezeichnung &= oeGb.Bezeichnung1
                                    Case Else
                                        gbu.Bezeichnung &= "UNBEKANNT"
                                End Select
                                gbu.SpeichernInDB(False)
                            End If

                            Dim gbz = New GefaehrdungsZeile(ds(k).Row)
                            gbz.GefaehrdungsbeurteilungId = gbu.Id

                            gbz.SpeichernInDB(False)
                        Next
                    End If
                Next
                ' The base and branch catalog assessments are added on top of the structure built
                ' here, and the user then continues with the supplementary catalogs.
                UnternehmenMitBeurteilungenAusKatalogenBestuecken(True, False)
                ZusatzkatalogAuswahlStarten()
            Else
                NLogger.Log.Warn("AktuellesUnternehmen oder Branchenauswahl ist nothing.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anlegen der Muster aus Katalogen!" & vbCrLf + ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
