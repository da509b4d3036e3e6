Partial Public Class BeurteilungszeileErfassen_RTF


    ''' <summary>
    ''' Copies the form fields into AngezeigterDatensatz and saves it. On success the backup copy
    ''' used by the reset is refreshed.
    ''' </summary>
    Private Sub GefaehrdungszeileSpeichern()
        Log.Trace("")

        Dim r As ReturnValue

        Dim speichern As Boolean = True
        Try

            ' A Ja/Nein effectiveness result with a check date after today blocks the whole save.
            ' Only the date part is compared, so today itself is accepted.
            If Me.RbnWirksamkeitWieJa.Checked Or Me.RbnWirksamkeitWieNein.Checked Then
                If Me.DtpWirksamkeitWann.SelectedDate Is Nothing = False Then
                    If CDate(Me.DtpWirksamkeitWann.SelectedDate.Value.Date) > Today.Date Then
                        AuswahlDialog.SingleUse("Solange das Datum der Wirksamkeitskontrolle in der Zukunft liegt, kann die Wirksamkeit nicht beurteilt werden, die Kontrolle kann nur 'geplant' sein. ", MsgBoxStyle.Information, "Fehler")
                        speichern = False
                    End If
                End If
            End If


            If speichern = True Then
                AngezeigterDatensatz.Arbeitsbereich = TxtArbeitsbereich.Text
                AngezeigterDatensatz.Arbeitsumgebung = TxtArbeitsumgebung.Text
                AngezeigterDatensatz.Teilbereich = Me.TxtTeilbereich.Text
                AngezeigterDatensatz.Gefaehrdung = Me.RtfGefaehrdung.RichText
                AngezeigterDatensatz.GefaehrdungTEXT = Me.RtfGefaehrdung.NurText
                AngezeigterDatensatz.Schutzmassnahmen = Me.RtfSchutzmassnahmen.RichText
                AngezeigterDatensatz.SchutzmassnahmenTEXT = Me.RtfSchutzmassnahmen.NurText
                AngezeigterDatensatz.Infotexte = Me.RtfInfotexte.RichText
                AngezeigterDatensatz.InfotexteTEXT = Me.RtfInfotexte.NurText
                AngezeigterDatensatz.Kommentar = Me.TxtKommentar.Text
                AngezeigterDatensatz.RisikoRisiko = Me.RisikoFestlegen1.AngezeigtesRisiko
                AngezeigterDatensatz.RisikoBewertungsmethodeCode = Me.RisikoFestlegen1.RisikoBewertungsmethode

                ' Measure and effectiveness fields have their own Try, so a failure here is logged
                ' and the rest of the row is still saved.
                Try
                    AngezeigterDatensatz.MassnahmeWann = Me.DtpMassnahmeWann.SelectedDate
                    ' Without a selection the person reference is cleared; otherwise MassnahmeWer
                    ' takes the selected value.
                    If CboMassnahmeWer.SelectedValue Is Nothing Then
                        AngezeigterDatensatz.MassnahmeWerPersonal = Nothing
                    Else
                        AngezeigterDatensatz.MassnahmeWer = Me.CboMassnahmeWer.SelectedValue
                    End If


                    AngezeigterDatensatz.MassnahmeWie = Me.RbnMassnahmeWieJa.Checked

                Catch ex As Exception
                    Log.Error(ex)
                End Try
                Try
                    AngezeigterDatensatz.WirksamkeitWann = Me.DtpWirksamkeitWann.SelectedDate
                    If CboWirksamkeitWer.SelectedValue Is Nothing Then
                        AngezeigterDatensatz.WirksamkeitWerPersonal = Nothing
                    Else
                        AngezeigterDatensatz.WirksamkeitWer = Me.CboWirksamkeitWer.SelectedValue
                    End If
                    ' WirksamkeitWie has three states: Nothing for "geplant", True for Ja, False
                    ' for Nein.
                    If Me.RbnWirksamkeitWieGeplant.Checked Then
                        AngezeigterDatensatz.WirksamkeitWie = Nothing
                    Else
                        AngezeigterDatensatz.WirksamkeitWie = CType(Me.RbnWirksamkeitWieJa.Checked, Boolean)
                    End If
                    AngezeigterDatensatz.WirksamkeitRisikoRisiko = Me.RisikoFestlegen1.AngezeigtesRisikoWirksamkeit

                Catch ex As Exception
                    Log.Error(ex)
                End Try

                ' Set before the save call, so it is set even when the save fails.
                DatenExternNeuLaden = True
                r = AngezeigterDatensatz.SpeichernInDB(True)
                If r.Success = True Then
                    ' The backup is taken only after a successful save, so a reset returns to the
                    ' last saved state.
                    SicherungskopieDatensatz = AngezeigterDatensatz.Copy(False)
                    ConfigurationManager.LetzteGefaehrdungsZeileId = AngezeigterDatensatz.Id
                Else
                    ' A failed save goes to the outer Catch: an error dialog is shown and
                    ' DatenAendern(False) still runs.
                    Throw New Exception(r.Message)
                End If
                DatenAendern(False)

            End If
        Catch ex As Exception

            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Speichern des Datensatzes: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")

            DatenAendern(False)
        End Try


    End Sub


End Class
