Option Explicit On
Option Strict On
Option Infer On

Partial Public Class BeurteilungInhalte
    Inherits Basiselement

    Public Sub SpaltenAnzeigeUmstellen(Optional doppelteAusführung As Boolean = False)
        NLogger.Log.Trace("")
        Try
            SpaltenÄnderungHandeln = False


            For Each itt As Cols In [Enum].GetValues(GetType(Cols))
                Dim panel As C1.Win.C1SplitContainer.C1SplitterPanel = Me.ColsContainer.Panels(CInt(itt))
                If panel.Visible Then
                    ' Panel 0 and the Anhaenge and Risiko columns keep their Resizable setting.
                    ' Outside Benutzerdefiniert, every other visible column is locked so the user
                    ' cannot drag its width.
                    If CInt(itt) <> 0 And Not itt = Cols.col05_Anhaenge And Not itt = Cols.col06_Risiko Then
                        If ConfigurationManager.SpaltenAnsichtmodus <> Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert Then
                            panel.Resizable = False
                        End If
                    End If
                End If

            Next

            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case Globales.GefbuInhalteAnsichtmodus.Kompakt

                    Me.ColsContainer.SuspendLayout()
                    ' Panel 0 is always 61 wide. The same 61 is subtracted below, so the
                    ' percentages only split the space to the right of it.
                    Me.ColsContainer.Panels(0).Width = 61
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        ' With a container width of 1061, the 1000 remaining is split
                        ' 70/70/70/390/400 across panels 1, 2, 3, 4 and 7.
                        Me.ColsContainer.Panels(1).Width = CInt((Me.ColsContainer.Width - 61) * 0.07)
                        Me.ColsContainer.Panels(2).Width = CInt((Me.ColsContainer.Width - 61) * 0.07)
                        Me.ColsContainer.Panels(3).Width = CInt((Me.ColsContainer.Width - 61) * 0.07)
                        Me.ColsContainer.Panels(4).Width = CInt((Me.ColsContainer.Width - 61) * 0.39)
                        Me.ColsContainer.Panels(7).Width = CInt((Me.ColsContainer.Width - 61) * 0.4)
                        Me.ColsContainer.Panels(10).Visible = False
                    Else
                        ' The shares 20/20/20/40 fill the whole remaining width. With a container
                        ' width of 1061, that gives 200/200/200/400, and panels 5 to 10 are
                        ' hidden.
                        Me.ColsContainer.Panels(1).Width = CInt((Me.ColsContainer.Width - 61) * 0.2)
                        Me.ColsContainer.Panels(1).Visible = True
                        Me.ColsContainer.Panels(2).Width = CInt((Me.ColsContainer.Width - 61) * 0.2)
                        Me.ColsContainer.Panels(2).Visible = True
                        Me.ColsContainer.Panels(3).Width = CInt((Me.ColsContainer.Width - 61) * 0.2)
                        Me.ColsContainer.Panels(3).Visible = True
                        Me.ColsContainer.Panels(4).Width = CInt((Me.ColsContainer.Width - 61) * 0.4)
                        Me.ColsContainer.Panels(4).Visible = True
                        For i = 5 To 10
                            Me.ColsContainer.Panels(i).Visible = False
                        Next
                    End If
                    Me.ColsContainer.ResumeLayout()
                Case Globales.GefbuInhalteAnsichtmodus.Vollständig
                    Me.ColsContainer.SuspendLayout()

                    Dim MaxWidth As Integer = 0
                    MaxWidth = Me.ColsContainer.Width
                    MaxWidth -= 61
                    ' The margins of panel 0 are taken off as well, so the percentage columns do
                    ' not push past the container width.
                    MaxWidth -= (Me.ColsContainer.Panels(0).Margin.Left + Me.ColsContainer.Panels(0).Margin.Right)

                    If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                        ' Outside Redaktion, panels 5 and 6 are shown at fixed widths of 40 and
                        ' 70. Their widths and margins are reserved before any percentages are
                        ' applied.
                        MaxWidth -= 40
                        MaxWidth -= (Me.ColsContainer.Panels(5).Margin.Left + Me.ColsContainer.Panels(5).Margin.Right)
                        MaxWidth -= 70
                        MaxWidth -= (Me.ColsContainer.Panels(6).Margin.Left + Me.ColsContainer.Panels(6).Margin.Right)
                    End If

                    Dim PNL As C1.Win.C1SplitContainer.C1SplitterPanel = Nothing
                    Dim Abstand As Integer = 0
                    PNL = Me.ColsContainer.Panels(0)
                    PNL.AutoSize = False
                    PNL.Width = 61
                    PNL.Visible = True

                    PNL = Me.ColsContainer.Panels(1)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    ' Each share is taken after subtracting that panel's own margins. With a width
                    ' of 1171, zero margins and outside Redaktion, MaxWidth is 1000, which gives
                    ' 100/100/100/150/310/120/120 for panels 1, 2, 3, 4, 7, 8 and 9.
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.1)
                    PNL.Visible = True

                    PNL = Me.ColsContainer.Panels(2)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.1)
                    PNL.Visible = True

                    PNL = Me.ColsContainer.Panels(3)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.1)
                    PNL.Visible = True

                    PNL = Me.ColsContainer.Panels(4)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.15)
                    PNL.Visible = True

                    If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                        PNL = Me.ColsContainer.Panels(5)
                        PNL.AutoSize = False
                        PNL.Width = 40
                        PNL.Visible = True

                        PNL = Me.ColsContainer.Panels(6)
                        PNL.AutoSize = False
                        PNL.Width = 70
                        PNL.Visible = True
                    End If

                    PNL = Me.ColsContainer.Panels(7)
                    PNL.AutoSize = False
                    Abstand = PNL.Margin.Left + PNL.Margin.Right
                    PNL.Width = CInt((MaxWidth - Abstand) * 0.31)
                    PNL.Visible = True

                    ' Redaktion shows panel 10 in place of panels 8 and 9.
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        PNL = Me.ColsContainer.Panels(10)
                        PNL.AutoSize = False
                        Abstand = PNL.Margin.Left + PNL.Margin.Right
                        PNL.Width = CInt((MaxWidth - Abstand) * 0.27)
                        PNL.Visible = True
                    Else
                        PNL = Me.ColsContainer.Panels(8)
                        PNL.AutoSize = False
                        Abstand = PNL.Margin.Left + PNL.Margin.Right
                        PNL.Width = CInt((MaxWidth - Abstand) * 0.12)
                        PNL.Visible = True

                        PNL = Me.ColsContainer.Panels(9)
                        PNL.AutoSize = False
                        Abstand = PNL.Margin.Left + PNL.Margin.Right
                        PNL.Width = CInt((MaxWidth - Abstand) * 0.12)
                        PNL.Visible = True
                    End If

                    Me.ColsContainer.ResumeLayout()
                Case Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    Dim PNL As C1.Win.C1SplitContainer.C1SplitterPanel = Nothing
                    Me.ColsContainer.Panels(0).Width = 61

                    PNL = Me.ColsContainer.Panels(1)
                    ' A saved width of 0 means the user hid this column.
                    If ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then
                        PNL.Visible = False
                    Else
                        PNL.AutoSize = False
                        ' A saved width below MinWidth is replaced by 10% of the space right of
                        ' panel 0. This value is written back, so later calls use it as the stored
                        ' width. For example, a container width of 861 gives 80.
                        If ConfigurationManager.SpalteAnzeigenArbeitsbereich >= col01_Arbeitsbereich.MinWidth Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenArbeitsbereich
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenArbeitsbereich = PNL.Width
                        End If

                        PNL.Resizable = True
                        PNL.Visible = True
                    End If

                    PNL = Me.ColsContainer.Panels(2)
                    If ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then
                        PNL.Visible = False
                    Else

                        PNL.AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenArbeitsumgebung >= Me.col02_Arbeitsumgebung.MinWidth Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenArbeitsumgebung
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenArbeitsumgebung = PNL.Width
                        End If

                        PNL.Resizable = True
                        PNL.Visible = True
                    End If
                    PNL = Me.ColsContainer.Panels(3)
                    If ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then
                        PNL.Visible = False
                    Else
                        PNL.AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenTeilbereich >= col03_Teilbereich.MinWidth Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenTeilbereich
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenTeilbereich = PNL.Width
                        End If

                        PNL.Resizable = True
                        PNL.Visible = True
                    End If
                    PNL = Me.ColsContainer.Panels(4)
                    If ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then
                        PNL.Visible = False
                    Else
                        PNL.AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenGefaehrdung >= col04_Gefaehrdung.MinWidth Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenGefaehrdung
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.15)
                            ConfigurationManager.SpalteAnzeigenGefaehrdung = PNL.Width
                        End If


                        PNL.Resizable = True
                        PNL.Visible = True
                    End If
                    If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                        PNL = Me.ColsContainer.Panels(5)
                        If ConfigurationManager.SpalteAnzeigenAnhaenge = 0 Then
                            PNL.Visible = False
                        Else
                            PNL.AutoSize = False
                            ' Anhaenge and Risiko always use fixed widths here and cannot be
                            ' resized. The saved value only decides whether the column is visible.
                            PNL.Width = 40
                            PNL.Resizable = False
                            PNL.Visible = True
                        End If
                        PNL = Me.ColsContainer.Panels(6)
                        If ConfigurationManager.SpalteAnzeigenRisiko = 0 Then
                            PNL.Visible = False
                        Else
                            PNL.AutoSize = False
                            PNL.Width = 70
                            PNL.Resizable = False
                            PNL.Visible = True
                        End If
                    End If
                    PNL = Me.ColsContainer.Panels(7)
                    If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0 Then
                        PNL.Visible = False
                    Else
                        PNL.AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen >= CInt(PNL.MinWidth) Then
                            PNL.Width = ConfigurationManager.SpalteAnzeigenSchutzmassnahmen
                        Else
                            PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.31)
                            ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = PNL.Width
                        End If
                        PNL.Resizable = True
                        PNL.Visible = True
                    End If
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        PNL = Me.ColsContainer.Panels(10)
                        PNL.AutoSize = False
                        ' In Redaktion, panel 10 is always shown at 24% and ignores any saved
                        ' width.
                        PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.24)
                        PNL.Visible = True
                    Else
                        PNL = Me.ColsContainer.Panels(8)
                        If ConfigurationManager.SpalteAnzeigenDurchfuehrung = 0 Then
                            PNL.Visible = False
                        Else
                            PNL.AutoSize = False
                            If ConfigurationManager.SpalteAnzeigenDurchfuehrung >= CInt(PNL.MinWidth) Then
                                PNL.Width = ConfigurationManager.SpalteAnzeigenDurchfuehrung
                            Else
                                PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.12)
                                ConfigurationManager.SpalteAnzeigenDurchfuehrung = PNL.Width
                            End If
                            PNL.Resizable = True
                            PNL.Visible = True
                        End If

                        PNL = Me.ColsContainer.Panels(9)
                        If ConfigurationManager.SpalteAnzeigenWirksamkeit = 0 Then
                            PNL.Visible = False
                        Else
                            PNL.AutoSize = False
                            If ConfigurationManager.SpalteAnzeigenWirksamkeit >= CInt(PNL.MinWidth) Then
                                PNL.Width = ConfigurationManager.SpalteAnzeigenWirksamkeit
                            Else
                                PNL.Width = CInt((Me.ColsContainer.Width - 61) * 0.12)
                                ConfigurationManager.SpalteAnzeigenWirksamkeit = PNL.Width
                            End If
                            PNL.Resizable = True
                            PNL.Visible = True
                        End If
                    End If

                    ' Only panels 1 to 10 are counted. AnzAutoScaleable counts the visible
                    ' resizable panels, and AnzInvisible counts the visible panels that are not
                    ' resizable.
                    Dim AnzAutoScaleable As Integer = 0
                    Dim AnzSichtbareSpalten As Integer = 0
                    Dim AnzInvisible As Integer = 0
                    For i = 1 To 10
                        If Me.ColsContainer.Panels(i).Visible Then
                            If Me.ColsContainer.Panels(i).Resizable Then
                                AnzAutoScaleable += 1
                                AnzSichtbareSpalten += 1
                            Else
                                AnzInvisible += 1
                                AnzSichtbareSpalten += 1
                            End If
                        End If
                    Next

                    Dim AutoWidth As Integer = 0
                    If AnzAutoScaleable > 0 Then AutoWidth = CInt(100 / AnzAutoScaleable)
                    If AnzAutoScaleable > 0 And AnzAutoScaleable < (AnzSichtbareSpalten - AnzInvisible) Then

                        For i = 1 To 10
                            If Me.ColsContainer.Panels(i).Visible Then
                                If Me.ColsContainer.Panels(i).Resizable Then
                                    If Me.ColsContainer.Panels(i).Width < AutoWidth Then
                                        Me.ColsContainer.Panels(i).AutoSize = False
                                        Me.ColsContainer.Panels(i).Width = AutoWidth
                                    End If
                                End If
                            End If
                        Next
                    End If

                    If AnzAutoScaleable < 2 Then
                        Dim LetztSichtbareSpalte As Integer = 0
                        ' The scan takes each visible panel from 10 downward and stops at the
                        ' first visible panel that is not resizable. The chosen panel is that
                        ' fixed panel or, if there is none, the lowest-numbered visible panel. It
                        ' then gets AutoSize.
                        For i = 10 To 1 Step -1
                            If Me.ColsContainer.Panels(i).Visible Then
                                LetztSichtbareSpalte = i
                                If Not Me.ColsContainer.Panels(i).Resizable Then Exit For
                            End If
                        Next
                        ' Zero means no panel from 1 to 10 is visible, so no panel is set to fill
                        ' the remaining width.
                        If LetztSichtbareSpalte > 0 Then
                            Me.ColsContainer.Panels(LetztSichtbareSpalte).AutoSize = True
                        End If
                    End If

                    Me.ColsContainer.ResumeLayout()
            End Select
            ' The rows are shown only after all column widths are set, so they are laid out
            ' against the new widths.
            ZeilenAnzeigen(-1)
            Skalieren()
            ' Vollständig runs a second time so the widths are recalculated from the container
            ' width as it stands after ZeilenAnzeigen and Skalieren. The doppelteAusführung flag
            ' limits this to one repeat and prevents endless recursion.
            If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Then
                If doppelteAusführung = False Then
                    SpaltenAnzeigeUmstellen(True)
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Public Sub ZeilenFuerAktuelleBeurteilungLadenUndAnzeigen(Optional neuerBearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        NLogger.Log.Trace("")
        Try
            ' ParentForm is Nothing while the control is not on a form, so the cursor is changed
            ' only when a form exists.
            If Me.ParentForm IsNot Nothing Then Me.ParentForm.Cursor = Cursors.WaitCursor

            Me.Sbar.Value = 0
            Me.BearbeitungsModus = neuerBearbeitungsModus

            ' The rows are loaded into the current assessment before ZeilenAnzeigen shows them.
            Globales.AktuelleBeurteilung.GefaehrdungsZeilenLaden()
            ZeilenAnzeigen(-2)

            ' Scrolling is reset after the new rows are shown, so the reset applies to their
            ' layout.
            HorizontalAuf0Scrollen()
            Me.VerticalAuf0Scrollen()


            RTFZoomen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            ' Setting the cursor back in Finally means it is restored even when loading fails.
            If Me.ParentForm IsNot Nothing Then Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub ZeilenLeeren()
        NLogger.Log.Trace("")
        For Each elm In Me.ColsContainer.Panels
            ' ToList takes a copy first, because disposing a control removes it from its parent's
            ' Controls and would change the collection while it is being looped over.
            For Each ctl As Control In elm.Controls.Cast(Of Control)().ToList()
                ControlsDisposen(ctl)
            Next
        Next
    End Sub
    Private Sub ControlsDisposen(ctl As Control)
        NLogger.Log.Trace("")
        If ctl.Controls.Count > 0 Then
            ' Children are disposed before their parent, so every nested control in a row is
            ' released.
            For Each itt As Control In ctl.Controls
                ControlsDisposen(itt)
            Next
        End If
        ctl.Dispose()
        ctl = Nothing
    End Sub

    Protected Friend Sub VerticalScrollen(ByVal verschiebung As Integer)
        NLogger.Log.Trace("")

        ' The argument counts steps, not pixels. With LargeChange 50, a value of -2 moves the
        ' position up by 100.
        verschiebung *= (Me.Sbar.LargeChange)

        LastVerticalScrollPostion += verschiebung

        VerticalScrollen()
    End Sub
    Protected Friend Sub VerticalScrollen()
        NLogger.Log.Trace("")
        Try

            Dim UeberScrollen As Boolean = False
            ' ScrollBar.Value throws ArgumentOutOfRangeException outside Minimum..Maximum, so the
            ' stored position is clamped before it is assigned.
            If LastVerticalScrollPostion < Me.Sbar.Minimum Then
                Me.Sbar.Value = Me.Sbar.Minimum
                UeberScrollen = True
            ElseIf LastVerticalScrollPostion > Me.Sbar.Maximum Then
                Me.Sbar.Value = Me.Sbar.Maximum
                UeberScrollen = True
            Else
                Me.Sbar.Value = LastVerticalScrollPostion
                Me.Sbar.Value = LastVerticalScrollPostion
            End If

            If UeberScrollen And AnzuzeigendeZeilen.Count > 0 Then
                If AnzuzeigendeZeilen.Count > 0 Then
                    ' This makes one scroll step equal to one row. For example, Maximum 900 with
                    ' 10 rows gives LargeChange 100, and SmallChange is set to the same value.
                    Me.Sbar.LargeChange = CInt(Me.Sbar.Maximum / (AnzuzeigendeZeilen.Count - 1))
                Else
                    Me.Sbar.LargeChange = 0
                End If

                Me.Sbar.SmallChange = Me.Sbar.LargeChange
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub VerticalAuf0Scrollen()
        NLogger.Log.Trace("")
        Try

            ' The stored position is cleared first because VerticalScrollen reads from it.
            LastVerticalScrollPostion = 0
            VerticalScrollen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The debugger steps over this method, since it runs on every horizontal scroll.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Friend Sub HorizontalScrollen()
        NLogger.Log.Trace("")
        Try

            ' The position is clamped to the panel's HorizontalScroll range, because an
            ' out-of-range Value is rejected.
            If LastHorizontalScrollPostion < Me.PnlScrollbarX.HorizontalScroll.Minimum Then
                Me.PnlScrollbarX.HorizontalScroll.Value = Me.PnlScrollbarX.HorizontalScroll.Minimum
            ElseIf LastHorizontalScrollPostion > Me.PnlScrollbarX.HorizontalScroll.Maximum Then
                Me.PnlScrollbarX.HorizontalScroll.Value = Me.PnlScrollbarX.HorizontalScroll.Maximum
            Else
                Me.PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
                Me.PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
            End If

            ' PerformLayout applies the new scroll position to the panel's children straight away.
            Me.PnlScrollbarX.PerformLayout()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub HorizontalAuf0Scrollen()
        NLogger.Log.Trace("")
        Try

            ' The stored position is cleared as well, so a later HorizontalScrollen does not jump
            ' back to the old offset.
            LastHorizontalScrollPostion = 0
            Me.PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion

            Me.PnlScrollbarX.PerformLayout()


        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current assessment's default Wer, Wann and Wie values for Massnahme and
    ''' Wirksamkeit onto a row.
    ''' </summary>
    Private Function ZeileStandardwerteSetzen(ByRef zeile As GefaehrdungsZeile) As ReturnValue
        NLogger.Log.Trace("")
        Dim rueck As New ReturnValue(False, "")
        Try
            If Globales.AktuelleBeurteilung IsNot Nothing Then
                zeile.MassnahmeWer = Globales.AktuelleBeurteilung.StandardMassnahmeWer
                zeile.MassnahmeWann = Globales.AktuelleBeurteilung.StandardMassnahmeWann
                zeile.MassnahmeWie = Globales.AktuelleBeurteilung.StandardMassnahmeWie
                zeile.WirksamkeitWer = Globales.AktuelleBeurteilung.StandardWirksamkeitWer
                zeile.WirksamkeitWann = Globales.AktuelleBeurteilung.StandardWirksamkeitWann
                zeile.WirksamkeitWie = Globales.AktuelleBeurteilung.StandardWirksamkeitWie
            Else
                rueck.SetValues(False, "Keine Standardwerte zum Übertragen auf die Zeile gefunden")
            End If
        Catch ex As Exception
            ' An exception during the copy is caught here, and its message is added to the
            ' returned text.
            rueck.SetValues(False, "Fehler beim Übertragen der Standardwerte auf die Zeile: " & ex.Message)
        End Try
        Return rueck
    End Function



End Class
