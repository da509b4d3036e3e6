Partial Public Class KatalogInhalte
    Inherits Basiselement

    Public Property BearbeitungsModus As Globales.Bearbeitungsmodus
    ''' <summary>
    ''' This holds the requested position and is never clamped itself. Only Sbar.Value is limited to
    ''' Minimum and Maximum, so repeated steps past either end keep moving this value.
    ''' </summary>
    Private Property LastVerticalScrollPostion As Integer
    Private Property LastHorizontalScrollPostion As Integer
    Private Property SpaltenÄnderungHandeln As Boolean
    ''' <summary>
    ''' VerticalScrollen reads Count from this list, so it must be set before scrolling. If it is
    ''' Nothing, the exception is only logged.
    ''' </summary>
    Protected Friend Property AnzuzeigendeZeilen As List(Of KatalogZeile)

    ''' <summary>
    ''' This applies the configured view mode to the column panels, then rebuilds the visible rows.
    ''' Exceptions are logged and not passed on.
    ''' </summary>
    Public Sub SpaltenAnzeigeUmstellen()
        NLogger.Log.Trace("")
        Try
            ' This is cleared before the widths are changed and is not set back in this method.
            SpaltenÄnderungHandeln = False
            ' Each enum value is used as a panel index, so every ColsKatalog value must have a
            ' panel. Hidden panels keep whatever Resizable value they had before.
            For Each col As ColsKatalog In [Enum].GetValues(GetType(ColsKatalog))
                Dim pnl As C1.Win.C1SplitContainer.C1SplitterPanel = ColsContainer.Panels(col)
                If pnl.Visible = True Then
                    ' The marker column's Resizable setting is never changed here.
                    If col <> ColsKatalog.col00_Markierung Then
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert Then
                            pnl.Resizable = True
                        Else
                            pnl.Resizable = False
                        End If
                    End If
                End If
            Next

            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case Globales.GefbuInhalteAnsichtmodus.Kompakt
                    ColsContainer.SuspendLayout()
                    ' Compact uses a fixed 61 px marker column and shares the rest 7/7/7/39/40
                    ' percent. For example, a 1061 px container gives 70, 70, 70, 390 and 400 px.
                    ColsContainer.Panels(0).Width = 61
                    ColsContainer.Panels(1).Width = CInt((ColsContainer.Width - 61) * 0.07)
                    ColsContainer.Panels(2).Width = CInt((ColsContainer.Width - 61) * 0.07)
                    ColsContainer.Panels(3).Width = CInt((ColsContainer.Width - 61) * 0.07)
                    ColsContainer.Panels(4).Width = CInt((ColsContainer.Width - 61) * 0.39)
                    ColsContainer.Panels(5).Width = CInt((ColsContainer.Width - 61) * 0.4)
                    ' Compact hides only the info text and comment columns. It does not set
                    ' Visible on panels 1 to 5.
                    For i = 6 To 7
                        ColsContainer.Panels(i).Visible = False
                    Next
                    ColsContainer.ResumeLayout()

                Case Globales.GefbuInhalteAnsichtmodus.Vollständig
                    ColsContainer.SuspendLayout()
                    ColsContainer.Panels(0).AutoSize = False
                    ' The full view shares the rest as 10/10/10/20/20/15/15 percent, which adds up
                    ' to 100. For example, a 1061 px container gives 100, 100, 100, 200, 200, 150
                    ' and 150 px.
                    ColsContainer.Panels(0).Width = 61
                    ColsContainer.Panels(0).Visible = True
                    ColsContainer.Panels(1).AutoSize = False
                    ColsContainer.Panels(1).Width = CInt((ColsContainer.Width - 61) * 0.1)
                    ColsContainer.Panels(1).Visible = True
                    ColsContainer.Panels(2).AutoSize = False
                    ColsContainer.Panels(2).Width = CInt((ColsContainer.Width - 61) * 0.1)
                    ColsContainer.Panels(2).Visible = True
                    ColsContainer.Panels(3).AutoSize = False
                    ColsContainer.Panels(3).Width = CInt((ColsContainer.Width - 61) * 0.1)
                    ColsContainer.Panels(3).Visible = True
                    ColsContainer.Panels(4).AutoSize = False
                    ColsContainer.Panels(4).Width = CInt((ColsContainer.Width - 61) * 0.2)
                    ColsContainer.Panels(4).Visible = True
                    ColsContainer.Panels(5).AutoSize = False
                    ColsContainer.Panels(5).Width = CInt((ColsContainer.Width - 61) * 0.2)
                    ColsContainer.Panels(5).Visible = True
                    ColsContainer.Panels(6).AutoSize = False
                    ColsContainer.Panels(6).Width = CInt((ColsContainer.Width - 61) * 0.15)
                    ColsContainer.Panels(6).Visible = True
                    ColsContainer.Panels(7).AutoSize = False
                    ColsContainer.Panels(7).Width = CInt((ColsContainer.Width - 61) * 0.15)
                    ColsContainer.Panels(7).Visible = True
                    ColsContainer.ResumeLayout()

                Case Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    ColsContainer.SuspendLayout()
                    ColsContainer.Panels(0).Width = 61
                    ' In the user-defined view, a stored width of 0 hides the column. A width
                    ' below the panel's MinWidth, including a negative one, is replaced by the
                    ' full-view share and written back to the configuration. The same rule repeats
                    ' for every column below.
                    If ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then
                        ColsContainer.Panels(1).Visible = False
                    Else
                        ColsContainer.Panels(1).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenArbeitsbereich >= col01_Arbeitsbereich.MinWidth Then
                            ColsContainer.Panels(1).Width = ConfigurationManager.SpalteAnzeigenArbeitsbereich
                        Else
                            ColsContainer.Panels(1).Width = CInt((ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenArbeitsbereich = ColsContainer.Panels(1).Width
                        End If
                        ColsContainer.Panels(1).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then
                        ColsContainer.Panels(2).Visible = False
                    Else
                        ColsContainer.Panels(2).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenArbeitsumgebung >= col02_Arbeitsumgebung.MinWidth Then
                            ColsContainer.Panels(2).Width = ConfigurationManager.SpalteAnzeigenArbeitsumgebung
                        Else
                            ColsContainer.Panels(2).Width = CInt((ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenArbeitsumgebung = ColsContainer.Panels(2).Width
                        End If
                        ColsContainer.Panels(2).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then
                        ColsContainer.Panels(3).Visible = False
                    Else
                        ColsContainer.Panels(3).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenTeilbereich >= col03_Teilbereich.MinWidth Then
                            ColsContainer.Panels(3).Width = ConfigurationManager.SpalteAnzeigenTeilbereich
                        Else
                            ColsContainer.Panels(3).Width = CInt((ColsContainer.Width - 61) * 0.1)
                            ConfigurationManager.SpalteAnzeigenTeilbereich = ColsContainer.Panels(3).Width
                        End If
                        ColsContainer.Panels(3).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then
                        ColsContainer.Panels(4).Visible = False
                    Else
                        ColsContainer.Panels(4).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenGefaehrdung >= col04_Gefaehrdung.MinWidth Then
                            ColsContainer.Panels(4).Width = ConfigurationManager.SpalteAnzeigenGefaehrdung
                        Else
                            ColsContainer.Panels(4).Width = CInt((ColsContainer.Width - 61) * 0.2)
                            ConfigurationManager.SpalteAnzeigenGefaehrdung = ColsContainer.Panels(4).Width
                        End If
                        ColsContainer.Panels(4).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0 Then
                        ColsContainer.Panels(5).Visible = False
                    Else
                        ColsContainer.Panels(5).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen >= ColsContainer.Panels(5).MinWidth Then
                            ColsContainer.Panels(5).Width = ConfigurationManager.SpalteAnzeigenSchutzmassnahmen
                        Else
                            ColsContainer.Panels(5).Width = CInt((ColsContainer.Width - 61) * 0.2)
                            ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = ColsContainer.Panels(5).Width
                        End If
                        ColsContainer.Panels(5).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenInfotexte = 0 Then
                        ColsContainer.Panels(6).Visible = False
                    Else
                        ColsContainer.Panels(6).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenInfotexte >= ColsContainer.Panels(6).MinWidth Then
                            ColsContainer.Panels(6).Width = ConfigurationManager.SpalteAnzeigenInfotexte
                        Else
                            ColsContainer.Panels(6).Width = CInt((ColsContainer.Width - 61) * 0.15)
                            ConfigurationManager.SpalteAnzeigenInfotexte = ColsContainer.Panels(6).Width
                        End If
                        ColsContainer.Panels(6).Visible = True
                    End If

                    If ConfigurationManager.SpalteAnzeigenKommentar = 0 Then
                        ColsContainer.Panels(7).Visible = False
                    Else
                        ColsContainer.Panels(7).AutoSize = False
                        If ConfigurationManager.SpalteAnzeigenKommentar >= ColsContainer.Panels(7).MinWidth Then
                            ColsContainer.Panels(7).Width = ConfigurationManager.SpalteAnzeigenKommentar
                        Else
                            ColsContainer.Panels(7).Width = CInt((ColsContainer.Width - 61) * 0.15)
                            ConfigurationManager.SpalteAnzeigenKommentar = ColsContainer.Panels(7).Width
                        End If
                        ColsContainer.Panels(7).Visible = True
                    End If

                    ' Only columns 1 to 7 are counted. The marker column is left out.
                    Dim sizeableCount = 0
                    Dim NotSizeableCount = 0
                    Dim VisibleCount = 0
                    For i = 1 To 7
                        If ColsContainer.Panels(i).Visible Then
                            If ColsContainer.Panels(i).Resizable Then
                                sizeableCount += 1
                                VisibleCount += 1
                            Else
                                NotSizeableCount += 1
                                VisibleCount += 1
                            End If
                        End If
                    Next

                    Dim NotSizeableContainerSize = 0
                    If sizeableCount > 0 Then
                        ' CInt rounds to even, so 3 resizable columns give 33 and 8 would give 12.
                        NotSizeableContainerSize = CInt(100 / sizeableCount)
                    End If

                    If sizeableCount > 0 And sizeableCount < (VisibleCount - NotSizeableCount) Then
                        'Wenn nicht alle anderen SpaltinContainer sichtbar sind, können Splitoverlays fehlen, da deren breite zu klein ist.
                        'Darum werden alle Sichtbaren auf eine kleinere breite gezwungen als sie wirklich sind, damit der Effekt ausgelöst wird
                        For i = 1 To 7
                            If ColsContainer.Panels(i).Visible Then
                                If ColsContainer.Panels(i).Resizable Then
                                    If ColsContainer.Panels(i).Width < NotSizeableContainerSize Then
                                        ColsContainer.Panels(i).AutoSize = False
                                        ColsContainer.Panels(i).Width = NotSizeableContainerSize
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' This walks from the right and stops at the first visible column that is not
                    ' resizable. If every visible column is resizable, the leftmost visible one is
                    ' taken. If none is visible, LastVisible stays 0 and no column gets AutoSize.
                    If sizeableCount < 2 Then
                        'Mindestens eine Spalte ist immer resizable, wenn wenigerals 2 Spalten dies eingesztellt ist kann es sein,
                        'dass keine größenveränderung möglich ist, darum wird bei nur einer Einstellung die letzte Spalte resizable gestellt
                        Dim LastVisible = 0
                        For i = 7 To 1 Step -1
                            If ColsContainer.Panels(i).Visible Then
                                LastVisible = i
                                If (Not ColsContainer.Panels(i).Resizable) Then
                                    Exit For
                                End If
                            End If
                        Next
                        If LastVisible > 0 Then
                            ColsContainer.Panels(LastVisible).AutoSize = True
                        End If
                    End If
                    ColsContainer.ResumeLayout()
            End Select

            ZeilenAnzeigen(-1) 'Zum berechnen der Anazahl der Anzuzeigenden Zeilen und um die Anzeigenden ein zu Skalieren
            Skalieren() 'Für noch nicht angezeigte Controls
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This loads the rows of the current catalogue version, shows them, and resets both scroll
    ''' positions to the start. The edit mode defaults to Bearbeiten.
    ''' </summary>
    Public Sub ZeilenFuerAktuelleKatalogversionLadenUndAnzeigen(Optional bearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        NLogger.Log.Trace("")
        Try
            ParentForm.Cursor = Cursors.WaitCursor
            ' The scrollbar is set to 0 before the rows are loaded, so the new row count does not
            ' meet an old position.
            Sbar.Value = 0
            Me.BearbeitungsModus = bearbeitungsModus
            Globales.AktuelleKatalogversion.KatalogZeilenLaden()
            ' Horizontal and vertical scrolling are reset only after the rows have been placed.
            ' The scroll ranges depend on the displayed controls.
            ZeilenAnzeigen(-2)
            HorizontalAuf0Scrollen()
            VerticalAuf0Scrollen()
            RTFZoomen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            If ParentForm IsNot Nothing Then
                ParentForm.Cursor = Cursors.Default
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This disposes every control in all panels, including the marker column.
    ''' </summary>
    Private Sub ZeilenLeeren()
        NLogger.Log.Trace("")
        For Each sc In ColsContainer.Panels
            For Each ctrl As Control In sc.Controls
                ControlsDisposen(ctrl)
            Next
        Next
    End Sub

    ''' <summary>
    ''' This disposes the children before their parent, depth first.
    ''' </summary>
    Private Sub ControlsDisposen(ByVal ctl As Control)
        NLogger.Log.Trace("")
        If ctl.Controls.Count > 0 Then
            For Each childControl As Control In ctl.Controls
                ControlsDisposen(childControl)
            Next
        End If
        ctl.Dispose()
        ctl = Nothing
    End Sub

    ''' <summary>
    ''' The shift is given in steps of LargeChange. For example, a shift of 3 with LargeChange 100
    ''' moves the requested position by 300.
    ''' </summary>
    Protected Friend Sub VerticalScrollen(ByVal verschiebung As Integer)
        NLogger.Log.Trace("")
        verschiebung *= Sbar.LargeChange
        LastVerticalScrollPostion += verschiebung
        VerticalScrollen()
    End Sub

    Protected Friend Sub VerticalScrollen()
        NLogger.Log.Trace("")
        Try
            Dim InkrementNeu = False
            ' A position outside the scrollbar range is clamped. Only then is the step size
            ' recalculated below.
            If LastVerticalScrollPostion < Sbar.Minimum Then
                Sbar.Value = Sbar.Minimum
                InkrementNeu = True
            ElseIf LastVerticalScrollPostion > Sbar.Maximum Then
                Sbar.Value = Sbar.Maximum
                InkrementNeu = True
            Else
                Sbar.Value = LastVerticalScrollPostion
                Sbar.Value = LastVerticalScrollPostion
            End If

            If InkrementNeu And AnzuzeigendeZeilen.Count > 0 Then
                If AnzuzeigendeZeilen.Count > 1 Then
                    ' One LargeChange is meant to equal one row. For example, Maximum 900 with 10
                    ' rows gives 100. With a single row the step is 0, so row-wise scrolling does
                    ' not move.
                    Sbar.LargeChange = CInt(Sbar.Maximum / (AnzuzeigendeZeilen.Count - 1))
                Else
                    Sbar.LargeChange = 0
                End If
                ' SmallChange is kept equal to LargeChange, so arrow steps and page steps both
                ' move by one row.
                Sbar.SmallChange = Sbar.LargeChange
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub VerticalAuf0Scrollen()
        NLogger.Log.Trace("")
        Try
            LastVerticalScrollPostion = 0
            VerticalScrollen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The debugger steps over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Friend Sub HorizontalScrollen()
        NLogger.Log.Trace("")
        Try
            ' The requested horizontal position is clamped to the panel's scroll range, and the
            ' stored value is left as it is.
            If LastHorizontalScrollPostion < PnlScrollbarX.HorizontalScroll.Minimum Then
                PnlScrollbarX.HorizontalScroll.Value = PnlScrollbarX.HorizontalScroll.Minimum
            ElseIf LastHorizontalScrollPostion > PnlScrollbarX.HorizontalScroll.Maximum Then
                PnlScrollbarX.HorizontalScroll.Value = PnlScrollbarX.HorizontalScroll.Maximum
            Else
                PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
                PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
            End If
            PnlScrollbarX.PerformLayout()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub HorizontalAuf0Scrollen()
        NLogger.Log.Trace("")
        Try
            LastHorizontalScrollPostion = 0
            ' This writes 0 directly without the range check in HorizontalScrollen.
            PnlScrollbarX.HorizontalScroll.Value = LastHorizontalScrollPostion
            PnlScrollbarX.PerformLayout()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For an existing row, the catalogue version is saved after the row, so that the version
    ''' reflects the change. New rows skip this step. A failure message is put in front of the
    ''' message already in the returned value.
    ''' </summary>
    Private Function ZeileSpeichern(ByRef zeile As KatalogZeile, zeileIstNeu As Boolean) As ReturnValue
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(False, "")
        Try
            ' The argument is True for existing rows and False for new ones.
            result = zeile.SpeichernInDB(Not zeileIstNeu)
            If result = True Then
                If Not zeileIstNeu Then
                    ' If no catalogue version is set, the row's own result is returned unchanged.
                    If Globales.AktuelleKatalogversion IsNot Nothing Then
                        result = Globales.AktuelleKatalogversion.SpeichernInDB(False)
                        If result = False Then
                            result.Message = "Die Beurteilung konnte nicht aktualisiert werden!" & vbNewLine & result.Message
                        End If
                    End If
                End If
            Else
                result.Message = "Die Zeile konnte nicht gespeichert werden!" & vbNewLine & result.Message
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' The message is set on whatever result was assigned last before the exception, and
            ' its success flag is left as it was.
            result.Message = "Der Datensatz konnte nicht aktualisiert werden!" & vbNewLine & ex.Message
        End Try
        Return result
    End Function

End Class
