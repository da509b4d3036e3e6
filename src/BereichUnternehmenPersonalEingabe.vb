''' <summary>
''' Provides a dialog for entering a new staff member of the currently loaded company. Each text
''' input and the salutation combo box has a label laid over it as a placeholder, and a per-field
''' Geaendert flag records whether the user has taken over that field; the property setters hide or
''' re-show the label. The handlers wired in AddHandlers set and clear these flags on Enter and
''' Leave, and they route Save, Cancel and Escape. Shown resets all flags, and DatenSpeichern copies
''' only the flagged fields into a new Personal before storing it. WndProc closes the form when the
''' cursor is outside it, but only while IstSichtbar is set.
''' </summary>
Public Class BereichUnternehmenPersonalEingabe
    Public Property AnredeGeaendert As Boolean
        Get
            Return _AnredeGeaendert
        End Get
        Set(value As Boolean)
            ' True hides the placeholder label. False restores it in front of the combo box and
            ' selects the first salutation.
            If value = True Then
                Me.LblAnrede.Visible = False
            Else
                ' If this changes the index, SelectedIndexChanged fires and its handler sets this
                ' property to True re-entrantly. The assignment below runs last and writes False
                ' again, so the final state is still False with the label visible.
                Me.CboAnrede.SelectedIndex = 0
                Me.LblAnrede.Visible = True
                Me.LblAnrede.BringToFront()
            End If
            ' The backing value is written only after the controls are updated, so a nested set
            ' raised by those updates is overwritten by the outer value.
            _AnredeGeaendert = value
        End Set
    End Property
    Private Property _AnredeGeaendert As Boolean = False
    Public Property TitelGeaendert As Boolean
        Get
            Return _TitelGeaendert
        End Get
        Set(value As Boolean)
            ' Same pattern as AnredeGeaendert, except that the text box content is left untouched.
            If value = True Then
                Me.LblTitel.Visible = False
            Else
                Me.LblTitel.Visible = True
                Me.LblTitel.BringToFront()
            End If
            _TitelGeaendert = value
        End Set
    End Property
    Private Property _TitelGeaendert As Boolean = False
    Public Property VornameGeaendert As Boolean
        Get
            Return _VornameGeaendert
        End Get
        Set(value As Boolean)
            If value = True Then
                Me.LblVorname.Visible = False
            Else
                Me.LblVorname.Visible = True
                Me.LblVorname.BringToFront()
            End If
            _VornameGeaendert = value
        End Set
    End Property
    Private Property _VornameGeaendert As Boolean = False
    Public Property NachnameGeaendert As Boolean
        Get
            Return _NachnameGeaendert
        End Get
        Set(value As Boolean)
            If value = True Then
                Me.LblNachname.Visible = False
            Else
                Me.LblNachname.Visible = True
                Me.LblNachname.BringToFront()
            End If
            _NachnameGeaendert = value
        End Set
    End Property
    Private Property _NachnameGeaendert As Boolean = False
    Public Property FunktionGeaendert As Boolean
        Get
            Return _FunktionGeaendert
        End Get
        Set(value As Boolean)
            If value = True Then
                Me.LblFunktion.Visible = False
            Else
                Me.LblFunktion.Visible = True
                Me.LblFunktion.BringToFront()
            End If
            _FunktionGeaendert = value
        End Set
    End Property
    Private Property _FunktionGeaendert As Boolean = False
    ''' <summary>
    ''' This is replaced with a fresh instance on every save attempt that passes validation, so it
    ''' holds the last person that was built.
    ''' </summary>
    Public Property TmpPerson As Personal = New Personal()

    Private Property IstInitialisiert As Boolean = False

    Sub New()
        InitializeComponent()
        ' Lets the form's KeyUp handler see Escape even while a child control has focus.
        Me.KeyPreview = True
        If IstInitialisiert = False Then
            ' The salutations are bound before the handlers exist. Filling the combo box therefore
            ' does not fire the SelectedIndexChanged handler and mark the salutation as entered.
            AnredenLaden()
            AddHandlers()

            'Tooltips einrichten
            Dim toolTip1 As New ToolTip()
            toolTip1.SetToolTip(ChkIstErsteller, "Erstellt Beurteilungen")
            toolTip1.SetToolTip(ChkIstVerantwortlicher, "Setzt Schutzmaßnahmen um")
            toolTip1.SetToolTip(ChkIstPruefer, "Kontrolliert die Wirksamkeit von Schutzmaßnahmen")
            IstInitialisiert = True
        End If
    End Sub

    Private Sub AddHandlers()
        'Shown: Wenn das Fenster angezeigt wird
        AddHandler Me.Shown, Sub() FormularZuruecksetzen()

        'BtnSpeichern: Klick auf Speichern-Button
        AddHandler BtnSpeichern.MouseClick, Sub()
                                                ' The save helper's result is compared with False
                                                ' directly. Only a result that does not equal False
                                                ' closes the dialog with OK.
                                                If DatenSpeichern() = False Then Exit Sub
                                                Me.DialogResult = DialogResult.OK
                                                Me.Close()
                                            End Sub
        ' Enter on the focused Save button is handled on KeyUp and follows the same
        ' save-then-close path as a click.
        AddHandler BtnSpeichern.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                           ' Enter on the focused button acts like a click.
                                           If e.KeyValue = Keys.Enter Then
                                               If DatenSpeichern() = False Then Exit Sub
                                               Me.DialogResult = DialogResult.OK
                                               Me.Close()
                                           End If
                                       End Sub

        'BtnAbbrechen: Klick auf Abbrechen-Button
        AddHandler BtnAbbrechen.MouseClick, Sub() Me.Close()
        AddHandler BtnAbbrechen.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                           If e.KeyValue = Keys.Enter Then
                                               Me.Close()
                                           End If
                                       End Sub

        'LblAnrede: Klick auf Anrede
        AddHandler LblAnrede.Click, Sub()
                                        Me.AnredeGeaendert = True
                                        ' Opening the list right away lets a single click on the
                                        ' placeholder start the choice.
                                        CboAnrede.DroppedDown = True
                                    End Sub
        'CboAnrede: Klick auf Anrede
        AddHandler CboAnrede.Click, Sub() Me.AnredeGeaendert = True
        AddHandler CboAnrede.SelectedIndexChanged, Sub() Me.AnredeGeaendert = True

        'LblTitel: Klick auf Titel
        AddHandler LblTitel.Click, Sub()
                                       TxtTitel.Select()
                                   End Sub
        'TxtTitel: Klick auf Titel-TextBox
        AddHandler TxtTitel.Enter, Sub()
                                       ' Focusing the box hides the placeholder, even if nothing
                                       ' is typed yet.
                                       If Me.TitelGeaendert = False Then Me.TitelGeaendert = True
                                   End Sub
        AddHandler TxtTitel.Leave, Sub()
                                       If Me.TitelGeaendert = True Then
                                           ' Only an exactly empty text restores the placeholder.
                                           ' For example, a single space keeps the flag True and
                                           ' the label hidden.
                                           If TxtTitel.Text = "" Then
                                               Me.TitelGeaendert = False
                                           End If
                                       End If
                                   End Sub

        'LblVorname: Klick auf Vorname
        AddHandler LblVorname.Click, Sub() TxtVorname.Select()
        'TxtVorname: Klick auf Vorname-TextBox
        AddHandler TxtVorname.Enter, Sub()
                                         If Me.VornameGeaendert = False Then Me.VornameGeaendert = True
                                     End Sub
        AddHandler TxtVorname.Leave, Sub()
                                         If Me.VornameGeaendert = True Then
                                             If TxtVorname.Text = "" Then
                                                 Me.VornameGeaendert = False
                                             End If
                                         End If
                                     End Sub

        'LblNachname: Klick auf Nachname
        AddHandler LblNachname.Click, Sub() TxtNachname.Select()
        'TxtNachname: Klick auf Nachname-TextBox
        AddHandler TxtNachname.Enter, Sub()
                                          If Me.NachnameGeaendert = False Then Me.NachnameGeaendert = True
                                      End Sub
        AddHandler TxtNachname.Leave, Sub()
                                          If Me.NachnameGeaendert = True Then
                                              If TxtNachname.Text = "" Then
                                                  Me.NachnameGeaendert = False
                                              End If
                                          End If
                                      End Sub

        'LblFunktion: Klick auf Funktion
        AddHandler LblFunktion.Click, Sub() TxtFunktion.Select()
        'TxtFunktion: Klick auf Funktion-TextBox
        AddHandler TxtFunktion.Enter, Sub()
                                          If Me.FunktionGeaendert = False Then Me.FunktionGeaendert = True
                                      End Sub
        AddHandler TxtFunktion.Leave, Sub()
                                          If Me.FunktionGeaendert = True Then
                                              If TxtFunktion.Text = "" Then
                                                  Me.FunktionGeaendert = False
                                              End If
                                          End If
                                      End Sub
        'Formular durch Escape-Taste schließen
        AddHandler KeyUp, AddressOf RahmenlosesFensterSchliessenBeiEscape
    End Sub

#Region "Formular/Dialog-Funktionen"
    Public Sub AnredenLaden()
        ' Logs entry at trace level with no message text.
        NLogger.Log.Trace("")
        Try
            Dim anrede1 As String
            Dim anreden1 = New Dictionary(Of String, Integer)

            ' Each salutation value is keyed by its description text. Two values with the same
            ' description make Add throw, which lands in the Catch block and leaves the combo box
            ' unbound.
            For Each anrede In Globales.Anreden
                anrede1 = Globales.ToDescription(anrede)
                anreden1.Add(anrede1, anrede)
            Next

            CboAnrede.DisplayMember = "Key"
            CboAnrede.ValueMember = "Value"
            ' A BindingSource over the dictionary exposes KeyValuePair items. That is why Key is
            ' the displayed text and Value is the SelectedValue later stored as AnredeCode.
            CboAnrede.DataSource = New BindingSource(anreden1, Nothing)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Anreden: " & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    Private Sub FormularZuruecksetzen()
        ' Each setter call re-shows its placeholder label. The three role boxes below default to
        ' checked for every new entry.
        Me.AnredeGeaendert = False
        Me.TitelGeaendert = False
        Me.VornameGeaendert = False
        Me.NachnameGeaendert = False
        Me.FunktionGeaendert = False

        ChkIstErsteller.Checked = True
        ChkIstVerantwortlicher.Checked = True
        ChkIstPruefer.Checked = True
    End Sub

    Private Function DatenSpeichern() As ReturnValue
        ' Starts as a failure with an empty message. Every Exit Try jumps past the Catch to the
        ' result handling below, so the cursor reset and the dialogs still run.
        Dim tmpRtn As ReturnValue = New ReturnValue(False, "")
        Try
            If Globales.AktuellesUnternehmen Is Nothing Then
                tmpRtn.SetValues(False, "Aktuell ist kein Unternehmen geladen.")
                Exit Try
            End If

            ' The last name is required. It must have been entered and must not be blank after
            ' trimming, so "  " fails. The stored value below is the untrimmed text.
            If Me.NachnameGeaendert = False OrElse TxtNachname.Text.Trim = "" Then
                tmpRtn.Message = "Nicht alle Pflichtfelder sind gefüllt. Bitte ergänzen Sie den Nachnamen."
                ' Success is set to Nothing rather than False, because this path already shows its
                ' own message here.
                tmpRtn.Success = Nothing
                TxtNachname.Select()
                ' Clearing IstSichtbar while the message box is open keeps WndProc's close check
                ' inactive, so showing the dialog does not close this form.
                Me.IstSichtbar = False
                AuswahlDialog.SingleUse(tmpRtn.Message, MsgBoxStyle.Exclamation, "Pflichtfelder")
                Me.IstSichtbar = True
                Exit Try
            End If

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' A new record is created each time and tied to the current company's Id. Fields the
            ' user never entered keep whatever Personal initialises them to.
            TmpPerson = New Personal With {
                .UnternehmensId = Globales.AktuellesUnternehmen.Id
            }

            'Felder befüllen
            If Me.AnredeGeaendert = True Then
                ' SelectedValue is the integer salutation value from the bound dictionary.
                TmpPerson.AnredeCode = CboAnrede.SelectedValue
            End If
            If Me.TitelGeaendert = True Then
                TmpPerson.Titel = TxtTitel.Text
            End If
            If Me.VornameGeaendert = True Then
                TmpPerson.Vorname = TxtVorname.Text
            End If
            If Me.NachnameGeaendert = True Then
                TmpPerson.Nachname = TxtNachname.Text
            End If
            If Me.FunktionGeaendert = True Then
                TmpPerson.Funktion = TxtFunktion.Text
            End If
            TmpPerson.IstErsteller = ChkIstErsteller.Checked
            TmpPerson.IstVerantwortlicher = ChkIstVerantwortlicher.Checked
            TmpPerson.IstPruefer = ChkIstPruefer.Checked

            ' The stored result replaces tmpRtn. Its Success decides below between showing an
            ' error and refreshing the views.
            tmpRtn = TmpPerson.SpeichernInDB()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            tmpRtn.SetValues(False, "Die Person konnte nicht gespeichert werden: " & ex.Message)
        End Try

        If tmpRtn.Success = False Then
            AuswahlDialog.SingleUse(tmpRtn.Message, MsgBoxStyle.Exclamation, "Fehler")
        ElseIf tmpRtn.Success = True Then
            ' On success the cached staff list is reloaded from the database, then both the
            ' company staff view and the assessment filter are refreshed from it.
            Personal.PersonalListeLadenAusDb()
            Hauptfenster.BereichUnternehmen1.BereichUnternehmenPersonal1.PersonalListeAnzeigen()
            Hauptfenster.BereichBeurteilungen1.Filter.FilterPersonalLaden(False)
        End If
        ' Reached on every path, including validation failures and exceptions, so the wait cursor
        ' never stays on.
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Return tmpRtn
    End Function
#End Region

#Region "Modultypische Dinge"
    ''' <summary>
    ''' This acts as a guard for the WndProc auto-close. It is True only between Shown and Closed,
    ''' except while DatenSpeichern shows its required-field message.
    ''' </summary>
    Public Property IstSichtbar As Boolean = False

    Private Sub FensterSichtbarmachen() Handles Me.Shown
        Me.IstSichtbar = True
    End Sub
    Private Sub FensterUnsichtbarmachen() Handles Me.Closed
        Me.IstSichtbar = False
    End Sub

    Private Sub RahmenlosesFensterSchliessenBeiEscape(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' This is wired to the form's KeyUp. With KeyPreview on, Escape closes the dialog from any
        ' control without setting a DialogResult.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub RahmenlosesFensterSchliessenBeiMouseLeave()
        Try
            ' Cursor.Position is in screen coordinates, so it is converted to client coordinates
            ' before the hit test against ClientRectangle.
            Dim pt As Point =
                Me.PointToClient(System.Windows.Forms.Cursor.Position)

            If Not Me.ClientRectangle.Contains(pt) Then
                'mouse is outside the forms client area
                Me.Close()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base handler runs first, so the message is fully processed before the form may close
        ' itself.
        MyBase.WndProc(m)

        ' For message &H86, and only while the form counts as visible, the display area is mapped
        ' to screen coordinates and compared with the cursor position. The form closes if the
        ' cursor lies outside it.
        If m.Msg = &H86 AndAlso Me.IstSichtbar Then
            If Not Me.RectangleToScreen(Me.DisplayRectangle).Contains(System.Windows.Forms.Cursor.Position) Then
                Me.Close()
            End If
        End If
    End Sub
#End Region
End Class
