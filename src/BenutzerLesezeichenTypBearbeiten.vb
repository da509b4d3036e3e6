''' <summary>
''' Lets the user edit the names and colours of the three user bookmark types held at indices 0 to 2
''' of Globales.BenutzerLesezeichenTypen. The constructor loads those entries into three text boxes
''' and three symbol controls, then binds the events. Text edits and accepted colour choices mark
''' the form as changed through DatenAendern, which also enables the save button. Saving copies all
''' six values back into the shared list and writes each entry to the database. Closing while
''' changes are pending asks whether to save, discard or stay.
''' </summary>
Public Class BenutzerLesezeichenTypBearbeiten

    ''' <summary>
    ''' Public so a caller can read it after the form closes; DatenAendern keeps it equal to
    ''' BtnSpeichern.Enabled.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        NLogger.Log.Trace("")
        Me.Initialisieren()

        ' Events an Handler binden
        Me.AddHandlers()

    End Sub

    ''' <summary>
    ''' Lädt die Daten des Formulars.
    ''' </summary>
    Public Sub Initialisieren()
        ' Public, so it can be called again later; the load ends by clearing the changed flag, so
        ' any pending edits are replaced by the shared values.
        NLogger.Log.Trace("")

        ' Daten laden
        Me.BenutzerLesezeichenTypenLaden()

    End Sub

    ''' <summary>
    ''' Bindet die Events
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        AddHandler BtnFarbeWählen1.Click, AddressOf FarbeWählen1
        AddHandler BtnFarbeWählen2.Click, AddressOf FarbeWählen2
        AddHandler BtnFarbeWählen3.Click, AddressOf FarbeWählen3
        AddHandler Me.FormClosing, AddressOf Form1_FormClosing
        AddHandler BtnSpeichern.Click, AddressOf BtnSpeichern_Click
        ' Cancel listens to MouseClick rather than Click, so keyboard activation is handled by the
        ' KeyUp lambda below.
        AddHandler BtnAbbrechen.MouseClick, AddressOf BtnAbbrechen_Click
        ' Only Space or Enter closes the form here; any other key released on the button is
        ' ignored.
        AddHandler BtnAbbrechen.KeyUp, Sub(s As Object, k As KeyEventArgs) If k.KeyCode = Keys.Space OrElse k.KeyCode = Keys.Enter Then BtnAbbrechen_KeyUp()

        AddHandler TxtBenutzerLesezeichenTypBezeichnung1.TextChanged, AddressOf TxtBenutzerLesezeichenTyp1_TextChanged
        AddHandler TxtBenutzerLesezeichenTypBezeichnung2.TextChanged, AddressOf TxtBenutzerLesezeichenTyp2_TextChanged
        AddHandler TxtBenutzerLesezeichenTypBezeichnung3.TextChanged, AddressOf TxtBenutzerLesezeichenTyp3_TextChanged

    End Sub

    ''' <summary>
    ''' True after any edit, false after a load or a fully successful save.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        Me.BtnSpeichern.Enabled = aendern
        Me.DatenGeaendert = aendern
    End Sub

    Private Sub BenutzerLesezeichenTypenLaden()
        NLogger.Log.Trace("")

        Try
            ' Needs at least three entries in the shared list; with fewer, the exception is
            ' logged, the controls filled so far keep their values, and the flag is not reset.
            Me.AllevanLesezeichenSymbol1.Farbe = Globales.BenutzerLesezeichenTypen(0).Farbe

            Me.TxtBenutzerLesezeichenTypBezeichnung1.Text = Globales.BenutzerLesezeichenTypen(0).Bezeichnung

            Me.AllevanLesezeichenSymbol2.Farbe = Globales.BenutzerLesezeichenTypen(1).Farbe

            Me.TxtBenutzerLesezeichenTypBezeichnung2.Text = Globales.BenutzerLesezeichenTypen(1).Bezeichnung

            Me.AllevanLesezeichenSymbol3.Farbe = Globales.BenutzerLesezeichenTypen(2).Farbe

            Me.TxtBenutzerLesezeichenTypBezeichnung3.Text = Globales.BenutzerLesezeichenTypen(2).Bezeichnung

            ' Comes after the text assignments, so TextChanged events raised by a reload do not
            ' leave the form marked as changed.
            Me.DatenAendern(False)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    Private Sub FarbeWählen1()
        NLogger.Log.Trace("")

        Dim meinColorDialog As ColorDialog

        Try

            ' The dialog opens on the symbol's current colour; Cancel leaves both the symbol and
            ' the flag unchanged. FarbeWählen2 and FarbeWählen3 do the same for symbols 2 and 3.
            meinColorDialog = New ColorDialog
            meinColorDialog.Color = Me.AllevanLesezeichenSymbol1.Farbe

            If meinColorDialog.ShowDialog() = DialogResult.OK Then
                Me.AllevanLesezeichenSymbol1.Farbe = meinColorDialog.Color

                ' The colour, like the names, goes into the shared list only when saving.
                Me.DatenAendern(True)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try


    End Sub

    Private Sub FarbeWählen2()
        NLogger.Log.Trace("")

        Dim meinColorDialog As ColorDialog

        Try

            meinColorDialog = New ColorDialog
            meinColorDialog.Color = Me.AllevanLesezeichenSymbol2.Farbe

            If meinColorDialog.ShowDialog() = DialogResult.OK Then
                Me.AllevanLesezeichenSymbol2.Farbe = meinColorDialog.Color

                Me.DatenAendern(True)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    Private Sub FarbeWählen3()
        NLogger.Log.Trace("")

        Dim meinColorDialog As ColorDialog

        Try

            meinColorDialog = New ColorDialog
            meinColorDialog.Color = Me.AllevanLesezeichenSymbol3.Farbe

            If meinColorDialog.ShowDialog() = DialogResult.OK Then
                Me.AllevanLesezeichenSymbol3.Farbe = meinColorDialog.Color

                Me.DatenAendern(True)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    Private Sub BenutzerLesezeichenTypenSpeichern()
        NLogger.Log.Trace("")

        Try
            ' All six values are copied whether or not they changed, and the shared entries keep
            ' them even if a database write below fails.
            Globales.BenutzerLesezeichenTypen(0).Bezeichnung = Me.TxtBenutzerLesezeichenTypBezeichnung1.Text
            Globales.BenutzerLesezeichenTypen(1).Bezeichnung = Me.TxtBenutzerLesezeichenTypBezeichnung2.Text
            Globales.BenutzerLesezeichenTypen(2).Bezeichnung = Me.TxtBenutzerLesezeichenTypBezeichnung3.Text
            Globales.BenutzerLesezeichenTypen(0).Farbe = Me.AllevanLesezeichenSymbol1.Farbe
            Globales.BenutzerLesezeichenTypen(1).Farbe = Me.AllevanLesezeichenSymbol2.Farbe
            Globales.BenutzerLesezeichenTypen(2).Farbe = Me.AllevanLesezeichenSymbol3.Farbe

            For Each item As LesezeichenTyp In Globales.BenutzerLesezeichenTypen
                ' Stops at the first entry whose write returns False, so the remaining entries are
                ' not written in that pass.
                If item.SpeichernInDB() = False Then Exit Sub
            Next

            ' Reached only if every write succeeds; after a failed write or an error the flag stays
            ' set, so closing asks again.
            Me.DatenAendern(False)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

