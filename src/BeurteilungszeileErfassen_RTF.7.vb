Partial Public Class BeurteilungszeileErfassen_RTF

#Region "Gefährdungstext formatieren"
    ''' <summary>
    ''' All formatting handlers act on AktiveRichtextbox, which Control_Enter sets. While it is
    ''' Nothing the call throws and is only logged.
    ''' </summary>
    Private Sub AktiveRichtextbox_format_TextFormatierung(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            Dim f As New FontDialog
            With f
                .ShowColor = True
                .Font = AktiveRichtextbox.RTB.SelectionFont
                .Color = AktiveRichtextbox.RTB.SelectionColor
            End With
            ' Check whether dialog box has been closed with OK button
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                AktiveRichtextbox.RTB.SelectionFont = f.Font
                AktiveRichtextbox.RTB.SelectionColor = f.Color
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
    Private Sub AktiveRichtextbox_format_Fett(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            ' When the selection spans several fonts, SelectionFont is Nothing; the toggle then
            ' throws and only the log records it.
            If AktiveRichtextbox.RTB.SelectionFont.Bold Then
                ' Clears only the Bold bit and keeps the others: Bold Or Italic (3) And Not Bold
                ' (1) gives Italic (2).
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style And (Not FontStyle.Bold)))
            Else
                ' Adds Bold to the existing style: Italic (2) Or Bold (1) gives 3.
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style Or FontStyle.Bold))
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
    Private Sub AktiveRichtextbox_format_Kursiv(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            If AktiveRichtextbox.RTB.SelectionFont.Italic Then
                ' Same bit pattern as bold: only Italic is removed or added.
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style And (Not FontStyle.Italic)))
            Else
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style Or FontStyle.Italic))
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
    Private Sub AktiveRichtextbox_format_Unterstrichen(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")

        Try
            If AktiveRichtextbox.RTB.SelectionFont.Underline Then
                ' Same bit pattern as bold: only Underline is removed or added.
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style And (Not FontStyle.Underline)))
            Else
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style Or FontStyle.Underline))
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
    Private Sub AktiveRichtextbox_format_Aufzaehlung(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            ' Toggles the bullet on the selected paragraphs.
            If AktiveRichtextbox.RTB.SelectionBullet Then AktiveRichtextbox.RTB.SelectionBullet = False Else AktiveRichtextbox.RTB.SelectionBullet = True
        Catch ex As Exception

            Log.Error(ex)

        End Try
    End Sub
    Private Sub AktiveRichtextbox_format_Textfarbe(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            Dim f As New ColorDialog
            With f
                .Color = AktiveRichtextbox.RTB.SelectionColor
            End With
            ' Check whether dialog box has been closed with OK button
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                AktiveRichtextbox.RTB.SelectionColor = f.Color
            End If

        Catch ex As Exception

            Log.Error(ex)

        End Try
    End Sub

#End Region

End Class
