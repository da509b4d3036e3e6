''' <summary>
''' Displays and edits the header of one assessment, either the one held in AktuelleBeurteilung or a
''' new one for AktuelleOrgEinheit, with company labels, creator, catalogue version, extended
''' contacts and default values that rows can inherit. Initialisieren must run first: it resets the
''' fields and, on its first call, adjusts the layout and attaches every event handler. After that,
''' each time the control becomes visible, Laden fills it according to BearbeitungsModus. User edits
''' reach DatenAendern, which locks navigation in the main window and enables saving, while the
''' shared HandleEvents flag keeps programmatic fills from counting as edits. Speichern validates
''' through PflichtfelderGefuellt and StandardwertePrüfen, inserts or updates the assessment,
''' reloads the view and raises BeurteilungNeuAngelegt or BeurteilungBearbeitet, while
''' BearbeitungAbbrechen discards edits or raises BeurteilungGeschlossen.
''' </summary>
Public Class BeurteilungKopfzeile
    Inherits Basiselement
    Implements IBeurteilung

#Region "Eigenschaften und Ereignisse"
    ''' <summary>
    ''' Raised by Speichern only after the new assessment has been saved and reloaded; it carries
    ''' the new Id, and it is raised even when copying catalogue rows afterwards fails.
    ''' </summary>
    Public Event BeurteilungNeuAngelegt As IBeurteilung.BeurteilungNeuAngelegtEventHandler Implements IBeurteilung.BeurteilungNeuAngelegt
    ''' <summary>
    ''' Raised by Speichern after a successful update, after Laden has already refreshed the
    ''' controls.
    ''' </summary>
    Public Event BeurteilungBearbeitet As IBeurteilung.BeurteilungBearbeitetEventHandler Implements IBeurteilung.BeurteilungBearbeitet
    ''' <summary>
    ''' Raised only when a new, unsaved assessment is cancelled, and its event arguments are
    ''' Nothing, so handlers must not read them.
    ''' </summary>
    Public Event BeurteilungGeschlossen As IBeurteilung.BeurteilungGeschlossenEventHandler Implements IBeurteilung.BeurteilungGeschlossen
    ''' <summary>
    ''' Decides which branch Laden and Speichern take, and the VisibleChanged handler passes it to
    ''' Laden, so it must be set before the control is shown. Keiner makes AnzeigeUmschalten disable
    ''' editing and makes Speichern only log an error.
    ''' </summary>
    Public Property BearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Keiner
    ''' <summary>
    ''' Written only by DatenAendern, and only while HandleEvents is True, so it reflects user edits
    ''' and never the programmatic fills done by Laden.
    ''' </summary>
    Public DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Gate shared by all change handlers: while False, DatenAendern ignores calls and the two
    ''' checkbox handlers skip their work. Methods that set controls from code clear it and then
    ''' restore or reset it, so the fill is not taken as a user edit.
    ''' </summary>
    Private Property HandleEvents As Boolean = True

#End Region

#Region "Variablen"
    ''' <summary>
    ''' Attached once to BtnErstellerNeu in Initialisieren; it needs no further handling.
    ''' </summary>
    Private TtpErstellerNeu As New ToolTip
    ''' <summary>
    ''' Not attached to any control; the MouseHover handler shows it explicitly with the selected
    ''' catalogue text, so the full entry can be read in a narrow combo box.
    ''' </summary>
    Private TtpCboKatalogVersion As New ToolTip With {
                .InitialDelay = 500,
                .ReshowDelay = 500
            }
    ''' <summary>
    ''' Makes the layout change and AddHandlers run once; a second AddHandlers would attach every
    ''' lambda again, so one click on OK would save twice.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False
#End Region

