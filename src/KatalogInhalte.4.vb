Partial Public Class KatalogInhalte
    Inherits Basiselement

    ''' <summary>
    ''' Fügt mehrere neue Zeilen-Controls ein,
    ''' um die Anzahl auf die Anzahl darstellbarer (AnzahlDarstellbarerZeilen) zu erweitern
    ''' </summary>
    Public Sub ZeilenControlsErzeugen()
        NLogger.Log.Trace("")

        ' Without this guard, an empty table would still run the loop once, because For 0 To 0
        ' executes for row 0.
        If AnzahlDarstellbarerZeilen = 0 Then Return

        ' The start value is read once, so rows that already exist are skipped and the upper bound
        ' is inclusive. For example, with RowCount 3 and AnzahlDarstellbarerZeilen 5, rows 3, 4
        ' and 5 are built. Each pass adds one row to each of the eight column panels.
        For zeile = pnl00_ZeilenAktion.RowCount To AnzahlDarstellbarerZeilen
            NLogger.Log.Debug("Zeile " & zeile & " erzeugen...")

            Try
                ' loopZeile forms the control names and tab order. For row 3 this gives
                ' "col00_ZeilenAktion_row3" and TabIndex 103, so each name is unique per column
                ' and row.
                Dim loopZeile As Integer = zeile

                ' *********** col00_ZeilenAktion

                Dim zlact As New KatalogAktionControl() With {
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Height = Zeilenhoehe,
                    .MinimumSize = New Size(0, Zeilenhoehe),
                    .Margin = Rahmen0,
                    .Name = ColsKatalog.col00_ZeilenAktion.ToString() + "_row" & loopZeile,
                    .TabIndex = 100 + loopZeile
                }
                ' When a row has just been moved, ZeileGeradeVerschoben suppresses exactly one
                ' Enter, so that focus change is not treated as a click. The flag is cleared
                ' there, so the next Enter counts again.
                AddHandler zlact.Enter,
                    Sub(sender As Object, e As EventArgs)
                        If Not ZeileGeradeVerschoben Then
                            ' Focus entry is treated like a click, using a synthetic event with no
                            ' button, zero clicks and position 0,0.
                            ZelleGeklickt(sender, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                        Else
                            ZeileGeradeVerschoben = False
                        End If
                    End Sub
                AddHandler zlact.NeueZeileAngelegt, AddressOf ZeileNeuAnlegen

                AddHandler zlact.ZeileBearbeiten, AddressOf ZeileBearbeiten
                AddHandler zlact.ZeileBearbeitet, AddressOf ZeileBearbeitet
                ' This event is routed with False as the third argument; the other row actions go
                ' straight to their handlers.
                AddHandler zlact.ZeileLoeschen,
                    Sub(sender, e)
                        ZeileLoeschen(sender, e, False)
                    End Sub

                AddHandler zlact.ZeileHochschieben, AddressOf ZeileVerschiebenHoch
                AddHandler zlact.ZeileRunterschieben, AddressOf ZeileVerschiebenRunter
                AddHandler zlact.ZeileKopieren, AddressOf ZeileKopieren
                AddHandler zlact.ZeileEinfuegenKopiert, AddressOf ZeileKopieEinfuegen
                AddHandler zlact.ZeileMarkieren,
                    Sub(sender, e)
                        ' The row index is read from the control's current cell in its
                        ' TableLayoutPanel at the moment of the event, not taken from loopZeile.
                        ' It therefore reflects where the control sits now, even if it was placed
                        ' in a different row when it was created.
                        Dim rowIndex As Integer = CType(sender.Parent, TableLayoutPanel).GetRow(sender)
                        ZeileMarkieren(rowIndex)
                    End Sub

                ' Each column panel's first child must be a TableLayoutPanel. If it is not, the
                ' cast throws and ends up in the Catch below.
                Dim tlp As TableLayoutPanel = CType(ColsContainer.Panels(0).Controls(0), TableLayoutPanel)
                With tlp
                    ' The row is counted and sized before the control is placed at loopZeile, so
                    ' every cell gets a fixed height of Zeilenhoehe.
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    NLogger.Log.Debug("ZeilenAktion setzen: 0 / " & loopZeile & " (rowCount: " & tlp.RowCount & ")")
                    .Controls.Add(zlact, 0, loopZeile)
                End With

                ' *********** col01_Arbeitsbereich
                TextBoxScrollbars = New List(Of TextBoxScollbar)

                Dim txt01Arbeitsbereich As New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = ColsKatalog.col01_Arbeitsbereich.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .TabStop = False
                }
                AddHandler txt01Arbeitsbereich.DoubleClick, AddressOf ZelleDoppeltGeklickt
                ' A mouse press on any cell goes through the same ZelleGeklickt handler as focus
                ' entry on the row action control.
                AddHandler txt01Arbeitsbereich.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt01Arbeitsbereich.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(1).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt01Arbeitsbereich, 0, loopZeile)
                End With
                ' Only the plain TextBox cells get a TextBoxScollbar. The rich-text cells show
                ' their own vertical scroll bar through ScrollBars.
                TextBoxScrollbars.Add(New TextBoxScollbar(txt01Arbeitsbereich))

                ' *********** col02_Arbeitsumgebung
                Dim txt02Arbeitsumgebung As New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = ColsKatalog.col02_Arbeitsumgebung.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .TabStop = False
                }
                AddHandler txt02Arbeitsumgebung.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt02Arbeitsumgebung.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt02Arbeitsumgebung.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(2).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt02Arbeitsumgebung, 0, loopZeile)
                End With
                TextBoxScrollbars.Add(New TextBoxScollbar(txt02Arbeitsumgebung))

                ' *********** col03_Teilbereich
                Dim txt03Teilbereich As New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = ColsKatalog.col03_Teilbereich.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .TabStop = False
                }
                AddHandler txt03Teilbereich.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt03Teilbereich.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt03Teilbereich.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(3).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt03Teilbereich, 0, loopZeile)
                End With
                TextBoxScrollbars.Add(New TextBoxScollbar(txt03Teilbereich))

                ' *********** col04_Gefaehrdung
                Dim rtbx04Gefaerdung As New RTBNoFlicker With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Arrow,
                    .Dock = DockStyle.Fill,
                    .Margin = Rahmen2,
                    .Name = ColsKatalog.col04_Gefaehrdung.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
                }
                AddHandler rtbx04Gefaerdung.DoubleClick, AddressOf ZelleDoppeltGeklickt
                ' Hier muss wie in Telerik beschrieben ohne AddressOf gearbeitet werden
                ' Bei einem Handler mit AddressOf geht es nicht (Rückgabewert leer)
                AddHandler rtbx04Gefaerdung.LinkClicked,
                    Sub(sender As Object, e As LinkClickedEventArgs)
                        LinkOeffnen(e.LinkText)
                    End Sub
                AddHandler rtbx04Gefaerdung.MouseDown, AddressOf ZelleGeklickt
                AddHandler rtbx04Gefaerdung.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(4).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(rtbx04Gefaerdung, 0, loopZeile)
                End With

                ' *********** col05_Massnahme
                Dim txt05Massnahme As New RTBNoFlicker With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Margin = Rahmen2,
                    .Name = ColsKatalog.col05_Massnahme.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
                }
                AddHandler txt05Massnahme.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt05Massnahme.LinkClicked,
                    Sub(sender As Object, e As LinkClickedEventArgs)
                        LinkOeffnen(e.LinkText)
                    End Sub
                AddHandler txt05Massnahme.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt05Massnahme.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(5).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt05Massnahme, 0, loopZeile)
                End With

                ' *********** col06_Zusatzinformationen
                Dim txt06Zusatzinformationen As New RTBNoFlicker With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Margin = Rahmen2,
                    .Name = ColsKatalog.col06_Zusatzinformationen.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .ScrollBars = RichTextBoxScrollBars.Vertical,
                    .TabStop = False
                }
                AddHandler txt06Zusatzinformationen.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt06Zusatzinformationen.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt06Zusatzinformationen.MouseWheel, AddressOf Zelle_MouseWheel

                tlp = CType(ColsContainer.Panels(6).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt06Zusatzinformationen, 0, loopZeile)
                End With

                ' *********** col07_Kommentar
                Dim txt07Kommentar As New TextBox With {
                    .BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund,
                    .ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund,
                    .BorderStyle = BorderStyle.None,
                    .Cursor = Cursors.Default,
                    .Dock = DockStyle.Fill,
                    .Font = StandardFont,
                    .Margin = Rahmen2,
                    .Multiline = True,
                    .Name = ColsKatalog.col07_Kommentar.ToString() + "_row" & loopZeile,
                    .ReadOnly = True,
                    .TabStop = False
                }
                AddHandler txt07Kommentar.DoubleClick, AddressOf ZelleDoppeltGeklickt
                AddHandler txt07Kommentar.MouseDown, AddressOf ZelleGeklickt
                AddHandler txt07Kommentar.MouseWheel, AddressOf Zelle_MouseWheel
                TextBoxScrollbars.Add(New TextBoxScollbar(txt07Kommentar))

                tlp = CType(ColsContainer.Panels(7).Controls(0), TableLayoutPanel)
                With tlp
                    .RowCount += 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Zeilenhoehe))
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                    .Controls.Add(txt07Kommentar, 0, loopZeile)
                End With

                ColsContainer.Dock = DockStyle.Fill

            Catch ex As Exception
                ' A failure is logged, and the loop continues with the next row. Cells after the
                ' failing step are not created for that row, so the column panels can end up with
                ' different row counts.
                NLogger.Log.Error(ex)
            End Try

            NLogger.Log.Debug("... Zeile " & zeile & " erzeugt.")

        Next

    End Sub

    ''' <summary>
    ''' Öffnet einen angeklickten Web- oder Mail-Link mit dem Standardprogramm
    ''' </summary>
    Private Shared Sub LinkOeffnen(linkText As String)
        ' Empty or whitespace-only link text is ignored, so Trim and parsing are never attempted
        ' on it.
        If String.IsNullOrWhiteSpace(linkText) Then Return
        Dim ziel As Uri = Nothing
        Dim text As String = linkText.Trim()
        If Not Uri.TryCreate(text, UriKind.Absolute, ziel) AndAlso
           text.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then
            Uri.TryCreate(Uri.UriSchemeHttp & Uri.SchemeDelimiter & text, UriKind.Absolute, ziel)
        End If
        ' If neither parse produced a URI, nothing is opened.
        If ziel Is Nothing Then Return
        ' Only http, https and mailto are passed on. Any other scheme, such as file, is ignored,
        ' so the link text never reaches Process.Start.
        If ziel.Scheme = Uri.UriSchemeHttp OrElse
           ziel.Scheme = Uri.UriSchemeHttps OrElse
           ziel.Scheme = Uri.UriSchemeMailto Then
            ' Process.Start hands the normalized AbsoluteUri to the shell, which opens it with the
            ' default browser or mail program.
            Process.Start(ziel.AbsoluteUri)
        End If
    End Sub

    ''' <summary>
    ''' Getter and setter pass the list reference through unchanged. Callers share the same list
    ''' object.
    ''' </summary>
    Protected Friend Property AnzuzeigendeZeilen As List(Of KatalogZeile)
        Get
            Return _AnzuzeigendeZeilen
        End Get
        Set(value As List(Of KatalogZeile))
            _AnzuzeigendeZeilen = value
        End Set
    End Property

End Class
