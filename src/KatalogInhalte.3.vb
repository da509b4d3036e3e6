Imports Telerik.WinControls
Imports System.Data.SqlClient
Imports System.Security
Imports C1.Win.C1SplitContainer
Imports Ical.Net.DataTypes
Imports Telerik.WinControls.Primitives
Imports C1.Win.C1SuperTooltip

Partial Public Class KatalogInhalte
    Inherits Basiselement

    Private Sub handleKeyPress(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
        End Select
    End Sub

    Private Sub LeerAktion()
        ' Each empty state has its own action. Catalogue empty offers to insert a row. Selection
        ' empty resets the quick filter. Any filtered state collapses the filter panel.
        Select Case LeerInfo
            Case LeerZustand.AllesLeer
                Dim LeerText As String = "Eine neue Zeile aus Katalog auswählen" & vbNewLine &
                                         "oder eine leere Zeile einfügen"
                Dim ZeilenauswahlListe As List(Of String)
                ' The "Kopie" choice is offered only when a copied row exists.
                If KopierteZeile IsNot Nothing Then
                    LeerText &= vbNewLine & "oder die zuletzt kopierte Zeile einfügen?"
                    ZeilenauswahlListe = New List(Of String) From {
                        "Katalog",
                        "Leer",
                        "Kopie",
                        "Abbrechen"}
                Else
                    LeerText &= "?"
                    ZeilenauswahlListe = New List(Of String) From {
                         "Katalog",
                         "Leer",
                         "Abbrechen"}
                End If

                Dim ZeilenauswahlErgebnis As String =
                    AuswahlDialog.SingleUse(LeerText,
                                            ZeilenauswahlListe,
                                            "Neue Zeile einfügen", "", "")
                ' The result is compared against the literal list entries. "Abbrechen" or any
                ' other value does nothing.
                Select Case ZeilenauswahlErgebnis
                    Case "Leer"
                        ' The empty list of integers passes no values for the new blank row.
                        ZeileNeuAnlegen(Me, New ZeileNeuAngelegtEventArgs(New List(Of Integer)))
                    Case "Katalog"
                        ZeileNeuAusKatalog(Nothing)
                    Case "Kopie"
                        ZeileKopieEinfuegen(Me, Nothing)
                    Case Else
                        '   Nichts tun
                End Select
            Case LeerZustand.GewaehltLeer
                ZeilenSchnellfilter1.SelectedIndex = 0
            Case LeerZustand.AllesLeerGefiltert, LeerZustand.GewaehltLeerGefiltert
                Hauptfenster.BereichBeurteilungen1.PnlFilter.Collapsed = True
        End Select
    End Sub

    Private Sub ZelleGeklickt(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            Dim rowIndex =
                DirectCast(sender.Parent, TableLayoutPanel).GetRow(sender)
            ' All column tables share row indices. Column 0 of the first panel holds the control
            ' whose Tag is the KatalogZeile, so a click in any column resolves its row through
            ' that panel.
            Dim zeile As KatalogZeile = DirectCast(DirectCast(ColsContainer.Panels(0), C1.Win.C1SplitContainer.C1SplitterPanel).Controls(0), TableLayoutPanel).GetControlFromPosition(0, rowIndex).Tag
            Dim AnzeigePositionVonSender As Boolean = True
            ' A right click always selects the row. A left click toggles it, and deselecting
            ' passes -1 so that no row stays highlighted.
            If e.Button = MouseButtons.Right Then
                zeile.AnzeigeZeileAusgewaehlt = True
                AnzeigePositionVonSender = True
            ElseIf e.Button = MouseButtons.Left Then
                If zeile.AnzeigeZeileAusgewaehlt Then
                    zeile.AnzeigeZeileAusgewaehlt = False
                    AnzeigePositionVonSender = False
                Else
                    zeile.AnzeigeZeileAusgewaehlt = True
                    AnzeigePositionVonSender = True
                End If
            End If
            If AnzeigePositionVonSender Then
                ' The table row index is passed so the chosen row is repainted in the selected
                ' colour.
                ZeileMarkieren(rowIndex)
            Else
                ZeileMarkieren(-1)
            End If

            HorizontalScrollen()
            ' The row is marked before the menu opens, so menu actions see it as the selected row.
            If e.Button = MouseButtons.Right Then
                ZelleRechtsGeklickt(sender, e)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub ZelleRechtsGeklickt(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            ' The button is checked again because the container handler also calls this method
            ' directly.
            If e.Button = MouseButtons.Right Then
                Dim rowIndex =
                DirectCast(sender.Parent, TableLayoutPanel).GetRow(sender)
                ' Controls in column 0 of the first panel must be KatalogAktionControl.
                ' MousePosition is in screen coordinates, so the menu opens at the cursor.
                DirectCast(DirectCast(DirectCast(ColsContainer.Panels(0), C1.Win.C1SplitContainer.C1SplitterPanel).Controls(0), TableLayoutPanel).GetControlFromPosition(0, rowIndex), KatalogAktionControl).AktionsMenuAnzeigen(
                MousePosition, BearbeitungsModus)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub ZelleDoppeltGeklickt(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            Dim rowIndex =
                DirectCast(sender.Parent, TableLayoutPanel).GetRow(sender)
            Dim zeile As KatalogZeile = DirectCast(DirectCast(ColsContainer.Panels(0), C1.Win.C1SplitContainer.C1SplitterPanel).Controls(0), TableLayoutPanel).GetControlFromPosition(0, rowIndex).Tag
            ' A double click opens the edit dialog for the row. The clicked cell is passed as
            ' sender.
            ZeileBearbeiten(sender, New ZeileBearbeitenEventArgs(zeile))
            ' Zeile bearbeiten
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub ZeileMarkieren(Optional zeileTlpRowIndex As Integer = -1)
        NLogger.Log.Trace("")
        Dim aktzeile As KatalogZeile = Nothing
        Dim contpanel As C1.Win.C1SplitContainer.C1SplitterPanel
        Dim zeilenTlp As TableLayoutPanel
        Try
            ' Every row is cleared first, so at most one row stays selected after this call. A
            ' value of -1 leaves none selected.
            For Each Zeile As KatalogZeile In AktuelleKatalogversion.KatalogZeilen
                Zeile.AnzeigeZeileAusgewaehlt = False
            Next

            aktzeile = Nothing
            contpanel = DirectCast((Me.ColsContainer.Panels(0)), C1.Win.C1SplitContainer.C1SplitterPanel)
            zeilenTlp = Nothing

            If zeileTlpRowIndex > -1 Then
                zeilenTlp = DirectCast(DirectCast(ColsContainer.Panels(0), C1.Win.C1SplitContainer.C1SplitterPanel).Controls(0), TableLayoutPanel)
                aktzeile = zeilenTlp.GetControlFromPosition(0, zeileTlpRowIndex).Tag
                aktzeile.AnzeigeZeileAusgewaehlt = True
            End If

            ' Row 0 of every column table is the header. The rowIndex check skips the last pass,
            ' so rows 1 to AnzahlDarstellbarerZeilen are repainted. For example, with 5
            ' displayable rows, rows 1 to 5 are repainted.
            For j = 0 To AnzahlDarstellbarerZeilen
                Dim rowIndex = j + 1
                Dim Zeile As KatalogZeile = Nothing
                zeilenTlp = DirectCast(DirectCast(contpanel.Controls(0), TableLayoutPanel), TableLayoutPanel)
                ' Only the first panel is checked for a missing control. The column loop below
                ' expects a control at every displayed row in each visible panel.
                If (Not zeilenTlp Is Nothing) AndAlso (Not zeilenTlp.GetControlFromPosition(0, rowIndex) Is Nothing) Then
                    Zeile = zeilenTlp.GetControlFromPosition(0, rowIndex).Tag
                End If
                If rowIndex <= AnzahlDarstellbarerZeilen Then
                    For Each ColKatalog As ColsKatalog In [Enum].GetValues(GetType(ColsKatalog))
                        ' The ColsKatalog value is used as the panel index, so the enum order must
                        ' match the panel order in ColsContainer. Value 0 is the action column.
                        contpanel = DirectCast((Me.ColsContainer.Panels(ColKatalog)), C1.Win.C1SplitContainer.C1SplitterPanel)
                        If DirectCast(contpanel, C1.Win.C1SplitContainer.C1SplitterPanel).Visible Then
                            zeilenTlp = DirectCast(DirectCast(contpanel.Controls(0), TableLayoutPanel), TableLayoutPanel)

                            ' The action column always gets the header background, whatever state
                            ' the row is in.
                            If ColKatalog = 0 Then
                                zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
                                zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                            Else

                                If Zeile IsNot Nothing AndAlso Zeile.IstAusgeblendet Then
                                    zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                                    zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                                Else
                                    zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                    zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                                End If
                            End If
                            zeilenTlp.GetControlFromPosition(0, rowIndex).Refresh()
                        End If
                    Next
                End If
            Next
            ' This second pass runs after the normal colours are set and paints only the chosen
            ' row. A hidden row keeps its inactive colour even when selected.
            If zeileTlpRowIndex > -1 Then
                For Each ColKatalog As ColsKatalog In [Enum].GetValues(GetType(ColsKatalog))
                    contpanel = DirectCast((Me.ColsContainer.Panels(ColKatalog)), C1.Win.C1SplitContainer.C1SplitterPanel)
                    If DirectCast(contpanel, C1.Win.C1SplitContainer.C1SplitterPanel).Visible AndAlso
                        ColKatalog <> 0 Then
                        Dim rowIndex = zeileTlpRowIndex
                        zeilenTlp = DirectCast(DirectCast(contpanel.Controls(0), TableLayoutPanel), TableLayoutPanel)

                        If aktzeile IsNot Nothing AndAlso aktzeile.IstAusgeblendet Then
                            zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                            zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                        Else
                            zeilenTlp.GetControlFromPosition(0, rowIndex).BackColor = AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                            zeilenTlp.GetControlFromPosition(0, rowIndex).ForeColor = Color.Black
                        End If

                    End If
                Next

            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Function MarkierteZeileErmitteln(Optional LetzteZeileFallsKeineZeileMarkiert As Boolean = False) As KatalogZeile
        NLogger.Log.Trace("")
        Dim markierteZeile As KatalogZeile = Nothing
        Try
            If AktuelleKatalogversion IsNot Nothing Then
                For Each Zeile As KatalogZeile In AktuelleKatalogversion.KatalogZeilen
                    If Zeile.AnzeigeZeileAusgewaehlt Then
                        markierteZeile = Zeile
                    End If
                Next
                ' If several rows are flagged, the last one wins. On an empty list Last() throws,
                ' the error is logged, and Nothing is returned. Nothing is also returned when
                ' there is no catalogue version.
                If LetzteZeileFallsKeineZeileMarkiert AndAlso markierteZeile Is Nothing Then
                    markierteZeile = AktuelleKatalogversion.KatalogZeilen.Last()
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return markierteZeile
    End Function

    Public Sub ZeileBearbeiten(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            ' sender is late-bound here, so it must expose a Name property.
            Using zeileErfassen As New KatalogzeileErfassen(e.ZeileGeklickt, sender.Name, BearbeitungsModus)
                Me.Cursor = Cursors.Default
                If zeileErfassen.ShowDialog() = DialogResult.OK Then
                    Dim ergebnis As ReturnValue = ZeileSpeichern(zeileErfassen.ZeileBearbeitet, False)
                    If ergebnis.Success Then
                        ' The list entry is replaced by the edited object, matched by ID. If no ID
                        ' matches, the index is -1, the assignment throws into the Catch below,
                        ' and the list stays unchanged.
                        Dim index As Integer = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x.ID = zeileErfassen.ZeileBearbeitet.ID).FirstOrDefault)
                        AktuelleKatalogversion.KatalogZeilen(index) = zeileErfassen.ZeileBearbeitet
                        AktuelleKatalogversion.KatalogZeilen(index).AnzeigeZeileAusgewaehlt = True
                    Else
                        AuswahlDialog.SingleUse("Fehler beim Bearbeiten der Zeile: " & vbNewLine & ergebnis.Message, MsgBoxStyle.Exclamation, "Fehler")
                    End If
                Else
                    ' On cancel the clicked row is marked again, so the selection survives the
                    ' dialog.
                    e.ZeileGeklickt.AnzeigeZeileAusgewaehlt = True
                End If
                ' The redraw runs on every dialog result, saved or not, followed by scrolling and
                ' zoom in this order.
                ZeilenAnzeigen(-1)
                HorizontalScrollen()
                VerticalScrollen()
                RTFZoomen()
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            ' This runs even after an exception, so the parent form never keeps a wait cursor.
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub

    Friend Sub ZeileBearbeitet(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            ' Unlike ZeileBearbeiten, this only swaps the row into the list and redraws. No save
            ' happens here.
            Dim index As Integer = AktuelleKatalogversion.KatalogZeilen.IndexOf(AktuelleKatalogversion.KatalogZeilen.Where(Function(x) x.ID = e.ZeileGeklickt.ID).FirstOrDefault)
            AktuelleKatalogversion.KatalogZeilen(index) = e.ZeileGeklickt
            ZeilenAnzeigen(-1)
            HorizontalScrollen()
            VerticalScrollen()
            RTFZoomen()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub

    Protected Overrides Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")
        Try
            MyBase.FarbschemaAnwenden()
            If ColsContainer IsNot Nothing AndAlso
                  ColsContainer.Panels IsNot Nothing AndAlso
                      ColsContainer.Panels.Count > 0 Then
                ' Every row below the header gets the normal colours. Selected and inactive
                ' highlighting is lost until ZeileMarkieren runs again.
                For Each contpanel As C1.Win.C1SplitContainer.C1SplitterPanel In ColsContainer.Panels
                    If contpanel.Controls.Count > 0 Then
                        Dim zeilenTlp As TableLayoutPanel = DirectCast(contpanel.Controls(0), TableLayoutPanel)
                        For i = 0 To zeilenTlp.RowCount - 1
                            Dim luI As Control =
                                    zeilenTlp.GetControlFromPosition(0, i)
                            ' Row 0 is the header in every column table.
                            If i = 0 Then
                                luI.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
                                luI.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
                            Else
                                luI.BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                luI.ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub TlpInhalt_Initialisieren()
        ZeilenControlsErzeugen()
    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        ' Changing the quick filter re-runs the filtered row display.
        AddHandler ZeilenSchnellfilter1.SchnellfilterGeaendert, AddressOf ZeilenGefiltertAnzeigen
        AddHandler BtnLeerInfo.MouseClick,
            Sub()
                LeerAktion()
            End Sub
        AddHandler BtnLeerInfo.KeyUp,
            Sub(sender As Object, e As KeyEventArgs)
                ' Key code 13 is Enter, so Enter on the button does the same as a click.
                If e.KeyValue = 13 Then
                    LeerAktion()
                End If
            End Sub
        AddHandler Me.VisibleChanged,
            Sub()
            End Sub

        AddHandler ColsContainer.MouseClick, Sub(sender As Object, e As MouseEventArgs)
                                                 ' Column widths are only stored after the user has
                                                 ' clicked the container once. Resizes caused by
                                                 ' layout before that are not saved.
                                                 SpaltenÄnderungHandeln = True
                                                 If e.Button = MouseButtons.Right Then
                                                     Dim zeilenTlp As TableLayoutPanel = DirectCast(DirectCast(ColsContainer.Panels(0), C1.Win.C1SplitContainer.C1SplitterPanel).Controls(0), TableLayoutPanel)
                                                     Dim rowIndex = 0
                                                     ' Searches bottom-up for the last visible row so
                                                     ' that a right click below the rows targets it. If
                                                     ' none is visible, rowIndex stays 0, which is the
                                                     ' header row.
                                                     For j = zeilenTlp.RowCount - 1 To 0 Step -1
                                                         If zeilenTlp.GetControlFromPosition(0, j).Visible Then
                                                             rowIndex = j
                                                             Exit For
                                                         End If
                                                     Next
                                                     ZeileMarkieren(rowIndex)

                                                     ZelleRechtsGeklickt(zeilenTlp.GetControlFromPosition(0, rowIndex), e)
                                                 End If
                                             End Sub
        AddHandler col01_Arbeitsbereich.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                         ' A width is stored only in user-defined view mode
                                                         ' and only while the stored value is above 0. A
                                                         ' column whose stored value is 0 or less keeps it.
                                                         ' The same rule applies in the handlers below.
                                                         If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenArbeitsbereich > 0 Then
                                                             ConfigurationManager.SpalteAnzeigenArbeitsbereich = col01_Arbeitsbereich.Width
                                                         End If
                                                     End Sub
        AddHandler col02_Arbeitsumgebung.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                          If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenArbeitsumgebung > 0 Then
                                                              ConfigurationManager.SpalteAnzeigenArbeitsumgebung = col02_Arbeitsumgebung.Width
                                                          End If
                                                      End Sub
        AddHandler col03_Teilbereich.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                      If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenTeilbereich > 0 Then
                                                          ConfigurationManager.SpalteAnzeigenTeilbereich = col03_Teilbereich.Width
                                                      End If
                                                  End Sub
        AddHandler col04_Gefaehrdung.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                      If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenGefaehrdung > 0 Then
                                                          ConfigurationManager.SpalteAnzeigenGefaehrdung = col04_Gefaehrdung.Width
                                                      End If
                                                  End Sub
        AddHandler col05_Massnahme.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                    If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenSchutzmassnahmen > 0 Then
                                                        ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = col05_Massnahme.Width
                                                    End If
                                                End Sub
        AddHandler col06_Zusatzinfo.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                     If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenInfotexte > 0 Then
                                                         ConfigurationManager.SpalteAnzeigenInfotexte = col06_Zusatzinfo.Width
                                                     End If
                                                 End Sub
        AddHandler col07_Kommentar.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                    If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenKommentar > 0 Then
                                                        ConfigurationManager.SpalteAnzeigenKommentar = col07_Kommentar.Width
                                                    End If
                                                End Sub
    End Sub

    Private Sub Me_SizeChanged(sender As Object, e As EventArgs) _
Handles Me.SizeChanged
        NLogger.Log.Trace("")
        ' The scrollbar fills the panel's height and sits flush with its right edge.
        Sbar.Top = 0
        Sbar.Height() = PnlScrollbarYsbar.Height
        Sbar.Left = PnlScrollbarYsbar.Width - Sbar.Width
        If IstInitialisiert Then
            ' The row controls are rebuilt before ZeilenAnzeigen fills them. Scrolling and zoom
            ' then run on the new controls.
            ZeilenControlsErzeugen()

            ZeilenAnzeigen(-1)
            HorizontalScrollen()
            VerticalScrollen()

            RTFZoomen()
        End If
    End Sub

End Class
