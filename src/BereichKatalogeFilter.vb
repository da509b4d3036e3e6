''' <summary>
''' Provides a filter panel for catalogue entries: a search text, a comments-only checkbox, user,
''' processing-state and active-status combo boxes, and a change-date range, with buttons to apply
''' or reset. Initialisieren must run before use; it wires the control handlers once and resets the
''' controls on every call. FilterSetzen and FilterZuruecksetzen are the two paths that raise
''' FilterGeaendert, and the enabled state of the reset button doubles as the record of whether a
''' filter is active, which IstGefiltert reads back. The event carries only a set/unset flag, not
''' the criteria themselves.
''' </summary>
Public Class BereichKatalogeFilter
    Inherits Basiselement

    Public Event FilterGeaendert(sender As Object, e As FilterGeaendertEventArgs)
    ''' <summary>
    ''' Holds no state of its own: reading returns the reset button's enabled flag, and assigning
    ''' runs the full apply or reset path, including its event and, for True, a possible date-swap
    ''' dialog.
    ''' </summary>
    Public Property IstGefiltert As Boolean
        Get
            Return BtnFilterZuruecksetzen.Enabled
        End Get
        Set(ByVal value As Boolean)
            If value Then FilterSetzen() Else FilterZuruecksetzen()
        End Set
    End Property
    Public Class FilterGeaendertEventArgs
        Inherits EventArgs
        Public ReadOnly Property filterGesetzt As Boolean
        ''' <summary>
        ''' The Integer argument is converted to Boolean: 0 gives False and any other value, such as
        ''' the -1 passed by FilterSetzen, gives True.
        ''' </summary>
        Public Sub New(_filterGesetzt As Integer)
            filterGesetzt = _filterGesetzt
        End Sub
    End Class
    ''' <summary>
    ''' Guards AddHandlers so repeated Initialisieren calls do not attach the lambdas again, which
    ''' would run each handler several times per event.
    ''' </summary>
    Private Property IstInitialisiert As Boolean

    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try

            If Not IstInitialisiert Then
                Init()
                ' Reset runs before AddHandlers, so the date pickers are disabled directly inside
                ' FilterZuruecksetzen rather than through the radio-button handler.
                FilterZuruecksetzen()
                AddHandlers()
                IstInitialisiert = True
            Else
                FilterZuruecksetzen()
            End If

        Catch ex As Exception
            ' An exception before the flag is set leaves it False, so the next call repeats the
            ' whole first-time path.
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        'Geändert Radiobuttons
        AddHandler RbFilterAenderungAlle.CheckedChanged, Sub()
                                                             ' The date range only applies when the 'all' option
                                                             ' is unchecked; with it checked both pickers are
                                                             ' locked.
                                                             DtpFilterAenderungVon.Enabled = Not RbFilterAenderungAlle.Checked
                                                             DtpFilterAenderungBis.Enabled = Not RbFilterAenderungAlle.Checked
                                                         End Sub

        'Labelklicks
        AddHandler LblFilterSuche.Click, Sub()
                                             ' Collapses the selection to the end of the text
                                             ' before focusing, so the caret sits after the
                                             ' existing input.
                                             TxtFilterSuche.Select(TxtFilterSuche.Text.Length, 0)
                                             TxtFilterSuche.Select()
                                         End Sub
        ' Each label click moves focus to its associated combo box.
        AddHandler LblFilterGeaendertDurch.Click, Sub()
                                                      CboFilterGeaendertDurch.Select()
                                                  End Sub
        AddHandler LblFilterGesperrtDurch.Click, Sub()
                                                     CboFilterGesperrtDurch.Select()
                                                 End Sub
        AddHandler LblFilterBearbeitungsstand.Click, Sub()
                                                         CboFilterBearbeitungsstand.Select()
                                                     End Sub
        AddHandler LblFilterAktivStatus.Click, Sub()
                                                         CboFilterAktivStatus.Select()
                                                     End Sub

        'Buttons
        AddHandler BtnFilterAnwenden.Click, Sub()
                                                FilterSetzen()
                                            End Sub
        AddHandler BtnFilterZuruecksetzen.Click, Sub()
                                                     FilterZuruecksetzen()
                                                 End Sub

    End Sub
    Public Sub FilterZuruecksetzen()
        NLogger.Log.Trace("")

        Try
            TxtFilterSuche.Text = ""
            ChkFilterNurMitKommentaren.Checked = False
            ' True discards the previous user choices so both user combos fall back to '(Alle
            ' anzeigen)'.
            FilterBenutzerLaden(True)
            FilterBearbeitungsstandLaden()
            FilterAktivStatusLaden()
            RbFilterAenderungAlle.Checked = True
            DtpFilterAenderungVon.Value = Today
            DtpFilterAenderungBis.Value = Today
            ' Set explicitly because CheckedChanged does not fire if the 'all' option was already
            ' checked, and is not yet attached during the first Initialisieren.
            DtpFilterAenderungVon.Enabled = False
            DtpFilterAenderungBis.Enabled = False
            ' Disabling the reset button is what makes IstGefiltert report False.
            BtnFilterZuruecksetzen.Enabled = False
            ' 0 becomes filterGesetzt = False.
            RaiseEvent FilterGeaendert(Me, New FilterGeaendertEventArgs(0))
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Public Sub FilterSetzen()
        NLogger.Log.Trace("")

        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor
            ' Compares dates only, ignoring time of day; the check runs even when the 'all' option
            ' is selected. Example: Von on the 10th and Bis on the 5th prompts the user, and
            ' choosing to swap yields Von on the 5th and Bis on the 10th.
            If DtpFilterAenderungBis.Value.Date < DtpFilterAenderungVon.Value.Date Then
                Dim Frage As String = "Sie haben einen Filter auf Änderung zwischen " & DtpFilterAenderungVon.Value.Date & " und " & DtpFilterAenderungBis.Value.Date & " gesetzt, diese Auswahl gibt kein Ergebnis zurück. " & vbCrLf & vbCrLf &
                     "Sollen die beiden Daten vertauscht, also auf Änderung von " & DtpFilterAenderungBis.Value.Date & " bis " & DtpFilterAenderungVon.Value.Date & " gefiltert werden?"
                ' Declining leaves the filter unapplied: the method exits before the button and
                ' event lines, and Finally still restores the cursor.
                If AuswahlDialog.SingleUse(Frage, New List(Of String) From {"Ja, Daten vertauschen", "Nein, Filter-Kriterien manuell anpassen"}, "Ja, Daten vertauschen", "Nein, Filter-Kriterien manuell anpassen", "Eingabe erforderlich") = "Nein, Filter-Kriterien manuell anpassen" Then Exit Sub
                'Vertauschung notwendig, Datumsfelder tauschen
                Dim datumVon As Date = DtpFilterAenderungVon.Value.Date
                ' The original Von is kept in datumVon because assigning Von first overwrites it.
                DtpFilterAenderungVon.Value = DtpFilterAenderungBis.Value.Date
                DtpFilterAenderungBis.Value = datumVon
            End If
            ' From here IstGefiltert reads True; the -1 below converts to filterGesetzt = True.
            BtnFilterZuruecksetzen.Enabled = True
            RaiseEvent FilterGeaendert(Me, New FilterGeaendertEventArgs(-1))
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub FilterBearbeitungsstandLaden()
        NLogger.Log.Trace("")

        Try
            ' Keys are the display texts and values the enum members; the catch-all entry stores
            ' -1 cast to the enum type.
            Dim bearbeitungsstand As New Dictionary(Of String, Bearbeitungsstatus) From {
               {"(Alle anzeigen)", -1}
            }
            For Each v As Bearbeitungsstatus In [Enum].GetValues(GetType(Bearbeitungsstatus))
                ' Dictionary.Add throws if two members share a description or one matches '(Alle
                ' anzeigen)'; the catch below then only logs it.
                bearbeitungsstand.Add(ToDescription(v), v)
            Next

            CboFilterBearbeitungsstand.DisplayMember = "Key"
            CboFilterBearbeitungsstand.ValueMember = "Value"
            ' Key and Value name the KeyValuePair properties, so the combo shows descriptions and
            ' SelectedValue yields the enum value.
            CboFilterBearbeitungsstand.DataSource = New BindingSource(bearbeitungsstand, Nothing)
            ' Index 0 is the catch-all entry, so each reload clears the choice.
            CboFilterBearbeitungsstand.SelectedIndex = 0
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub FilterAktivStatusLaden()
        NLogger.Log.Trace("")

        Try
            Dim bearbeitungsstand As New Dictionary(Of String, AktivStatus) From {
               {"(Alle anzeigen)", -1}
            }
            ' Same construction as the processing-state list, over AktivStatus.
            For Each v As AktivStatus In [Enum].GetValues(GetType(AktivStatus))
                bearbeitungsstand.Add(ToDescription(v), v)
            Next

            CboFilterAktivStatus.DisplayMember = "Key"
            CboFilterAktivStatus.ValueMember = "Value"
            CboFilterAktivStatus.DataSource = New BindingSource(bearbeitungsstand, Nothing)
            CboFilterAktivStatus.SelectedIndex = 0
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub FilterBenutzerLaden(Optional auswahlZuruecksetzen As Boolean = False)
        NLogger.Log.Trace("")

        Try
            Dim ausgewaehlt As Integer = 0
            ' Keys -1 and 0 are reserved for the catch-all and own-user entries; a user whose Id
            ' is -1 or 0, or a repeated Id, makes Add throw and ends in the error dialog.
            Dim benutzerliste As New Dictionary(Of Integer, String) From {
            {-1, "(Alle anzeigen)"}
        }
            ' The own-user entry exists only when a current user with a positive Id is known.
            If AktuellerBenutzer IsNot Nothing AndAlso AktuellerBenutzer.Id > 0 Then
                'Eigenen Benutzer als Auswahl hinzufügen
                benutzerliste.Add(0, "(Eigener Benutzer)")
            End If
            For Each einBenutzer As Benutzer In Benutzer.BenutzerListe
                benutzerliste.Add(einBenutzer.Id, einBenutzer.Benutzername)
            Next

            'GeändertDurch laden und vorherige Auswahl merken

            ausgewaehlt = CboFilterGeaendertDurch.SelectedValue
            ' ausgewaehlt was read before this rebinding replaces the items; on the first load
            ' SelectedValue is Nothing and converts to 0.
            CboFilterGeaendertDurch.DataSource = New BindingSource(benutzerliste, Nothing)
            CboFilterGeaendertDurch.DisplayMember = "Value"
            CboFilterGeaendertDurch.ValueMember = "Key"
            CboFilterGeaendertDurch.SelectedValue = 0
            ' Only positive Ids, meaning real users, are restored; a previous -1 or 0 falls to
            ' index 0. Example: previous 7 with auswahlZuruecksetzen False reselects 7, while
            ' previous 0 (own user) becomes '(Alle anzeigen)'.
            If Not auswahlZuruecksetzen AndAlso ausgewaehlt > 0 Then 'zuvor ausgewählten Benutzer wieder auswählen
                CboFilterGeaendertDurch.SelectedValue = ausgewaehlt
            ElseIf CboFilterGeaendertDurch.Items.Count > 0 Then 'Auswahl zurücksetzen
                CboFilterGeaendertDurch.SelectedIndex = 0
            End If

            'GesperrtDurch laden und vorherige Auswahl merken
            ausgewaehlt = CboFilterGesperrtDurch.SelectedValue
            ' A separate BindingSource keeps this combo's position independent; sharing one with
            ' the other combo would tie both selections together.
            CboFilterGesperrtDurch.DataSource = New BindingSource(benutzerliste, Nothing)
            CboFilterGesperrtDurch.DisplayMember = "Value"
            CboFilterGesperrtDurch.ValueMember = "Key"
            CboFilterGesperrtDurch.SelectedValue = 0
            If Not auswahlZuruecksetzen AndAlso ausgewaehlt > 0 Then 'zuvor ausgewählten Benutzer wieder auswählen
                CboFilterGesperrtDurch.SelectedValue = ausgewaehlt
            ElseIf CboFilterGesperrtDurch.Items.Count > 0 Then 'Auswahl zurücksetzen
                CboFilterGesperrtDurch.SelectedIndex = 0
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Unlike the enum loaders, which only log, this failure is also shown to the user.
            AuswahlDialog.SingleUse("Fehler beim Laden der Personalliste: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
End Class
