Imports System.ComponentModel
Imports System.Configuration
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports Telerik.WinControls.Primitives

Partial Public Class BeurteilungszeileErfassen_RTF
    Inherits BasisForm


    Private Sub DtpMassnahmeWann_Click()
        DtpWirksamkeitWann.Select()
    End Sub

    Private Sub CboMassnahmeWer_Click()
        CboWirksamkeitWer.Select()
    End Sub

    Private Sub CboWirksamkeitWer_Click()
        ' The person dialog opens under CboMassnahmeWer and is at least as wide as that box.
        Using bf = New BereichUnternehmenPersonalEingabe
            bf.ChkIstVerantwortlicher.Enabled = False
            If CboMassnahmeWer.Width > bf.Width Then
                bf.Width = CboMassnahmeWer.Width
            End If
            bf.StartPosition = FormStartPosition.Manual
            bf.Location = CboMassnahmeWer.PointToScreen(Point.Empty)

            'zur Sicherheit testen, dass das Fenster nicht über den Rand hinaus geht
            Dim oX As Integer = bf.Location.X
            Dim oY As Integer = bf.Location.Y
            Dim bounds = Screen.FromPoint(bf.Location).WorkingArea
            ' Only the right edge is checked. With a work area at X 0 and width 1920, a 500 wide
            ' dialog at X 1600 moves to X 1420.
            If oX + bf.Width > bounds.X + bounds.Width Then
                oX = bounds.X + bounds.Width - bf.Width
            End If
            bf.Location = New Point(oX, oY)

            Dim DR = bf.ShowDialog
            If DR = DialogResult.OK Then
                ' The selection is read before the lists are reloaded. CInt turns an empty
                ' selection into 0.
                Dim ValueA As Integer = CInt(CboMassnahmeWer.SelectedValue)
                ' Each list whose role box was checked is reloaded so the new person appears in
                ' it.
                If bf.ChkIstVerantwortlicher.Checked Then
                    MassnahmeWerAuswahlLaden()
                End If
                If bf.ChkIstPruefer.Checked Then
                    WirksamkeitWerAuswahlLaden()
                End If
                If bf.ChkIstErsteller.Checked Then
                     Hauptfenster.BereichBeurteilungen1.BeurteilungKopfzeile1.ErstellerAuswahlLaden()
                End If
                'wenn neuer Benutzer eingegeben wurde - gedacht für den Fall, dass keine Benutzer angezeigt wurden
                'den letzten neuen in der Liste suchen und als ausgewählt markieren
                If ValueA <= 0 Then
                    CboMassnahmeWer.SelectedValue = bf.TmpPerson.Id
                End If
            End If
        End Using
    End Sub

    Private Sub CboWirksamkeitWer_EditValueChanged()
        Using bf = New BereichUnternehmenPersonalEingabe
            bf.ChkIstPruefer.Enabled = False
            If CboWirksamkeitWer.Width > bf.Width Then
                bf.Width = CboWirksamkeitWer.Width
            End If
            bf.StartPosition = FormStartPosition.Manual
            bf.Location = CboWirksamkeitWer.PointToScreen(Point.Empty)

            'zur Sicherheit testen, dass das Fenster nicht über den Rand hinaus geht
            Dim oX As Integer = bf.Location.X
            Dim oY As Integer = bf.Location.Y
            Dim bounds = Screen.FromPoint(bf.Location).WorkingArea
            If oX + bf.Width > bounds.X + bounds.Width Then
                oX = bounds.X + bounds.Width - bf.Width
            End If
            bf.Location = New Point(oX, oY)

            Dim DR = bf.ShowDialog
            If DR = DialogResult.OK Then
                ' The selection is read before the reload, and an empty selection counts as 0.
                Dim ValueA As Integer = CInt(CboWirksamkeitWer.SelectedValue)
                If bf.ChkIstVerantwortlicher.Checked Then
                    MassnahmeWerAuswahlLaden()
                End If
                If bf.ChkIstPruefer.Checked Then
                    WirksamkeitWerAuswahlLaden()
                End If
                If bf.ChkIstErsteller.Checked Then
                     Hauptfenster.BereichBeurteilungen1.BeurteilungKopfzeile1.ErstellerAuswahlLaden()
                End If
                'wenn neuer Benutzer eingegeben wurde - gedacht für den Fall, dass keine Benutzer angezeigt wurden
                'den letzten neuen in der Liste suchen und als ausgewählt markieren
                If ValueA <= 0 Then
                    CboWirksamkeitWer.SelectedValue = bf.TmpPerson.Id
                End If


            End If
        End Using
    End Sub


