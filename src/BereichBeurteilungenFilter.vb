''' <summary>
''' Builds a filter panel for assessments and reports each change through the FilterGeaendert event,
''' whose argument says whether a filter is now active. Initialisieren runs once to prepare the
''' controls, reset the filter, adapt the layout to the operating mode and attach the handlers;
''' later calls only reset. FilterSetzen and FilterZuruecksetzen are the two paths that raise the
''' event, and the Enabled state of the reset button serves as the shared "filter active" flag read
''' by IstGefiltert. The person combo boxes are filled from Benutzer in editorial mode and from
''' Personal otherwise, keeping the previous choice unless told to discard it.
''' </summary>
Public Class BereichBeurteilungenFilter : Inherits Basiselement
#Region "Events"
    ''' <summary>
    ''' Subscribers receive filterGesetzt False after a reset and True after a filter is applied;
    ''' the criteria themselves stay in this panel's controls.
    ''' </summary>
    Public Event FilterGeaendert(ByVal sender As Object, ByVal e As FilterGeaendertEventArgs)
    Public Class FilterGeaendertEventArgs : Inherits EventArgs
        Private _filterGesetzt As Boolean
        Public ReadOnly Property filterGesetzt() As Boolean
            Get
                Return _filterGesetzt
            End Get
        End Property
        ''' <summary>
        ''' The Integer argument is converted to Boolean, so the 0 passed by FilterZuruecksetzen
        ''' gives False and the -1 passed by FilterSetzen gives True.
        ''' </summary>
        Public Sub New(ByVal _filterGesetzt As Integer)
            Me._filterGesetzt = _filterGesetzt
        End Sub
    End Class
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Reading returns whether the reset button is enabled, which only FilterSetzen turns on and
    ''' FilterZuruecksetzen turns off; writing runs the matching method, so it also raises
    ''' FilterGeaendert.
    ''' </summary>
    Public Property IstGefiltert() As Boolean
        Get
            Return BtnFilterZuruecksetzen.Enabled
        End Get
        Set(value As Boolean)
            If Not value Then
                FilterZuruecksetzen()
            Else
                FilterSetzen()
            End If
        End Set
    End Property
    Private Property IstInitialisiert() As Boolean
#End Region