#Region "Control-Events"

    Private Sub Form1_FormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs)

        If Me.DatenGeaendert = True Then

            Dim rueckgabeWert As ReturnValue
            Dim meinDialog As AuswahlDialog

            meinDialog = New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                       New List(Of String)({"Speichern", "Verwerfen", "Abbrechen"}), "Speichern", "Abbrechen", "Speichern?")

            ' The prompt is owned by this form's parent form.
            meinDialog.Owner = Me.ParentForm
            meinDialog.ShowDialog()
            ' The choice is read before Dispose, while the dialog object is still usable.
            Dim auswahl = meinDialog.SelectedOption
            meinDialog.Dispose()

            rueckgabeWert = New ReturnValue(True, "")

            Select Case auswahl
                ' "Ja" and "Nein" are accepted alongside the three offered labels.
                Case "Ja", "Speichern"
                    Me.BenutzerLesezeichenTypenSpeichern()
                    If Me.DatenGeaendert Then
                        ' Saving did not complete: the form stays open with the edits in place.
                        AuswahlDialog.SingleUse("Die Änderungen konnten nicht gespeichert werden.", MsgBoxStyle.Exclamation, "Fehler")
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' Both a successful save and a discard close with DialogResult.OK, as does a
                    ' close with nothing pending.
                    Me.DialogResult = DialogResult.OK
                    Exit Sub
                Case "Nein", "Verwerfen"
                    Me.DialogResult = DialogResult.OK
                    Exit Sub
                Case "Abbrechen"
                    e.Cancel = True
                    Exit Sub
            End Select

            ' A choice matching none of the cases lets the form close without setting
            ' DialogResult.
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub BtnSpeichern_Click()
        ' Close raises FormClosing. After a successful save the flag is false and the form closes
        ' at once; otherwise the save prompt appears.
        Me.BenutzerLesezeichenTypenSpeichern()
        Me.Close()
    End Sub

    Private Sub BtnAbbrechen_Click()
        Me.Close()
    End Sub

    Private Sub BtnAbbrechen_KeyUp()
        Me.Close()
    End Sub

    Private Sub TxtBenutzerLesezeichenTyp1_TextChanged()

        ' Any edit marks the form as changed, even one that restores the loaded text.
        Me.DatenAendern(True)

    End Sub

    Private Sub TxtBenutzerLesezeichenTyp2_TextChanged()

        Me.DatenAendern(True)

    End Sub

    Private Sub TxtBenutzerLesezeichenTyp3_TextChanged()

        Me.DatenAendern(True)

    End Sub

#End Region

End Class
