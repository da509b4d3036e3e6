Imports System.ComponentModel


Partial Public Class BeurteilungszeileErfassen_RTF
    Inherits BasisForm

#Region "Ereignishadler "

    ''' <summary>
    ''' This must run only once per form, because every extra call attaches the handlers again and
    ''' each event then fires several times.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        'Bilder
        AddHandler LbBilder.DoubleClick, AddressOf BilderOeffnen
        ' Every key release in the list calls the open routine, not only Enter.
        AddHandler LbBilder.KeyUp, AddressOf BilderOeffnen
        AddHandler LbBilder.DrawItem, AddressOf BildeintragZeichnen
        AddHandler LbBilder.Enter, AddressOf LbBilder_Enter
        ' MouseClick is raised only by the mouse, so each button also gets a KeyUp handler for
        ' keyboard use.
        AddHandler BtnBilderNeu.MouseClick, AddressOf BtnBilderNeu_Click
        AddHandler BtnBilderNeu.KeyUp, AddressOf BtnBilderNeu_KeyUp
        AddHandler BtnBilderBearbeiten.MouseClick, AddressOf BtnBilderBearbeiten_Click
        AddHandler BtnBilderBearbeiten.KeyUp, AddressOf BtnBilderBearbeiten_KeyUp
        AddHandler BtnBilderLoeschen.MouseClick, AddressOf BtnBilderLoeschen_Click
        AddHandler BtnBilderLoeschen.KeyUp, AddressOf BtnBilderLoeschen_KeyUp
        'Dokumente
        AddHandler LbDokumente.DoubleClick, AddressOf DokumenteOeffnen
        AddHandler LbDokumente.KeyUp, AddressOf DokumenteOeffnen
        AddHandler LbDokumente.DrawItem, AddressOf DokumenteneintragZeichnen
        AddHandler LbDokumente.Enter, AddressOf LbDokumente_Enter
        AddHandler BtnDokumenteNeu.MouseClick, AddressOf BtnDokumenteNeu_Click
        AddHandler BtnDokumenteNeu.KeyUp, AddressOf BtnDokumenteNeu_KeyUp
        AddHandler BtnDokumenteBearbeiten.MouseClick, AddressOf BtnDokumenteBearbeiten_Click
        AddHandler BtnDokumenteBearbeiten.KeyUp, AddressOf BtnDokumenteBearbeiten_KeyUp
        AddHandler BtnDokumenteLoeschen.MouseClick, AddressOf BtnDokumenteLoeschen_Click
        AddHandler BtnDokumenteLoeschen.KeyUp, AddressOf BtnDokumenteLoeschen_KeyUp
        'Speichern und Abbrechen
        AddHandler BtnSpeichern.MouseClick, AddressOf BtnSpeichern_Click
        AddHandler BtnSpeichern.KeyUp, AddressOf BtnSpeichern_KeyUp
        AddHandler BtnAbbrechen.MouseClick, AddressOf BtnAbbrechen_Click
        AddHandler BtnAbbrechen.KeyUp, AddressOf BtnAbbrechen_KeyUp
        AddHandler BtnSchließen.MouseClick, AddressOf BtnSchließen_Click
        AddHandler BtnSchließen.KeyUp, AddressOf BtnSchließen_KeyUp
        AddHandler BtnDrucken.MouseClick, AddressOf BtnDrucken_Click
        AddHandler BtnDrucken.KeyUp, AddressOf BtnDrucken_KeyUp

        'Beschriftung
        AddHandler BtnLesezeichenBearbeiten.Click, AddressOf BtnLesezeichenBearbeiten_Click

        'Daten bearbeitet
        AddHandler LblArbeitsbereich.Click, AddressOf LabelClick
        AddHandler LblArbeitsbedingungen.Click, AddressOf LabelClick
        AddHandler LblTeilbereich.Click, AddressOf LabelClick
        AddHandler LblGefaehrdung.Click, AddressOf LabelClick
        AddHandler LblInfotexte.Click, AddressOf LabelClick
        AddHandler LblSchutzmassnahmen.Click, AddressOf LabelClick
        AddHandler GrpKommentar.Click, AddressOf LabelClick
        AddHandler LblMassnahmeBis.Click, AddressOf LabelClick
        AddHandler LblMassnahmeWer.Click, AddressOf LabelClick
        AddHandler LblWirksamkeitBis.Click, AddressOf LabelClick
        AddHandler LblWirksamkeitWer.Click, AddressOf LabelClick


        ' One handler serves both "new person" buttons, again distinguished by sender.
        AddHandler BtnVerantwortlicherNeu.Click, AddressOf BtnPersonalNeu_Click
        AddHandler BtnPrueferNeu.Click, AddressOf BtnPersonalNeu_Click


        AddHandler TxtArbeitsumgebung.TextChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler TxtArbeitsbereich.TextChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler TxtTeilbereich.TextChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler RtfGefaehrdung.TextChanged, AddressOf RtfBoxDetails_TextChanged
        AddHandler RtfSchutzmassnahmen.TextChanged, AddressOf RtfBoxDetails_TextChanged
        AddHandler RtfInfotexte.TextChanged, AddressOf RtfBoxDetails_TextChanged
        AddHandler TxtKommentar.TextChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler CboMassnahmeWer.SelectedIndexChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler RbnMassnahmeWieJa.CheckedChanged, AddressOf RbnMassnahmeWie_CheckedChanged
        AddHandler RbnMassnahmeWieNein.CheckedChanged, AddressOf RbnMassnahmeWie_CheckedChanged
        AddHandler DtpMassnahmeWann.SelectedDateChanged, AddressOf DtpBoxDetails_SelectedDateChanged
        AddHandler CboWirksamkeitWer.SelectedIndexChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler RbnWirksamkeitWieJa.CheckedChanged, AddressOf RbnWirksamkeitWie_CheckedChanged
        AddHandler RbnWirksamkeitWieNein.CheckedChanged, AddressOf RbnWirksamkeitWie_CheckedChanged
        AddHandler RbnWirksamkeitWieGeplant.CheckedChanged, AddressOf RbnWirksamkeitWie_CheckedChanged
        AddHandler DtpWirksamkeitWann.SelectedDateChanged, AddressOf DtpBoxDetails_SelectedDateChanged
        AddHandler RisikoFestlegen1.RisikoGeaendert, AddressOf RisikoFestlegen1_RisikoGeaendert

        AddHandler TxtArbeitsbereich.Enter, AddressOf Control_Enter
        AddHandler TxtArbeitsumgebung.Enter, AddressOf Control_Enter
        AddHandler TxtTeilbereich.Enter, AddressOf Control_Enter
        AddHandler TxtKommentar.Enter, AddressOf Control_Enter
        AddHandler RtfGefaehrdung.Enter, AddressOf Control_Enter
        AddHandler RtfSchutzmassnahmen.Enter, AddressOf Control_Enter
        AddHandler RtfInfotexte.Enter, AddressOf Control_Enter

        AddHandler BtnRtfGefaehrdungFett.Click, AddressOf AktiveRichtextbox_format_Fett
        AddHandler BtnRtfSchutzmassnahmenFett.Click, AddressOf AktiveRichtextbox_format_Fett
        AddHandler BtnRtfInfotexteFett.Click, AddressOf AktiveRichtextbox_format_Fett

        AddHandler BtnRtfGefaehrdungKursiv.Click, AddressOf AktiveRichtextbox_format_Kursiv
        AddHandler BtnRtfSchutzmassnahmenKursiv.Click, AddressOf AktiveRichtextbox_format_Kursiv
        AddHandler BtnRtfInfotexteKursiv.Click, AddressOf AktiveRichtextbox_format_Kursiv

        AddHandler BtnRtfGefaehrdungUnterstrichen.Click, AddressOf AktiveRichtextbox_format_Unterstrichen
        AddHandler BtnRtfSchutzmassnahmenUnterstrichen.Click, AddressOf AktiveRichtextbox_format_Unterstrichen
        AddHandler BtnRtfInfotexteUnterstrichen.Click, AddressOf AktiveRichtextbox_format_Unterstrichen

        AddHandler BtnRtfGefaehrdungAufzaehlung.Click, AddressOf AktiveRichtextbox_format_Aufzaehlung
        AddHandler BtnRtfSchutzmassnahmenAufzaehlung.Click, AddressOf AktiveRichtextbox_format_Aufzaehlung
        AddHandler BtnRtfInfotexteAufzaehlung.Click, AddressOf AktiveRichtextbox_format_Aufzaehlung

        AddHandler BtnRtfGefaehrdungTextfarbe.Click, AddressOf AktiveRichtextbox_format_Textfarbe
        AddHandler BtnRtfSchutzmassnahmenTextfarbe.Click, AddressOf AktiveRichtextbox_format_Textfarbe
        AddHandler BtnRtfInfotexteTextfarbe.Click, AddressOf AktiveRichtextbox_format_Textfarbe

        AddHandler BtnRtfGefaehrdungFormatierung.Click, AddressOf AktiveRichtextbox_format_TextFormatierung
        AddHandler BtnRtfSchutzmassnahmenFormatierung.Click, AddressOf AktiveRichtextbox_format_TextFormatierung
        AddHandler BtnRtfInfotexteFormatierung.Click, AddressOf AktiveRichtextbox_format_TextFormatierung
        ' All four appointment buttons share one handler, which tells them apart by sender.
        AddHandler BtnMassnahmeMailTo.Click, AddressOf TerminVerschicken
        AddHandler BtnMassnahmeMailToKalender.Click, AddressOf TerminVerschicken
        AddHandler BtnWirksamkeitskontrolleMailTo.Click, AddressOf TerminVerschicken
        AddHandler BtnWirksamkeitskontrolleMailToKalender.Click, AddressOf TerminVerschicken

        AddHandler BtnKiSucheGefaehrdung.Click, AddressOf suchen_Gefaehrdung
        AddHandler BtnKiSucheSchutzmassnahmen.Click, AddressOf suchen_Schutzmassnahme

        AddHandler BtnKiChatGefaehrdung.Click, AddressOf KI_Chat_Gefaehrdung
        AddHandler BtnKiChatSchutzmassnahmen.Click, AddressOf KI_Chat_Schutzmassnahmen

        'Short Keys'
        AddHandler Me.KeyDown, AddressOf Ctrl_s_KeyDown
        AddHandler Me.KeyDown, AddressOf Ctrl_p_KeyDown

        'Speichern beim Schließen:
        AddHandler Me.FormClosing, AddressOf BeurteilungszeileErfassen_RTF_FormClosing

    End Sub

#End Region

#Region "Properties"

    Private Property RTF_SelectionHangingIndent As Integer
        Get
            Return _RTF_SelectionHangingIndent
        End Get
        Set(value As Integer)
            _RTF_SelectionHangingIndent = value
        End Set
    End Property

    Private ReadOnly Property IstBeschreibbar As Boolean
        Get
            Dim beschreibbar As Boolean = True
            ' Any permission below 1 makes the form read-only.
            If AktuellerBenutzer.Berechtigung < 1 Then
                beschreibbar = False
            Else
                beschreibbar = True
            End If
            ' Display mode overrides the permission check, so even a user with write permission
            ' cannot edit in this mode.
            If AktuellerAnzeigemodus = Globales.Bearbeitungsmodus.Anzeigen Then
                beschreibbar = False
            End If
            Return beschreibbar
        End Get
    End Property

#End Region

#Region "Subs"

    ''' <summary>
    ''' Save and Cancel are enabled exactly while there are unsaved changes. The status line and
    ''' DatenGeaendert follow the same flag.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        BtnSpeichern.Enabled = aendern
        BtnAbbrechen.Enabled = aendern
        DatenGeaendert = aendern
        If aendern Then
            Statusmeldung.Text = "Der Datensatz weist noch nicht gespeicherte Änderungen auf."
        Else
            Statusmeldung.Text = "Der Datensatz wurde gespeichert."
        End If
    End Sub

    Private Sub TerminVerschicken(sender As Object)
        NLogger.Log.Trace("")
        If AngezeigterDatensatz Is Nothing Then
            Exit Sub
        End If
        ' This runs before the date checks below, which read the dates from AngezeigterDatensatz,
        ' not from the date pickers.
        GefaehrdungszeileSpeichern()
        Dim returnCode As New ReturnValue(False, "")
        With returnCode
            ' Success starts as Nothing and works as a third state meaning "not decided yet". Only
            ' a missing date sets it to False before the export below, and only while it is still
            ' Nothing does the export run.
            .Success = Nothing
        End With
        Select Case True
            Case sender.Equals(BtnMassnahmeMailTo), sender.Equals(BtnMassnahmeMailToKalender)
                'Maßnahmetermin
                Dim wann As Date? = AngezeigterDatensatz.MassnahmeWann
                If Not wann.HasValue Then
                    returnCode.SetValues(False, "Es wurde kein Datum für die Maßnahme hinterlegt.")
                End If
            Case sender.Equals(BtnWirksamkeitskontrolleMailTo), sender.Equals(BtnWirksamkeitskontrolleMailToKalender)
                'Wirksamkeitstermin
                Dim wann As Date? = AngezeigterDatensatz.WirksamkeitWann
                If Not wann.HasValue Then
                    returnCode.SetValues(False, "Es wurde kein Datum für die Wirksamkeitskontrolle hinterlegt.")
                End If
        End Select
        If returnCode.Success Is Nothing Then
            ' Buttons are told apart by Name here but by reference above. Both plain mail buttons
            ' go straight to the converter, and both calendar buttons fall into Case Else, which
            ' asks for the target first.
            Select Case sender.Name
                Case BtnMassnahmeMailTo.Name
                    returnCode = IcalConverter.GetMassnahme_Mail(AngezeigterDatensatz)
                Case BtnWirksamkeitskontrolleMailTo.Name
                    returnCode = IcalConverter.GetWirksamkeit_Mail(AngezeigterDatensatz)
                Case Else
                    Dim optionen As New List(Of String) From {
                    "Kalender",
                    "Datei"
                }
                    Dim dia As AuswahlDialog = New AuswahlDialog("Möchten Sie den Termin in den eignen Kalender eintragen oder als ics-Datei ablegen?", optionen, "Mail", "", "Termin")
                    dia.MaximizeBox = False
                    If dia.ShowDialog = DialogResult.OK Then
                        Dim pfad As PathInfo = Nothing
                        ' Options are compared in upper case on both sides, so the match ignores
                        ' case.
                        Select Case dia.SelectedOption.ToUpper
                            Case ("Kalender").ToUpper
                                ' For "Kalender" the file goes to the user's temp folder and is
                                ' then opened with DateiOeffnen, so the default calendar handler
                                ' picks it up.
                                pfad = New PathInfo(My.Computer.FileSystem.SpecialDirectories.Temp)
                            Case ("Datei").ToUpper
                                pfad = New PathInfo
                                If Not pfad.OpenFolderBrowserDialog("", "Wählen Sie den Ordner, an dem die Datei abgelegt werden soll", Me) Then
                                    ' A cancelled folder choice leaves pfad as Nothing and Success
                                    ' as Nothing. The success branch and the error message below
                                    ' are then both skipped, so cancelling stays silent.
                                    pfad = Nothing
                                End If
                            Case ""
                                'Wird nicht erreicht, weil der Fall des Abbrechens schon abgefangen wird
                            Case Else
                                returnCode.SetValues(False, "Die gewählte Option wird nicht unterstützt.")
                        End Select

                        If pfad IsNot Nothing Then
                            Select Case sender.Name
                                Case BtnMassnahmeMailToKalender.Name
                                    returnCode = IcalConverter.GetMassnahme_Datei(AngezeigterDatensatz, pfad.FullPath)
                                Case BtnWirksamkeitskontrolleMailToKalender.Name
                                    returnCode = IcalConverter.GetWirksamkeit_Datei(AngezeigterDatensatz, pfad.FullPath)
                                Case Else
                                    returnCode.SetValues(False, "Die gewählte Datenquelle wird nicht unterstützt.")
                            End Select
                        End If

                        ' On success, Message holds the path of the written file. It is used for
                        ' the explorer selection and for DateiOeffnen.
                        If returnCode.Success Then
                            If dia.SelectedOption.ToUpper = "Datei".ToUpper Then
                                ' The reply is matched by checking for "öffnen" in lower case, so
                                ' only the "Ordner öffnen" choice opens the folder.
                                If AuswahlDialog.SingleUse("Die gewählten Daten wurden erfolgreich exportiert." & If(JV_DEBUG_DEV, ($"{vbNewLine}[JV_DEBUG_DEV]{vbNewLine}" & returnCode.Message), ""), New List(Of String) From {"OK", "Ordner öffnen"}, "OK", "OK", "Export").ToLower.Contains("öffnen") Then
                                    ' "/select," makes Explorer open the containing folder with
                                    ' the file highlighted. The path is quoted because it may
                                    ' contain spaces.
                                    Process.Start("explorer.exe", $"/select,""{returnCode.Message}""")
                                End If
                            Else
                                DateiOeffnen(returnCode.Message)
                            End If
                        End If
                    End If
            End Select
        End If

        ' The error is shown only for an explicit False. Nothing, from cancelling or an unread
        ' option, shows nothing.
        If returnCode.Success IsNot Nothing AndAlso Not returnCode.Success Then
            AuswahlDialog.SingleUse($"Der Termin kann momentan nicht erstellt werden.{vbNewLine}{returnCode.Message}", MsgBoxStyle.Critical, "Fehler")
        End If
    End Sub


    Private Sub MassnahmeWerAuswahlLaden()
        NLogger.Log.Trace("")
        Try
            'Neue Logik:
            'Selected Value = Personal.ID
            Dim personalAuswahl As List(Of Personal) = Nothing
            'Person aus AngezeigterDatensatz
            Dim aktuellerVerantwortlicher As Personal = Nothing
            If AngezeigterDatensatz IsNot Nothing Then
                aktuellerVerantwortlicher = AngezeigterDatensatz.MassnahmeWerPersonal
            End If
            'ID aus Auswahlbox
            Dim ausgewaehlterVerantwortlicher As Personal = Nothing
            ' The combobox's current choice is read before DataSource is replaced below, because
            ' rebinding resets the selection. A negative value is treated as no choice.
            If CboMassnahmeWer.SelectedValue IsNot Nothing AndAlso CboMassnahmeWer.SelectedValue >= 0 Then
                ausgewaehlterVerantwortlicher = Personal.PersonallistePersonZuIdErmitteln(CboMassnahmeWer.SelectedValue, False)
            End If
            'Liste mit Personen
            personalAuswahl = Personal.PersonalListeGefiltertFuerAuswahl(New List(Of String) From {""}, New List(Of Personal) From {aktuellerVerantwortlicher, ausgewaehlterVerantwortlicher}, False, True, False)


            CboMassnahmeWer.DataSource = New BindingSource(personalAuswahl, Nothing)
            CboMassnahmeWer.DisplayMember = "DisplayMember"
            CboMassnahmeWer.ValueMember = "ValueMember"
            ' The choice made in the box wins over the stored person, and a stored person beats
            ' falling back to the first entry. Ids of 0 or less count as no person.
            If ausgewaehlterVerantwortlicher IsNot Nothing AndAlso ausgewaehlterVerantwortlicher.Id > 0 Then
                CboMassnahmeWer.SelectedValue = ausgewaehlterVerantwortlicher.Id
            ElseIf aktuellerVerantwortlicher IsNot Nothing AndAlso aktuellerVerantwortlicher.Id > 0 Then
                CboMassnahmeWer.SelectedValue = aktuellerVerantwortlicher.Id
            Else
                ' This assumes the list has at least one entry. An empty list throws here, and the
                ' Catch below only logs it.
                CboMassnahmeWer.SelectedIndex = 0
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub


    Private Sub WirksamkeitWerAuswahlLaden()
        NLogger.Log.Trace("")
        Try
            'Neue Logik:
            'Selected Value = Personal.ID
            Dim personalAuswahl As List(Of Personal)
            'Person aus AngezeigterDatensatz
            Dim aktuellerVerantwortlicher As Personal = Nothing
            If AngezeigterDatensatz IsNot Nothing Then
                aktuellerVerantwortlicher = AngezeigterDatensatz.WirksamkeitWerPersonal
            End If
            'ID aus Auswahlbox
            Dim ausgewaehlterVerantwortlicher As Personal = Nothing
            ' This must be read before the rebinding below for the same reason as in
            ' MassnahmeWerAuswahlLaden.
            If CboWirksamkeitWer.SelectedValue IsNot Nothing AndAlso CboWirksamkeitWer.SelectedValue >= 0 Then
                ausgewaehlterVerantwortlicher = Personal.PersonallistePersonZuIdErmitteln(CboWirksamkeitWer.SelectedValue, False)
            End If
            'Liste mit Personen
            personalAuswahl = Personal.PersonalListeGefiltertFuerAuswahl(New List(Of String) From {""}, New List(Of Personal) From {aktuellerVerantwortlicher, ausgewaehlterVerantwortlicher}, False,
                                                                         False, True)

            CboWirksamkeitWer.DataSource = New BindingSource(personalAuswahl, Nothing)
            CboWirksamkeitWer.DisplayMember = "DisplayMember"
            CboWirksamkeitWer.ValueMember = "ValueMember"
            If ausgewaehlterVerantwortlicher IsNot Nothing AndAlso ausgewaehlterVerantwortlicher.Id > 0 Then
                CboWirksamkeitWer.SelectedValue = ausgewaehlterVerantwortlicher.Id
            ElseIf aktuellerVerantwortlicher IsNot Nothing AndAlso aktuellerVerantwortlicher.Id > 0 Then
                CboWirksamkeitWer.SelectedValue = aktuellerVerantwortlicher.Id
            Else
                CboWirksamkeitWer.SelectedIndex = 0
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Zeigt die Gefährdungszeile aus AngezeigterDatensatz an.
    ''' </summary>
    Private Sub GefaehrdungszeileAnzeigen(Optional elementAusgewaehlt As String = "")
        NLogger.Log.Trace("")
        If JV_DEBUG_DEV Then Me.Text &= " [JV_DEBUG_DEV] (" & AngezeigterDatensatz.Id & ")"

        Try
            LblUeberschrift.Text = AktuelleBeurteilung.Bezeichnung
            LblOrganisationseinheit.Text = Organisationseinheit.BrotkrumenpfadErmitteln(AktuelleOrgEinheit)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' If the heading or the breadcrumb cannot be resolved, both labels are blanked
            ' together, never left half filled.
            LblUeberschrift.Text = ""
            LblOrganisationseinheit.Text = ""
        End Try

        TxtArbeitsbereich.Text = AngezeigterDatensatz.Arbeitsbereich
        TxtArbeitsumgebung.Text = AngezeigterDatensatz.Arbeitsumgebung
        TxtTeilbereich.Text = AngezeigterDatensatz.Teilbereich

        ' Leading whitespace is cut off before the stored texts are handed to the rich-text boxes.
        RtfGefaehrdung.RichText = AngezeigterDatensatz.Gefaehrdung.TrimStart()
        RtfSchutzmassnahmen.RichText = AngezeigterDatensatz.Schutzmassnahmen.TrimStart()
        RtfInfotexte.RichText = AngezeigterDatensatz.Infotexte.TrimStart()
        TxtKommentar.Text = AngezeigterDatensatz.Kommentar

        RisikoFestlegen1.AngezeigtesRisiko = AngezeigterDatensatz.RisikoRisiko
        RisikoFestlegen1.RisikoBewertungsmethode = AngezeigterDatensatz.RisikoBewertungsmethode

        ' The measure part and the effectiveness part have separate Try blocks, so a failure in
        ' one is logged without skipping the other.
        Try
            If AngezeigterDatensatz.MassnahmeWer.HasValue Then
                CboMassnahmeWer.SelectedValue = AngezeigterDatensatz.MassnahmeWer
            Else
                ' A record without a responsible person clears the selection instead of keeping
                ' whatever the box showed before.
                CboMassnahmeWer.SelectedIndex = -1
            End If
            DtpMassnahmeWann.SelectedDate = AngezeigterDatensatz.MassnahmeWann
            ' The mail buttons are enabled only when a date is present, which matches the date
            ' checks in TerminVerschicken.
            BtnMassnahmeMailTo.Enabled = DtpMassnahmeWann.SelectedDate IsNot Nothing
            BtnMassnahmeMailToKalender.Enabled = DtpMassnahmeWann.SelectedDate IsNot Nothing
            If AngezeigterDatensatz.MassnahmeWie Then
                RbnMassnahmeWieJa.Checked = True
            Else
                RbnMassnahmeWieNein.Checked = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        Try
            If AngezeigterDatensatz.WirksamkeitWer.HasValue Then
                CboWirksamkeitWer.SelectedValue = AngezeigterDatensatz.WirksamkeitWer
            Else
                CboWirksamkeitWer.SelectedIndex = -1
            End If
            DtpWirksamkeitWann.SelectedDate = AngezeigterDatensatz.WirksamkeitWann
            BtnWirksamkeitskontrolleMailTo.Enabled = DtpWirksamkeitWann.SelectedDate IsNot Nothing
            BtnWirksamkeitskontrolleMailToKalender.Enabled = DtpWirksamkeitWann.SelectedDate IsNot Nothing
            ' WirksamkeitWie has three states. Nothing means planned, True means yes and False
            ' means no. MassnahmeWie above only maps to yes or no.
            If AngezeigterDatensatz.WirksamkeitWie Is Nothing Then
                RbnWirksamkeitWieGeplant.Checked = True
            Else
                If AngezeigterDatensatz.WirksamkeitWie Then
                    RbnWirksamkeitWieJa.Checked = True
                Else
                    RbnWirksamkeitWieNein.Checked = True
                End If
            End If
            RisikoFestlegen1.AngezeigtesRisikoWirksamkeit = AngezeigterDatensatz.WirksamkeitRisikoRisiko
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        'Angehängte Bilder und Dokumente anzeigen
        GefaehrdungsBilderAnzeigen()
        GefaehrdungsDokumenteAnzeigen()
        ' Any change events raised while the controls were filled above come before this call, so
        ' the form ends up unchanged with Save and Cancel disabled.
        DatenAendern(False)
    End Sub

#End Region

End Class
