''' <summary>
''' Shows and edits the base data of the single catalog held in AngezeigterKatalog: the enum-based
''' type and status lists and the branch list are bound to combo boxes, the catalog's values are
''' copied into the controls, and the controls are enabled or locked according to the current user's
''' rights and the catalog's status. Setup runs once, on the first HandleCreated, and fills the
''' lists, then loads the data, then attaches the event handlers. Each later edit calls
''' DatenAendern(True), which enables OK and Cancel and sets DatenGeaendert. OK runs DatenSpeichern
''' and the delete button runs DatensatzLoeschen. Both set DatenExternNeuLaden so that the hosting
''' code can tell the stored data has changed.
''' </summary>
Public Class KatalogBasisdaten
    Inherits GefBU_ALLEVAN.Basiselement

    ''' <summary>
    ''' Written only by DatenAendern. It turns True on any handled edit event and False after
    ''' DatenLaden or a successful save, so the owner can check it for unsaved edits.
    ''' </summary>
    Public DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Set to True after every save attempt, whether it succeeded or failed, and after every
    ''' confirmed delete attempt. Nothing in this class resets it, so the reader of the flag has to
    ''' clear it.
    ''' </summary>
    Public DatenExternNeuLaden As Boolean = False
    ''' <summary>
    ''' The catalog being shown. Nothing is treated as a new entry when rights are computed, and it
    ''' becomes Nothing after a successful delete. DatenSpeichern and DatensatzLoeschen write to it
    ''' directly, so it must be set before OK or delete is used.
    ''' </summary>
    Public AngezeigterKatalog As Katalog = Nothing

