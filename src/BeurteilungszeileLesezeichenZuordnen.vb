' Shows a dialog where the user switches three personal bookmark types on or off for one hazard
' row, and writes the differences to the database and the shared in-memory bookmark list. Loading
' first puts a type Id from the user's first three bookmark types into each symbol's Tag. It then
' ticks the boxes whose Id has a cached bookmark for the row, so the order matters. The
' DatenGeaendert flag is set by any box click and cleared after loading or a complete save. It
' enables the save button and decides whether closing or switching to settings asks to save first,
' and a failed save leaves it set.
Imports System.ComponentModel

Public Class BeurteilungszeileLesezeichenZuordnen
    Inherits BasisForm

    Public Event ZuEinstellungenSollGewechseltWerden()
    ''' <summary>
    ''' Row whose bookmarks are shown and saved; set by DatensatzAnzeigen and used as the match key
    ''' in both loading and saving.
    ''' </summary>
    Private GefaehrdungsZeileId As Integer = 0
    Private LesezeichenTyp1 As LesezeichenTyp
    Private LesezeichenTyp2 As LesezeichenTyp
    Private LesezeichenTyp3 As LesezeichenTyp

    ''' <summary>
    ''' True while box changes are unsaved; changed through DatenAendern so the save button's
    ''' Enabled state stays in step with it.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    Private Property IstInitialisiert As Boolean = False

    '###############################################################################################################
    'Initialisierung
    '###############################################################################################################
    Public Sub New(Optional beschreibbar As Boolean = True)
        Me.InitializeComponent()

        NLogger.Log.Trace("")
        ' Lets the form's KeyUp handler see Escape even when a child control has the focus.
        Me.KeyPreview = True

        ' A new instance starts with the flag False, so handlers are attached once here; attaching
        ' them twice would run each handler twice per event.
        If Not IstInitialisiert Then
            AnzeigeUmstellen(beschreibbar)
            AddHandlers()
            IstInitialisiert = True
        End If

        FarbschemaAnwenden()
    End Sub

    ''' <summary>
    ''' Used when the row is known at construction; always editable, and the row is loaded only
    ''' after the colours are applied.
    ''' </summary>
    Public Sub New(gefaehrdungsZeileId As Integer)
        Me.InitializeComponent()

        NLogger.Log.Trace("")
        Me.KeyPreview = True

        If Not IstInitialisiert Then
            AnzeigeUmstellen(True)
            AddHandlers()
            IstInitialisiert = True
        End If

        FarbschemaAnwenden()
        DatensatzAnzeigen(gefaehrdungsZeileId)
    End Sub

    Public Sub DatensatzAnzeigen(gefaehrdungsZeileId As Integer)
        NLogger.Log.Trace("")

        Me.GefaehrdungsZeileId = gefaehrdungsZeileId

        ' The last-edit symbol has a fixed colour and a dot, while the three user types take their
        ' look from the user's settings.
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Farbe = Farbschema.DGUVBlau
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.MitPunkt = True

        ' Types must be loaded first, because the next call matches cached bookmarks against the
        ' type Ids stored here in the symbol Tags.
        BenutzerLesezeichenTypenLaden()
        GesetzteLesezeichenAnzeigen()
    End Sub

    Public Sub AnzeigeUmstellen(beschreibbar As Boolean)

    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        AddHandler Me.FormClosing, AddressOf form_FormClosing

        AddHandler BtnAbbrechen.MouseClick, AddressOf btnAbbrechen_MouseClick
        AddHandler BtnAbbrechen.KeyUp, AddressOf btnAbbrechen_KeyUp

        AddHandler BtnSpeichern.Click, AddressOf btnSpeichern_Click

        AddHandler chkLesezeichen1.Click, AddressOf chkLesezeichen1_Click
        AddHandler chkLesezeichen2.Click, AddressOf chkLesezeichen2_Click
        AddHandler chkLesezeichen3.Click, AddressOf chkLesezeichen3_Click

        AddHandler Me.lnkEinstellungen.LinkClicked, AddressOf lnkEinstellungen_LinkClicked
    End Sub

    Private Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")

        BtnAbbrechen.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
        BtnSpeichern.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund

        BtnAbbrechen.ForeColor = Globales.AngewendetesFarbschema.TabellenKopf.Vordergrund
        BtnSpeichern.ForeColor = Globales.AngewendetesFarbschema.TabellenKopf.Vordergrund
    End Sub

    ''' <summary>
    ''' True after a box click, False after loading, a successful save or a discard.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        Me.BtnSpeichern.Enabled = aendern
        Me.DatenGeaendert = aendern
    End Sub

    ''' <summary>
    ''' Trägt die Lesezeichen in der Anzeige ein, entsprechend der Einstellungen des Benutzers.
    ''' </summary>
    Private Sub BenutzerLesezeichenTypenLaden()
        NLogger.Log.Trace("")
        Try
            ' Indexes 0 to 2 need at least three configured types. With fewer, the first missing
            ' index throws, the error is only logged, and that symbol and the ones after it keep
            ' their earlier Tag, colour and text.
            Me.AllevanLesezeichenSymbol1.Tag = Globales.BenutzerLesezeichenTypen(0).Id
            Me.AllevanLesezeichenSymbol1.Farbe = Globales.BenutzerLesezeichenTypen(0).Farbe
            Me.chkLesezeichen1.Text = Globales.BenutzerLesezeichenTypen(0).Bezeichnung

            Me.AllevanLesezeichenSymbol2.Tag = Globales.BenutzerLesezeichenTypen(1).Id
            Me.AllevanLesezeichenSymbol2.Farbe = Globales.BenutzerLesezeichenTypen(1).Farbe
            Me.chkLesezeichen2.Text = Globales.BenutzerLesezeichenTypen(1).Bezeichnung

            Me.AllevanLesezeichenSymbol3.Tag = Globales.BenutzerLesezeichenTypen(2).Id
            Me.AllevanLesezeichenSymbol3.Farbe = Globales.BenutzerLesezeichenTypen(2).Farbe
            Me.chkLesezeichen3.Text = Globales.BenutzerLesezeichenTypen(2).Bezeichnung
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    Private Sub GesetzteLesezeichenAnzeigen()
        NLogger.Log.Trace("")

        Try
            ' Clearing all three first means a reload for another row keeps no ticks from the
            ' previous one; setting Checked in code raises no Click, so loading does not mark a
            ' change.
            Me.chkLesezeichen1.Checked = False
            Me.chkLesezeichen2.Checked = False
            Me.chkLesezeichen3.Checked = False

            ' This box only mirrors the stored last-edited row id; this form never writes it back.
            If GefaehrdungsZeileId = ConfigurationManager.LetzteGefaehrdungsZeileId Then
                Me.chkLesezeichenLetzteBearbeitung.Checked = True
            Else
                Me.chkLesezeichenLetzteBearbeitung.Checked = False
            End If

            ' Example: with symbol Tags 1, 2 and 3 and row 7, cached entries (row 7, type 2) and
            ' (row 9, type 1) tick only box 2; a duplicate entry just ticks the same box again.
            For Each lesezeichen In Globales.BenutzerLesezeichen
                If lesezeichen.GefaehrdungsZeileId = GefaehrdungsZeileId Then
                    If lesezeichen.LesezeichenTypId = Me.AllevanLesezeichenSymbol1.Tag Then
                        Me.chkLesezeichen1.Checked = True
                    End If
                    If lesezeichen.LesezeichenTypId = Me.AllevanLesezeichenSymbol2.Tag Then
                        Me.chkLesezeichen2.Checked = True
                    End If
                    If lesezeichen.LesezeichenTypId = Me.AllevanLesezeichenSymbol3.Tag Then
                        Me.chkLesezeichen3.Checked = True
                    End If
                End If
            Next

            ' The boxes now match the cache, so the flag is cleared and saving is disabled.
            DatenAendern(False)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Brings database and cache in line with the three boxes, one box at a time. A ticked box with
    ''' no cached entry creates one, and an unticked box with an entry deletes it. A box that
    ''' already agrees causes no write.
    ''' </summary>
    Private Sub GesetzteLesezeichenSpeichern()
        NLogger.Log.Trace("")
        Try

            Dim lesezeichen As GefaehrdungsZeileLesezeichen

            ' Find returns the first entry for this type and row or Nothing, and that result
            ' decides between insert, delete or no action below.
            lesezeichen = Globales.BenutzerLesezeichen.Find(Function(p) (p.LesezeichenTypId = Me.AllevanLesezeichenSymbol1.Tag And p.GefaehrdungsZeileId = GefaehrdungsZeileId))

            If Me.chkLesezeichen1.Checked = True Then
                If lesezeichen Is Nothing Then

                    lesezeichen = New GefaehrdungsZeileLesezeichen With {
                        .BenutzerId = Globales.AktuellerBenutzer.Id,
                        .LesezeichenTypId = Me.AllevanLesezeichenSymbol1.Tag,
                        .GefaehrdungsZeileId = GefaehrdungsZeileId,
                        .OrgId = Globales.AktuelleOrgEinheit.Id,
                        .OrgIdUnternehmen = Globales.AktuellesUnternehmen.Id}

                    ' The database write comes before the list update. If it fails, the cached
                    ' list stays unchanged and the remaining boxes are skipped.
                    If Not lesezeichen.SpeichernInDB() Then Throw New Exception("Das Lesezeichen konnte nicht gespeichert werden.")
                    Globales.BenutzerLesezeichen.Add(lesezeichen)
                End If

            Else
                If lesezeichen IsNot Nothing Then
                    ' The database delete comes first; the cached entry is removed only once it
                    ' succeeds.
                    If Not lesezeichen.LoeschenInDB() Then Throw New Exception("Das Lesezeichen konnte nicht gelöscht werden.")
                    Globales.BenutzerLesezeichen.Remove(lesezeichen)
                End If
            End If


            lesezeichen = Globales.BenutzerLesezeichen.Find(Function(p) p.LesezeichenTypId = Me.AllevanLesezeichenSymbol2.Tag _
                                                                                      And p.GefaehrdungsZeileId = GefaehrdungsZeileId)

            If Me.chkLesezeichen2.Checked = True Then
                If lesezeichen Is Nothing Then
                    lesezeichen = New GefaehrdungsZeileLesezeichen With {
                        .BenutzerId = Globales.AktuellerBenutzer.Id,
                        .LesezeichenTypId = Me.AllevanLesezeichenSymbol2.Tag,
                        .GefaehrdungsZeileId = GefaehrdungsZeileId,
                        .OrgId = Globales.AktuelleOrgEinheit.Id,
                        .OrgIdUnternehmen = Globales.AktuellesUnternehmen.Id}

                    If Not lesezeichen.SpeichernInDB() Then Throw New Exception("Das Lesezeichen konnte nicht gespeichert werden.")
                    Globales.BenutzerLesezeichen.Add(lesezeichen)
                End If

            Else
                If lesezeichen IsNot Nothing Then
                    If Not lesezeichen.LoeschenInDB() Then Throw New Exception("Das Lesezeichen konnte nicht gelöscht werden.")
                    Globales.BenutzerLesezeichen.Remove(lesezeichen)
                End If
            End If

            lesezeichen = Globales.BenutzerLesezeichen.Find(Function(p) p.LesezeichenTypId = Me.AllevanLesezeichenSymbol3.Tag _
                                                                                      And p.GefaehrdungsZeileId = GefaehrdungsZeileId)

            If Me.chkLesezeichen3.Checked = True Then
                If lesezeichen Is Nothing Then
                    lesezeichen = New GefaehrdungsZeileLesezeichen With {
                        .BenutzerId = Globales.AktuellerBenutzer.Id,
                        .LesezeichenTypId = Me.AllevanLesezeichenSymbol3.Tag,
                        .GefaehrdungsZeileId = GefaehrdungsZeileId,
                        .OrgId = Globales.AktuelleOrgEinheit.Id,
                        .OrgIdUnternehmen = Globales.AktuellesUnternehmen.Id}

                    If Not lesezeichen.SpeichernInDB() Then Throw New Exception("Das Lesezeichen konnte nicht gespeichert werden.")
                    Globales.BenutzerLesezeichen.Add(lesezeichen)
                End If

            Else
                If lesezeichen IsNot Nothing Then
                    If Not lesezeichen.LoeschenInDB() Then Throw New Exception("Das Lesezeichen konnte nicht gelöscht werden.")
                    Globales.BenutzerLesezeichen.Remove(lesezeichen)
                End If
            End If

            ' Reached only when all three boxes were handled; after any thrown error the flag
            ' stays True, and callers read it to tell a failed save from a finished one.
            DatenAendern(False)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Boxes handled before the failure are already committed, so the database may hold
            ' only part of the selection.
            AuswahlDialog.SingleUse("Die Lesezeichen konnten nicht gespeichert werden! " & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save pending changes, then opens the extras area of the main window and ends this
    ''' dialog.
    ''' </summary>
    Private Sub ZuEinstellungenWechseln()
        If DatenGeaendert Then
            Dim diag As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                          New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"}, "Speichern", "Abbrechen", "Speichern?") With {.Owner = Me.ParentForm}

            diag.ShowDialog()

            Dim rueckgabe As New ReturnValue(True, "")

            ' "Ja" and "Nein" are matched as well as the offered labels; any other result matches
            ' no case and the switch goes ahead without saving.
            Select Case diag.SelectedOption
                Case "Ja", "Speichern"
                    GesetzteLesezeichenSpeichern()
                    ' The flag is still set only if the save threw, so the user stays here with
                    ' the unsaved ticks.
                    If DatenGeaendert Then
                        Exit Sub
                    End If
                Case "Nein", "Verwerfen"
                    ' Clearing the flag keeps the close that follows from asking a second time.
                    DatenAendern(False)
                Case "Abbrechen"
                    Exit Sub
            End Select

        End If

        Hauptfenster.HauptbereichAnzeigen(Hauptfenster.MiExtras)

        ' On a form shown as a modal dialog, setting DialogResult closes it, which runs
        ' form_FormClosing.
        Me.DialogResult = DialogResult.OK
    End Sub

    '###############################################################################################################
    'Unsichtbare Fenster schließen
    '###############################################################################################################
    Public Property IstSichtbar As Boolean = False

    ''' <summary>
    ''' IstSichtbar is True between the Shown and Closed events.
    ''' </summary>
    Private Sub FensterSichtbarmachen() Handles MyBase.Shown
        Me.IstSichtbar = True
    End Sub

    Private Sub FensterUnsichtbarmachen() Handles MyBase.Closed
        Me.IstSichtbar = False
    End Sub

    Private Sub RahmenlosesFensterSchliessenBeiEscape(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

    Private Sub RahmenlosesFensterSchliessenBeiMouseLeave()
        Try
            ' Cursor.Position is in screen coordinates, so it is converted to client coordinates
            ' before the rectangle test.
            Dim pt As Point = Me.PointToClient(Cursor.Position)

            If Not Me.ClientRectangle.Contains(pt) Then
                Close()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    '###############################################################################################################
    'Ereignishandler
    '###############################################################################################################
    Private Sub form_FormClosing(sender As System.Object, e As CancelEventArgs)
        ' Runs on every close path, including Escape, the cancel button, the save button and the
        ' settings link.
        If DatenGeaendert Then
            Dim diag As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                          New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"}, "Speichern", "Abbrechen", "Speichern?") With {.Owner = Me.ParentForm}

            diag.ShowDialog()

            Dim rueckgabe As New ReturnValue(True, "")

            ' A result other than the listed labels matches no case, so the close proceeds without
            ' saving.
            Select Case diag.SelectedOption
                Case "Ja", "Speichern"
                    GesetzteLesezeichenSpeichern()
                    ' A failed save leaves the flag set, so the close is cancelled and the ticks
                    ' stay for another try.
                    If DatenGeaendert Then
                        e.Cancel = True
                    Else
                        Me.DialogResult = DialogResult.OK
                    End If
                Case "Nein", "Verwerfen"
                    Me.DialogResult = DialogResult.OK
                Case "Abbrechen"
                    e.Cancel = True
            End Select
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnAbbrechen_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Close()
    End Sub

    Private Sub btnAbbrechen_KeyUp(sender As Object, e As KeyEventArgs)
        ' Enter and Space on the focused cancel button close the form just like a mouse click.
        If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Space Then
            Me.Close()
        End If
    End Sub

    Private Sub btnSpeichern_Click(sender As System.Object, e As System.EventArgs)
        ' If the save fails, the flag stays set and the Close below asks again through
        ' form_FormClosing.
        GesetzteLesezeichenSpeichern()
        Me.Close()
    End Sub

    Private Sub chkLesezeichen1_Click(sender As Object, e As EventArgs)
        ' Any click marks a change, even one that restores the original tick.
        DatenAendern(True)
    End Sub

    Private Sub chkLesezeichen2_Click(sender As Object, e As EventArgs)
        DatenAendern(True)
    End Sub

    Private Sub chkLesezeichen3_Click(sender As Object, e As EventArgs)
        DatenAendern(True)
    End Sub

    Private Sub lnkEinstellungen_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        ZuEinstellungenWechseln()
    End Sub
End Class