#Region "DatenGeändert"
    ''' <summary>
    ''' Each change marks the line as unsaved, which brings up the save prompt on closing.
    ''' </summary>
    Private Sub CboMassnahmeWer_SelectedValueChanged()
        DatenAendern(True)
    End Sub

    Private Sub CboWirksamkeitWer_SelectedValueChanged()
        DatenAendern(True)
    End Sub

    Private Sub RtfSchutzmassnahmen_RTBTextChanged()
        DatenAendern(True)
    End Sub
    Private Sub RtfGefaehrdung_RTBTextChanged()
        DatenAendern(True)
    End Sub
    Private Sub RisikoFestlegenEinfachRisiko_DropDownClosed()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert1()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert2()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert3()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert4()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert5()
        DatenAendern(True)
    End Sub

    Private Sub DtpMassnahmeWann_SelectedDataChanged()
        DatenAendern(True)
        ' The appointment mail buttons are enabled only while a date is set.
        BtnMassnahmeMailTo.Enabled = DtpMassnahmeWann.SelectedDate.HasValue
        BtnMassnahmeMailToKalender.Enabled = DtpMassnahmeWann.SelectedDate.HasValue
    End Sub

    Private Sub EingabeGeaendert6()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert7()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert8()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert9()
        DatenAendern(True)
    End Sub

    Private Sub DtpWirksamkeitWann_SelectedDataChanged()
        DatenAendern(True)
        ' The check appointment mail buttons are enabled only while a date is set.
        BtnWirksamkeitskontrolleMailTo.Enabled = DtpWirksamkeitWann.SelectedDate.HasValue
        BtnWirksamkeitskontrolleMailToKalender.Enabled = DtpWirksamkeitWann.SelectedDate.HasValue
    End Sub

    Private Sub RisikoFestlegen1_RisikoGeaendert()
        DatenAendern(True)
    End Sub


#End Region

#Region "Termin verschicken"
    Private Sub BtnMassnahmeMailTo_Click(sender As Object, e As EventArgs)
        TerminVerschicken(sender)
    End Sub
    Private Sub BtnMassnahmeMailToKalender_Click(sender As Object, e As EventArgs)
        TerminVerschicken(sender)
    End Sub
    Private Sub BtnWirksamkeitskontrolleMailTo_Click(sender As Object, e As EventArgs)
        TerminVerschicken(sender)
    End Sub
    Private Sub BtnWirksamkeitskontrolleMailToKalender_Click(sender As Object, e As EventArgs)
        TerminVerschicken(sender)
    End Sub

#End Region

#Region "KiSuche und KiChat oeffnen"

    Private Sub BtnKIsuchenGefaehrdung_Click(sender As Object, e As EventArgs)
        ' The selected text is passed as the search text. With no selection the search opens with
        ' an empty string.
        If RtfGefaehrdung.RTB.SelectedText <> "" Then
            KiSucheOeffnen(RtfGefaehrdung.RTB.SelectedText)
        Else
            KiSucheOeffnen("")
        End If
    End Sub
    Private Sub BtnKIsuchenSchutzmassnahmen_Click(sender As Object, e As EventArgs)
        If RtfSchutzmassnahmen.RTB.SelectedText <> "" Then
            KiSucheOeffnen(RtfSchutzmassnahmen.RTB.SelectedText)
        Else
            KiSucheOeffnen("")
        End If
    End Sub
    Private Sub BtnKIchatGefaehrdung_Click(sender As Object, e As EventArgs)
        If RtfGefaehrdung.RTB.SelectedText <> "" Then
            KiChatOeffnen(RtfGefaehrdung.RTB.SelectedText)
        Else
            KiChatOeffnen("")
        End If
    End Sub
    Private Sub BtnKIchatSchutzmassnahmen_Click(sender As Object, e As EventArgs)
        If RtfSchutzmassnahmen.RTB.SelectedText <> "" Then
            KiChatOeffnen(RtfSchutzmassnahmen.RTB.SelectedText)
        Else
            KiChatOeffnen("")
        End If
    End Sub


#End Region

    Private Sub Rtf_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Tab Then
            ' Ctrl+Tab moves focus to the next control instead of inserting a tab into the text.
            If e.Modifiers = Keys.Control Then
                e.Handled = True
                Me.SelectNextControl(Me, True, True, True, True)
            ElseIf AktiveRichtextbox IsNot Nothing Then
                ' Tab is handled only inside a bullet list. Elsewhere the text box keeps its own
                ' Tab behaviour.
                If AktiveRichtextbox.RTB.SelectionBullet Then
                    If e.Modifiers = Keys.Shift Then
                        ' Shift+Tab outdents by one step but never below zero. With indent 30 and
                        ' a step of 20 it gives 10, then 0.
                        If AktiveRichtextbox.RTB.SelectionIndent >= RTF_SelectionHangingIndent Then
                            AktiveRichtextbox.RTB.SelectionIndent -= RTF_SelectionHangingIndent
                        Else
                            AktiveRichtextbox.RTB.SelectionIndent = 0
                        End If
                    Else
                        AktiveRichtextbox.RTB.SelectionIndent += RTF_SelectionHangingIndent
                    End If
                    e.Handled = True
                End If
            Else
                ' With no active text box Tab is not handled and falls through to the default
                ' behaviour.
                NLogger.Log.Debug("AktiveRichtextbox Is Nothing")
            End If
        End If
    End Sub

    Private Sub BeurteilungszeileErfassen_RTF_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Every way of closing ends here, including Escape. Unsaved changes lead to a prompt. Without
    ''' changes, a line in mode Neu returns Cancel and any other mode returns OK.
    ''' </summary>
    Private Sub BeurteilungszeileErfassen_RTF_Closing(sender As Object, e As CancelEventArgs)
        If DatenGeaendert Then
            Dim Dlg As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?", New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"}, "Speichern", "Abbrechen", "Speichern?")
            Dlg.Owner = Me.ParentForm
            Dlg.ShowDialog()
            Dim Ergebnis As New ReturnValue(True, "")
            Select Case Dlg.SelectedOption
                Case "Ja", "Speichern"
                    GefaehrdungszeileSpeichern()
                    DialogResult = DialogResult.OK
                Case "Nein", "Verwerfen"
                    DialogResult = DialogResult.OK
                Case "Abbrechen"
                    ' Cancelling keeps the form open. If no listed option was chosen, nothing is
                    ' set and the close goes ahead with the current DialogResult.
                    e.Cancel = True
            End Select
        ElseIf AktuellerAnzeigemodus = Globales.Bearbeitungsmodus.Neu Then
            DialogResult = DialogResult.Cancel
        Else
            DialogResult = DialogResult.OK
        End If

        ' This block and the setting below run on every Closing, even when the close was cancelled
        ' above. Errors are only logged so they cannot stop the close.
        Try
            Dim Katalog As KatalogSucheFormular = DirectCast(KatalogSucheFormular.CreateInstance(), KatalogSucheFormular)
            Katalog.Show()
            Katalog.Close()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        ' Stores whether the window was maximized, so only the maximized state is kept.
        ConfigurationManager.BeurteilungszeileErfassenMaximized = (WindowState = FormWindowState.Maximized)
    End Sub


End Class