#Region "Initialisierung"

    ''' <summary>
    ''' HandleCreated can fire again when the window handle is recreated. This guard keeps the lists
    ''' from being rebound and the handlers from being attached a second time, which would run every
    ''' save and status check twice.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    ''' <summary>
    ''' The order matters. The combo boxes need their data sources before DatenLaden sets
    ''' SelectedIndex or SelectedValue on them, and CboBranche must be bound before
    ''' AnzeigeUmschalten (called at the end of DatenLaden) reads its selected value for the role
    ''' checks.
    ''' </summary>
    Public Sub Initialisieren() Handles Me.HandleCreated
        Log.Trace("")
        If IstInitialisiert = False Then
            Me.Init()

            ' If either list failed to bind, the SelectedIndex = 0 calls in DatenLaden throw on
            ' the empty combo box, and DatenLaden catches and reports that error.
            AktivStatusAuswahlBefuellen()
            KatalogTypAuswahlBefuellen()

            ' Loaded before DatenLaden so that the catalog's branch is already selected when the
            ' rights are evaluated.
            BranchenAuswahlLaden()
            DatenLaden()

            ' Handlers are attached last, so the programmatic fills above neither mark the data as
            ' changed nor open the status-change dialogs.
            AddHandlers()

            IstInitialisiert = True
        End If
    End Sub


    ''' <summary>
    ''' Connects the buttons to save and delete, makes every edit control report a change through
    ''' DatenAendern(True), and lets clicks on labels move focus to their field. Programmatic
    ''' changes made later, for example by DatenLaden, also fire these handlers, and DatenLaden ends
    ''' with DatenAendern(False) to clear the flag again.
    ''' </summary>
    Private Sub AddHandlers()
        ' Buttons in der Info-Leiste
        AddHandler BtnOK.MouseClick, AddressOf DatenSpeichern
        AddHandler BtnOK.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                    If e.KeyValue = Keys.Enter Then
                                        DatenSpeichern()
                                    End If
                                End Sub

        AddHandler BtnCancel.MouseClick, Sub()
                                             ' mache gar nix, wird über TabStripButtonAbbrecher_Click geregelt
                                         End Sub

        AddHandler BtnCancel.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                        If e.KeyValue = Keys.Enter Then
                                            ' mache gar nix, da Enter-Keyup auch zum Auslösen des click-Events führt.
                                        End If
                                    End Sub

        ' Delete follows the same pattern as OK: a mouse click, or Enter while the button has
        ' focus.
        AddHandler BtnLoeschen.MouseClick, AddressOf DatensatzLoeschen
        AddHandler BtnLoeschen.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                          If e.KeyValue = Keys.Enter Then
                                              DatensatzLoeschen()
                                          End If
                                      End Sub

        ' Controls auf dieser Basisdaten - Seite
        AddHandler TxtBezeichnung.TextChanged, Sub() DatenAendern(True)
        ' Fires on every keystroke, so the first typed character already enables OK and Cancel.
        AddHandler TxtKatalogThema.TextChanged, Sub() DatenAendern(True)

        ' Switching to a branch catalog reloads the branch list and lets AnzeigeUmschalten decide
        ' whether CboBranche is editable. Any other type forces the entry with value 0 and locks
        ' the combo box. If no entry with value 0 exists, the current branch stays selected but
        ' locked, and DatenSpeichern then refuses to save a non-branch catalog with a branch other
        ' than Keine.
        AddHandler CboKatalogTyp.SelectedIndexChanged, Sub()
                                                           If CboKatalogTyp.SelectedValue = KatalogTyp.Branche Then
                                                               'Branchenkatalog

                                                               ' lade Branchenauswahl, um sicherzustellen, dass alle zur Verfügung stehenden Branchen angezeigt werden
                                                               BranchenAuswahlLaden()
                                                               AnzeigeUmschalten()
                                                           Else
                                                               'kein Branchenkatalog -> nur Branche "Keine" möglich
                                                               For Each item In CboBranche.Items
                                                                   ' Each item is a KeyValuePair(Of String, Integer),
                                                                   ' because BranchenAuswahlLaden binds a list of
                                                                   ' exactly that type.
                                                                   Dim myItem As KeyValuePair(Of String, Integer) = item
                                                                   If myItem.Value = 0 Then
                                                                       ' If this changes the selection, the CboBranche
                                                                       ' handler also runs AnzeigeUmschalten and
                                                                       ' DatenAendern.
                                                                       CboBranche.SelectedValue = 0
                                                                       Exit For
                                                                   End If
                                                               Next
                                                               ' AnzeigeUmschalten changes CboBranche.Enabled only
                                                               ' while the type is Branche, so the lock set here
                                                               ' stays until the type is switched back.
                                                               CboBranche.Enabled = False
                                                           End If

                                                           DatenAendern(True)
                                                       End Sub

        ' The rights in AnzeigeUmschalten depend on the user's role for the selected branch, so
        ' every branch change evaluates them again.
        AddHandler CboBranche.SelectedIndexChanged, Sub()
                                                        AnzeigeUmschalten()
                                                        DatenAendern(True)
                                                    End Sub

        AddHandler CboGesperrtDurch.SelectedIndexChanged, Sub() DatenAendern(True)

        ' Guards status transitions, and only in Redaktion mode. In any other mode the handler
        ' does nothing, so a status change alone does not call DatenAendern there.
        AddHandler CboAktivStatus.SelectedIndexChanged, Sub()
                                                            'Hinweis für Redaktion, wenn Status "Neu+Aktuell" oder "Neu+Alt" oder "Aktuell+Archiv" oder "Archiv+Aktuell" ausgewählt wird
                                                            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                                                                ' skip decides the outcome. True accepts the
                                                                ' selected status and marks the data as changed, and
                                                                ' False writes the catalog's stored status back into
                                                                ' the combo box. A superuser in the JV_DEBUG_DEV
                                                                ' mode starts with True and bypasses all checks.
                                                                Dim skip = False
                                                                'im debug-modus ist vor allem in der Entwicklung alles erlaubt
                                                                If JV_DEBUG_DEV AndAlso
                                                               AktuellerBenutzer IsNot Nothing AndAlso
                                                               AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then skip = True

                                                                ' With no catalog there is no stored status to
                                                                ' compare against, so any selection is accepted.
                                                                If (AngezeigterKatalog IsNot Nothing AndAlso skip = False) Then
                                                                    ' The stored status is compared with the newly
                                                                    ' selected one. From Neu, a move to Aktuell or Alt
                                                                    ' needs a confirmation. From Aktuell, a move to Alt
                                                                    ' needs a confirmation and a move to Neu is refused.
                                                                    ' From Alt, every move is refused. A selection equal
                                                                    ' to the stored status, or any combination not
                                                                    ' listed, leaves skip False.
                                                                    Select Case AngezeigterKatalog.AktivStatus
                                                                        Case AktivStatus.Neu
                                                                            ' Keeping the same status sets skip False, so the
                                                                            ' stored value is written back and no dialog
                                                                            ' appears. The revert below re-enters this handler
                                                                            ' with the stored status selected and lands in this
                                                                            ' kind of case.
                                                                            Select Case CboAktivStatus.SelectedValue
                                                                                Case AktivStatus.Neu
                                                                                    skip = False

                                                                                Case AktivStatus.Aktuell
                                                                                    ' AuswahlDialog.SingleUse returns the text of the
                                                                                    ' chosen button. Any result other than "Ja" reverts
                                                                                    ' the selection.
                                                                                    Select Case AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie diesen Katalog AKTIVIEREN wollen?" & vbNewLine & "Diese Aktion kann nicht rückgängig gemacht werden!",
                                                                                                                           New List(Of String) From {"Ja", "Abbrechen"}, "",
                                                                                                                           "Abbrechen", "Statuswechsel?")
                                                                                        Case "Ja"
                                                                                            'Wechsel auf Aktuell erlauben
                                                                                            skip = True

                                                                                        Case Else
                                                                                            skip = False

                                                                                    End Select

                                                                                Case AktivStatus.Alt
                                                                                    Select Case AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie diesen NEUEN Katalog ARCHIVIEREN wollen?" & vbNewLine & "Diese Aktion kann nicht rückgängig gemacht werden!",
                                                                                                                   New List(Of String) From {"Ja", "Abbrechen"}, "",
                                                                                                                   "Abbrechen", "Statuswechsel?")

                                                                                        Case "Ja"
                                                                                            'Wechsel auf Archiv erlauben
                                                                                            skip = True

                                                                                        Case Else
                                                                                            skip = False

                                                                                    End Select

                                                                            End Select

                                                                        Case AktivStatus.Aktuell
                                                                            Select Case CboAktivStatus.SelectedValue

                                                                                Case AktivStatus.Neu
                                                                                    skip = False

                                                                                    ' A worked case: the stored status is Aktuell and a
                                                                                    ' non-superuser picks Neu. The user sees the
                                                                                    ' message, skip stays False, the combo box is set
                                                                                    ' back to Aktuell, the handler re-runs with Aktuell
                                                                                    ' and Aktuell, and no further dialog opens.
                                                                                    Dim errorMsg = "Ein bereits veröffentlichter Katalog kann nicht mehr ""in Bearbeitung"" sein." & vbNewLine &
                                                                                "Erstellen Sie ggf. eine Kopie dieses Katalogs und bearbeiten diese."
                                                                                    ' Superusers may override the refusal. Only a result
                                                                                    ' other than "OK", meaning "Ignorieren", accepts the
                                                                                    ' change. Other users get an information message
                                                                                    ' only, and the selection is reverted.
                                                                                    If AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                                                                                        Select Case AuswahlDialog.SingleUse(errorMsg, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Statuswechsel?")
                                                                                            Case "OK"
                                                                                                skip = False
                                                                                            Case Else
                                                                                                skip = True
                                                                                        End Select
                                                                                    Else
                                                                                        AuswahlDialog.SingleUse(errorMsg, MsgBoxStyle.Information, "Statuswechsel nicht möglich")
                                                                                    End If

                                                                                Case AktivStatus.Aktuell
                                                                                    skip = False

                                                                                Case AktivStatus.Alt
                                                                                    ' Archiving a published catalog needs the same
                                                                                    ' explicit "Ja" as archiving a new one.
                                                                                    Select Case AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie diesen Katalog ARCHIVIEREN wollen?" & vbNewLine & "Diese Aktion kann nicht rückgängig gemacht werden!",
                                                                                                                   New List(Of String) From {"Ja", "Abbrechen"}, "",
                                                                                                                   "Abbrechen", "Statuswechsel?")
                                                                                        Case "Ja"
                                                                                            'Wechsel auf Archiv erlauben
                                                                                            skip = True

                                                                                        Case Else
                                                                                            skip = False

                                                                                    End Select

                                                                            End Select
                                                                        Case AktivStatus.Alt
                                                                            Select Case CboAktivStatus.SelectedValue

                                                                                Case AktivStatus.Neu
                                                                                    skip = False

                                                                                    Dim errorMsg = "Ein bereits archivierter Katalog kann nicht mehr ""in Bearbeitung"" sein." & vbNewLine &
                                                                                "Erstellen Sie ggf. eine Kopie dieses Katalogs und bearbeiten diese."
                                                                                    ' Same superuser override as above, this time for a
                                                                                    ' catalog that is already archived.
                                                                                    If AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                                                                                        Select Case AuswahlDialog.SingleUse(errorMsg, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Statuswechsel?")
                                                                                            Case "OK"
                                                                                                skip = False
                                                                                            Case Else
                                                                                                skip = True
                                                                                        End Select
                                                                                    Else
                                                                                        AuswahlDialog.SingleUse(errorMsg, MsgBoxStyle.Information, "Statuswechsel nicht möglich")
                                                                                    End If

                                                                                Case AktivStatus.Aktuell
                                                                                    skip = False

                                                                                    Dim errorMsg = "Ein bereits archivierter Katalog kann nicht mehr reaktiviert werden." & vbNewLine &
                                                                                "Erstellen Sie ggf. eine Kopie dieses Katalogs und bearbeiten diese."
                                                                                    ' Reactivating an archived catalog is refused in the
                                                                                    ' same way, and only a superuser choosing
                                                                                    ' "Ignorieren" gets past it.
                                                                                    If AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                                                                                        Select Case AuswahlDialog.SingleUse(errorMsg, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Statuswechsel?")
                                                                                            Case "OK"
                                                                                                skip = False
                                                                                            Case Else
                                                                                                skip = True
                                                                                        End Select
                                                                                    Else
                                                                                        AuswahlDialog.SingleUse(errorMsg, MsgBoxStyle.Information, "Statuswechsel nicht möglich")
                                                                                    End If

                                                                                Case AktivStatus.Alt
                                                                                    ' Archiv - kein Statuswechsel möglich!
                                                                                    skip = False


                                                                            End Select

                                                                    End Select
                                                                Else
                                                                    skip = True
                                                                End If

                                                                ' Only the combo box is changed here. The catalog
                                                                ' object keeps its old AktivStatus until
                                                                ' DatenSpeichern copies the selected value into it.
                                                                If skip Then
                                                                    DatenAendern(True)
                                                                Else
                                                                    ' Setting SelectedValue raises this handler again.
                                                                    ' Because the selection now equals the stored
                                                                    ' status, the re-entered call takes a same-status
                                                                    ' branch and shows no dialog.
                                                                    CboAktivStatus.SelectedValue = AngezeigterKatalog.AktivStatus
                                                                End If
                                                            End If
                                                        End Sub

        ' Labels
        AddHandler LblBezeichnung.Click, Sub()
                                             ' Puts the caret after the last character, then gives
                                             ' the text box focus, so a click on the label
                                             ' continues typing at the end of the text.
                                             TxtBezeichnung.Select(TxtBezeichnung.Text.Length, 0)
                                             TxtBezeichnung.Select()
                                         End Sub
        AddHandler LblKatalogThema.Click, Sub()
                                              TxtKatalogThema.Select(TxtKatalogThema.Text.Length, 0)
                                              TxtKatalogThema.Select()
                                          End Sub
        ' For combo boxes a click on the label only moves focus.
        AddHandler LblKatalogTyp.Click, Sub() CboKatalogTyp.Select()
        AddHandler LblBranche.Click, Sub() CboBranche.Select()
        AddHandler LblGesperrtDurch.Click, Sub() CboGesperrtDurch.Select()

    End Sub


#End Region

#Region "Daten speichern"

    ''' <summary>
    ''' Kapselt die Funktionalität des Speicherns bzw. den Aufruf des "daten-speichern EVENTs"
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        ' OK and Cancel always follow the flag together, and DatenGeaendert mirrors it.
        ' AnzeigeUmschalten sets the two buttons on its own terms, so the button state seen last
        ' depends on which of the two methods ran last.
        If aendern = True Then
            ' wird nach dem Laden des Steckbriefes eingeschaltet

            'OK-Button - bewirkt Speichern
            'hier über die "Change-Events" gesteuert, sobald .click implementiert wird, wird der oK-Button auch .click aufrufen und das update auslösen.
            BtnOK.Enabled = True
            BtnCancel.Enabled = True

        Else
            'OK-Button - Update-Knopf ausschalten - es gibt nix zu sichern
            BtnOK.Enabled = False
            BtnCancel.Enabled = False
        End If

        'Merker schreiben
        DatenGeaendert = aendern

    End Sub
#End Region

#Region "CboAuswahlBefuellen"

    ''' <summary>
    ''' Builds the branch choices as (description, code) pairs. Keine and Sonstige are set apart
    ''' from the others, the rest are sorted by description, Keine goes first with the value 0 and
    ''' Sonstige goes last with the value 999. For example, if the other descriptions are "B" and
    ''' "A", the list becomes Keine, A, B, Sonstige, and the catalog's own branch is appended after
    ''' that if it is still missing.
    ''' </summary>
    Public Sub BranchenAuswahlLaden()
        Log.Trace("")
        Try
            Dim tmpDic As New List(Of KeyValuePair(Of String, Integer))
            ' These flags keep Keine and Sonstige out of the alphabetical sort, so each of them is
            ' added at most once, at its fixed position.
            Dim tmpDicKeine = False
            Dim tmpDicSonstige = False

            ' Users other than superusers get the branches returned for their Redakteur role
            ' instead of every enum value.
            If Not AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                ' Für normale Benutzer/Administrator wird die Liste entsprechend eingeschränkt, 
                ' indem die BranchenRollen des BenutzerBerechtigung-Objekt herangezogen wird.
                ' Es wird hier aber nicht (!) auf Rolle = "Keine" eingeschränkt:
                ' Um anderen Branchenredakteuren (auch Mehrfach-Redakteure) die Chance gegeben werden kann, mehrere Kataloge
                ' anzulegen, sollen alle Branchen zur Auswahl stehen, bei denen der Redakteur mindestens Redaktion ist.
                ' Außerdem soll das Erstellen eines neuen Kataloges für eine Branche nicht verhindert werden, nur weil der aktuelle
                ' Redakteur gerade nicht an dieser Branche arbeitet!
                For Each br In AktuellerBenutzer.BranchenRollen.BranchenErmitteln(BenutzerRolle.Redakteur, 1)
                    If br = GefBU_ALLEVAN.Branche.Keine Then
                        tmpDicKeine = True
                    ElseIf br = GefBU_ALLEVAN.Branche.Sonstige Then
                        tmpDicSonstige = True
                    Else
                        tmpDic.Add(New KeyValuePair(Of String, Integer)(ToDescription(br), br))
                    End If
                Next

            Else
                ' Für den SuperBenutzer die AuswahlListe zusammenstellen:
                ' alle Einträge, wobei "Keine" und "Sonstige" gesondert einsortiert werden
                For Each br As GefBU_ALLEVAN.Branche In [Enum].GetValues(GetType(GefBU_ALLEVAN.Branche))
                    If br = GefBU_ALLEVAN.Branche.Keine Then
                        tmpDicKeine = True
                    ElseIf br = GefBU_ALLEVAN.Branche.Sonstige Then
                        tmpDicSonstige = True
                    Else
                        tmpDic.Add(New KeyValuePair(Of String, Integer)(ToDescription(br), br))
                    End If
                Next
            End If

            ' Sorting uses the display text and not the code, so the order follows the
            ' descriptions that users see.
            tmpDic = tmpDic.OrderBy(Function(s) s.Key).ToList

            If tmpDicKeine Then
                ' The Keine entry is given the literal value 0. The type-change handler and the
                ' default selection below look for this entry by that value.
                tmpDic.Insert(0, New KeyValuePair(Of String, Integer)(ToDescription(GefBU_ALLEVAN.Branche.Keine), 0))
            End If

            If tmpDicSonstige Then
                ' Added after the sort, so Sonstige always comes after the alphabetical entries.
                tmpDic.Add(New KeyValuePair(Of String, Integer)(ToDescription(GefBU_ALLEVAN.Branche.Sonstige), 999))
            End If

            ' If the catalog's branch code is not among the choices (no role for it, or the code
            ' is not a defined enum value), it is appended after Sonstige so the stored branch can
            ' still be shown and selected.
            If Not AngezeigterKatalog Is Nothing AndAlso
                Not AngezeigterKatalog.BrancheCode Is Nothing AndAlso
                Not tmpDic.Where(Function(d) d.Value = AngezeigterKatalog.BrancheCode).Any() Then
                'Sicherstellen, dass die aktuelle Branche auch in der Auswahl angezeigt wird.
                'Ob der aktuelle Nutzer Zugriffsrechte hat oder nicht, ist egal.

                If [Enum].IsDefined(GetType(Branche), AngezeigterKatalog.BrancheCode) Then
                    ' A defined code is shown with its enum description. Any other code is shown
                    ' as "Unbekannte Branche ID" followed by the number, and the raw code is kept
                    ' as the value.
                    tmpDic.Add(New KeyValuePair(Of String, Integer)(ToDescription(AngezeigterKatalog.Branche), AngezeigterKatalog.Branche))
                Else
                    ' unbekannte ID (zB Branche wurde in der DB gelöscht)
                    tmpDic.Add(New KeyValuePair(Of String, Integer)("Unbekannte Branche ID" & AngezeigterKatalog.BrancheCode.ToString(), AngezeigterKatalog.BrancheCode.Value))
                End If

            End If


            ' Hat der Nutzer keine Berechtigung an irgendeinem Katalog zu arbeiten, soll er auch keinen erstellen dürfen.
            CboBranche.DisplayMember = "Key"
            CboBranche.ValueMember = "Value"
            ' With no choices the combo box is bound to an empty source and disabled, and the
            ' method returns without making a selection. SelectedValue is then Nothing, which
            ' AnzeigeUmschalten treats as no write rights and DatenSpeichern rejects for a branch
            ' catalog.
            If tmpDic.Count > 0 Then
                ' Binding a non-empty source selects an item and raises the CboBranche handler
                ' once the handlers are attached, which runs AnzeigeUmschalten and
                ' DatenAendern(True).
                CboBranche.DataSource = New BindingSource(tmpDic, Nothing)
            Else
                CboBranche.DataSource = New BindingSource(Nothing, Nothing)
                CboBranche.Enabled = False
                Exit Sub
            End If


            ' The selection falls back in three steps: the catalog's stored code, then the Keine
            ' entry with value 0, then the first item in the list.
            If Not AngezeigterKatalog Is Nothing AndAlso Not AngezeigterKatalog.BrancheCode Is Nothing Then
                ' vorgegebene Branche
                CboBranche.SelectedValue = AngezeigterKatalog.BrancheCode
            Else
                ' Keine Branche = dies ist kein Branchenkatalog
                If tmpDic.Where(Function(d) d.Value = 0).Any() Then
                    CboBranche.SelectedValue = 0
                Else
                    If CboBranche.Items.Count > 0 Then CboBranche.SelectedIndex = 0 Else CboBranche.SelectedIndex = -1
                End If
            End If

        Catch ex As Exception
            ' The error is logged and also shown, because a missing branch list would otherwise
            ' leave the form in a state that cannot be saved, with no hint why.
            Log.Error(ex)
            ' Stumme Schnappatmung bringt niemanden weiter, deshalb mit Meldung
            AuswahlDialog.SingleUse("Die Branchen konnten nicht geladen werden", MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Binds every KatalogTyp member, shown by its description. A duplicate description makes
    ''' Dictionary.Add throw, and since that error is only logged, the combo box stays unbound.
    ''' </summary>
    Public Sub KatalogTypAuswahlBefuellen()
        Log.Trace("")
        Try
            'Katalog-Typ
            Dim dic As New Dictionary(Of String, KatalogTyp)
            ' The entries follow the order that Enum.GetValues returns, which is the order of the
            ' members' values and not of their descriptions.
            For Each i As KatalogTyp In [Enum].GetValues(GetType(KatalogTyp))
                dic.Add(ToDescription(i), i)
            Next

            CboKatalogTyp.DisplayMember = "Key"
            CboKatalogTyp.ValueMember = "Value"
            CboKatalogTyp.DataSource = New BindingSource(dic, Nothing)

        Catch ex As Exception
            Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the type list, applied to the AktivStatus members. Here too, a duplicate
    ''' description leaves the combo box unbound and only logs the error.
    ''' </summary>
    Public Sub AktivStatusAuswahlBefuellen()
        Log.Trace("")
        Try
            'Aktiv-Status
            Dim dic As New Dictionary(Of String, AktivStatus)
            For Each i As AktivStatus In [Enum].GetValues(GetType(AktivStatus))
                dic.Add(ToDescription(i), i)
            Next

            CboAktivStatus.DisplayMember = "Key"
            CboAktivStatus.ValueMember = "Value"
            CboAktivStatus.DataSource = New BindingSource(dic, Nothing)

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub


#End Region

#Region "Daten laden"

    ''' <summary>
    ''' Aktualisiert die Daten auf dem Steckbrief
    ''' </summary>
    Public Sub DatenLaden()
        Log.Trace("")
        Try
            'alles löschen
            TxtBezeichnung.Text = ""
            TxtKatalogThema.Text = ""
            ' Index 0 is the first enum member of each list, which serves as the default for a new
            ' catalog.
            CboAktivStatus.SelectedIndex = 0
            CboKatalogTyp.SelectedIndex = 0

            TxtErstelltAm.Text = ""
            TxtErstelltDurch.Text = ""
            TxtGeaendertAm.Text = ""
            TxtGeaendertDurch.Text = ""
            TxtGesperrtAm.Text = ""
            ' -1 clears the selection, so no locking user is shown for a new catalog.
            CboGesperrtDurch.SelectedIndex = -1

            If Not AngezeigterKatalog Is Nothing Then
                TxtBezeichnung.Text = AngezeigterKatalog.Bezeichnung
                TxtKatalogThema.Text = AngezeigterKatalog.KatalogThema
                CboAktivStatus.SelectedValue = AngezeigterKatalog.AktivStatus
                CboKatalogTyp.SelectedValue = AngezeigterKatalog.KatalogTyp

                If AngezeigterKatalog.ErstelltAm.HasValue Then
                    ' The same pattern, with two spaces between date and time, is used for all
                    ' three timestamps.
                    TxtErstelltAm.Text = AngezeigterKatalog.ErstelltAm.Value.ToString("dd.MM.yyyy  HH:mm")
                End If
                TxtErstelltDurch.Text = Benutzer.BenutzerlisteNameZuIdErmitteln(AngezeigterKatalog.ErstelltDurchBenutzerId)

                If AngezeigterKatalog.GeaendertAm.HasValue Then
                    TxtGeaendertAm.Text = AngezeigterKatalog.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm")
                End If
                TxtGeaendertDurch.Text = Benutzer.BenutzerlisteNameZuIdErmitteln(AngezeigterKatalog.GeaendertDurchBenutzerId)

                ' Sperre-von / Sperre-am laden
                If JV_DEBUG_DEV Then

                    ' Lock data is loaded only in the JV_DEBUG_DEV mode, and AnzeigeUmschalten
                    ' shows the lock controls only in that mode too.
                    Call GesperrtDurchAuswahlBefuellen()

                    If AngezeigterKatalog.GesperrtAm.HasValue Then
                        TxtGesperrtAm.Text = AngezeigterKatalog.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm")
                    Else
                        ' When GesperrtDurchAuswahlBefuellen succeeds, it always adds and selects
                        ' a user. So this branch runs whenever the catalog has no lock time, and
                        ' it writes the current time into the catalog object itself, not only into
                        ' the text box.
                        If CboGesperrtDurch.SelectedValue IsNot Nothing Then
                            'Falls das Feld leer ist, es aber eine gültige Auswahl im Aufklapp-Feld gibt, dann belege das Feld mit dem aktuellen Zeitpunkt
                            AngezeigterKatalog.GesperrtAm = DateTime.Now
                            TxtGesperrtAm.Text = AngezeigterKatalog.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm")
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            Log.Error(ex)
            ' The message includes the exception text. The method still goes on to update the
            ' enabled state below.
            AuswahlDialog.SingleUse("Fehler beim Laden der Daten: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")

        End Try

        ' Runs outside the Try so that the enabled state is updated even after a load error.
        AnzeigeUmschalten()

        DatenAendern(False)
    End Sub


    ''' <summary>
    ''' Füllt die Datenquelle für CboGesperrtDurch und wählt den sperrenden Benutzer aus.
    ''' </summary>
    Private Sub GesperrtDurchAuswahlBefuellen()
        Log.Trace("")
        Try
            ' A missing catalog means the roles are checked for the Keine branch.
            Dim katalogBranche = GefBU_ALLEVAN.Branche.Keine
            Dim gesperrtVon As Benutzer = Nothing

            gesperrtVon = Benutzer.Administrator

            If Not AktuellerBenutzer Is Nothing Then
                gesperrtVon = AktuellerBenutzer
            End If

            If Not AngezeigterKatalog Is Nothing Then
                katalogBranche = AngezeigterKatalog.Branche
                If AngezeigterKatalog.GesperrtDurchBenutzerId IsNot Nothing Then
                    gesperrtVon = New Benutzer(AngezeigterKatalog.GesperrtDurchBenutzerId.Value)
                End If
            End If

            Dim liste As New Dictionary(Of Integer, String)
            For Each eintrag In Benutzer.BenutzerListe

                ' Both superuser conditions add the entry, so every superuser is listed whatever
                ' IstVorgabe holds.
                If eintrag.Berechtigung = BenutzerBerechtigung.SuperUser And eintrag.IstVorgabe = False Then
                    liste.Add(eintrag.Id, eintrag.Benutzername)

                ElseIf eintrag.Berechtigung = BenutzerBerechtigung.SuperUser Then
                    liste.Add(eintrag.Id, eintrag.Benutzername)

                ElseIf eintrag.Berechtigung >= 1 AndAlso
                    eintrag.BranchenRollen.RolleErmitteln(katalogBranche) >= 1 Then
                    ' wenn der Benutzer oder diese Branchen-Rolle deaktiviert oder archiviert sind,
                    ' ist er nicht als Editor verfügbar und darf deshalb auch nicht als Sperrer öffentlich angezeigt werden.
                    liste.Add(eintrag.Id, eintrag.Benutzername)
                End If
            Next

            ' aktueller Sperrerbenutzer, falls Branchenberechtigung verlorengangen, noch anzeigen.
            If Not liste.ContainsKey(gesperrtVon.Id) Then liste.Add(gesperrtVon.Id, Benutzer.BenutzerlisteNameZuIdErmitteln(gesperrtVon.Id))

            ' Keys are Ids and values are names, so the display and value members are the reverse
            ' of those used for the other combo boxes.
            CboGesperrtDurch.DataSource = New BindingSource(liste, Nothing)
            CboGesperrtDurch.DisplayMember = "Value"
            CboGesperrtDurch.ValueMember = "Key"
            'setzen des aktiven Wertes auf den sperrenden Benutzer
            CboGesperrtDurch.SelectedValue = gesperrtVon.Id

        Catch ex As Exception
            Log.Error(ex)
            ' stille Ecke - Im Zweifelsfall bleibt die Liste halt leer
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Works in two phases. The first Try computes flags: aktiv for the content fields and OK,
    ''' editStatus for the status combo box, statusSichtbar, and super. The second Try applies them
    ''' to the controls. If the first phase fails, only aktiv is cleared. Superusers skip the rules
    ''' and get every flag set to True in the second phase.
    ''' </summary>
    Private Sub AnzeigeUmschalten()
        Log.Trace("")
        Dim aktiv As Boolean = True
        Dim super As Boolean = False
        Dim editStatus As Boolean = True
        Dim statusSichtbar As Boolean = True

        Try

            ' Every user who is not a superuser, including a missing user, goes through the
            ' restrictions.
            If AktuellerBenutzer Is Nothing OrElse
                    AktuellerBenutzer.Berechtigung <> BenutzerBerechtigung.SuperUser Then

                ' A new, unsaved entry without a catalog object locks everything for users who are
                ' not superusers. Exit Try skips the rest of the rules.
                If AngezeigterKatalog Is Nothing Then
                    ' es wird ein neuer Eintrag angelegt
                    aktiv = False
                    editStatus = False
                    statusSichtbar = False
                    Exit Try
                Else

                    ' Redaktion darf nur Kataloge mit Status "Neu" uneingeschränkt bearbeiten
                    If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                        Select Case AngezeigterKatalog.AktivStatus
                            Case AktivStatus.Neu
                                'alles erlaubt
                            Case AktivStatus.Aktuell
                                aktiv = False
                            Case AktivStatus.Alt
                                aktiv = False
                                editStatus = False
                            Case Else
                                'alles erlaubt
                        End Select
                    End If

                End If


                ' A missing user or a global Berechtigung below 1 locks everything, whatever the
                ' catalog's status.
                If AktuellerBenutzer Is Nothing OrElse
                    AktuellerBenutzer.Berechtigung < 1 Then
                    'alles ausgeschaltet
                    aktiv = False
                    editStatus = False
                    statusSichtbar = False

                Else
                    ' normaler Benutzer:
                    ' Angemeldeter Benutzer muss für den betrachteten Katalog die nötige Branchen-Rolle haben

                    If AngezeigterKatalog.ErstelltAm Is Nothing Then
                        'es wird ein neuer Katalog angelegt
                        editStatus = False
                        statusSichtbar = False
                    End If

                    ' The branch role is checked only while some flag is still on.
                    If aktiv Or editStatus Or statusSichtbar Then
                        If Not AktuellerBenutzer Is Nothing AndAlso
                            Not CboBranche.SelectedValue Is Nothing AndAlso
                            CboBranche.SelectedValue > -1 Then
                            ' Eine Veränderung der Daten wird durch die Branchen-Rolle des Benutzers gesteuert.

                            Select Case AktuellerBenutzer.BranchenRollen.RolleErmitteln(CboBranche.SelectedValue)
                                Case -1 To 1
                                    ' keine ausreichenden Schreibrechte
                                    aktiv = False
                                    editStatus = False
                                    statusSichtbar = False
                                Case BenutzerRolle.Chefredakteur
                                    'alles frei
                            End Select
                        Else
                            'ohne Branche keine Schreibrechte
                            aktiv = False
                            editStatus = False
                            statusSichtbar = False
                        End If
                    End If
                End If
            Else
                super = True
            End If


        Catch ex As Exception
            Log.Error(ex)
            aktiv = False
        End Try


        Try
            ' The superuser override is applied here, after the Catch, so a failed rule check
            ' cannot lock a superuser out.
            If super Then
                aktiv = True
                editStatus = True
                statusSichtbar = True
            End If

            TxtBezeichnung.Enabled = aktiv
            TxtKatalogThema.Enabled = aktiv
            CboKatalogTyp.Enabled = aktiv
            ' CboBranche is touched only for branch catalogs, so the lock that the type-change
            ' handler sets for other types is kept.
            If CboKatalogTyp.SelectedValue = KatalogTyp.Branche Then

                CboBranche.Enabled = aktiv
            End If

            ' For a catalog that has not been saved, the status combo box and the delete button
            ' are disabled even for superusers, because this check comes before the super flag is
            ' consulted.
            If AngezeigterKatalog Is Nothing OrElse AngezeigterKatalog.ErstelltAm Is Nothing Then
                ' schaltet bei der Neuanlage auch Editstatus aus
                CboAktivStatus.Enabled = False
                BtnLoeschen.Enabled = False
            ElseIf Not AktuellerBenutzer Is Nothing AndAlso
                      AktuellerBenutzer.BranchenRollen.RolleErmitteln(CboBranche.SelectedValue) >= 2 Then
                CboAktivStatus.Enabled = editStatus
                BtnLoeschen.Enabled = aktiv ' Löschen darf nur ein Chefredakteur
            Else
                CboAktivStatus.Enabled = super
                BtnLoeschen.Enabled = super
            End If

            ' OK follows aktiv, while Cancel is always enabled here. DatenLaden calls
            ' DatenAendern(False) afterwards, which disables both buttons again.
            BtnOK.Enabled = aktiv
            BtnCancel.Enabled = True

            ' The lock fields are visible only in the JV_DEBUG_DEV mode, and the locking-user
            ' combo box is always read-only.
            LblGesperrtDurch.Visible = JV_DEBUG_DEV
            TxtGesperrtAm.Visible = JV_DEBUG_DEV
            CboGesperrtDurch.Visible = JV_DEBUG_DEV
            CboGesperrtDurch.Enabled = False

            BtnSperre.Visible = False

            ' The delete button is hidden whenever it is disabled, so users without the right do
            ' not see it at all.
            BtnLoeschen.Visible = BtnLoeschen.Enabled

        Catch ex As Exception
            Log.Error(ex)
            ' keine Ausgabe - belanglos
        End Try
        ' Repaints the control so that all the enabled and visibility changes show at once.
        Refresh()
    End Sub


#Region "Daten speichern bzw Aufträge ausführen"

    ''' <summary>
    ''' Validation runs in order: a non-blank name, a type other than Keiner, and a branch that fits
    ''' the type. The first failure shows a message and returns False without touching the catalog.
    ''' After that, the fields are copied into AngezeigterKatalog and written to the database. The
    ''' Finally block restores the cursor on every path, including the early validation returns.
    ''' </summary>
    Private Function DatenSpeichern() As ReturnValue
        Log.Trace("")
        Dim rc As New ReturnValue(False, "")

        Try
            If TxtBezeichnung.Text.Trim = "" Then
                rc.SetValues(False, "Bitte geben Sie die Bezeichnung dieses Katalogs an.")
                AuswahlDialog.SingleUse(rc.Message, MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                Return rc
            End If

            If CboKatalogTyp.SelectedValue Is Nothing OrElse
                    CboKatalogTyp.SelectedValue = KatalogTyp.Keiner Then
                rc.SetValues(False, "Bitte geben Sie den Typ dieses Katalogs an.")
                AuswahlDialog.SingleUse(rc.Message, MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                Return rc
            End If

            ' A branch catalog needs a branch other than Keine, and any other type needs Keine or
            ' no selection. For example, a branch catalog with Keine is rejected, and so is a type
            ' other than Branche with any real branch.
            If CboKatalogTyp.SelectedValue = KatalogTyp.Branche Then
                ' Branchenkatalog

                If CboBranche.SelectedValue Is Nothing Or
                        CboBranche.SelectedValue = GefBU_ALLEVAN.Branche.Keine Then
                    rc.SetValues(False, "Bitte wählen Sie für den Branchenkatalog eine Branche aus.")
                    AuswahlDialog.SingleUse(rc.Message, MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                    Return rc
                End If
            Else
                ' kein Branchenkatalog
                If CboBranche.SelectedValue IsNot Nothing AndAlso CboBranche.SelectedValue <> GefBU_ALLEVAN.Branche.Keine Then
                    rc.SetValues(False, "Wenn dies kein Branchenkatalog ist, wählen Sie bitte 'Keine' Branche aus.")
                    AuswahlDialog.SingleUse(rc.Message, MsgBoxStyle.Exclamation, "Eingabe erforderlich")
                    Return rc
                End If
            End If

            Me.Cursor = Cursors.WaitCursor

            ' für eine Katalogänderung änderbare Werte weitergeben
            AngezeigterKatalog.Bezeichnung = TxtBezeichnung.Text
            AngezeigterKatalog.KatalogThema = TxtKatalogThema.Text
            AngezeigterKatalog.KatalogTyp = CboKatalogTyp.SelectedValue
            AngezeigterKatalog.Branche = CboBranche.SelectedValue
            AngezeigterKatalog.AktivStatus = CboAktivStatus.SelectedValue


            ' An Id of 0 marks a catalog that has never been saved, so the creator is recorded
            ' only then. The modifier is recorded on every save.
            If AngezeigterKatalog.Id = 0 Then
                ' Neuanlage eines Katalogs
                AngezeigterKatalog.ErstelltDurchBenutzerId = AktuellerBenutzer.Id
            End If
            AngezeigterKatalog.GeaendertDurchBenutzerId = AktuellerBenutzer.Id

            ' The new-record flag is evaluated before the call, so an Id that the save assigns
            ' does not affect it. Success is tested by comparing the ReturnValue with True.
            rc = AngezeigterKatalog.SpeichernInDB(AngezeigterKatalog.Id = 0)
            ' Set before the result is checked, so the owner reloads after a failed save as well
            ' as after a successful one.
            DatenExternNeuLaden = True
            If rc = True Then
                ' The change flag is cleared only on success, so after a failure OK stays enabled
                ' and the user can try again.
                DatenAendern(False)
            Else
                AuswahlDialog.SingleUse("Der Katalog konnte nicht gespeichert werden: " & rc.Message, MsgBoxStyle.Critical, "Speichern - Fehler")
            End If

        Catch ex As Exception
            Log.Error(ex)
            ' The returned value carries the exception message as well, so callers get the same
            ' text that the dialog shows.
            rc.SetValues(False, ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Speichern der Daten: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
            Return rc
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return rc
    End Function

    ''' <summary>
    ''' Deletes only after the exact answer "Ja, löschen", and the default and cancel answer is
    ''' "Nein, abbrechen". On success AngezeigterKatalog is cleared, but the controls still show the
    ''' deleted data until DatenLaden runs again. A cancelled dialog returns False and leaves
    ''' DatenExternNeuLaden unchanged.
    ''' </summary>
    Private Function DatensatzLoeschen() As ReturnValue
        Dim rc As New ReturnValue(False, "")
        Try
            If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie den GESAMTEN Katalog einschließlich ALLER Versionen löschen wollen?",
                                   New List(Of String) From {"Ja, löschen", "Nein, abbrechen"},
                                   "Nein, abbrechen", "Nein, abbrechen", "Löschen?") = "Ja, löschen" Then

                ' LoeschenInDB removes the catalog as a whole, which the confirmation text
                ' describes as including all its versions.
                rc = AngezeigterKatalog.LoeschenInDB
                If rc = True Then
                    AngezeigterKatalog = Nothing
                    AuswahlDialog.SingleUse("Der Katalog wurde gelöscht.", MsgBoxStyle.Information, "Löschen")
                Else
                    AuswahlDialog.SingleUse("Der Katalog konnte nicht gelöscht werden: " & rc.Message, MsgBoxStyle.Critical, "Löschen - Fehler")
                End If

                ' Set after both a successful and a failed delete, but not when the user cancels
                ' the confirmation.
                DatenExternNeuLaden = True
            End If

        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Löschen der Daten: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try

        Return rc
    End Function

#End Region

End Class
