Partial Public Class BeurteilungszeileErfassen_RTF

    ''' <summary>
    ''' Rebuilds the image list from the displayed row. Images marked for deletion stay in
    ''' GefaehrdungsBilder but are not listed.
    ''' </summary>
    Private Sub GefaehrdungsBilderAnzeigen()
        Log.Trace("")
        Try
            LbBilder.Items.Clear()
            LbBilder.DisplayMember = "DisplayMember"
            LbBilder.ValueMember = "ValueMember"

            For Each b As GefaehrdungsBild In AngezeigterDatensatz.GefaehrdungsBilder
                If b.LoeschenVorgemerkt = False Then
                    LbBilder.Items.Add(b)
                End If
            Next
            ' Button states depend on the list content, so this runs after filling.
            BilderButtonsUmschalten()
        Catch ex As Exception

            Log.Error(ex)

        End Try
    End Sub
End Class