#Region "Initialisierung und Datenladen"
    ''' <summary>
    ''' Clears the shown values and rebinds the risk matrix and catalogue version lists. It can be
    ''' called again to reset the control, but the one-time setup runs only on the first call.
    ''' </summary>
    Public Sub Initialisieren()
        Log.Trace()
        Try
            ' Init runs only before the first initialization.
            If IstInitialisiert = False Then Init()
            ' Later calls find the change handlers already attached, so clearing the text boxes
            ' below would otherwise call DatenAendern(True).
            HandleEvents = False
            ' -- Grundeinstellungen
            LblUnternehmen.Text = ""
            LblAdresse.Text = ""
            PbLogo.ImageLocation = ""
            LblGeaendertAmDurch.Text = ""
            LblErstelltAmDurch.Text = ""
            LblGesperrtAmDurch.Text = ""

            TxtBezeichnung.Text = ""
            TxtStand.Text = ""

            ' Binds the risk matrix list and hides the combo box; Laden later picks the value.
            RisikomatrixLaden()

            ' A reset header shows the Unbearbeitet status text until Laden puts in the stored
            ' status.
            LblBearbeitungsstatusText.Text = Globales.ToDescription(Bearbeitungsstatus.Unbearbeitet)

            ' The list depends on AktuelleBeurteilung at this moment: its stored version is added
            ' even when that version is not current. Laden does not rebuild the list.
            KatalogVersionAuswahlLaden()

            If IstInitialisiert = False Then
                ' Must stay inside the once-only block: the method moves controls onto the old
                ' positions of other controls, so a second run would shift them again and place
                ' the catalogue version on the address position.
                AnsichtRedaktionsmodusUmschalten()

                AddHandlers()

                ' Set once together with the handlers, since the button is the same on every
                ' reset.
                TtpErstellerNeu.SetToolTip(BtnErstellerNeu, "Neue Person anlegen")
                IstInitialisiert = True
            End If
            ' Restored only at the end, so every reset above has happened without marking data as
            ' changed.
            HandleEvents = True

        Catch ex As Exception
            ' Errors during the reset are only logged, and the control stays in whatever partial
            ' state it reached.
            Log.Error(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Attaches all user-facing behaviour: save and cancel buttons, labels that move focus to their
    ''' fields, change tracking through DatenAendern, the three dialogs that add a person, the two
    ''' default-value buttons and the reload on becoming visible.
    ''' </summary>
    Private Sub AddHandlers()
        ' Show with Me as owner and 5000 ms displays the selected catalogue text next to this
        ' control for five seconds on each hover.
        AddHandler CboKatalogVersion.MouseHover, Sub()
                                                     TtpCboKatalogVersion.Show(CboKatalogVersion.Text, Me, 5000)
                                                 End Sub
        ' Save runs on a mouse click, or on releasing Enter while the button has
        ' focus.
        AddHandler BtnOK.MouseClick, Sub() Speichern()
        AddHandler BtnOK.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                    If e.KeyValue = Keys.Enter Then Speichern()
                                End Sub
        ' BearbeitungAbbrechen has optional sender and event arguments, so it can be attached here
        ' directly and also called without arguments; the KeyUp lambda adds Enter for keyboard
        ' use, as for BtnOK.
        AddHandler BtnCancel.MouseClick, AddressOf BearbeitungAbbrechen
        AddHandler BtnCancel.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                        If e.KeyValue = Keys.Enter Then BearbeitungAbbrechen(sender, e)
                                    End Sub

        ' Selecting a zero-length range at the text length puts the caret at the end of the text,
        ' and the second Select gives the box focus, so clicking a label continues typing in its
        ' field instead of selecting all of it.
        AddHandler LblBezeichnung.Click, Sub()
                                             TxtBezeichnung.Select(TxtBezeichnung.Text.Length, 0)
                                             TxtBezeichnung.Select()
                                         End Sub
        AddHandler LblStand.Click, Sub()
                                       TxtStand.Select(TxtStand.Text.Length, 0)
                                       TxtStand.Select()
                                   End Sub
        ' Combo-box labels only move focus, because there is no caret position to set.
        AddHandler LblErstelltDurch.Click, Sub()
                                               CboErstelltDurch.Select()
                                           End Sub
        AddHandler LblErgaenzendeAngaben.Click, Sub()
                                                    TxtErgaenzendeAngaben.Select(TxtErgaenzendeAngaben.Text.Length, 0)
                                                    TxtErgaenzendeAngaben.Select()
                                                End Sub
        AddHandler LblRisikomatrix.Click, Sub()
                                              CboRisikomatrix.Select()
                                          End Sub
        AddHandler LblKatalogVersion.Click, Sub()
                                                CboKatalogVersion.Select()
                                            End Sub


        ' All change handlers call DatenAendern(True) without checking HandleEvents, because
        ' DatenAendern checks it itself. Programmatic fills during Laden are therefore ignored,
        ' and only real edits enable saving and lock navigation.
        AddHandler TxtBezeichnung.TextChanged, Sub()
                                                   DatenAendern(True)
                                               End Sub
        AddHandler TxtStand.TextChanged, Sub()
                                             DatenAendern(True)
                                         End Sub
        AddHandler CboErstelltDurch.SelectedIndexChanged, Sub()
                                                              DatenAendern(True)
                                                          End Sub
        AddHandler TxtErgaenzendeAngaben.TextChanged, Sub()
                                                          DatenAendern(True)
                                                      End Sub
        AddHandler CboRisikomatrix.SelectedIndexChanged, Sub()
                                                             DatenAendern(True)
                                                         End Sub

        AddHandler ErweitertBetriebsarztTxt.TextChanged, Sub()
                                                             DatenAendern(True)
                                                         End Sub
        AddHandler ErweitertBetriebsratTxt.TextChanged, Sub()
                                                            DatenAendern(True)
                                                        End Sub
        AddHandler ErweitertFasiTxt.TextChanged, Sub()
                                                     DatenAendern(True)
                                                 End Sub
        AddHandler ErweitertFuehrunskraftTxt.TextChanged, Sub()
                                                              DatenAendern(True)
                                                          End Sub
        AddHandler ErweitertMitarbeiterTxt.TextChanged, Sub()
                                                            DatenAendern(True)
                                                        End Sub
        AddHandler ErweitertSicherheitsbeauftragteTxt.TextChanged, Sub()
                                                                       DatenAendern(True)
                                                                   End Sub
        AddHandler ErweitertWeitereTxt.TextChanged, Sub()
                                                        DatenAendern(True)
                                                    End Sub

        ' Both checkbox handlers check HandleEvents themselves because VerborgenePanelsAnzeigen
        ' sets both Checked values again. Both current states are passed because that method first
        ' resets both panels and then reapplies them.
        AddHandler ChkErweiterteAngabenAnzeigen.CheckedChanged, Sub()
                                                                    If HandleEvents Then
                                                                        VerborgenePanelsAnzeigen(ChkErweiterteAngabenAnzeigen.Checked, ChkStandardwerteAnzeigen.Checked)
                                                                        DatenAendern(True)
                                                                    End If
                                                                End Sub
        AddHandler ChkStandardwerteAnzeigen.CheckedChanged, Sub()
                                                                If HandleEvents Then
                                                                    VerborgenePanelsAnzeigen(ChkErweiterteAngabenAnzeigen.Checked, ChkStandardwerteAnzeigen.Checked)
                                                                    DatenAendern(True)
                                                                End If
                                                            End Sub

        ' The following controls hold the default values for rows; changing them only marks the
        ' header as changed, and rows take them over on save or through
        ' StandardwerteAufZeilenÜbertragen.
        AddHandler CboMassnahmeWer.SelectedIndexChanged, Sub()
                                                             DatenAendern(True)
                                                         End Sub
        AddHandler RbnMassnahmeWieJa.CheckedChanged, Sub()
                                                         DatenAendern(True)
                                                     End Sub
        AddHandler RbnMassnahmeWieNein.CheckedChanged, Sub()
                                                           DatenAendern(True)
                                                       End Sub
        ' The date pickers signal through SelectedDateChanged instead of a standard WinForms
        ' event, so their changes are tracked in the same way.
        AddHandler DtpMassnahmeWann.SelectedDateChanged, Sub()
                                                             DatenAendern(True)

                                                         End Sub

        AddHandler CboWirksamkeitWer.SelectedIndexChanged, Sub()
                                                               DatenAendern(True)
                                                           End Sub
        AddHandler RbnWirksamkeitWieJa.CheckedChanged, Sub()
                                                           DatenAendern(True)
                                                       End Sub
        AddHandler RbnWirksamkeitWieNein.CheckedChanged, Sub()
                                                             DatenAendern(True)
                                                         End Sub
        AddHandler RbnWirksamkeitWieGeplant.CheckedChanged, Sub()
                                                                DatenAendern(True)
                                                            End Sub
        AddHandler DtpWirksamkeitWann.SelectedDateChanged, Sub()
                                                               DatenAendern(True)
                                                           End Sub

        ' Opens the person editor with its creator checkbox locked. The dialog is placed at the
        ' screen position of the creator combo box, so it appears over the field it fills.
        AddHandler BtnErstellerNeu.Click, Sub()
                                              Using pe As New BereichUnternehmenPersonalEingabe
                                                  With pe
                                                      .ChkIstErsteller.Enabled = False
                                                      .StartPosition = FormStartPosition.Manual
                                                      .Location = CboErstelltDurch.PointToScreen(Point.Empty)

                                                      ' Prüfen, ob der Bildschirm breit genug ist, um das Fenster anzuzeigen, wenn die CboErstelltDurch der horizontale Kontrollstartpunkt ist
                                                      Dim posX = .Location.X
                                                      Dim posY = .Location.Y
                                                      Dim screenRec = Screen.FromPoint(.Location).WorkingArea

                                                      ' Only the right edge is kept on screen. For
                                                      ' example, with a work area starting at X 0 and 1920
                                                      ' wide, a combo box at X 1500 and a dialog 600 wide,
                                                      ' 2100 exceeds 1920, so the dialog moves to X 1320;
                                                      ' the top and the left edge are not adjusted.
                                                      If posX + .Width > screenRec.X + screenRec.Width Then
                                                          posX = screenRec.X + screenRec.Width - .Width
                                                      End If
                                                      .Location = New Point(posX, posY)
                                                  End With
                                                  ' Shown modally inside Using, so the dialog is
                                                  ' disposed after its checkboxes and TmpPerson have
                                                  ' been read below.
                                                  Dim response As DialogResult = pe.ShowDialog()

                                                  If response = DialogResult.OK Then
                                                      ' Read before any list is reloaded. CType of a
                                                      ' missing SelectedValue gives 0, so "no selection"
                                                      ' and a non-positive id both count as nothing
                                                      ' chosen.
                                                      Dim vorherigeAuswahl As Integer = CType(CboErstelltDurch.SelectedValue, Integer)
                                                      ' Only the lists whose role flag the new person has
                                                      ' are rebuilt, since each list is filtered by a
                                                      ' different role, and each reload keeps its current
                                                      ' selection.
                                                      If pe.ChkIstVerantwortlicher.Checked Then MassnahmeWerAuswahlLaden()
                                                      If pe.ChkIstPruefer.Checked Then WirksamkeitWerAuswahlLaden()
                                                      If pe.ChkIstErsteller.Checked Then ErstellerAuswahlLaden()
                                                      ' An existing choice is kept, and the new person is
                                                      ' selected only if the field was empty. The
                                                      ' resulting SelectedIndexChanged then marks the data
                                                      ' as changed.
                                                      If vorherigeAuswahl <= 0 Then
                                                          CboErstelltDurch.SelectedValue = pe.TmpPerson.Id
                                                      End If
                                                  End If
                                              End Using
                                          End Sub


        ' Same flow as the creator button, but for the responsible-person field. The dialog is
        ' widened to at least the width of CboMassnahmeWer before it is placed over that combo
        ' box.
        AddHandler BtnVerantwortlicherNeu.Click, Sub()
                                                     Using pe As New BereichUnternehmenPersonalEingabe
                                                         With pe
                                                             .ChkIstVerantwortlicher.Enabled = False

                                                             If CboMassnahmeWer.Width > pe.Width Then pe.Width = CboMassnahmeWer.Width

                                                             .StartPosition = FormStartPosition.Manual
                                                             .Location = CboMassnahmeWer.PointToScreen(Point.Empty)
                                                             ' Prüfen, ob der Bildschirm breit genug ist, um das Fenster anzuzeigen, wenn die CboMassnahmeWer der horizontale Kontrollstartpunkt ist
                                                             Dim posX = .Location.X
                                                             Dim posY = .Location.Y
                                                             Dim screenRec = Screen.FromPoint(.Location).WorkingArea

                                                             If posX + .Width > screenRec.X + screenRec.Width Then
                                                                 posX = screenRec.X + screenRec.Width - .Width
                                                             End If
                                                             .Location = New Point(posX, posY)
                                                         End With

                                                         Dim response As DialogResult = pe.ShowDialog()

                                                         If response = DialogResult.OK Then
                                                             Dim vorherigeAuswahl As Integer = CType(CboMassnahmeWer.SelectedValue, Integer)
                                                             If pe.ChkIstVerantwortlicher.Checked Then MassnahmeWerAuswahlLaden()
                                                             If pe.ChkIstPruefer.Checked Then WirksamkeitWerAuswahlLaden()
                                                             If pe.ChkIstErsteller.Checked Then ErstellerAuswahlLaden()
                                                             If vorherigeAuswahl <= 0 Then
                                                                 CboMassnahmeWer.SelectedValue = pe.TmpPerson.Id
                                                             End If
                                                         End If
                                                     End Using
                                                 End Sub

        ' Same flow for the checking person: the checker role is locked in the dialog, and the
        ' dialog is widened to CboWirksamkeitWer when narrower.
        AddHandler BtnPrueferNeu.Click, Sub()
                                            Using pe As New BereichUnternehmenPersonalEingabe
                                                With pe
                                                    .ChkIstPruefer.Enabled = False
                                                    If CboWirksamkeitWer.Width > pe.Width Then pe.Width = CboWirksamkeitWer.Width


                                                    .StartPosition = FormStartPosition.Manual
                                                    .Location = CboWirksamkeitWer.PointToScreen(Point.Empty)
                                                    ' Prüfen, ob der Bildschirm breit genug ist, um das Fenster anzuzeigen, wenn die CboWirksamkeitWer der horizontale Kontrollstartpunkt ist
                                                    Dim posX = .Location.X
                                                    Dim posY = .Location.Y
                                                    Dim screenRec = Screen.FromPoint(.Location).WorkingArea

                                                    If posX + .Width > screenRec.X + screenRec.Width Then
                                                        posX = screenRec.X + screenRec.Width - .Width
                                                    End If
                                                    .Location = New Point(posX, posY)
                                                End With

                                                Dim response As DialogResult = pe.ShowDialog()

                                                If response = DialogResult.OK Then
                                                    Dim vorherigeAuswahl As Integer = CType(CboWirksamkeitWer.SelectedValue, Integer)
                                                    If pe.ChkIstVerantwortlicher.Checked Then MassnahmeWerAuswahlLaden()
                                                    If pe.ChkIstPruefer.Checked Then WirksamkeitWerAuswahlLaden()
                                                    If pe.ChkIstErsteller.Checked Then ErstellerAuswahlLaden()
                                                    If vorherigeAuswahl <= 0 Then
                                                        CboWirksamkeitWer.SelectedValue = pe.TmpPerson.Id
                                                    End If
                                                End If
                                            End Using
                                        End Sub

        ' These two act on the default values shown in the controls, which may not be saved yet.
        AddHandler BtnStandardwerteÜbertragen.Click, Sub() StandardwerteAufZeilenÜbertragen()
        AddHandler BtnStandardwerteZurücksetzen.Click, Sub() StandardwerteZurücksetzen()

        ' Each time the control becomes visible it reloads with the current BearbeitungsModus, so
        ' the caller decides between a new and an existing assessment by setting that property
        ' before showing it; becoming hidden does nothing.
        AddHandler VisibleChanged,
            Sub()
                If Me.Visible Then
                    Laden(BearbeitungsModus)
                End If
            End Sub
    End Sub


    ''' <summary>
    ''' Rebinds the creator list and tries to keep a sensible selection. The first choice is the
    ''' person currently selected in the combo box, then the creator stored on AktuelleBeurteilung,
    ''' then the first item, and with an empty list no item. Laden clears the selection before
    ''' calling this so that the stored creator wins.
    ''' </summary>
    Public Sub ErstellerAuswahlLaden()
        Log.Trace()
        ' The previous value is restored instead of set to True, so a call from Laden, where
        ' HandleEvents is already False, leaves it False.
        Dim tmpHandleEvents As Boolean = HandleEvents
        HandleEvents = False
        Try
            Dim tmpPersonenliste As List(Of Personal) = Nothing
            Dim beurteilungPerson As Personal = Nothing
            If AktuelleBeurteilung IsNot Nothing Then
                beurteilungPerson = AktuelleBeurteilung.ErstelltDurchPersonal
            End If
            Dim ausgewaehltePerson As Personal = Nothing
            ' The comparison with 0 runs on the Object value through late binding, and the id is
            ' resolved to a Personal object so it can be passed to the filter.
            If CboErstelltDurch.SelectedValue IsNot Nothing AndAlso CboErstelltDurch.SelectedValue >= 0 Then ausgewaehltePerson = Personal.PersonallistePersonZuIdErmitteln(CType(CboErstelltDurch.SelectedValue, Integer?), False)
            ' The stored creator and the current selection are both passed to the filter alongside
            ' the role flags; only the first of the three Booleans is True for the creator list.
            tmpPersonenliste = Personal.PersonalListeGefiltertFuerAuswahl(New List(Of String) From {""},
                                                                          New List(Of Personal) From {beurteilungPerson, ausgewaehltePerson},
                                                                          True, False, False)
            ' A new BindingSource replaces the old binding, and rebinding resets the selection,
            ' which is why the selected person was captured above.
            CboErstelltDurch.DataSource = New BindingSource(tmpPersonenliste, Nothing)
            CboErstelltDurch.DisplayMember = "DisplayMember"
            CboErstelltDurch.ValueMember = "ValueMember"

            ' The Id must be greater than 0 here, so a placeholder with id 0 never overrides the
            ' stored creator.
            If ausgewaehltePerson IsNot Nothing AndAlso ausgewaehltePerson.Id > 0 Then
                CboErstelltDurch.SelectedValue = ausgewaehltePerson.Id
            ElseIf beurteilungPerson IsNot Nothing AndAlso beurteilungPerson.Id > 0 Then
                CboErstelltDurch.SelectedValue = beurteilungPerson.Id
            ElseIf CboErstelltDurch.Items.Count > 0 Then
                CboErstelltDurch.SelectedIndex = 0
            Else
                CboErstelltDurch.SelectedIndex = -1
            End If
        Catch ex As Exception
            Log.Error(ex)
        End Try
        HandleEvents = tmpHandleEvents
    End Sub

    ''' <summary>
    ''' Same selection rules as ErstellerAuswahlLaden, for the default responsible person, with only
    ''' the second role flag set. This method does not change HandleEvents, so HandleEvents keeps
    ''' whatever value the caller left.
    ''' </summary>
    Private Sub MassnahmeWerAuswahlLaden()
        Log.Trace()
        Try
            Dim tmpPersonenliste As List(Of Personal) = Nothing
            Dim beurteilungPerson As Personal = Nothing
            If AktuelleBeurteilung IsNot Nothing Then
                beurteilungPerson = AktuelleBeurteilung.StandardMassnahmeWerPersonal
            End If
            Dim ausgewaehltePerson As Personal = Nothing
            ' The current selection comes first so that a reload after adding a person keeps what
            ' the user had chosen.
            If CboMassnahmeWer.SelectedValue IsNot Nothing AndAlso CboMassnahmeWer.SelectedValue >= 0 Then ausgewaehltePerson = Personal.PersonallistePersonZuIdErmitteln(CType(CboMassnahmeWer.SelectedValue, Integer?), False)
            tmpPersonenliste = Personal.PersonalListeGefiltertFuerAuswahl(New List(Of String) From {""},
                                                                                  New List(Of Personal) From {beurteilungPerson, ausgewaehltePerson},
                                                                                  False, True, False)
            CboMassnahmeWer.DataSource = New BindingSource(tmpPersonenliste, Nothing)
            CboMassnahmeWer.DisplayMember = "DisplayMember"
            CboMassnahmeWer.ValueMember = "ValueMember"
            If ausgewaehltePerson IsNot Nothing AndAlso ausgewaehltePerson.Id > 0 Then
                CboMassnahmeWer.SelectedValue = ausgewaehltePerson.Id
            ElseIf beurteilungPerson IsNot Nothing AndAlso beurteilungPerson.Id > 0 Then
                CboMassnahmeWer.SelectedValue = beurteilungPerson.Id
            Else
                ' Without a current or stored person it falls back to the first item, with no
                ' empty-list branch like the one in the creator list.
                CboMassnahmeWer.SelectedIndex = 0
            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same selection rules for the default checking person, with only the third role flag set, and
    ''' like the responsible-person list it does not change HandleEvents.
    ''' </summary>
    Private Sub WirksamkeitWerAuswahlLaden()
        Log.Trace()
        Try
            Dim tmpPersonenliste As List(Of Personal)
            Dim beurteilungPerson As Personal = Nothing
            If AktuelleBeurteilung IsNot Nothing Then
                beurteilungPerson = AktuelleBeurteilung.StandardWirksamkeitWerPersonal
            End If
            Dim ausgewaehltePerson As Personal = Nothing
            If CboWirksamkeitWer.SelectedValue IsNot Nothing AndAlso CboWirksamkeitWer.SelectedValue >= 0 Then ausgewaehltePerson = Personal.PersonallistePersonZuIdErmitteln(CType(CboWirksamkeitWer.SelectedValue, Integer?), False)
            tmpPersonenliste = Personal.PersonalListeGefiltertFuerAuswahl(New List(Of String) From {""},
                                                                                  New List(Of Personal) From {beurteilungPerson, ausgewaehltePerson},
                                                                                  False, False, True)
            CboWirksamkeitWer.DataSource = New BindingSource(tmpPersonenliste, Nothing)
            CboWirksamkeitWer.DisplayMember = "DisplayMember"
            CboWirksamkeitWer.ValueMember = "ValueMember"
            If ausgewaehltePerson IsNot Nothing AndAlso ausgewaehltePerson.Id > 0 Then
                CboWirksamkeitWer.SelectedValue = ausgewaehltePerson.Id
            ElseIf beurteilungPerson IsNot Nothing AndAlso beurteilungPerson.Id > 0 Then
                CboWirksamkeitWer.SelectedValue = beurteilungPerson.Id
            Else
                CboWirksamkeitWer.SelectedIndex = 0
            End If
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the only real choice automatically. With exactly two items and the first one selected,
    ''' for example [A, B] with A selected, it selects B. It does nothing when the combo box is
    ''' disabled, has another item count, or a different item is already selected.
    ''' </summary>
    Public Sub ErstellerVorauswaehlen()
        If CboErstelltDurch.Enabled AndAlso (CboErstelltDurch.Items.Count = 2 And CboErstelltDurch.SelectedIndex = 0) Then
            CboErstelltDurch.SelectedIndex = 1
            ' When called from Laden, HandleEvents is False, so this call has no effect there;
            ' Laden marks new assessments as changed at its end anyway.
            DatenAendern(True)
        End If
    End Sub
    ''' <summary>
    ''' DisplayMember and ValueMember are set before DataSource so the items show their names from
    ''' the start. The combo box is hidden here and kept hidden and disabled by AnzeigeUmschalten;
    ''' only its value is used.
    ''' </summary>
    Private Sub RisikomatrixLaden()
        Log.Trace()
        Try
            CboRisikomatrix.DisplayMember = "Bezeichnung"
            CboRisikomatrix.ValueMember = "Id"

            CboRisikomatrix.DataSource = RisikoMatrix.RisikoMatrixen
            CboRisikomatrix.SelectedIndex = 0
            CboRisikomatrix.Visible = False
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a map from version id to display text for the catalogue version combo box, where key
    ''' 0 stands for "(keine)" and Speichern stores it as no version. Entries use the form catalogue
    ''' type description, the quoted catalogue name, a colon, the version name and the version
    ''' number in brackets.
    ''' </summary>
    Private Sub KatalogVersionAuswahlLaden()
        Log.Trace()
        Dim tmpHandleevents As Boolean = HandleEvents
        HandleEvents = False
        Try
            Dim versionen = New Dictionary(Of Integer, String) From {
                {0, "(keine)"}
                }
            ' Only catalogues marked Aktuell are searched. Within them a version is listed when it
            ' is current itself, or when it is the one stored on AktuelleBeurteilung, so an older
            ' version already in use remains selectable.
            For Each k As Katalog In Katalog.Kataloge
                If k.AktivStatus = AktivStatus.Aktuell Then
                    For Each kv As KatalogVersion In k.KatalogVersionen
                        ' And-type operators bind tighter than Or, so this reads: version is
                        ' current, or (an assessment exists and has a version id and that id
                        ' matches this version).
                        If kv.AktivStatus = AktivStatus.Aktuell Or AktuelleBeurteilung IsNot Nothing AndAlso AktuelleBeurteilung.KatalogVersionId IsNot Nothing AndAlso AktuelleBeurteilung.KatalogVersionId.Value = kv.Id Then
                            versionen.Add(kv.Id, Globales.ToDescription(k.KatalogTyp) & " '" & k.Bezeichnung & "': " & kv.Bezeichnung & " (" & kv.VersionsNummer & ")")
                        End If
                    Next
                End If
            Next

            ' A stored id that no current catalogue provides gets its own entry, so Laden can
            ' still select it. For example, a stored id of 17 that is missing from the map is
            ' shown as unbekannt with ID 17.
            If AktuelleBeurteilung IsNot Nothing AndAlso AktuelleBeurteilung.KatalogVersionId IsNot Nothing AndAlso versionen.ContainsKey(AktuelleBeurteilung.KatalogVersionId.Value) = False Then
                versionen.Add(AktuelleBeurteilung.KatalogVersionId.Value, "unbekannt (ID " & AktuelleBeurteilung.KatalogVersionId.Value & ")")
            End If


            CboKatalogVersion.DataSource = New BindingSource(versionen, Nothing)
            CboKatalogVersion.DisplayMember = "Value"
            CboKatalogVersion.ValueMember = "Key"
            ' Starts at "(keine)"; Laden then selects the stored version.
            CboKatalogVersion.SelectedValue = 0
        Catch ex As Exception
            Log.Error(ex)
        End Try
        HandleEvents = tmpHandleevents
    End Sub

    ''' <summary>
    ''' Makes both optional areas match the two arguments. It first unchecks and hides everything,
    ''' then checks and shows a detail panel only when its argument is True. In every case both
    ''' option panels end up visible. HandleEvents is cleared meanwhile, so the Checked assignments
    ''' do not call back into the checkbox handlers.
    ''' </summary>
    Private Sub VerborgenePanelsAnzeigen(erweiterteAngaben As Boolean, standardWerte As Boolean)
        Dim tmpHandleEvents As Boolean = HandleEvents
        Try
            HandleEvents = False

            ChkErweiterteAngabenAnzeigen.Checked = False
            PnlErweitertOption.Visible = False
            PnlErweitert.Visible = False

            ChkStandardwerteAnzeigen.Checked = False
            PnlStandardwerteOption.Visible = False
            PnlStandardWerte.Visible = False
            If standardWerte Then
                ChkStandardwerteAnzeigen.Checked = True

                PnlStandardWerte.Visible = True
            End If
            PnlStandardwerteOption.Visible = True
            If erweiterteAngaben Then
                ChkErweiterteAngabenAnzeigen.Checked = True
                PnlErweitert.Visible = True
            End If
            PnlErweitertOption.Visible = True
        Catch ex As Exception
            Log.Error(ex)
        Finally
            ' Restored in Finally, so an exception in between cannot leave change tracking
            ' switched off.
            HandleEvents = tmpHandleEvents
        End Try
    End Sub

    ''' <summary>
    ''' With True it disables the tree and the two menu items of the main window, so the user cannot
    ''' switch to another assessment with unsaved changes, and it enables OK. With False it does the
    ''' reverse. Cancel is enabled in both cases, and nothing happens while HandleEvents is False.
    ''' </summary>
    Public Sub DatenAendern(aendern As Boolean)
        If HandleEvents Then
            Hauptfenster.BereichBeurteilungen1.TvBaum.Enabled = Not aendern
            Hauptfenster.BereichBeurteilungen1.MiOrganisationsstruktur.Enabled = Not aendern
            Hauptfenster.BereichBeurteilungen1.MiBeurteilung.Enabled = Not aendern

            BtnOK.Enabled = aendern
            BtnCancel.Enabled = True
            DatenGeaendert = aendern
        End If
    End Sub

    ''' <summary>
    ''' Copies the default values currently shown in the controls onto the rows of
    ''' AktuelleBeurteilung, so edits that are not yet saved are used too. Each row is saved at
    ''' once, separately from saving the header, and nothing happens when the date check fails.
    ''' </summary>
    Public Sub StandardwerteAufZeilenÜbertragen()
        Log.Trace()
        Try
            ' A future check date with a Ja or Nein result stops the transfer before any row is
            ' touched.
            If StandardwertePrüfen() = False Then Exit Sub
            Dim ad As New AuswahlDialog("Wie möchten Sie die eingestellten Standardwerte übertragen?" & vbNewLine & vbNewLine &
                                        "- Jetzt auf NICHT AUSGEFÜLLTE Zeilen übertragen" & vbNewLine & vbNewLine &
                                        "- Jetzt auf ALLE Zeilen übertragen, ggf. vorhandene Werte dabei überschreiben" & vbNewLine & vbNewLine &
                                        "Hinweis: Die Standardwerte werden immer automatisch für NEUE Zeilen gesetzt. Wenn Sie nur das wollen, müssen Sie hier nichts tun und die Kopfzeile nur speichern.",
                                            New List(Of String) From {"Nur für nicht ausgefüllte", "Auf ALLE übertragen", "Abbrechen"}, "", "", "Standardwerte übertragen")
            ad.ShowDialog()

            ' Both sides are lowered, so the comparison ignores case; an empty choice or Abbrechen
            ' changes nothing.
            Select Case ad.SelectedOption.ToLower
                Case "", "Abbrechen".ToLower

                Case "nur für neue".ToLower

                ' Only empty fields are filled. For the measure flag, False counts as unfilled, so
                ' a row with False and a default of Ja becomes True. A row's check result is
                ' filled only when it is Nothing and the default is not geplant.
                Case "Nur für nicht ausgefüllte".ToLower
                    For Each z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen
                        If z.MassnahmeWann Is Nothing Then z.MassnahmeWann = DtpMassnahmeWann.SelectedDate
                        If z.MassnahmeWer Is Nothing Then z.MassnahmeWer = CType(CboMassnahmeWer.SelectedValue, Integer?)
                        If z.MassnahmeWie = False Then z.MassnahmeWie = RbnMassnahmeWieJa.Checked
                        If z.WirksamkeitWann Is Nothing Then z.WirksamkeitWann = DtpWirksamkeitWann.SelectedDate
                        If z.WirksamkeitWer Is Nothing Then z.WirksamkeitWer = CType(CboWirksamkeitWer.SelectedValue, Integer?)
                        If z.WirksamkeitWie Is Nothing AndAlso Not RbnWirksamkeitWieGeplant.Checked Then z.WirksamkeitWie = RbnWirksamkeitWieJa.Checked
                        z.SpeichernInDB(False)
                    Next
                Case "Auf ALLE übertragen".ToLower
                    ' Overwriting every row needs a second confirmation, and only the answer Ja
                    ' continues.
                    If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie ALLE Zeilen dieser Beurteilung mit den angegebenen Standardwerten überschreiben wollen?",
                                               New List(Of String) From {"Ja", "Abbrechen"},
                                               "", "", "Überschreiben?") = "Ja" Then
                        For Each z As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen
                            z.MassnahmeWann = DtpMassnahmeWann.SelectedDate
                            z.MassnahmeWer = CType(CboMassnahmeWer.SelectedValue, Integer?)
                            z.MassnahmeWie = RbnMassnahmeWieJa.Checked
                            z.WirksamkeitWann = DtpWirksamkeitWann.SelectedDate
                            z.WirksamkeitWer = CType(CboWirksamkeitWer.SelectedValue, Integer?)
                            ' The geplant choice is stored as Nothing, matching how Laden and
                            ' Speichern map that radio button.
                            If RbnWirksamkeitWieGeplant.Checked Then
                                z.WirksamkeitWie = Nothing
                            Else
                                z.WirksamkeitWie = RbnWirksamkeitWieJa.Checked
                            End If

                            z.SpeichernInDB(False)
                        Next
                    End If
            End Select
        Catch ex As Exception
            Log.Error(ex)
            ' Errors are both logged and shown, and rows saved before the error stay saved.
            AuswahlDialog.SingleUse("Fehler beim Übertragen der Standardwerte: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' After confirmation it resets only the controls: no dates, no persons, measure Nein, check
    ''' geplant, which are the same values Laden sets for a new assessment. The changes fire the
    ''' normal change handlers, so the reset is stored only when the header is saved.
    ''' </summary>
    Public Sub StandardwerteZurücksetzen()
        Log.Trace()
        Try
            If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie die benutzerdefinierten Standardwerte für diese Beurteilung auf den Auslieferungszustand zurücksetzen wollen?",
                                               New List(Of String) From {"Ja", "Abbrechen"},
                                               "", "", "Standwartwerte zurücksetzen") = "Ja" Then
                DtpMassnahmeWann.SelectedDate = Nothing
                CboMassnahmeWer.SelectedIndex = -1
                RbnMassnahmeWieNein.Checked = True

                DtpWirksamkeitWann.SelectedDate = Nothing
                CboWirksamkeitWer.SelectedIndex = -1
                RbnWirksamkeitWieGeplant.Checked = True
            End If

        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Zurücksetzen der Standardwerte: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Fills every control from the current company and either new-assessment defaults or
    ''' AktuelleBeurteilung, then applies permissions and sets the change state. HandleEvents stays
    ''' False until the end so none of the fills counts as an edit. If no assessment exists outside
    ''' new mode, only the company data, the branch visibility and the permissions are updated.
    ''' </summary>
    Public Sub Laden(Optional modus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        Log.Trace()
        Try
            HandleEvents = False
            ' Storing the mode here is what turns a saved new assessment into an edited one when
            ' Speichern calls this with Bearbeiten.
            BearbeitungsModus = modus
            BtnOK.Text = "Speichern"
            ' Each label shows three lines of company name or address, joined with line breaks,
            ' even when some of them are empty.
            LblUnternehmen.Text = AktuellesUnternehmen.Bezeichnung1 & vbNewLine &
                AktuellesUnternehmen.Bezeichnung2 & vbNewLine &
                AktuellesUnternehmen.Bezeichnung3
            LblAdresse.Text = AktuellesUnternehmen.Anschrift1 & vbNewLine &
                AktuellesUnternehmen.Anschrift2 & vbNewLine &
                AktuellesUnternehmen.Anschrift3
            ' A logo path that does not exist is cleared instead of being passed to the picture
            ' box.
            If IO.File.Exists(AktuellesUnternehmen.Logo) Then
                PbLogo.ImageLocation = AktuellesUnternehmen.Logo
            Else
                PbLogo.ImageLocation = ""
            End If

            ' New mode fills defaults: a name built from the org unit, the creator list with
            ' automatic selection, empty extended fields and reset default values.
            If modus = Globales.Bearbeitungsmodus.Neuanlage Then
                TxtBezeichnung.Text = "Beurteilung für " & AktuelleOrgEinheit.Bezeichnung1
                TxtBezeichnung.Enabled = True
                TxtBezeichnung.Select(TxtBezeichnung.Text.Length, 0)
                TxtBezeichnung.Select()

                LblGeaendertAmDurch.Text = ""
                LblErstelltAmDurch.Text = ""
                LblGeaendertAmDurch.Text = ""

                ' Clearing first means ErstellerAuswahlLaden does not carry over the creator shown
                ' for the previous assessment.
                CboErstelltDurch.SelectedIndex = -1
                ErstellerAuswahlLaden()
                ErstellerVorauswaehlen()

                MassnahmeWerAuswahlLaden()
                WirksamkeitWerAuswahlLaden()

                LblBearbeitungsstatusText.Text = Globales.ToDescription(Bearbeitungsstatus.Unbearbeitet)

                ' The values 2 and 1 are risk matrix ids: 2 for the BuehnenUndStudios branch and 1
                ' for all others.
                CboRisikomatrix.SelectedValue = If(AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios, 2, 1)
                VerborgenePanelsAnzeigen(False, False)

                ErweitertBetriebsarztTxt.Text = ""
                ErweitertBetriebsratTxt.Text = ""
                ErweitertFasiTxt.Text = ""
                ErweitertFuehrunskraftTxt.Text = ""
                ErweitertMitarbeiterTxt.Text = ""
                ErweitertSicherheitsbeauftragteTxt.Text = ""
                ErweitertWeitereTxt.Text = ""

                ' The person lists were just rebuilt and may have selected an entry, so the
                ' defaults are cleared after the reload.
                CboMassnahmeWer.SelectedIndex = -1
                DtpMassnahmeWann.SelectedDate = Nothing
                RbnMassnahmeWieNein.Checked = True
                CboWirksamkeitWer.SelectedIndex = -1
                DtpWirksamkeitWann.SelectedDate = Nothing
                RbnWirksamkeitWieGeplant.Checked = True

                TxtErgaenzendeAngaben.Text = ""

            ElseIf AktuelleBeurteilung IsNot Nothing Then

                ' Edit mode: the remaining fields come from AktuelleBeurteilung, and what the info
                ' labels show depends on the operating mode and on the user's permission.
                TxtBezeichnung.Text = AktuelleBeurteilung.Bezeichnung
                LblGeaendertAmDurch.Text = ""
                LblGesperrtAmDurch.Text = ""
                If AktuelleBeurteilung.GeaendertAm IsNot Nothing Then
                    ' Shown as day.month.year, two spaces, then hours and minutes.
                    LblGeaendertAmDurch.Text += AktuelleBeurteilung.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm")
                End If
                ' The user name of the last editor is added only in Redaktion mode or for a
                ' SuperUser.
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion OrElse AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                    If AktuelleBeurteilung.GeaendertDurchBenutzerId IsNot Nothing Then
                        LblGeaendertAmDurch.Text += "  /  "
                        LblGeaendertAmDurch.Text += Benutzer.BenutzerlisteBenutzerZuIdErmitteln(AktuelleBeurteilung.GeaendertDurchBenutzerId.Value).Benutzername
                    End If
                End If

                '-- Redaktionsmodus --
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    LblErstelltAmDurch.Text = ""
                    If AktuelleBeurteilung.ErstelltAm IsNot Nothing Then
                        LblErstelltAmDurch.Text += AktuelleBeurteilung.ErstelltAm.Value.ToString("dd.MM.yyyy  HH:mm")
                    End If
                    If AktuelleBeurteilung.ErstelltDurchBenutzerId IsNot Nothing Then
                        LblErstelltAmDurch.Text += "  /  "
                        LblErstelltAmDurch.Text += Benutzer.BenutzerlisteNameZuIdErmitteln(AktuelleBeurteilung.ErstelltDurchBenutzerId.Value)
                    End If
                    ' In Redaktion mode the lock information comes from the company; outside it,
                    ' only a SuperUser sees the lock information of the assessment itself.
                    If Not AktuellesUnternehmen.SperrStatus = GefbuSperrstatus.Frei Then
                        If AktuellesUnternehmen.GesperrtAm IsNot Nothing Then
                            LblGesperrtAmDurch.Text += AktuellesUnternehmen.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm")
                        End If
                        If AktuellesUnternehmen.GesperrtDurchBenutzerId IsNot Nothing Then
                            LblGesperrtAmDurch.Text += "  /  "
                            LblGesperrtAmDurch.Text += Benutzer.BenutzerlisteNameZuIdErmitteln(AktuellesUnternehmen.GesperrtDurchBenutzerId.Value)
                        End If
                    End If
                Else
                    '-- Bearbeitungsmodus --
                    MassnahmeWerAuswahlLaden()
                    WirksamkeitWerAuswahlLaden()

                    ' Outside Redaktion the three person lists are rebuilt for this assessment,
                    ' with the creator selection cleared first so the stored creator is selected.
                    CboErstelltDurch.SelectedIndex = -1
                    ErstellerAuswahlLaden()
                    CboErstelltDurch.Select()

                    If AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                        If Not AktuelleBeurteilung.SperrStatus = GefbuSperrstatus.Frei Then
                            If AktuelleBeurteilung.GesperrtAm IsNot Nothing Then
                                LblGesperrtAmDurch.Text += AktuelleBeurteilung.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm")
                            End If
                            If AktuelleBeurteilung.GesperrtDurchBenutzerId IsNot Nothing Then
                                LblGesperrtAmDurch.Text += "  /  "
                                LblGesperrtAmDurch.Text += Benutzer.BenutzerlisteNameZuIdErmitteln(AktuelleBeurteilung.GesperrtDurchBenutzerId.Value)
                            End If
                        End If
                    End If
                End If

                TxtStand.Text = AktuelleBeurteilung.Stand
                LblBearbeitungsstatusText.Text = AktuelleBeurteilung.BearbeitungsstatusText
                ' Set for both modes; the combo box stays hidden but its value is written back by
                ' Speichern.
                CboRisikomatrix.SelectedValue = AktuelleBeurteilung.RisikoMatrixCode

                ' A missing version id selects the "(keine)" entry with key 0.
                CboKatalogVersion.SelectedValue = If(AktuelleBeurteilung.KatalogVersionId IsNot Nothing, AktuelleBeurteilung.KatalogVersionId, 0)
                ' Reopens the extended and default-value panels as they were saved for this
                ' assessment.
                VerborgenePanelsAnzeigen(AktuelleBeurteilung.ErweitertesDeckblatt, AktuelleBeurteilung.StandardwerteZeilen)

                ErweitertBetriebsarztTxt.Text = AktuelleBeurteilung.ErweitertBetriebsarzt
                ErweitertBetriebsratTxt.Text = AktuelleBeurteilung.ErweitertBetriebsrat
                ErweitertFasiTxt.Text = AktuelleBeurteilung.ErweitertFasi
                ErweitertFuehrunskraftTxt.Text = AktuelleBeurteilung.ErweitertFuehrunskraft
                ErweitertMitarbeiterTxt.Text = AktuelleBeurteilung.ErweitertMitarbeiter
                ErweitertSicherheitsbeauftragteTxt.Text = AktuelleBeurteilung.ErweitertSicherheitsbeauftragte
                ErweitertWeitereTxt.Text = AktuelleBeurteilung.ErweitertWeitere

                ' A stored person is selected by id; without one, the combo box shows no
                ' selection.
                If AktuelleBeurteilung.StandardMassnahmeWer IsNot Nothing Then
                    CboMassnahmeWer.SelectedValue = AktuelleBeurteilung.StandardMassnahmeWer
                Else
                    CboMassnahmeWer.SelectedIndex = -1
                End If
                DtpMassnahmeWann.SelectedDate = AktuelleBeurteilung.StandardMassnahmeWann
                If AktuelleBeurteilung.StandardMassnahmeWie = True Then
                    RbnMassnahmeWieJa.Checked = True
                Else
                    RbnMassnahmeWieNein.Checked = True
                End If

                If AktuelleBeurteilung.StandardWirksamkeitWer IsNot Nothing Then
                    CboWirksamkeitWer.SelectedValue = AktuelleBeurteilung.StandardWirksamkeitWer
                Else
                    CboWirksamkeitWer.SelectedIndex = -1
                End If
                DtpWirksamkeitWann.SelectedDate = AktuelleBeurteilung.StandardWirksamkeitWann
                ' The check result is three-state: Nothing selects geplant, True selects Ja and
                ' False selects Nein; Speichern writes it back the same way.
                If AktuelleBeurteilung.StandardWirksamkeitWie Is Nothing Then
                    RbnWirksamkeitWieGeplant.Checked = True
                Else
                    Select Case AktuelleBeurteilung.StandardWirksamkeitWie
                        Case True
                            RbnWirksamkeitWieJa.Checked = True
                        Case Else
                            RbnWirksamkeitWieNein.Checked = True
                    End Select
                End If


                TxtErgaenzendeAngaben.Text = AktuelleBeurteilung.ErgaenzendeAngaben

            End If

            ' For the BuehnenUndStudios branch the three check-result radio buttons and their
            ' label are hidden and LblWirksamkeitWieRisiko is shown instead; for all other
            ' branches, or when no company is set, it is the other way round.
            Dim istBs As Boolean = False
            If AktuellesUnternehmen IsNot Nothing AndAlso AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios Then istBs = True
            RbnWirksamkeitWieJa.Visible = Not istBs
            RbnWirksamkeitWieNein.Visible = Not istBs
            RbnWirksamkeitWieGeplant.Visible = Not istBs
            LblWirksamkeitWie.Visible = Not istBs
            LblWirksamkeitWieRisiko.Visible = istBs

            ' Runs after the fields are filled and before HandleEvents is True again. It enables
            ' OK by permission, but the DatenAendern call below then sets OK again: disabled until
            ' the first edit for existing assessments, enabled at once for new ones.
            AnzeigeUmschalten()
            HandleEvents = True

            If modus = Globales.Bearbeitungsmodus.Neuanlage Then
                DatenAendern(True)
            Else
                DatenAendern(False)
            End If
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Anzeige"
    ''' <summary>
    ''' Works out from mode, user permission, operating mode and company state whether the header
    ''' may be edited, then enables or disables the controls accordingly. For example, a Schreiben
    ''' user outside Redaktion in Bearbeiten mode can edit a normal company, but not a company with
    ''' IstMuster set. The name is additionally locked outside Redaktion when the assessment is
    ''' based on the basic catalogue.
    ''' </summary>
    Private Sub AnzeigeUmschalten()
        Log.Trace()
        Try
            Dim istBearbeitbarBasis As Boolean = True
            Dim istBezeichnungBearbeitbar As Boolean = True
            ' Without an edit mode nothing is editable, not even for a SuperUser.
            If BearbeitungsModus = Globales.Bearbeitungsmodus.Keiner Then istBearbeitbarBasis = False

            ' Superuser darf immer
            If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung <> BenutzerBerechtigung.SuperUser Then
                ' Outside SuperUser, editing needs at least the Schreiben permission.
                If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung < BenutzerBerechtigung.Schreiben Then istBearbeitbarBasis = False

                ' Redaktion darf nur, wenn das Unternehmen nicht gesperrt ist
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    ' In Redaktion mode, a locked company, or a branch role of Keine or Leser,
                    ' blocks editing.
                    If AktuellesUnternehmen Is Nothing OrElse AktuellesUnternehmen.SperrStatus = GefbuSperrstatus.Gesperrt Then istBearbeitbarBasis = False
                    If istBearbeitbarBasis = True Then
                        ' Both objects are needed to look up the branch role, so if either is
                        ' missing the header is locked.
                        If AktuellerBenutzer IsNot Nothing And AktuellesUnternehmen IsNot Nothing Then
                            Select Case AktuellerBenutzer.BranchenRollen.RolleErmitteln(AktuellesUnternehmen.Branche)
                                Case BenutzerRolle.Keine
                                    istBearbeitbarBasis = False
                                Case BenutzerRolle.Leser
                                    istBearbeitbarBasis = False
                            End Select
                        Else
                            istBearbeitbarBasis = False
                        End If
                    End If
                Else
                    ' Außerhalb der Redaktion nur bearbeitbar, wenn es kein Muster ist
                    If AktuellesUnternehmen Is Nothing OrElse AktuellesUnternehmen.IstMuster Then
                        istBearbeitbarBasis = False
                    End If
                End If
            Else ' SuperUser sieht auch den Sperrgrund
                ' This runs on every Laden, so for a SuperUser it shows the lock labels again even
                ' after the Redaktion layout has hidden them.
                LblGesperrtAm.Visible = True
                LblGesperrtAmDurch.Visible = True
            End If

            If Not istBearbeitbarBasis Then istBezeichnungBearbeitbar = False
            ' Only the name has this extra rule; all other fields follow the base result alone.
            If Not AktuellerBetriebsmodus = Betriebsmodus.Redaktion And (AktuelleBeurteilung IsNot Nothing AndAlso AktuelleBeurteilung.BasiertAufBasiskatalog) Then istBezeichnungBearbeitbar = False

            ' Jetzt die Werte zuweisen, die der Merker true/false determiniert:
            TxtBezeichnung.Enabled = istBezeichnungBearbeitbar

            CboErstelltDurch.Enabled = istBearbeitbarBasis
            BtnErstellerNeu.Enabled = istBearbeitbarBasis
            TxtStand.Enabled = istBearbeitbarBasis
            CboKatalogVersion.Enabled = istBearbeitbarBasis
            ChkErweiterteAngabenAnzeigen.Enabled = istBearbeitbarBasis
            PnlErweitert.Enabled = istBearbeitbarBasis
            ChkStandardwerteAnzeigen.Enabled = istBearbeitbarBasis
            PnlStandardWerte.Enabled = istBearbeitbarBasis
            TxtErgaenzendeAngaben.Enabled = istBearbeitbarBasis

            ' Overridden by the DatenAendern call at the end of Laden, so this only decides the
            ' state when AnzeigeUmschalten runs on its own.
            BtnOK.Enabled = istBearbeitbarBasis
            BtnCancel.Enabled = True
            ' The risk matrix can never be edited here and stays hidden.
            CboRisikomatrix.Enabled = False
            CboRisikomatrix.Visible = False

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rearranges the form for Redaktion mode and does nothing in any other mode. The catalogue
    ''' version takes the old place of the name, and the name takes the old place of the address, so
    ''' the order of these moves matters. Address, logo, creator selection and optional panels are
    ''' hidden, and the created-by information is shown. Invalidate(True) repaints the control and
    ''' its children afterwards.
    ''' </summary>
    Private Sub AnsichtRedaktionsmodusUmschalten()
        Log.Trace()
        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
            LblKatalogVersion.Location = LblBezeichnung.Location
            CboKatalogVersion.Location = TxtBezeichnung.Location

            LblBezeichnung.Location = Lbl_B_Adresse.Location
            TxtBezeichnung.Location = LblAdresse.Location

            Lbl_B_Adresse.Visible = False
            LblAdresse.Visible = False
            PbLogo.Visible = False
            Lbl_B_Unternehmen.Text = "Musterunternehmen:"
            CboErstelltDurch.Visible = False
            BtnErstellerNeu.Visible = False
            LblErstelltDurch.Text = "Erstellt am / durch:"
            LblErstelltAmDurch.Visible = True
            LblGeaendertAm.Text = "Geändert am / durch:"
            LblGesperrtAm.Visible = False
            LblGesperrtAmDurch.Visible = False
            ' The panels are closed here and their checkboxes hidden right after, so in Redaktion
            ' mode they cannot be reopened from this control.
            VerborgenePanelsAnzeigen(False, False)
            ChkErweiterteAngabenAnzeigen.Visible = False
            ChkStandardwerteAnzeigen.Visible = False


            LblKatalogVersion.Visible = True
            CboKatalogVersion.Visible = True
            LblErgaenzendeAngaben.Text = "Redaktioneller" & vbNewLine & "Kommentar:"

        End If
        Me.Invalidate(True)
    End Sub

#End Region

#Region "Speichern / Abbruch"
    ''' <summary>
    ''' Prüft, ob alle Pflichtfelder gefüllt sind; zeigt bei Bedarf Dialoge an.
    ''' </summary>
    Public Function PflichtfelderGefuellt(Optional mitDialogen As Boolean = False) As ReturnValue
        ' Stops at the first missing field. A blank or whitespace-only name always fails. Outside
        ' Redaktion a creator with a positive id is also required, and the message depends on
        ' whether the list offers more than one entry. Dialogs and extra prompts appear only with
        ' mitDialogen.
        Log.Trace()
        Dim result As New ReturnValue(True)
        Try

            If TxtBezeichnung.Text.Trim = "" Then
                result.SetValues(False, "Bitte geben Sie eine Bezeichnung für die Beurteilung an.")
                If mitDialogen Then AuswahlDialog.SingleUse(result.Message, MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                ' Focus moves to the name field even without dialogs, so a silent check still
                ' points the user at the field.
                TxtBezeichnung.Select(TxtBezeichnung.Text.Length, 0)
                TxtBezeichnung.Select()
                Return result
            End If

            ' The IsNothing test runs first through OrElse, so the late-bound comparison with 0 is
            ' not reached for a missing selection.
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion And (IsNothing(CboErstelltDurch.SelectedValue) OrElse CboErstelltDurch.SelectedValue <= 0) Then
                If AktuellesUnternehmen.IstMuster And AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    result.SetValues(True, "Ersteller bei MUSTERN nicht nötig.")
                ElseIf CboErstelltDurch.Items.Count > 1 Then
                    result.SetValues(False, "Bitte wählen Sie eine erstellende Person aus.")
                    If mitDialogen Then
                        AuswahlDialog.SingleUse(result.Message, MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                        CboErstelltDurch.Select()
                    End If
                Else
                    result.SetValues(False, "Es ist aktuell keine erstellende Person vorhanden.")
                    If mitDialogen Then
                        ' Only in the JV_DEBUG_DEV build can the user create a person from the
                        ' current program user, continue without one through Ignorieren, or
                        ' cancel.
                        If JV_DEBUG_DEV Then
                            Dim frage As String = AuswahlDialog.SingleUse(result.Message & " [JV_DEBUG_DEV] Möchten Sie den aktuellen Programm-Benutzernamen als erstellende Person eintragen?",
                                New List(Of String) From {"Ja", "Ignorieren", "Abbrechen"}, "Ja", "Abbrechen", "Ersteller?")
                            Select Case frage
                                Case "Ja"
                                    ' On success the message of the result carries the new person
                                    ' id as text; the person list is reloaded from the database
                                    ' before the combo box is rebound, so the new id can be
                                    ' selected.
                                    Dim antwort = Personal.PersonalAusBenutzerErstellen(AktuellerBenutzer.Id)
                                    If antwort = True Then
                                        Personal.PersonalListeLadenAusDb()
                                        ErstellerAuswahlLaden()
                                        CboErstelltDurch.SelectedValue = CType(antwort.Message, Integer)
                                        result.SetValues(True, "Erstellende Person wurde angelegt.")
                                    Else
                                        result.SetValues(False, "Die erstellende Person konnte nicht automatisch angelegt werden. Bitte verwenden Sie den entsprechenden Dialog unter Unternehmen/Personalliste um Personen anzulegen.")
                                        AuswahlDialog.SingleUse(result.Message, MsgBoxStyle.Exclamation, "Erstellende Person benötigt")
                                    End If
                                Case "Ignorieren"
                                    ' Ignorieren lets saving go on without a creator; the failure
                                    ' message stays in the result.
                                    result.Success = True
                                Case Else
                                    AuswahlDialog.SingleUse(result.Message & " Bitte gehen Sie zuerst in den Bereich Unternehmen/Personal und legen dort mindestens eine Person mit den entsprechenden Eigenschaften an, bevor Sie versuchen eine Beurteilung zu bearbeiten.",
                                                            MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                                    CboErstelltDurch.Select()
                            End Select
                        Else
                            AuswahlDialog.SingleUse(result.Message & " Bitte gehen Sie zuerst in den Bereich Unternehmen/Personal und legen dort mindestens eine Person mit den entsprechenden Eigenschaften an, bevor Sie versuchen eine Beurteilung zu bearbeiten.",
                                                    MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                            CboErstelltDurch.Select()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Log.Error(ex)
            ' An exception during the check counts as missing data, so Speichern does not go on.
            result.SetValues(False, ex.Message)
            If mitDialogen Then AuswahlDialog.SingleUse("Fehler beim Prüfen der Pflichtfelder: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
        Return result
    End Function

    Private Function StandardwertePrüfen() As ReturnValue
        ' Checks the check date only when a check result of Ja or Nein is chosen. A date after
        ' today then fails, because a result cannot be judged yet, while today or an earlier date
        ' passes. For example, tomorrow with Ja fails, and tomorrow with geplant passes. Only the
        ' dates are compared, so the time of day does not matter.
        Dim result As New ReturnValue(True)
        If RbnWirksamkeitWieJa.Checked Or RbnWirksamkeitWieNein.Checked Then
            If DtpWirksamkeitWann.SelectedDate IsNot Nothing Then
                If DtpWirksamkeitWann.SelectedDate.Value.Date > Today.Date Then
                    result.SetValues(False, "Solange das Datum der Wirksamkeitskontrolle in der Zukunft liegt, kann die Wirksamkeit nicht beurteilt werden, die Kontrolle kann nur 'geplant' sein. ")
                    AuswahlDialog.SingleUse(result.Message, MsgBoxStyle.Exclamation, "Standardwerte prüfen")
                End If

            End If
        End If
        Return result
    End Function

    Public Function Speichern() As ReturnValue


        Log.Trace()
        ' Starts as failure and becomes success only after a database save has worked.
        Dim result As New ReturnValue(False)
        Try
            ' Uses the hosting form's cursor, so the control must sit on a form; the Finally block
            ' restores the cursor on every exit, including the early returns.
            Me.ParentForm.Cursor = Cursors.WaitCursor
            ' The required-field check runs with dialogs, so the user already sees why saving
            ' stops.
            If PflichtfelderGefuellt(True) = False Then
                result.Success = False
                Return result
            End If
            If StandardwertePrüfen() = False Then
                result.Success = False
                Return result
            End If

            ' New mode inserts and then switches to edit mode; edit mode writes every control
            ' back; any other mode only logs.
            Select Case BearbeitungsModus
                Case Globales.Bearbeitungsmodus.Neuanlage
                    Try

                        ' A new assessment receives only name, date field, catalogue version, risk
                        ' matrix, creator and extra text. Extended fields and default values are
                        ' set through a later save in edit mode.
                        AktuelleBeurteilung = New GefaehrdungsBeurteilung With {
                            .OrgId = AktuelleOrgEinheit.Id,
                            .Bezeichnung = TxtBezeichnung.Text,
                            .Stand = TxtStand.Text,
                            .KatalogVersionId = If(CboKatalogVersion IsNot Nothing AndAlso CboKatalogVersion.SelectedValue > 0, CType(CboKatalogVersion.SelectedValue, Integer?), Nothing),
                            .RisikoMatrixCode = CType(CboRisikomatrix.SelectedValue, Integer),
                            .ErstelltDurchPersonalId = CType(CboErstelltDurch.SelectedValue, Integer?),
                            .ErgaenzendeAngaben = TxtErgaenzendeAngaben.Text
                                                      }

                        ' The reload runs only if the insert worked, and both must succeed before
                        ' the view switches to edit mode.
                        If AktuelleBeurteilung.SpeichernInDB(False).ToBoolean() AndAlso AktuelleBeurteilung.LadenAusDB().ToBoolean() Then
                            BearbeitungsModus = Globales.Bearbeitungsmodus.Bearbeiten
                            ' After this, a second click on OK updates the record instead of
                            ' inserting it again, and the navigation lock is lifted.
                            Laden(Globales.Bearbeitungsmodus.Bearbeiten)
                            ' Saved; a failure while inserting the rows below turns the result back to False.
                            result.Success = True
                            ' Rows are offered only in Redaktion mode, for an assessment without
                            ' rows and with a catalogue version chosen.
                            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion AndAlso AktuelleBeurteilung.GefaehrdungsZeilen.Count = 0 AndAlso CboKatalogVersion.SelectedValue > 0 Then
                                Try
                                    Dim frage As New AuswahlDialog("Möchten Sie automatisch Gefährdungszeilen (basierend auf der ausgewählten Katalogversion) einfügen?",
                                                                New List(Of String) From {"Ja", "Ja, auch Bezeichnung anpassen", "Nein"}, "Ja", "Nein", "Gefährdungszeilen anlegen?")
                                    frage.ShowDialog()
                                    ' Any answer other than Nein goes on to copy the rows.
                                    If frage.SelectedOption <> "Nein" Then
                                        Dim kv As KatalogVersion = Nothing
                                        ' The version is searched only in current catalogues, and
                                        ' the search stops at the first match; without a match
                                        ' nothing is added and an error is shown, but the
                                        ' assessment is saved again anyway.
                                        For Each k As Katalog In Katalog.Kataloge
                                            If k.AktivStatus = AktivStatus.Aktuell Then
                                                kv = k.KatalogVersionen.Where(Function(v) v.Id = CboKatalogVersion.SelectedValue).FirstOrDefault
                                                If kv IsNot Nothing Then Exit For
                                            End If
                                        Next
                                        If kv IsNot Nothing Then
                                            ' die Liste kopieren
                                            For Each z As KatalogZeile In kv.KatalogZeilen
                                                ' Each catalogue row becomes a new assessment row
                                                ' built from it, in catalogue order.
                                                AktuelleBeurteilung.GefaehrdungsZeilen.Add(New GefaehrdungsZeile(z))
                                            Next
                                            If frage.SelectedOption.Contains("Bezeichnung") Then
                                                AktuelleBeurteilung.Bezeichnung = kv.Katalog.Bezeichnung
                                            End If
                                        Else
                                            AuswahlDialog.SingleUse("Die Zeilen der gewählten Katalogversion konnten nicht eingefügt werden!", MsgBoxStyle.Exclamation, "Fehler")
                                        End If
                                        ' This second save, called with True, stores the added
                                        ' rows; if it fails, the result turns back to failure even
                                        ' though the assessment itself was already inserted.
                                        If Not AktuelleBeurteilung.SpeichernInDB(True) Then
                                            result.SetValues(False, "Die Beurteilung konnte nicht angelegt werden!")
                                            AuswahlDialog.SingleUse("Die Beurteilung konnte nicht angelegt werden!", MsgBoxStyle.Exclamation, "Fehler")
                                        End If
                                    End If
                                Catch ex As Exception
                                    result.SetValues(False, "Fehler beim Anlegen der Gefährdungszeilen: " & vbNewLine & ex.Message)
                                End Try

                            End If
                            ' Raised once the first insert has succeeded, whatever happened with
                            ' the rows.
                            RaiseEvent BeurteilungNeuAngelegt(Me, New BeurteilungBearbeitetEventArgs(AktuelleBeurteilung.Id))
                        Else
                            AuswahlDialog.SingleUse("Die Beurteilung konnte nicht angelegt werden!", MsgBoxStyle.Exclamation, "Fehler")
                        End If

                    Catch ex As Exception
                        Log.Error(ex)
                        result.SetValues(False, "Fehler beim Anlegen der Beurteilung: " & vbNewLine & ex.Message)
                        AuswahlDialog.SingleUse("Die Beurteilung konnte nicht angelegt werden!", MsgBoxStyle.Exclamation, "Fehler")
                    End Try

                Case Globales.Bearbeitungsmodus.Bearbeiten
                    Try
                        ' Every editable control is written back, including extended fields and
                        ' default values, which a new assessment does not receive when it is first
                        ' saved.
                        AktuelleBeurteilung.Bezeichnung = TxtBezeichnung.Text
                        AktuelleBeurteilung.Stand = TxtStand.Text
                        AktuelleBeurteilung.KatalogVersionId = If(CboKatalogVersion IsNot Nothing AndAlso CboKatalogVersion.SelectedValue > 0, CType(CboKatalogVersion.SelectedValue, Integer?), Nothing)
                        AktuelleBeurteilung.RisikoMatrixCode = CboRisikomatrix.SelectedValue

                        AktuelleBeurteilung.ErstelltDurchPersonalId = CType(CboErstelltDurch.SelectedValue, Integer?)
                        AktuelleBeurteilung.ErweitertesDeckblatt = ChkErweiterteAngabenAnzeigen.Checked

                        AktuelleBeurteilung.ErweitertBetriebsarzt = ErweitertBetriebsarztTxt.Text
                        AktuelleBeurteilung.ErweitertBetriebsrat = ErweitertBetriebsratTxt.Text
                        AktuelleBeurteilung.ErweitertFasi = ErweitertFasiTxt.Text
                        AktuelleBeurteilung.ErweitertFuehrunskraft = ErweitertFuehrunskraftTxt.Text
                        AktuelleBeurteilung.ErweitertMitarbeiter = ErweitertMitarbeiterTxt.Text
                        AktuelleBeurteilung.ErweitertSicherheitsbeauftragte = ErweitertSicherheitsbeauftragteTxt.Text
                        AktuelleBeurteilung.ErweitertWeitere = ErweitertWeitereTxt.Text

                        AktuelleBeurteilung.StandardwerteZeilen = ChkStandardwerteAnzeigen.Checked
                        AktuelleBeurteilung.StandardMassnahmeWann = DtpMassnahmeWann.SelectedDate
                        ' With no responsible person selected, the Personal reference is cleared;
                        ' otherwise the selected id is stored.
                        If CboMassnahmeWer.SelectedValue Is Nothing Then
                            AktuelleBeurteilung.StandardMassnahmeWerPersonal = Nothing
                        Else
                            AktuelleBeurteilung.StandardMassnahmeWer = CType(CboMassnahmeWer.SelectedValue, Integer?)
                        End If

                        AktuelleBeurteilung.StandardMassnahmeWie = RbnMassnahmeWieJa.Checked
                        AktuelleBeurteilung.StandardWirksamkeitWann = DtpWirksamkeitWann.SelectedDate
                        If CboWirksamkeitWer.SelectedValue Is Nothing Then
                            AktuelleBeurteilung.StandardWirksamkeitWerPersonal = Nothing
                        Else
                            AktuelleBeurteilung.StandardWirksamkeitWer = CType(CboWirksamkeitWer.SelectedValue, Integer?)
                        End If
                        ' Geplant is stored as Nothing, otherwise the Ja radio button gives True
                        ' or False.
                        If RbnWirksamkeitWieGeplant.Checked Then
                            AktuelleBeurteilung.StandardWirksamkeitWie = Nothing
                        Else
                            AktuelleBeurteilung.StandardWirksamkeitWie = RbnWirksamkeitWieJa.Checked
                        End If

                        AktuelleBeurteilung.ErgaenzendeAngaben = TxtErgaenzendeAngaben.Text

                        ' Kept separate from result so that the outcome of this method only turns
                        ' to success after a good save.
                        Dim result_ As ReturnValue = AktuelleBeurteilung.SpeichernInDB(False)
                        If result_.Success = False Then
                            AuswahlDialog.SingleUse("Fehler beim Speichern der Beurteilung!" & vbNewLine & result_.Message, MsgBoxStyle.Exclamation, "Fehler!")
                        Else
                            result.Success = True
                            BearbeitungsModus = Globales.Bearbeitungsmodus.Bearbeiten
                            ' Reloading shows the stored values and ends in DatenAendern(False),
                            ' which unlocks the main window's navigation.
                            Laden(Globales.Bearbeitungsmodus.Bearbeiten)
                            RaiseEvent BeurteilungBearbeitet(Me, New BeurteilungBearbeitetEventArgs(AktuelleBeurteilung.Id))

                        End If
                    Catch ex As Exception
                        ' An exception here is only logged; the result stays failure and no dialog
                        ' is shown.
                        Log.Error(ex)
                    End Try
                Case Else
                    ' Reached in Keiner mode: nothing is saved and the result stays failure.
                    Log.Error("Bearbeitungsmodus '" & BearbeitungsModus.ToString & "' nicht gültig!")

            End Select
            ' On success the message is replaced by one fixed confirmation text.
            If result.Success Then result.SetValues(True, "Die Beurteilung wurde gespeichert.")

        Catch ex As Exception
            Log.Error(ex)
            result.SetValues(False, "Fehler beim Speichern der Beurteilung: " & vbNewLine & ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Speichern der Beurteilung!", MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Abbruch der Bearbeitung. Aktuell gewähltes Objekt wird erneut geladen.
    ''' </summary>
    Public Sub BearbeitungAbbrechen(Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)
        ' In new mode, only the change lock is lifted and BeurteilungGeschlossen lets the host
        ' close the header. In edit mode, Laden replaces the control values with those of
        ' AktuelleBeurteilung. In any other mode, only the change lock is lifted.
        Select Case BearbeitungsModus
            Case Globales.Bearbeitungsmodus.Neuanlage
                DatenAendern(False)
                RaiseEvent BeurteilungGeschlossen(Me, Nothing)

            Case Globales.Bearbeitungsmodus.Bearbeiten
                Laden(Globales.Bearbeitungsmodus.Bearbeiten)

            Case Else
                DatenAendern(False)

        End Select
    End Sub

#End Region

    Private Sub PnlKommentar_Paint(sender As Object, e As PaintEventArgs) Handles PnlKommentar.Paint

    End Sub
End Class
