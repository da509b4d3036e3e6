Partial Public Class BeurteilungszeileErfassen_RTF


    ''' <summary>
    ''' Enables one formatting toolbar, plus KI buttons where they exist, for the rich text box that
    ''' got focus. If the form is not writable, everything is disabled.
    ''' </summary>
    Private Sub Control_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Cleared first, so AktiveRichtextbox stays Nothing unless sender is one of the three
            ' boxes. An AllevanRichTextbox with another name leaves the button states unchanged.
            AktiveRichtextbox = Nothing
            Dim ausschalten As Boolean = True
            If IstBeschreibbar Then
                If TypeOf sender Is AllevanRichTextbox Then
                    ausschalten = False
                    Select Case CType(sender, AllevanRichTextbox).Name
                        Case RtfGefaehrdung.Name
                            AktiveRichtextbox = RtfGefaehrdung
                            TsFormatierungGefaehrdung.Enabled = True
                            TsFormatierungInfotexte.Enabled = False
                            TsFormatierungSchutzmassnahmen.Enabled = False
                            BtnKiSucheGefaehrdung.Enabled = True
                            BtnKiSucheSchutzmassnahmen.Enabled = False
                            BtnKiChatGefaehrdung.Enabled = True
                            BtnKiChatSchutzmassnahmen.Enabled = False
                        ' Infotexte gets its own toolbar but no KI search or chat.
                        Case RtfInfotexte.Name
                            AktiveRichtextbox = RtfInfotexte
                            TsFormatierungGefaehrdung.Enabled = False
                            TsFormatierungInfotexte.Enabled = True
                            TsFormatierungSchutzmassnahmen.Enabled = False
                            BtnKiSucheGefaehrdung.Enabled = False
                            BtnKiSucheSchutzmassnahmen.Enabled = False
                            BtnKiChatGefaehrdung.Enabled = False
                            BtnKiChatSchutzmassnahmen.Enabled = False
                        Case RtfSchutzmassnahmen.Name
                            AktiveRichtextbox = RtfSchutzmassnahmen
                            TsFormatierungGefaehrdung.Enabled = False
                            TsFormatierungInfotexte.Enabled = False
                            TsFormatierungSchutzmassnahmen.Enabled = True
                            BtnKiSucheGefaehrdung.Enabled = False
                            BtnKiSucheSchutzmassnahmen.Enabled = True
                            BtnKiChatGefaehrdung.Enabled = False
                            BtnKiChatSchutzmassnahmen.Enabled = True
                    End Select
                ElseIf Not sender.Equals(TsFormatierungGefaehrdung) And Not sender.Equals(TsFormatierungInfotexte) And Not sender.Equals(TsFormatierungSchutzmassnahmen) Then
                    ausschalten = True
                End If
            Else
                ausschalten = True
            End If

            If ausschalten Then
                TsFormatierungGefaehrdung.Enabled = False
                TsFormatierungInfotexte.Enabled = False
                TsFormatierungSchutzmassnahmen.Enabled = False
                BtnKiSucheGefaehrdung.Enabled = False
                BtnKiSucheSchutzmassnahmen.Enabled = False
                BtnKiChatGefaehrdung.Enabled = False
                BtnKiChatSchutzmassnahmen.Enabled = False
            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub
End Class
