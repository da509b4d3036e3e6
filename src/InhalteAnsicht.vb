''' <summary>
''' Pop-up panel for choosing how content columns are shown: full, compact, or a custom set of nine
''' columns. It reads and writes the choice through ConfigurationManager. The private HandleEvents
''' flag separates loading values into the controls from reacting to user clicks. Every user change
''' goes through InhalteAnsichtAendern, which saves the settings and raises InhalteAnsichtGeaendert.
''' IstSichtbar works with VisibleChanged, FormClosing and WndProc so that closing only hides the
''' window, and each reappearance reloads the controls from the configuration.
''' </summary>
Public Class InhalteAnsicht
  Inherits BasisForm
  ''' <summary>
  ''' Carries the display mode that was in effect when InhalteAnsichtGeaendert was raised.
  ''' </summary>
  Public Class InhalteAnsichtEventArgs
    Inherits EventArgs

    Public Property Ansicht As Globales.GefbuInhalteAnsichtmodus

    Public Sub New(ansicht As Globales.GefbuInhalteAnsichtmodus)
      Me.Ansicht = ansicht
    End Sub
  End Class

  Public Delegate Sub InhalteAnsichtGeaendertEventHandler(sender As Object, e As InhalteAnsichtEventArgs)

  ''' <summary>
  ''' Raised only from InhalteAnsichtAendern, so it never fires while HandleEvents is False.
  ''' </summary>
  Public Event InhalteAnsichtGeaendert As InhalteAnsichtGeaendertEventHandler

  ''' <summary>
  ''' Reads the mode from the radio buttons, checking custom first and then compact. If neither is
  ''' checked, including the case where no radio button is checked at all, the getter returns
  ''' Vollständig.
  ''' </summary>
  Public Property AnzeigeModus As Globales.GefbuInhalteAnsichtmodus
    Get
      If RbAnsichtBenutzerdefiniert.Checked Then
        Return Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert
      ElseIf RbAnsichtKompakt.Checked Then
        Return Globales.GefbuInhalteAnsichtmodus.Kompakt
      Else
        Return Globales.GefbuInhalteAnsichtmodus.Vollständig
      End If
    End Get
    Set(value As Globales.GefbuInhalteAnsichtmodus)
      ' The previous flag value is saved and restored instead of being set back to True. A caller
      ' that has already switched events off, such as BenutzerdefinierteEinstellungenAnzeigen,
      ' therefore keeps them off after this setter returns.
      Dim handle As Boolean = HandleEvents
      HandleEvents = False
      Select Case value
        Case Globales.GefbuInhalteAnsichtmodus.Kompakt
          RbAnsichtKompakt.Checked = True
        Case Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert
          RbAnsichtBenutzerdefiniert.Checked = True
        ' Any value other than Kompakt or Benutzerdefiniert selects the full view.
        Case Else
          RbAnsichtVollstaendig.Checked = True
      End Select
      HandleEvents = handle
    End Set
  End Property
  ''' <summary>
  ''' When False, every CheckedChanged handler and InhalteAnsichtAendern do nothing, so controls can
  ''' be filled from the configuration without saving it again or raising the event.
  ''' </summary>
  Private Property HandleEvents As Boolean = True
  Private Property IstInitialisiert As Boolean = False
  Public Sub New()
    InitializeComponent()
    Me.KeyPreview = True
    ' Runs before AddHandlers, so loading the stored settings here cannot trigger any of the
    ' handlers, because none are attached yet.
    Initialisieren()

    ' Here the flag is always False, so the handlers are attached exactly once for each instance.
    If Not IstInitialisiert Then
      AddHandlers()
      IstInitialisiert = True
    End If

  End Sub
  Private Sub Initialisieren()
    BenutzerdefinierteEinstellungenAnzeigen()
  End Sub


  Private Sub AddHandlers()
    ' CheckedChanged fires on both the radio button that is being unchecked and the one that is
    ' being checked. The Checked test lets only the newly selected button save the mode and
    ' disable the column checkboxes.
    AddHandler RbAnsichtVollstaendig.CheckedChanged, Sub()

                                                       If HandleEvents Then
                                                         If RbAnsichtVollstaendig.Checked Then
                                                           InhalteAnsichtAendern()
                                                           BenutzerdefinierteEinstellungenUmschalten(False)

                                                         End If
                                                       End If
                                                     End Sub

    AddHandler RbAnsichtKompakt.CheckedChanged, Sub()
                                                  If HandleEvents Then
                                                    If RbAnsichtKompakt.Checked Then
                                                      InhalteAnsichtAendern()
                                                      BenutzerdefinierteEinstellungenUmschalten(False)
                                                    End If
                                                  End If
                                                End Sub

    AddHandler RbAnsichtBenutzerdefiniert.CheckedChanged, Sub()
                                                            If HandleEvents Then
                                                              If RbAnsichtBenutzerdefiniert.Checked Then

                                                                ' The hint is skipped once the configuration
                                                                ' records, under this dialog name, that it should be
                                                                ' hidden. The dialog itself takes that name so it
                                                                ' can store the choice.
                                                                If Not ConfigurationManager.DialogVerbergen(Globales.DialogVerbergenDialognamen.AnsichtUngleichAusdruck.ToString) Then
                                                                  Dim x = New HinweisMitNichtMehrAnzeigen("Das Ändern der persönlichen, benutzerdefinierten Ansicht verändert nicht den Ausdruck, dieser bleibt immer gleich formatiert.", Globales.DialogVerbergenDialognamen.AnsichtUngleichAusdruck.ToString, "Benutzerdefinierte Ansicht") With {.StartPosition = FormStartPosition.CenterScreen}
                                                                  x.ShowDialog()
                                                                End If
                                                                ' Saving happens after the modal hint has closed, so
                                                                ' the mode and column values are written only once
                                                                ' the user has dismissed it.
                                                                InhalteAnsichtAendern()
                                                                BenutzerdefinierteEinstellungenUmschalten(True)
                                                              End If
                                                            End If

                                                          End Sub

    ' The same pattern is repeated for all nine checkboxes. Unchecking is allowed only if
    ' BenutzerdefinierteEinstellungenPruefen passes. Otherwise the box is checked again. Because
    ' HandleEvents is still True, checking it again re-enters this handler with Checked True and
    ' saves the unchanged state once more.
    AddHandler ChkSpalteAnhaenge.CheckedChanged, Sub()
                                                   If HandleEvents Then
                                                     If RbAnsichtBenutzerdefiniert.Checked Then
                                                       If ChkSpalteAnhaenge.Checked OrElse BenutzerdefinierteEinstellungenPruefen() Then
                                                         InhalteAnsichtAendern()
                                                       Else
                                                         ChkSpalteAnhaenge.Checked = True
                                                       End If
                                                     End If
                                                   End If
                                                 End Sub

    AddHandler ChkSpalteArbeitsbereich.CheckedChanged, Sub()
                                                         If HandleEvents Then
                                                           If RbAnsichtBenutzerdefiniert.Checked Then
                                                             If ChkSpalteArbeitsbereich.Checked OrElse BenutzerdefinierteEinstellungenPruefen() Then
                                                               InhalteAnsichtAendern()
                                                             Else
                                                               ChkSpalteArbeitsbereich.Checked = True
                                                             End If
                                                           End If
                                                         End If
                                                       End Sub

    AddHandler ChkSpalteArbeitsumgebung.CheckedChanged, Sub()
                                                          If HandleEvents Then
                                                            If RbAnsichtBenutzerdefiniert.Checked Then
                                                              If ChkSpalteArbeitsumgebung.Checked OrElse BenutzerdefinierteEinstellungenPruefen() Then
                                                                InhalteAnsichtAendern()
                                                              Else
                                                                ChkSpalteArbeitsumgebung.Checked = True
                                                              End If
                                                            End If
                                                          End If
                                                        End Sub

    AddHandler ChkSpalteDurchfuehrung.CheckedChanged, Sub()
                                                        If HandleEvents Then
                                                          If RbAnsichtBenutzerdefiniert.Checked Then
                                                            If ChkSpalteDurchfuehrung.Checked OrElse BenutzerdefinierteEinstellungenPruefen() Then
                                                              InhalteAnsichtAendern()
                                                            Else
                                                              ChkSpalteDurchfuehrung.Checked = True
                                                            End If
                                                          End If
                                                        End If
                                                      End Sub

    AddHandler ChkSpalteGefaehrdung.CheckedChanged, Sub()
                                                      If HandleEvents Then
                                                        If RbAnsichtBenutzerdefiniert.Checked Then
                                                          If ChkSpalteGefaehrdung.Checked OrElse BenutzerdefinierteEinstellungenPruefen() Then
                                                            InhalteAnsichtAendern()
                                                          Else
                                                            ChkSpalteGefaehrdung.Checked = True
                                                          End If
                                                        End If
                                                      End If
                                                    End Sub

    AddHandler ChkSpalteRisiko.CheckedChanged, Sub()
                                                 If HandleEvents Then
                                                   If RbAnsichtBenutzerdefiniert.Checked Then
                                                     If ChkSpalteRisiko.Checked OrElse BenutzerdefinierteEinstellungenPruefen() Then
                                                       InhalteAnsichtAendern()
                                                     Else
                                                       ChkSpalteRisiko.Checked = True
                                                     End If
                                                   End If
                                                 End If
                                               End Sub

    AddHandler ChkSpalteSchutzmassnahmen.CheckedChanged, Sub()
                                                           If HandleEvents Then
                                                             If RbAnsichtBenutzerdefiniert.Checked Then
                                                               If ChkSpalteSchutzmassnahmen.Checked OrElse BenutzerdefinierteEinstellungenPruefen() Then
                                                                 InhalteAnsichtAendern()
                                                               Else
                                                                 ChkSpalteSchutzmassnahmen.Checked = True
                                                               End If
                                                             End If
                                                           End If
                                                         End Sub

    AddHandler ChkSpalteTeilbereich.CheckedChanged, Sub()
                                                      If HandleEvents Then
                                                        If RbAnsichtBenutzerdefiniert.Checked Then
                                                          If ChkSpalteTeilbereich.Checked OrElse BenutzerdefinierteEinstellungenPruefen() Then
                                                            InhalteAnsichtAendern()
                                                          Else
                                                            ChkSpalteTeilbereich.Checked = True
                                                          End If
                                                        End If
                                                      End If
                                                    End Sub

    AddHandler ChkSpalteWirksamkeit.CheckedChanged, Sub()
                                                      If HandleEvents Then
                                                        If RbAnsichtBenutzerdefiniert.Checked Then
                                                          If ChkSpalteWirksamkeit.Checked OrElse BenutzerdefinierteEinstellungenPruefen() Then
                                                            InhalteAnsichtAendern()
                                                          Else
                                                            ChkSpalteWirksamkeit.Checked = True
                                                          End If
                                                        End If
                                                      End If
                                                    End Sub


    ' Each time the panel appears again, the controls are reloaded from the configuration. Hide
    ' also raises VisibleChanged, but at that point IstSichtbar is still True, because FormClosing
    ' clears it only after Hide returns, so hiding does not reload anything.
    AddHandler Me.VisibleChanged, Sub()
                                    If Not IstSichtbar Then
                                      BenutzerdefinierteEinstellungenAnzeigen()
                                      Me.BringToFront()
                                      IstSichtbar = True
                                    End If

                                  End Sub


    AddHandler Me.FormClosing, Sub(sender As Object, e As FormClosingEventArgs)
                                 ' Closing by the user is cancelled and the form is only hidden, so
                                 ' the same instance and its handlers are reused. Escape and the
                                 ' deactivation check both end here.
                                 If e.CloseReason <> CloseReason.UserClosing Then Return
                                 e.Cancel = True
                                 Me.Hide()
                                 IstSichtbar = False
                               End Sub

  End Sub

  Private Sub BenutzerdefinierteEinstellungenAnzeigen()
    ' Events stay suppressed for the whole load. The AnzeigeModus setter restores False, and the
    ' flag is set back to True only at the end.
    HandleEvents = False
    AnzeigeModus = ConfigurationManager.SpaltenAnsichtmodus

    ' A stored value greater than zero means the column is shown. Zero or a negative value leaves
    ' the box unchecked.
    ChkSpalteAnhaenge.Checked = (ConfigurationManager.SpalteAnzeigenAnhaenge > 0)

    ChkSpalteArbeitsbereich.Checked = (ConfigurationManager.SpalteAnzeigenArbeitsbereich > 0)

    ChkSpalteArbeitsumgebung.Checked = (ConfigurationManager.SpalteAnzeigenArbeitsumgebung > 0)

    ChkSpalteDurchfuehrung.Checked = (ConfigurationManager.SpalteAnzeigenDurchfuehrung > 0)

    ChkSpalteGefaehrdung.Checked = (ConfigurationManager.SpalteAnzeigenGefaehrdung > 0)

    ChkSpalteRisiko.Checked = (ConfigurationManager.SpalteAnzeigenRisiko > 0)

    ChkSpalteSchutzmassnahmen.Checked = (ConfigurationManager.SpalteAnzeigenSchutzmassnahmen > 0)

    ChkSpalteTeilbereich.Checked = (ConfigurationManager.SpalteAnzeigenTeilbereich > 0)

    ChkSpalteWirksamkeit.Checked = (ConfigurationManager.SpalteAnzeigenWirksamkeit > 0)

    ' The checkboxes can be changed only in custom mode. In other modes they show the stored
    ' custom selection but cannot be edited.
    BenutzerdefinierteEinstellungenUmschalten(AnzeigeModus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert)

    HandleEvents = True
  End Sub

  ''' <summary>
  ''' Turns all nine column checkboxes on or off together.
  ''' </summary>
  Private Sub BenutzerdefinierteEinstellungenUmschalten(aktiv As Boolean)
    ChkSpalteAnhaenge.Enabled = aktiv

    ChkSpalteArbeitsbereich.Enabled = aktiv

    ChkSpalteArbeitsumgebung.Enabled = aktiv

    ChkSpalteDurchfuehrung.Enabled = aktiv

    ChkSpalteGefaehrdung.Enabled = aktiv

    ChkSpalteRisiko.Enabled = aktiv

    ChkSpalteSchutzmassnahmen.Enabled = aktiv

    ChkSpalteTeilbereich.Enabled = aktiv

    ChkSpalteWirksamkeit.Enabled = aktiv

    ' In Redaktion mode these four columns stay disabled even in custom mode, because this block
    ' runs after the general assignment and overrides it.
    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
      ChkSpalteAnhaenge.Enabled = False

      ChkSpalteDurchfuehrung.Enabled = False

      ChkSpalteRisiko.Enabled = False

      ChkSpalteWirksamkeit.Enabled = False
    End If

  End Sub

  Private Sub InhalteAnsichtAendern()
    If HandleEvents Then
      ' The mode is always saved. The per-column values are written only in custom mode, so
      ' switching to compact or full leaves the stored custom selection unchanged for later.
      ConfigurationManager.SpaltenAnsichtmodus = AnzeigeModus
      If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert Then
        ' A checked column keeps its stored positive value and is raised to at least 1 otherwise,
        ' and an unchecked one becomes 0. For example, a stored 3 stays 3 when checked, a stored 0
        ' becomes 1, and any value becomes 0 when unchecked.
        ConfigurationManager.SpalteAnzeigenAnhaenge = If(ChkSpalteAnhaenge.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenAnhaenge, 1), 0)
        ConfigurationManager.SpalteAnzeigenArbeitsbereich = If(ChkSpalteArbeitsbereich.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenArbeitsbereich, 1), 0)
        ConfigurationManager.SpalteAnzeigenArbeitsumgebung = If(ChkSpalteArbeitsumgebung.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenArbeitsumgebung, 1), 0)
        ConfigurationManager.SpalteAnzeigenDurchfuehrung = If(ChkSpalteDurchfuehrung.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenDurchfuehrung, 1), 0)
        ConfigurationManager.SpalteAnzeigenGefaehrdung = If(ChkSpalteGefaehrdung.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenGefaehrdung, 1), 0)
        ConfigurationManager.SpalteAnzeigenRisiko = If(ChkSpalteRisiko.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenRisiko, 1), 0)
        ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = If(ChkSpalteSchutzmassnahmen.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenSchutzmassnahmen, 1), 0)
        ConfigurationManager.SpalteAnzeigenTeilbereich = If(ChkSpalteTeilbereich.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenTeilbereich, 1), 0)
        ConfigurationManager.SpalteAnzeigenWirksamkeit = If(ChkSpalteWirksamkeit.Checked, Math.Max(ConfigurationManager.SpalteAnzeigenWirksamkeit, 1), 0)
      End If
      ' The event carries the mode read back from the radio buttons at this moment.
      RaiseEvent InhalteAnsichtGeaendert(Me, New InhalteAnsichtEventArgs(AnzeigeModus))
    End If
  End Sub

  ''' <summary>
  ''' Decides whether one more column may be hidden. It reads the saved configuration, not the
  ''' checkboxes, so it sees the state before the current uncheck. i counts the nine columns and j
  ''' counts the ones stored as 0.
  ''' </summary>
  Private Function BenutzerdefinierteEinstellungenPruefen()

    Dim gesamtOk = True
    Dim i = 0
    Dim j = 0

    If ConfigurationManager.SpalteAnzeigenAnhaenge = 0 Then j += 1
    i += 1

    If ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then j += 1
    i += 1

    If ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then j += 1
    i += 1

    If ConfigurationManager.SpalteAnzeigenDurchfuehrung = 0 Then j += 1
    i += 1

    If ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then j += 1
    i += 1

    If ConfigurationManager.SpalteAnzeigenRisiko = 0 Then j += 1
    i += 1

    If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0 Then j += 1
    i += 1

    If ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then j += 1
    i += 1

    If ConfigurationManager.SpalteAnzeigenWirksamkeit = 0 Then j += 1
    i += 1

    ' The check fails when at most one column is still visible. For example, with two columns
    ' visible, j is 7, which is below 8, so the uncheck is allowed and one column remains.
    ' Unchecking that last column gives j = 8, so the check returns False and the checkbox is
    ' checked again. At least one column therefore stays visible.
    If j >= i - 1 Then gesamtOk = False

    Return gesamtOk

  End Function

  ''' <summary>
  ''' Set by VisibleChanged and cleared after the FormClosing hide. It also keeps WndProc from
  ''' closing the panel before it has been shown.
  ''' </summary>
  Public Property IstSichtbar As Boolean = False

  ''' <summary>
  ''' This works even when a child control has focus, because the constructor sets KeyPreview.
  ''' </summary>
  Private Sub RahmenlosesFensterSchliessenBeiEscape(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
    If (e.KeyCode = Keys.Escape) Then
      Me.Close()
    End If
  End Sub

  Private Sub RahmenlosesFensterSchliessenBeiMouseLeave()
    Try
      ' The cursor's screen position is converted to client coordinates, so it can be tested
      ' against ClientRectangle. The window closes only when the pointer is outside that area, and
      ' any exception is logged rather than passed on.
      Dim clientPoint As Point = Me.PointToClient(Cursor.Position)
      If Not Me.ClientRectangle.Contains(clientPoint) Then
        Me.Close()
      End If
    Catch ex As Exception
      NLogger.Log.Error(ex)
    End Try
  End Sub

  Protected Overrides Sub WndProc(ByRef m As Message)
    ' The base handler runs first, so the window's normal activation processing is finished before
    ' the close check.
    MyBase.WndProc(m)
    Const WM_NCACTIVATE As Integer = &H86
    ' WM_NCACTIVATE arrives when the window's activation state changes, for example when it loses
    ' focus to another window. The panel closes only if it is showing and the cursor is outside
    ' its display area. DisplayRectangle is converted to screen coordinates to compare it with
    ' Cursor.Position.
    If m.Msg = WM_NCACTIVATE AndAlso IstSichtbar Then
      If Not Me.RectangleToScreen(Me.DisplayRectangle).Contains(Cursor.Position) Then
        Me.Close()
      End If
    End If
  End Sub

End Class