#Region "Methoden"
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try

            ' The flag keeps AddHandlers from running twice, which would attach every handler a
            ' second time and make each button press raise FilterGeaendert twice.
            If IstInitialisiert = False Then
                Call Init()
                ' The reset runs before AddHandlers, so the UnternehmenGeoeffnet handler is not
                ' yet attached, and it loads the combo boxes before the editorial layout hides
                ' some of them.
                Call FilterZuruecksetzen()
                Call AnsichtRedaktionsmodusUmschalten()
                Call AddHandlers()
                IstInitialisiert = True
            Else
                Call FilterZuruecksetzen()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        ' Each radio handler enables the dependent controls only while the "all" option is not
        ' checked.
        AddHandler RbFilterAenderungAlle.CheckedChanged, Sub()
                                                     DtpFilterAenderungVon.Enabled = Not RbFilterAenderungAlle.Checked
                                                     DtpFilterAenderungBis.Enabled = Not RbFilterAenderungAlle.Checked
                                                 End Sub
        AddHandler RbFilterWirksamkeitAlle.CheckedChanged, Sub()
                                                       ChkFilterWirksamkeitNichtUeberprueft.Enabled = Not RbFilterWirksamkeitAlle.Checked
                                                       ' Unwirksam stays disabled for the Bühnen und
                                                       ' Studios branch, where FilterZuruecksetzen also
                                                       ' hides it.
                                                       ChkFilterWirksamkeitUnwirksam.Enabled = Not RbFilterWirksamkeitAlle.Checked And Not (AktuellesUnternehmen IsNot Nothing AndAlso AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios)
                                                       ChkFilterWirksamkeitWirksam.Enabled = Not RbFilterWirksamkeitAlle.Checked
                                                   End Sub
        AddHandler RbFilterRisikoAlle.CheckedChanged, Sub()
                                                  ChkFilterRisikoNichtBewertet.Enabled = Not RbFilterRisikoAlle.Checked
                                                  ChkFilterRisikoGering.Enabled = Not RbFilterRisikoAlle.Checked
                                                  ChkFilterRisikoMittel.Enabled = Not RbFilterRisikoAlle.Checked
                                                  ChkFilterRisikoHoch.Enabled = Not RbFilterRisikoAlle.Checked
                                              End Sub

        AddHandler LblFilterSuche.Click, Sub()
                                             ' Setting a zero-length selection at the end of the
                                             ' text puts the caret after the existing search text
                                             ' before the box takes focus.
                                             TxtFilterSuche.Select(TxtFilterSuche.Text.Length, 0)
                                             TxtFilterSuche.Select()
                                         End Sub
        ' Clicking a label moves focus to the combo box it belongs to.
        AddHandler LblFilterErstelltDurch.Click, Sub() CboFilterErstelltDurch.Select()
        AddHandler LblFilterMassnahmeWer.Click, Sub() CboFilterMassnahmeWer.Select()
        AddHandler LblFilterWirksamkeitWer.Click, Sub() CboFilterWirksamkeitWer.Select()
        AddHandler LblFilterBearbeitungsstatus.Click, Sub() CboFilterBearbeitungsstatus.Select()
        AddHandler LblFilterGeaendertDurch.Click, Sub() CboFilterGeaendertDurch.Select()
        AddHandler LblFilterGesperrtDurch.Click, Sub() CboFilterGesperrtDurch.Select()

        ' MouseClick covers the mouse only, so the KeyUp handler below is what lets Enter trigger
        ' the button.
        AddHandler BtnFilterAnwenden.MouseClick, Sub() FilterSetzen()
        AddHandler BtnFilterAnwenden.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                  ' A focused button also responds to Enter on the
                                                  ' keyboard.
                                                  If e.KeyValue = Keys.Enter Then
                                                      FilterSetzen()
                                                  End If
                                              End Sub
        AddHandler BtnFilterZuruecksetzen.MouseClick, Sub() FilterZuruecksetzen()
        AddHandler BtnFilterZuruecksetzen.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                     If e.KeyValue = Keys.Enter Then
                                                         FilterZuruecksetzen()
                                                     End If
                                                 End Sub
        ' Opening a company resets the filter, which also relabels the Wirksamkeit check boxes for
        ' that company's branch.
        AddHandler My.Forms.Hauptfenster.BereichUnternehmen1.UnternehmenGeoeffnet, Sub() FilterZuruecksetzen()

    End Sub
    Public Sub FilterZuruecksetzen()
        NLogger.Log.Trace("")

        Try

            ' Grund- bzw. Standard-Filter auf Textbox
            TxtFilterSuche.Text = ""

            ' Standard- bzw. Grund-Filter auf Combo-Boxen
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                FilterBenutzerLaden(True)
            Else
                FilterPersonalLaden(True)
            End If
            FilterBearbeitungsstatusLaden()

            ' Filter auf Wirksamkeit
            RbFilterWirksamkeitAlle.Checked = True
            ChkFilterWirksamkeitNichtUeberprueft.Checked = False
            ChkFilterWirksamkeitUnwirksam.Checked = False
            ChkFilterWirksamkeitWirksam.Checked = False
            ChkFilterWirksamkeitNichtUeberprueft.Enabled = False
            ChkFilterWirksamkeitUnwirksam.Enabled = False
            ChkFilterWirksamkeitWirksam.Enabled = False

            ' Filter auf Änderungsdatum
            RbFilterAenderungAlle.Checked = True
            ' Both pickers are set to the same day so a later FilterSetzen does not hit the
            ' reversed-range prompt.
            DtpFilterAenderungVon.Value = Today()
            DtpFilterAenderungBis.Value = Today()
            DtpFilterAenderungVon.Enabled = False
            DtpFilterAenderungBis.Enabled = False

            ' Filter auf Risiko
            RbFilterRisikoAlle.Checked = True
            ChkFilterRisikoNichtBewertet.Checked = False
            ChkFilterRisikoGering.Checked = False
            ChkFilterRisikoMittel.Checked = False
            ChkFilterRisikoHoch.Checked = False
            ChkFilterRisikoNichtBewertet.Enabled = False
            ChkFilterRisikoGering.Enabled = False
            ChkFilterRisikoMittel.Enabled = False
            ChkFilterRisikoHoch.Enabled = False

            ' The branch decides the check box texts; for Bühnen und Studios the Unwirksam box is
            ' hidden, otherwise it is shown again.
            If Not AktuellesUnternehmen Is Nothing AndAlso AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios Then
                ' Branche Bühne und Studios
                ChkFilterWirksamkeitWirksam.Text = "Mit Angabe des Risikos mit Maßnahmen"
                ChkFilterWirksamkeitNichtUeberprueft.Text = "Ohne Angabe des Risikos mit Maßnahmen"
                ChkFilterWirksamkeitUnwirksam.Visible = False
            Else
                ChkFilterWirksamkeitWirksam.Text = "wirksam"
                ChkFilterWirksamkeitNichtUeberprueft.Text = "nicht überprüft"
                ChkFilterWirksamkeitUnwirksam.Visible = True
            End If

            ' Nur mit Kommentaren
            ChkFilterNurMitKommentaren.Checked = False
            ' Disabling the button also makes IstGefiltert return False from here on.
            BtnFilterZuruecksetzen.Enabled = False
            RaiseEvent FilterGeaendert(Me, New FilterGeaendertEventArgs(0))

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Public Sub FilterSetzen()
        NLogger.Log.Trace("")
        Try

            Dim zwischenspeicher As Date

            ' Only the date part is compared, so times of day on the pickers do not matter.
            If DtpFilterAenderungBis.Value.Date < DtpFilterAenderungVon.Value.Date Then

                Const Titel As String = "Eingabe erforderlich"

                Dim Text As String = "Sie haben einen Filter auf Änderung zwischen " & DtpFilterAenderungVon.Value.Date &
                    " und " & DtpFilterAenderungBis.Value.Date & " gesetzt, diese Auswahl gibt kein Ergebnis zurück. " &
                    vbCrLf & vbCrLf & "Sollen die beiden Daten vertauscht, also auf Änderung von " &
                    DtpFilterAenderungBis.Value.Date & " bis " & DtpFilterAenderungVon.Value.Date & " gefiltert werden?"

                ' Auswahlliste für den Anwender zusammenstellen 
                If AuswahlDialog.SingleUse(Text, New List(Of String) From {"Ja, Daten vertauschen", "Nein, Filter-Kriterien manuell anpassen"},
                                           "Ja, Daten vertauschen", "Nein, Filter-Kriterien manuell anpassen", Titel) = "Nein, Filter-Kriterien manuell anpassen" Then
                    ' Choosing "Nein" leaves the method without raising FilterGeaendert, so the
                    ' previous filter state and the reset button stay unchanged.
                    Exit Sub
                Else
                    ' The old start date is kept aside because the next line overwrites it; with
                    ' start day 10 and end day 5, the swap gives start 5 and end 10.
                    zwischenspeicher = DtpFilterAenderungVon.Value.Date
                    DtpFilterAenderungVon.Value = DtpFilterAenderungBis.Value.Date
                    DtpFilterAenderungBis.Value = zwischenspeicher
                End If
            End If

            ' Enabling the reset button marks the filter as active for IstGefiltert before
            ' subscribers are notified.
            BtnFilterZuruecksetzen.Enabled = True
            RaiseEvent FilterGeaendert(Me, New FilterGeaendertEventArgs(-1))

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub FilterBearbeitungsstatusLaden()
        NLogger.Log.Trace("")

        Try

            ' CboFilterBearbeitungsstatus befüllen
            Dim choices As New Dictionary(Of String, Bearbeitungsstatus) From {
                {"(Alle anzeigen)", -1}
            }

            ' Each enum value is added under its description text; two values with the same
            ' description would make Add throw, which the Catch below logs.
            For Each item As Bearbeitungsstatus In [Enum].GetValues(GetType(Bearbeitungsstatus))
                choices.Add(ToDescription(item), item)
            Next

            ' A BindingSource over a Dictionary lists KeyValuePair items, so the text comes from
            ' Key and the enum value from Value.
            CboFilterBearbeitungsstatus.DisplayMember = "Key"
            CboFilterBearbeitungsstatus.ValueMember = "Value"
            CboFilterBearbeitungsstatus.DataSource = New BindingSource(choices, Nothing)
            CboFilterBearbeitungsstatus.SelectedIndex = 0

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Public Sub FilterPersonalLaden(Optional auswahlZuruecksetzen As Boolean = False)
        NLogger.Log.Trace("")

        Try

            Dim filterPerson As Personal = Nothing

            ' FilterErstelltDurch
            If CboFilterErstelltDurch.SelectedValue IsNot Nothing AndAlso CboFilterErstelltDurch.SelectedValue >= 0 Then
                filterPerson = Personal.PersonallistePersonZuIdErmitteln(CboFilterErstelltDurch.SelectedValue, False)
            Else
                filterPerson = Nothing
            End If

            ' The three Boolean flags differ per combo box, so each box gets a list for its own
            ' role, with the two placeholder entries added as given.
            CboFilterErstelltDurch.DataSource = New BindingSource(Personal.PersonalListeFuerFilter(New List(Of String) From {"(Alle anzeigen)", "(Niemand)"}, True, False, False), Nothing)
            CboFilterErstelltDurch.ValueMember = "ValueMember"
            CboFilterErstelltDurch.DisplayMember = "DisplayMember"
            CboFilterErstelltDurch.SelectedItem = 0

            ' The old choice is restored only for a real person with Id above 0 and only when no
            ' reset was requested; in every other case the first entry is selected.
            If Not auswahlZuruecksetzen AndAlso filterPerson IsNot Nothing AndAlso filterPerson.Id > 0 Then
                CboFilterErstelltDurch.SelectedValue = filterPerson.Id
            ElseIf CboFilterErstelltDurch.Items.Count > 0 Then
                CboFilterErstelltDurch.SelectedIndex = 0
            End If

            ' FilterMassnahmeWer
            If CboFilterMassnahmeWer.SelectedValue IsNot Nothing AndAlso CboFilterMassnahmeWer.SelectedValue >= 0 Then
                filterPerson = Personal.PersonallistePersonZuIdErmitteln(CboFilterMassnahmeWer.SelectedValue, False)
            Else
                filterPerson = Nothing
            End If

            ' Same remember, rebuild and restore sequence as above, with the list for the measure
            ' role.
            CboFilterMassnahmeWer.DataSource = New BindingSource(Personal.PersonalListeFuerFilter(New List(Of String) From {"(Alle anzeigen)", "(Niemand)"}, False, True, False), Nothing)
            CboFilterMassnahmeWer.ValueMember = "ValueMember"
            CboFilterMassnahmeWer.DisplayMember = "DisplayMember"
            CboFilterMassnahmeWer.SelectedItem = 0

            If Not auswahlZuruecksetzen AndAlso filterPerson IsNot Nothing AndAlso filterPerson.Id > 0 Then
                CboFilterMassnahmeWer.SelectedValue = filterPerson.Id
            ElseIf CboFilterMassnahmeWer.Items.Count > 0 Then
                CboFilterMassnahmeWer.SelectedIndex = 0
            End If

            ' FilterWirksamkeitWer
            If CboFilterWirksamkeitWer.SelectedValue IsNot Nothing AndAlso CboFilterWirksamkeitWer.SelectedValue >= 0 Then
                filterPerson = Personal.PersonallistePersonZuIdErmitteln(CboFilterWirksamkeitWer.SelectedValue, False)
            Else
                filterPerson = Nothing
            End If

            ' Same sequence again, with the list for the effectiveness-check role.
            CboFilterWirksamkeitWer.DataSource = New BindingSource(Personal.PersonalListeFuerFilter(New List(Of String) From {"(Alle anzeigen)", "(Niemand)"}, False, False, True), Nothing)
            CboFilterWirksamkeitWer.ValueMember = "ValueMember"
            CboFilterWirksamkeitWer.DisplayMember = "DisplayMember"
            CboFilterWirksamkeitWer.SelectedItem = 0

            If Not auswahlZuruecksetzen AndAlso filterPerson IsNot Nothing AndAlso filterPerson.Id > 0 Then
                CboFilterWirksamkeitWer.SelectedValue = filterPerson.Id
            ElseIf CboFilterWirksamkeitWer.Items.Count > 0 Then
                CboFilterWirksamkeitWer.SelectedIndex = 0
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' A failure in one combo box stops the remaining ones from being rebuilt; the user
            ' sees the message in a dialog.
            AuswahlDialog.SingleUse("Fehler beim Laden der Personalliste: " & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Fehler")
        End Try

    End Sub
    Public Sub FilterBenutzerLaden(Optional auswahlZuruecksetzen As Boolean = False)
        NLogger.Log.Trace("")
        Dim key As Integer
        Dim mitarbeiter As Dictionary(Of Integer, String)
        Try
            ' Before the first load SelectedValue is Nothing, which converts to 0, so no earlier
            ' choice is restored.
            key = 0

            ' -1 and 0 are reserved for the placeholder entries, so a user with one of these Ids
            ' or a repeated Id makes Add throw and ends up in the Catch.
            mitarbeiter = New Dictionary(Of Integer, String) From {
                {-1, "(Alle anzeigen)"},
                {0, "(Niemand)"}
            }

            For Each b As Benutzer In Benutzer.BenutzerListe
                mitarbeiter.Add(b.Id, b.Benutzername)
            Next

            key = CboFilterGeaendertDurch.SelectedValue
            ' Each combo box gets its own BindingSource over the shared dictionary, so the two
            ' boxes keep separate selections.
            CboFilterGeaendertDurch.DataSource = New BindingSource(mitarbeiter, Nothing)
            CboFilterGeaendertDurch.DisplayMember = "Value"
            CboFilterGeaendertDurch.ValueMember = "Key"
            CboFilterGeaendertDurch.SelectedValue = 0
            ' Example: with user 7 chosen earlier and no reset requested, the rebuilt list shows
            ' user 7 again; otherwise the first entry is selected.
            If Not auswahlZuruecksetzen AndAlso key > 0 Then
                CboFilterGeaendertDurch.SelectedValue = key
            ElseIf CboFilterGeaendertDurch.Items.Count > 0 Then
                CboFilterGeaendertDurch.SelectedIndex = 0
            End If

            ' Same sequence for the "locked by" combo box, using the same user list.
            key = CboFilterGesperrtDurch.SelectedValue
            CboFilterGesperrtDurch.DataSource = New BindingSource(mitarbeiter, Nothing)
            CboFilterGesperrtDurch.DisplayMember = "Value"
            CboFilterGesperrtDurch.ValueMember = "Key"
            CboFilterGesperrtDurch.SelectedValue = 0
            If Not auswahlZuruecksetzen AndAlso key > 0 Then
                CboFilterGesperrtDurch.SelectedValue = key
            ElseIf CboFilterGesperrtDurch.Items.Count > 0 Then
                CboFilterGesperrtDurch.SelectedIndex = 0
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Personalliste: " & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fehler")
        End Try
    End Sub
    Private Sub AnsichtRedaktionsmodusUmschalten()
        NLogger.Log.Trace("")

        ' Only editorial mode changes the layout; other modes keep the designer layout.
        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then

            ' Ersteller nach dem Erstellen ausblenden
            LblFilterErstelltDurch.Visible = False
            CboFilterErstelltDurch.Visible = False

            ' Ersteller nach der letzten Änderungen einblenden
            LblFilterGeaendertDurch.Visible = True
            CboFilterGeaendertDurch.Visible = True

            ' Nicht benötigte Einträge vor dem Verschieben ausblenden
            LblFilterMassnahmeWer.Visible = False
            CboFilterMassnahmeWer.Visible = False
            LblFilterGesperrtDurch.Visible = False
            CboFilterGesperrtDurch.Visible = False
            LblFilterWirksamkeitWer.Visible = False
            CboFilterWirksamkeitWer.Visible = False
            GrpFilterRisiko.Visible = False
            GrpFilterWirksamkeit.Visible = False

            ' Eigenschaftenanzeige anpassen
            ' GroupBox Änderungsdatum nach oben schieben
            GrpFilterAenderungsdatum.Location = GrpFilterRisiko.Location

            ' Buttons Filter setzen und zurücksetzen nach oben schieben
            BtnFilterAnwenden.Location = New Point(BtnFilterAnwenden.Location.X, GrpFilterAenderungsdatum.Location.Y + GrpFilterAenderungsdatum.Height + 20)
            BtnFilterZuruecksetzen.Location = New Point(BtnFilterZuruecksetzen.Location.X, BtnFilterAnwenden.Location.Y + BtnFilterAnwenden.Height + 10)

            ChkFilterNurMitKommentaren.Visible = True

        End If

        ' Passing True repaints child controls too, so the moved and hidden controls are redrawn
        ' at once.
        Call Invalidate(True)
    End Sub
#End Region

End Class
