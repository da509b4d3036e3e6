' Lets the user view and edit the note of one hazard row and write it back to the database. A
' caller passes the row to DatensatzAnzeigen, which copies its note into the text box and clears
' the changed flag. Typing sets the flag and enables saving, and DatensatzSpeichern trims the
' text, stores it and clears the flag again on success. The buttons only set DialogResult. The
' closing handler is the single place where unsaved changes are caught, asking the user whether to
' save, discard or stay.
Imports System.ComponentModel

Public Class BeurteilungszeileNotizErfassen

    Private Property AngezeigterDatensatz As GefaehrdungsZeile
    ''' <summary>
    ''' Copied from the displayed row and held here; nothing in this form reads it back.
    ''' </summary>
    Private Property GeaendertDurchBenutzerId As Integer? = Nothing
    ''' <summary>
    ''' True while the text box holds edits that have not been saved; read by the closing handler
    ''' and readable by the caller.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    Private Property IstInitialisiert As Boolean = False

    Public Sub New(Optional beschreibbar As Boolean = True)
        InitializeComponent()
        NLogger.Log.Trace("")

        ' With KeyPreview the form gets KeyUp before the focused control, so Escape closes it even
        ' while the text box has focus.
        Me.KeyPreview = True


        If Not IstInitialisiert Then
            Me.AnzeigeUmstellen(beschreibbar)
            Me.AddHandlers()
            IstInitialisiert = True
        End If

        Me.FarbschemaAnwenden()
    End Sub




    ''' <summary>
    ''' Also usable after construction to switch the same form between read-only and editable.
    ''' </summary>
    Public Sub AnzeigeUmstellen(beschreibbar As Boolean)
        BtnSpeichern.Enabled = beschreibbar
        TxtNotiz.Enabled = beschreibbar

    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        AddHandler Me.FormClosing, AddressOf FensterClosing
        AddHandler BtnSpeichern.Click, AddressOf BtnSpeichern_Click

        AddHandler TxtNotiz.TextChanged, AddressOf DatenAendern
        AddHandler BtnAbbrechen.Click, AddressOf BtnAbbrechen_Click

        AddHandler Me.KeyUp, AddressOf RahmenlosesFensterSchliessenBeiEscape

        AddHandler Me.Shown, AddressOf FensterOeffnenTueN

    End Sub

    Private Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")
        BtnAbbrechen.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
        BtnSpeichern.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
        BtnAbbrechen.ForeColor = Globales.AngewendetesFarbschema.TabellenKopf.Vordergrund
        BtnSpeichern.ForeColor = Globales.AngewendetesFarbschema.TabellenKopf.Vordergrund
    End Sub

    ''' <summary>
    ''' Keeps the save button and the changed flag in step: any edit enables saving, and a load or
    ''' successful save disables it.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        BtnSpeichern.Enabled = aendern
        DatenGeaendert = aendern

    End Sub

    Public Sub DatensatzAnzeigen(anzuzeigenderDatensatz As GefaehrdungsZeile)
        NLogger.Log.Trace("")

        Try

            Me.AngezeigterDatensatz = anzuzeigenderDatensatz
            GeaendertDurchBenutzerId = Me.AngezeigterDatensatz.GeaendertDurchBenutzerId

            TxtNotiz.Text = Me.AngezeigterDatensatz.Notiz

            ' Assigning TxtNotiz.Text fires TextChanged and marks the data as changed, so the flag
            ' is cleared only after the text is loaded.
            Me.DatenAendern(False)

        Catch ex As Exception
            NLogger.Log.Error(ex)

        End Try
    End Sub

    Private Function DatensatzSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        ' Starts as a failure so that an exception caught below also makes callers see Success =
        ' False.
        Dim DBAnfragen As New ReturnValue(False, "")

        Try
            Me.AngezeigterDatensatz.Notiz = TxtNotiz.Text.Trim
            Dim _retVal As ReturnValue = AngezeigterDatensatz.NotizSpeichernInDB
            DBAnfragen = _retVal

            If _retVal.Success Then
                Me.DatenAendern(False)
            Else
                ' Chr(13) + Chr(10) puts the database message on its own line below the fixed
                ' text.
                AuswahlDialog.SingleUse("Die Notiz konnte nicht gespeichert werden! " + Chr(13) + Chr(10) + _retVal.Message, MsgBoxStyle.Exclamation, "Fehler")
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        Return DBAnfragen
    End Function

    Private Sub RahmenlosesFensterSchliessenBeiEscape(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub FensterClosing(sender As Object, e As CancelEventArgs)

        If Me.DatenGeaendert Then
            ' The default option is "Speichern" and "Abbrechen" is the cancel option.
            Dim saySave As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?", New List(Of String)({"Speichern", "Verwerfen", "Abbrechen"}), "Speichern", "Abbrechen", "Speichern?")
            saySave.Owner = Me.ParentForm
            saySave.ShowDialog()


            Dim retVal As New ReturnValue(True, "")

            Select Case saySave.SelectedOption
                ' Besides the three labels offered, "Ja" and "Nein" are accepted as well. If
                ' saving fails, the close is cancelled and the edits stay in the form.
                Case "Ja", "Speichern"
                    If Me.DatensatzSpeichern().Success Then
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Else
                        e.Cancel = True
                    End If
                Case "Nein", "Verwerfen"
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Case "Abbrechen"
                    e.Cancel = True

            End Select
            saySave.Dispose()

        End If

    End Sub

    Private Sub BtnSpeichern_Click()
        DatensatzSpeichern()
        ' Setting DialogResult closes a modal form, which runs FensterClosing. If saving failed,
        ' the flag is still set and the user is asked again there.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' Wired to TextChanged, so every edit marks the data as changed.
    ''' </summary>
    Private Sub DatenAendern()
        Me.DatenAendern(True)
    End Sub


    Private Sub BtnAbbrechen_Click()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub FensterOeffnenTueN()
        ' Runs each time the form is shown. Any value other than None would close a modal form at
        ' once.
        Me.DialogResult = DialogResult.None
    End Sub

End Class
