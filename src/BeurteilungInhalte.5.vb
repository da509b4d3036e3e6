Imports GefBU_ALLEVAN.Globales
Imports Telerik.WinControls.UI

Partial Public Class BeurteilungInhalte
    Inherits Basiselement

    ''' <summary>
    ''' Adds the cell controls for every row from the current row count of the action panel up to
    ''' AnzahlDarstellbarerZeilen, so repeated calls only add rows that do not exist yet. Each
    ''' column is a separate panel in ColsContainer, and a row's cells share the same row index in
    ''' every panel.
    ''' </summary>
    Public Sub ZeilenControlsErzeugen()
        NLogger.Log.Trace("")

        ' With no displayable rows, nothing is built and the panels keep their current rows.
        If Me.AnzahlDarstellbarerZeilen = 0 Then
            Return
        End If

        Dim startZeile As Integer
        ' The start row comes from the action column (panel 0) alone. For example, RowCount 5 and
        ' AnzahlDarstellbarerZeilen 8 build rows 5 through 8.
        startZeile = pnl00_ZeilenAktion.RowCount

        For row As Integer = startZeile To AnzahlDarstellbarerZeilen
            NLogger.Log.Debug("Zeile " & row & " erzeugt.")

            ' A failure while building one row is logged and the loop goes on with the next row.
            ' Controls already added for the failed row stay in their panels.
            Try
                Dim r As Integer = row
                ' The name carries the row index, and TabIndex 100 + row keeps the action cells in
                ' row order. AllowDrop makes the cell a drop target for row reordering.
                Dim aktion As New BeurteilungAktionControl With
                {.BorderStyle = Windows.Forms.BorderStyle.None,
                 .Cursor = System.Windows.Forms.Cursors.Default,
                .Dock = System.Windows.Forms.DockStyle.Fill,
                .Height = Zeilenhoehe,
                .Margin = Rahmen0,
                .Name = Cols.col00_ZeilenAktion.ToString & "_row" & r,
                .TabIndex = 100 + r,
                .AllowDrop = True
                }

                AddHandler aktion.MouseDown, Sub(sender As Object, e As MouseEventArgs)
                                                 NLogger.Log.Trace("")
                                                 Try
                                                     ' The box is centred on the press point and has the
                                                     ' system drag size. For example, a 4x4 drag size and
                                                     ' a press at (10,10) give a box from (8,8) to
                                                     ' (12,12).
                                                     DragBoxFromMouseDown = New Rectangle(New Point(CInt(e.X - SystemInformation.DragSize.Width / 2), CInt(e.Y - SystemInformation.DragSize.Height / 2)), SystemInformation.DragSize)
                                                 Catch ex As Exception
                                                     NLogger.Log.Error(ex)
                                                 End Try
                                             End Sub

                AddHandler aktion.MouseMove, Sub(sender As Object, e As MouseEventArgs)
                                                 NLogger.Log.Trace("")
                                                 Try
                                                     ' A drag starts only with the left button held,
                                                     ' after a press has set the box, and once the
                                                     ' pointer leaves the box. Small movements during a
                                                     ' click therefore do not start a drag.
                                                     If e.Button = MouseButtons.Left AndAlso Not (DragBoxFromMouseDown = Rectangle.Empty) AndAlso Not DragBoxFromMouseDown.Contains(e.X, e.Y) Then
                                                         Dim quelle As BeurteilungAktionControl = CType(sender, BeurteilungAktionControl)
                                                         ' The row object is read from the cell's Tag. If Tag
                                                         ' holds anything else, the cast throws and the error
                                                         ' is logged.
                                                         Dim zeile As GefaehrdungsZeile = CType(quelle.Tag, GefaehrdungsZeile)
                                                         ' The source row is kept in a field because the drop
                                                         ' handler reads it from DragDropZeile, not from the
                                                         ' drag data.
                                                         DragDropZeile = zeile
                                                         quelle.DoDragDrop(sender, DragDropEffects.Move)
                                                     End If
                                                 Catch ex As Exception
                                                     NLogger.Log.Error(ex)
                                                 End Try
                                             End Sub

                AddHandler aktion.MouseUp, Sub(sender As Object, e As MouseEventArgs)
                                               NLogger.Log.Trace("")
                                               Try
                                                   ' Releasing the button clears the drag state, so a
                                                   ' later move without a new press cannot start a
                                                   ' drag.
                                                   DragBoxFromMouseDown = Rectangle.Empty
                                                   DragDropZeile = Nothing
                                                   DragScrollTime = Nothing
                                               Catch ex As Exception
                                                   NLogger.Log.Error(ex)
                                               End Try
                                           End Sub

                ' Drag(write) + drop(read) der zeile auf gleichem Teilbereich
                AddHandler aktion.DragOver, AddressOf Drop_AllowDragDrop

                ' Verschieben der Zeile beim Drop
                AddHandler aktion.DragDrop, Sub(sender As Object, e As DragEventArgs)
                                                NLogger.Log.Trace("")
                                                ' The wait cursor is reset at the end of the
                                                ' handler, and also before the early return for a
                                                ' drop on the same row.
                                                Me.Cursor = Cursors.WaitCursor
                                                Try
                                                    Dim zielZeile As GefaehrdungsZeile = CType(CType(sender, BeurteilungAktionControl).Tag, GefaehrdungsZeile)
                                                    Dim quellZeile As GefaehrdungsZeile = DragDropZeile
                                                    ' DragDropZeile is Nothing when the drag did not
                                                    ' start from a row action cell, and such a drop is
                                                    ' ignored.
                                                    If quellZeile IsNot Nothing Then
                                                        ' Dropping a row onto itself changes nothing.
                                                        If quellZeile.Id = zielZeile.Id Then
                                                            Me.Cursor = Cursors.Default
                                                            Return
                                                        End If
                                                        ' The offset is the target index minus the source
                                                        ' index. For example, source 2 and target 5 give +3
                                                        ' and move the row down three places, while a
                                                        ' negative offset moves it up.
                                                        ZeileVerschieben(quellZeile, zielZeile.AnzeigeZeileIndex - quellZeile.AnzeigeZeileIndex)
                                                        DragDropZeile = Nothing
                                                        DragScrollTime = Nothing
                                                    End If
                                                Catch ex As Exception
                                                    NLogger.Log.Error(ex)
                                                End Try
                                                Me.Cursor = Cursors.Default
                                            End Sub

                AddHandler aktion.Enter, Sub(sender As Object, e As EventArgs)
                                             ' Keyboard focus is routed through the same handler
                                             ' as a mouse click, using event args with no button
                                             ' at position 0,0.
                                             ZelleGeklickt(sender, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                                         End Sub

                AddHandler aktion.ZelleGeklickt, Sub(sender As Object, e As EventArgs)
                                                     ZelleGeklickt(sender, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                                                 End Sub

                AddHandler aktion.NeueZeileAngelegt, AddressOf ZeileNeuAnlegen
                AddHandler aktion.ZeileBearbeiten, AddressOf ZeileBearbeiten
                AddHandler aktion.ZeileBearbeitet, AddressOf ZeileBearbeitet
                AddHandler aktion.ZeileAusblendenEinblenden, AddressOf ZeileAusblendenEinblenden
                AddHandler aktion.ZeileLoeschen, Sub(sender As Object, e As ZeileBearbeitenEventArgs)
                                                     ZeileLoeschen(sender, e, False)
                                                 End Sub
                AddHandler aktion.ZeileHochschieben, AddressOf ZeileVerschiebenHoch
                AddHandler aktion.ZeileRunterschieben, AddressOf ZeileVerschiebenRunter
                AddHandler aktion.ZeileKopieren, AddressOf ZeileKopieren
                AddHandler aktion.ZeileEinfuegenKopiert, AddressOf ZeileKopieEinfuegen

                Dim tpc As TableLayoutPanel
                Dim tb As TextBox
                Dim rtb As RTBNoFlicker
                Dim rtbgepl As RTBNoFlicker

                ' Every column panel gets one more absolute row of Zeilenhoehe, and the cell goes
                ' into column 0 at the same row index. This keeps the rows of all panels aligned.
                tpc = CType(ColsContainer.Panels(0).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(aktion, 0, row)

                Dim zufall As New Random

                TextBoxScrollbars = New List(Of TextBoxScollbar)

                tb = New TextBox With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Font = StandardFont,
               .Margin = Rahmen2,
               .Multiline = True,
               .Name = Cols.col01_Arbeitsbereich.ToString & "_row" & row,
                .ReadOnly = True,
                    .TabStop = False
               }
                AddHandler tb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler tb.MouseDown, AddressOf ZelleGeklickt
                AddHandler tb.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(1).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(tb, 0, row)
                ' Each plain text cell is registered with a TextBoxScollbar wrapper. The rich text
                ' cells set their own vertical scrollbar instead.
                TextBoxScrollbars.Add(New TextBoxScollbar(tb))

                tb = New TextBox With {
               .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Font = StandardFont,
               .Margin = Rahmen2,
               .Multiline = True,
               .Name = Cols.col02_Arbeitsumgebung.ToString & "_row" & row,
                .ReadOnly = True,
                    .TabStop = False
               }
                AddHandler tb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler tb.MouseDown, AddressOf ZelleGeklickt
                AddHandler tb.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(2).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(tb, 0, row)
                TextBoxScrollbars.Add(New TextBoxScollbar(tb))

                tb = New TextBox With {
               .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Font = StandardFont,
               .Margin = Rahmen2,
               .Multiline = True,
               .Name = Cols.col03_Teilbereich.ToString & "_row" & row,
                .ReadOnly = True,
                    .TabStop = False
               }
                AddHandler tb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler tb.MouseDown, AddressOf ZelleGeklickt
                AddHandler tb.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(3).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(tb, 0, row)
                TextBoxScrollbars.Add(New TextBoxScollbar(tb))

                ' RichTextBoxes
                rtb = New RTBNoFlicker With {
               .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Margin = Rahmen2,
               .Name = Cols.col04_Gefaehrdung.ToString & "_row" & row,
                .ReadOnly = True,
                .ScrollBars = RichTextBoxScrollBars.Vertical,
                .TabStop = False
               }
                AddHandler rtb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler rtb.LinkClicked, Sub(sender As Object, e As LinkClickedEventArgs)
                                                ' The link text is handed to the shell, which opens
                                                ' it with the program associated with it.
                                                Process.Start(e.LinkText)
                                            End Sub
                AddHandler rtb.MouseDown, AddressOf ZelleGeklickt
                AddHandler rtb.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(4).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(rtb, 0, row)


                ' In Redaktion mode no attachment or risk cells are created. Panels 5 and 6 then
                ' get no new rows from this method.
                If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                    Dim anhang As New BeurteilungAnhaenge With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                .BorderStyle = BorderStyle.None,
                .Cursor = System.Windows.Forms.Cursors.Arrow,
                .Dock = DockStyle.Fill,
                .Margin = Rahmen2,
                .Name = Cols.col05_Anhaenge.ToString & "_row" & row,
                .TabStop = False
                }
                    AddHandler anhang.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler anhang.Click, AddressOf ZelleGeklickt
                    AddHandler anhang.MouseWheel, AddressOf Zelle_MouseWheel
                    tpc = CType(ColsContainer.Panels(5).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(anhang, 0, row)

                    Dim risiko As New BeurteilungRisiko With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                .BorderStyle = BorderStyle.None,
                .Cursor = System.Windows.Forms.Cursors.Arrow,
                .Dock = DockStyle.Fill,
                .Font = New System.Drawing.Font("Arial", StandardSchriftgroesse - 2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
                .Margin = Rahmen2,
                .Name = Cols.col06_Risiko.ToString & "_row" & row,
                .TabStop = False
                }
                    AddHandler risiko.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler risiko.Click, AddressOf ZelleGeklickt
                    AddHandler risiko.MouseWheel, AddressOf Zelle_MouseWheel

                    tpc = CType(ColsContainer.Panels(6).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(risiko, 0, row)
                End If


                rtbgepl = New RTBNoFlicker With {
               .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
               .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Margin = Rahmen2,
               .Name = Cols.col07_Massnahme.ToString & "_row" & row,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
               }
                AddHandler rtbgepl.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler rtbgepl.LinkClicked, Sub(sender As Object, e As LinkClickedEventArgs)
                                                    Process.Start(e.LinkText)
                                                End Sub
                AddHandler rtbgepl.MouseDown, AddressOf ZelleGeklickt
                AddHandler rtbgepl.MouseWheel, AddressOf Zelle_MouseWheel
                tpc = CType(ColsContainer.Panels(7).Controls(0), TableLayoutPanel)
                tpc.RowCount += 1
                tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                tpc.Controls.Add(rtbgepl, 0, row)

                ' The follow-up column (panel 8) and the residual risk column (panel 9) exist only
                ' outside Redaktion mode. In Redaktion mode both panels are hidden and receive no
                ' rows.
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    ColsContainer.Panels(8).Visible = False
                    ColsContainer.Panels(9).Visible = False
                Else
                    Dim massnahmeTermin As New Label With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                .AutoEllipsis = True,
                .BorderStyle = BorderStyle.None,
               .Cursor = System.Windows.Forms.Cursors.Arrow,
               .Dock = DockStyle.Fill,
               .Font = StandardFont,
               .Margin = Rahmen2,
                .Name = Cols.col08_MassnahmeWerWannWie.ToString & "_row" & row,
                    .TabStop = False,
                    .TextAlign = System.Drawing.ContentAlignment.TopLeft
               }
                    AddHandler massnahmeTermin.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler massnahmeTermin.MouseDown, AddressOf ZelleGeklickt
                    AddHandler massnahmeTermin.MouseWheel, AddressOf Zelle_MouseWheel
                    tpc = CType(ColsContainer.Panels(8).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(massnahmeTermin, 0, row)

                    Dim restRisiko As New BeurteilungRisikoNachMassnahme With {
                .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                .BorderStyle = BorderStyle.None,
                .Cursor = System.Windows.Forms.Cursors.Arrow,
                .Dock = DockStyle.Fill,
                .Font = New System.Drawing.Font("Arial", StandardSchriftgroesse - 2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
                .Margin = Rahmen2,
                .Name = Cols.col09_WirksamkeitWerWannWie.ToString & "_row" & row,
                .TabStop = False
                }
                    AddHandler restRisiko.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler restRisiko.Click, AddressOf ZelleGeklickt
                    AddHandler restRisiko.MouseWheel, AddressOf Zelle_MouseWheel
                    tpc = CType(ColsContainer.Panels(9).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(restRisiko, 0, row)
                End If

                ' Kommentar
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    tb = New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                        .Cursor = System.Windows.Forms.Cursors.Arrow,
                        .Dock = DockStyle.Fill,
                        .Font = StandardFont,
                        .Margin = Rahmen2,
                        .Multiline = True,
                        .Name = Cols.col10_Kommentar.ToString & "_row" & row,
                        .ReadOnly = True,
                    .TabStop = False
                    }
                    AddHandler tb.DoubleClick, AddressOf ZelleDoppeltGeklickt
                    AddHandler tb.MouseDown, AddressOf ZelleGeklickt
                    AddHandler tb.MouseWheel, AddressOf Zelle_MouseWheel
                    TextBoxScrollbars.Add(New TextBoxScollbar(tb))
                    tpc = CType(ColsContainer.Panels(10).Controls(0), TableLayoutPanel)
                    tpc.RowCount += 1
                    tpc.RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    tpc.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    tpc.Controls.Add(tb, 0, row)
                Else
                    ColsContainer.Panels(10).Visible = False
                End If

                ColsContainer.Dock = DockStyle.Fill
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
        Next
    End Sub

End Class
