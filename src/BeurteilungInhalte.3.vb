Imports System.ComponentModel
Imports C1.Win.C1SplitContainer

Imports System.Drawing
Imports System.Drawing.Design

Imports C1.Win.C1Command
Imports GefBU_ALLEVAN.clsAktionszusammenfuehrung
Imports System.Configuration
Imports System.Windows

Partial Public Class BeurteilungInhalte
    Inherits Basiselement

    ''' <summary>
    ''' The action menu compares this value against 0, so the numeric values of
    ''' Globales.Bearbeitungsmodus matter, not just their names.
    ''' </summary>
    Public BearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten

    REM Ungenutzt aber einzustellen in Derived Klasse, als Default-Werte gedacht, aber alles ist pixelzähle schlecht, sonst gibt es Zoomprobleme.
    Public Overridable ReadOnly Property Zeilenhoehe As Integer = 209
    Public Overridable ReadOnly Property KopfzeilenHoehe As Integer = 90
    Public Overridable ReadOnly Property BreiteTabelle100Prozent As Integer = 0
    Public Overridable ReadOnly Property StandardSchriftgroesse As Single = 10
    REM Für mehrere Events brauche ich diese Objekte:
    Protected ReadOnly Property Rahmen0 As New Padding(0)
    Protected ReadOnly Property Rahmen2 As New Padding(2)
    Public Overridable ReadOnly Property Zoomfaktor As Single = 1

    REM Scrollposition der daten-TableLayoutCols:
    Private LastVerticalScrollPostion As Integer = 0
    Private LastHorizontalScrollPostion As Integer = 0

    REM Wenn man eine Zeile kopiert, wird es hier abgelegt:
    Public KopierteZeile As GefaehrdungsZeile = Nothing

    REM Wenn anderer Control angeklickt und Spalte größer oder kleiner gemacht wurde, kann das jetzt an den Container weitergeleitet werden:
    Private _SpaltenÄnderungHandeln As Boolean = False
    ''' <summary>
    ''' Starts False, so column width changes made before the first click on a cell, on the
    ''' container or through WurdeGeklickt are not written to the configuration.
    ''' </summary>
    Public Property SpaltenÄnderungHandeln As Boolean
        Get
            Return _SpaltenÄnderungHandeln
        End Get
        Set(value As Boolean)
            _SpaltenÄnderungHandeln = value
        End Set
    End Property
    Private ReadOnly Sbar As New VScrollBar
    Private Property TextBoxScrollbars As New List(Of TextBoxScollbar)
    ''' <summary>
    ''' Set only after Initialisieren has applied the colour scheme and built the row controls
    ''' without an exception; until then the SizeChanged handlers store nothing.
    ''' </summary>
    Private IstInitialisiert As Boolean = False
    Private HandleEvents As Boolean = False
    Private DragScrollWait As Integer = 250
    Private Property AnzuzeigendeZeilen As New List(Of GefaehrdungsZeile)

    Sub New()
        InitializeComponent()
        NLogger.Log.Trace("")
        REM Delegatenfunktion zuweisen
        ZeilenSchnellfilter1.AnzeigenAlle = AlleZeilenAngezeigt
        ' Handlers are attached before Initialisieren runs, so early SizeChanged events reach them
        ' but are held back by IstInitialisiert.
        AddHandlers()
        PnlScrollbarYsbar.Controls.Add(Sbar)
        Sbar.Visible = True
        If JV_DEBUG_DEV Then
            Dim tt As New ToolTip
            tt.SetToolTip(Sbar, "[JV_DEBUG_DEV] Sbar")
            tt.SetToolTip(PnlScrollbarY, "[JV_DEBUG_DEV] PnlScrollbarY")
            tt.SetToolTip(PnlScrollbarYsbar, "[JV_DEBUG_DEV] PnlScrollbarYsbar")
            If ColsContainer IsNot Nothing AndAlso ColsContainer.Panels IsNot Nothing AndAlso ColsContainer.Panels.Count > 0 Then
                For Each col In ColsContainer.Panels
                    If col.Controls.Count > 0 Then
                        If col.Controls(0).Controls.Count > 0 Then
                            tt.SetToolTip(col.Controls(0).Controls(0), "[JV_DEBUG_DEV] " & col.Name)
                        Else
                            tt.SetToolTip(col.Controls(0), "[JV_DEBUG_DEV] " & col.Name)
                        End If
                    Else
                        tt.SetToolTip(col, "[JV_DEBUG_DEV] " & col.Name)
                    End If
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Can be called more than once; colours and row controls are applied again each time, while
    ''' the flag only ever goes from False to True.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            FarbschemaAnwenden()
            TlpInhalt_Initialisieren()
            ' If either step above throws, this line is not reached and column widths are not
            ' saved.
            If Not IstInitialisiert Then
                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Every panel with controls must hold a TableLayoutPanel as Controls(0), with a control in
    ''' column 0 of each row; an empty cell ends the whole loop in the Catch below.
    ''' </summary>
    Protected Overrides Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")
        Try
            MyBase.FarbschemaAnwenden()
            REM Durch alle Spalten iterieren, die erste ist die besonders:
            If ColsContainer IsNot Nothing AndAlso ColsContainer.Panels IsNot Nothing AndAlso ColsContainer.Panels.Count > 0 Then
                For Each col As C1SplitterPanel In ColsContainer.Panels
                    If col.Controls.Count > 0 Then
                        REM Nur die erste sichtbare Spalte (Hintergrundfarbe muss immer sichtbar sein):
                        Dim sp As TableLayoutPanel = col.Controls(0)
                        For iRow = 0 To sp.RowCount - 1
                            Dim ctr As Control = sp.GetControlFromPosition(0, iRow)
                            ' Row 0 of each TableLayoutPanel is the header; data rows start at
                            ' index 1.
                            If iRow = 0 Then
                                ctr.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
                                ctr.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
                            Else
                                ctr.BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                ctr.ForeColor = AngewendetesFarbschema.TabellenZeileNormal.Vordergrund
                            End If
                        Next iRow
                    End If
                Next col
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub TlpInhalt_Initialisieren()
        Me.ZeilenControlsErzeugen()
    End Sub
    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        AddHandler ZeilenSchnellfilter1.SchnellfilterGeaendert, AddressOf kr

        AddHandler BtnLeerInfo.MouseClick, AddressOf kt


        AddHandler BtnLeerInfo.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                          If e.KeyValue = Keys.Enter Then LeerAktion()
                                      End Sub

        ' A right click on the container itself, outside any cell, acts on the last visible row of
        ' the first panel. The search goes down to row 0, so when no data row is visible the
        ' header row is used.
        AddHandler ColsContainer.MouseClick, Sub(sender As Object, e As MouseEventArgs)
                                                 REM Wenn Rechtsklick in Zeile, dann immer letzte Zeile nehmen!

                                                 SpaltenÄnderungHandeln = True
                                                 Dim iRow As Integer = 0
                                                 If e.Button = Windows.Forms.MouseButtons.Right Then
                                                     Dim tlp As TableLayoutPanel = ColsContainer.Panels(0).Controls(0)
                                                     For iRow0 As Integer = tlp.RowCount - 1 To 0 Step -1
                                                         If tlp.GetControlFromPosition(0, iRow0).Visible Then
                                                             iRow = iRow0
                                                             Exit For
                                                         End If
                                                     Next iRow0

                                                     ZeileMarkieren(iRow)
                                                     ' The column-0 control is passed as sender so that
                                                     ' ZelleRechtsGeklickt can find the row again through
                                                     ' its Parent.
                                                     ZelleRechtsGeklickt(tlp.GetControlFromPosition(0, iRow), e)
                                                 End If


                                             End Sub
        AddHandler Arbeitsbereich.MouseEnter, Sub(sender As Object, e As EventArgs)
                                                  ky()
                                              End Sub
        AddHandler Arbeitsumgebung.MouseEnter, Sub(sender As Object, e As EventArgs)
                                                   lb()
                                               End Sub
        AddHandler Teilbereich.MouseEnter, Sub(sender As Object, e As EventArgs)
                                               ld()
                                           End Sub
        AddHandler Gefaehrdung.MouseEnter, Sub(sender As Object, e As EventArgs)
                                               lf()
                                           End Sub
        AddHandler Massnahme.MouseEnter, Sub(sender As Object, e As EventArgs)
                                             lh()
                                         End Sub
        AddHandler MassnahmeWerWannWie.MouseEnter, Sub(sender As Object, e As EventArgs)
                                                       lj()
                                                   End Sub
        AddHandler WirksamkeitWerWannWie.MouseEnter, Sub(sender As Object, e As EventArgs)
                                                         ll()
                                                     End Sub

        AddHandler col01_Arbeitsbereich.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                         ' A width is saved only after initialisation, after
                                                         ' a user click, in the user-defined view mode, and
                                                         ' only while the stored width is above 0. A stored
                                                         ' value of 0 or below is never overwritten by
                                                         ' resizing. The same rule applies to each column
                                                         ' below.
                                                         If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                            ConfigurationManager.SpalteAnzeigenArbeitsbereich > 0 Then
                                                             ConfigurationManager.SpalteAnzeigenArbeitsbereich = col01_Arbeitsbereich.Width
                                                         End If
                                                     End Sub
        AddHandler col02_Arbeitsumgebung.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                          If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                             ConfigurationManager.SpalteAnzeigenArbeitsumgebung > 0 Then
                                                              ConfigurationManager.SpalteAnzeigenArbeitsumgebung = col02_Arbeitsumgebung.Width
                                                          End If
                                                      End Sub
        AddHandler col03_Teilbereich.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                      If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                         ConfigurationManager.SpalteAnzeigenTeilbereich > 0 Then
                                                          ConfigurationManager.SpalteAnzeigenTeilbereich = col03_Teilbereich.Width
                                                      End If
                                                  End Sub
        AddHandler col04_Gefaehrdung.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                      If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso ConfigurationManager.SpalteAnzeigenGefaehrdung > 0 Then
                                                          ConfigurationManager.SpalteAnzeigenGefaehrdung = col04_Gefaehrdung.Width
                                                      End If
                                                  End Sub
        AddHandler col07_Massnahme.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                    If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                       ConfigurationManager.SpalteAnzeigenSchutzmassnahmen > 0 Then
                                                        ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = col07_Massnahme.Width
                                                    End If
                                                End Sub
        AddHandler col08_MassnahmeWerWannWie.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                              If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                                 ConfigurationManager.SpalteAnzeigenDurchfuehrung > 0 Then
                                                                  ConfigurationManager.SpalteAnzeigenDurchfuehrung = col08_MassnahmeWerWannWie.Width
                                                              End If
                                                          End Sub
        AddHandler col09_WirksamkeitWerWannWie.SizeChanged, Sub(sender As Object, e As EventArgs)
                                                                If IstInitialisiert AndAlso SpaltenÄnderungHandeln AndAlso ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert AndAlso
                                                                   ConfigurationManager.SpalteAnzeigenWirksamkeit > 0 Then
                                                                    ConfigurationManager.SpalteAnzeigenWirksamkeit = col09_WirksamkeitWerWannWie.Width
                                                                End If
                                                            End Sub

        AddHandler Me.VisibleChanged, Sub(sender As Object, e As EventArgs)
                                          lu()
                                      End Sub

    End Sub
    Private Sub WurdeGeklickt()
        SpaltenÄnderungHandeln = True
    End Sub

    Private Sub handleKeyPress(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F5
            Case Else


        End Select
    End Sub
    Private Sub LeerAktion()
        Select Case LeerInfo
            Case LeerZustand.AllesLeer
                Dim msgText As String = "Eine neue Zeile aus Katalog auswählen" & vbCrLf & "oder eine leere Zeile einfügen"
                Dim erg As String
                Dim ButtonList As List(Of String)
                ' The "Kopie" button is offered only when a row has been copied before.
                If KopierteZeile IsNot Nothing Then
                    msgText &= vbCrLf & "oder die zuletzt kopierte Zeile einfügen?"
                    ButtonList = New List(Of String) From {"Katalog", "Leer", "Kopie", "Abbrechen"}
                Else
                    msgText &= "?"
                    ButtonList = New List(Of String) From {"Katalog", "Leer", "Abbrechen"}
                End If
                ' The button captions are also the return values, so the Case labels below must
                ' match them exactly. Cancelling or closing the dialog falls through to Case Else
                ' and inserts nothing.
                erg = AuswahlDialog.SingleUse(msgText, ButtonList, "Neue Zeile einfügen", "", "")
                Select Case erg
                    Case "Leer"
                        ' An empty index list is passed for a blank row.
                        Me.ZeileNeuAnlegen(Me, New ZeileNeuAngelegtEventArgs(New List(Of Integer)))
                    Case "Katalog"
                        Me.ZeileNeuAusKatalog(Nothing)
                    Case "Kopie"
                        Me.ZeileKopieEinfuegen(Me, Nothing)
                    Case Else

                End Select
            Case LeerZustand.GewaehltLeer
                ZeilenSchnellfilter1.AnzeigenAlle = True
            Case LeerZustand.AllesLeerGefiltert
                REM Filter erweitern (falls Filter-Panel angezeigt)
                Hauptfenster.BereichBeurteilungen1.PnlFilter.Collapsed = True
            Case LeerZustand.GewaehltLeerGefiltert
                REM Filter erweitern (falls Filter-Panel angezeigt)
                Hauptfenster.BereichBeurteilungen1.PnlFilter.Collapsed = True
        End Select

    End Sub

    Private Sub ZelleGeklickt(sender As Object, e As MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            SpaltenÄnderungHandeln = True
            ' The sender must be a direct child of a TableLayoutPanel. The row index is the same
            ' in every column panel, and the data row is read from the Tag of the first panel's
            ' control in that row.
            Dim iRow As Integer = CType(sender.Parent, TableLayoutPanel).GetRow(DirectCast(sender, Control))
            Dim z As GefaehrdungsZeile = DirectCast(ColsContainer.Panels(0).Controls(0), TableLayoutPanel).GetControlFromPosition(0, iRow).Tag
            Dim sel As Boolean = True
            REM Wenn vorher selected war und jetzt ist Rechtsklick, dann auswählen, sonst wird abgewählt
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right click always selects and a left click toggles. Any other button leaves
                ' the flag as it is, but the row is still marked because sel stays True.
                z.AnzeigeZeileAusgewaehlt = True
                sel = True
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                If z.AnzeigeZeileAusgewaehlt = True Then
                    z.AnzeigeZeileAusgewaehlt = False
                    sel = False
                Else
                    z.AnzeigeZeileAusgewaehlt = True
                    sel = True
                End If
            End If

            If sel Then
                ' ZeileMarkieren clears the flag on every data row first, so at most one row stays
                ' selected.
                Me.ZeileMarkieren(iRow)
            Else
                Me.ZeileMarkieren()
            End If

            REM Just to be sure:
            Me.HorizontalScrollen()

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ZelleRechtsGeklickt(sender, e)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub ZelleRechtsGeklickt(sender As Object, e As MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' MousePosition is in screen coordinates, unlike e.Location, so the menu opens at
                ' the cursor whichever control raised the event. The first panel's column-0
                ' control must be a BeurteilungAktionControl, or the DirectCast throws into the
                ' Catch.
                Dim iRow As Integer = CType(sender.Parent, TableLayoutPanel).GetRow(DirectCast(sender, Control))
                Dim BeurteilungAktionControl As BeurteilungAktionControl = DirectCast(Me.ColsContainer.Panels(0).Controls(0), TableLayoutPanel).GetControlFromPosition(0, iRow)
                BeurteilungAktionControl.AktionsMenuAnzeigen(MousePosition, Me.BearbeitungsModus <> 0)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub ZelleDoppeltGeklickt(sender As Object, e As MouseEventArgs)
        NLogger.Log.Trace("")
        Try
            REM Control ermitteln und markieren:
            Dim iRow As Integer = CType(sender.Parent, TableLayoutPanel).GetRow(DirectCast(sender, Control))
            Dim z As GefaehrdungsZeile = DirectCast(ColsContainer.Panels(0).Controls(0), TableLayoutPanel).GetControlFromPosition(0, iRow).Tag
            REM Bearbeiten:
            Me.ZeileBearbeiten(sender, New ZeileBearbeitenEventArgs(z))
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' zeileTlpRowIndex is a TableLayoutPanel row index with the header at 0. The default of -1
    ''' only clears the selection and resets the colours.
    ''' </summary>
    Public Sub ZeileMarkieren(Optional ByVal zeileTlpRowIndex As Integer = -1)
        NLogger.Log.Trace("")
        Try
            REM Alle unmarkieren:
            For Each grp As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen
                ' Runs over all data rows, including those not displayed, so a selection on a
                ' filtered-out row is cleared as well.
                grp.AnzeigeZeileAusgewaehlt = False
            Next
            REM die tlp und ihrer TAG:
            Dim ctl As C1SplitterPanel = ColsContainer.Panels(0)
            Dim tlp As TableLayoutPanel = Nothing
            Dim markZeile As GefaehrdungsZeile = Nothing
            REM Zeile hinzufügen (hervorheben)
            If zeileTlpRowIndex > -1 Then
                tlp = ctl.Controls(0)
                Dim ityp As GefaehrdungsZeile = tlp.GetControlFromPosition(0, zeileTlpRowIndex).Tag
                ityp.AnzeigeZeileAusgewaehlt = True
            End If
            REM Alle möglichen Zeilen auf normal setzen
            For iRow = 0 To AnzahlDarstellbarerZeilen
                Dim iTlpRow As Integer = iRow + 1
                REM iTlpRow muss 1 Überspringen!
                markZeile = Nothing
                ctl = ColsContainer.Panels(0)
                tlp = ctl.Controls(0)
                ' If that cell holds no control, markZeile stays Nothing and the row gets the
                ' normal colour.
                If tlp IsNot Nothing AndAlso tlp.GetControlFromPosition(0, iTlpRow) IsNot Nothing Then markZeile = tlp.GetControlFromPosition(0, iTlpRow).Tag
                REM Und alle Spalten:
                If iTlpRow <= AnzahlDarstellbarerZeilen Then
                    ' Values of Cols are used directly as panel indices in ColsContainer, so their
                    ' order must match the panels. Hidden panels are skipped.
                    For Each ncol As BeurteilungInhalte.Cols In System.Enum.GetValues(GetType(Cols)) REM Durch alle Spalten iterieren
                        ctl = ColsContainer.Panels(ncol)
                        If ctl.Visible Then
                            tlp = ctl.Controls(0)
                            ' The Kopfzeile column keeps the header colour on every row, including
                            ' the marked one further down.
                            If ncol = Cols.Kopfzeile Then
                                tlp.GetControlFromPosition(0, iTlpRow).BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
                                tlp.GetControlFromPosition(0, iTlpRow).ForeColor = Color.Black
                            ElseIf markZeile IsNot Nothing AndAlso markZeile.IstAusgeblendet Then
                                tlp.GetControlFromPosition(0, iTlpRow).BackColor = AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                                tlp.GetControlFromPosition(0, iTlpRow).ForeColor = Color.Black
                            Else
                                tlp.GetControlFromPosition(0, iTlpRow).BackColor = AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                tlp.GetControlFromPosition(0, iTlpRow).ForeColor = Color.Black
                            End If
                            tlp.GetControlFromPosition(0, iTlpRow).Refresh()
                        End If
                    Next  REM col

                End If
            Next iRow

            REM Markierte Zeile, nicht aus der For-Schleife reinziehen, weil sonst falscher Zustand
            If zeileTlpRowIndex > -1 Then
                For Each ncol As BeurteilungInhalte.Cols In System.Enum.GetValues(GetType(Cols)) REM Durch alle Spalten iterieren

                    ctl = ColsContainer.Panels(ncol)
                    If ctl.Visible AndAlso ncol <> Cols.Kopfzeile Then
                        Dim iTlpRow As Integer = zeileTlpRowIndex
                        tlp = ctl.Controls(0)
                        tlp.GetControlFromPosition(0, iTlpRow).BackColor = AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                        tlp.GetControlFromPosition(0, iTlpRow).ForeColor = Color.Black
                    End If
                Next  REM col
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' If several rows are flagged, the last flagged one is returned. With the option set and an
    ''' empty row list, Last throws; the exception is logged and Nothing is returned.
    ''' </summary>
    Public Function MarkierteZeileErmitteln(Optional LetzteZeileFallsKeineZeileMarkiert As Boolean = False) As GefaehrdungsZeile
        NLogger.Log.Trace("")
        Dim z As GefaehrdungsZeile = Nothing
        Try
            If AktuelleBeurteilung IsNot Nothing Then
                REM markiere Zeile in DATA suchen:
                For Each grp As GefaehrdungsZeile In AktuelleBeurteilung.GefaehrdungsZeilen
                    If grp.AnzeigeZeileAusgewaehlt Then
                        z = grp
                    End If
                Next
                REM Wenn gar keine markiert ist, trotzdem die letzte nehmen:
                If LetzteZeileFallsKeineZeileMarkiert AndAlso z Is Nothing Then
                    z = AktuelleBeurteilung.GefaehrdungsZeilen.Last
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return z
    End Function
    ''' <summary>
    ''' MA geklickt, dann bearbeiten
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub ZeileBearbeiten(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            ' The cursor is reset before the dialog opens and again in Finally, so it is restored
            ' on every path, exceptions included.
            Me.ParentForm.Cursor = Cursors.WaitCursor
            Dim auswahl As New AuswahlDialog("TXTextControl oder Telerik oder was?", New List(Of String) From {"TXText", "Telerik", "RTF"}, "RTF", "RTF", "[JV_DEBUG_DEV] Rich Text Feature wählen")
            Dim a As String
            a = auswahl.SelectedOption
            If (a = "TXText") Then
            ElseIf (a = "Telerik") Then
            ElseIf (a = "RTF") Then
                ' sender is read late-bound, so it must have a Name member; when called from
                ' ZelleDoppeltGeklickt it is the clicked cell.
                Using bzef As New BeurteilungszeileErfassen_RTF(e.ZeileGeklickt, sender.Name, Me.BearbeitungsModus)
                    Me.ParentForm.Cursor = Cursors.Default
                    REM Änderung erfolgt, nicht hier, in der Zeile:
                    If bzef.ShowDialog() = DialogResult.OK AndAlso bzef.DatenExternNeuLaden Then
                        REM Neu aus DB laden:
                        AktuelleBeurteilung.SpeichernInDB(False)
                        REM Dann Zeile ersetzen:
                        Dim i As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault)
                        ' The row is found by reference (Is). If it is no longer in the list,
                        ' IndexOf returns -1 and the assignment throws into the Catch, which skips
                        ' the redisplay.
                        AktuelleBeurteilung.GefaehrdungsZeilen(i) = bzef.AngezeigterDatensatz
                    Else
                        ' After a cancel the row stays selected for the redisplay that follows.
                        e.ZeileGeklickt.AnzeigeZeileAusgewaehlt = True
                    End If
                    ' These four calls run after both outcomes and in this order:
                    ' ZeilenAnzeigen(-1) first, then scroll positions and zoom are applied again.
                    ZeilenAnzeigen(-1)
                    HorizontalScrollen()
                    VerticalScrollen()
                    RTFZoomen()
                End Using
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' e.ZeileGeklickt must be the same object that is in the list, because the lookup compares
    ''' references; the cursor handling matches ZeileBearbeiten.
    ''' </summary>
    Friend Sub ZeileBearbeitet(sender As Object, e As ZeileBearbeitenEventArgs)
        NLogger.Log.Trace("")
        Try
            Me.ParentForm.Cursor = Cursors.WaitCursor
            REM Änderung erfolgt:
            REM Die Zeile ersetzen:
            Dim i As Integer = AktuelleBeurteilung.GefaehrdungsZeilen.IndexOf(AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(x) x Is e.ZeileGeklickt).FirstOrDefault)
            AktuelleBeurteilung.GefaehrdungsZeilen(i) = e.ZeileGeklickt
            REM NUR die Bearbeitungszustände neue Speicher, sonst wieder Endlosschleife!:
            AktuelleBeurteilung.GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)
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

End Class
