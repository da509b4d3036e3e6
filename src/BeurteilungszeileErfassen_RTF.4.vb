Partial Public Class BeurteilungszeileErfassen_RTF


    ''' <summary>
    ''' Rebuilds the document list from the displayed row. Documents marked for deletion stay in
    ''' GefaehrdungsDokumente but are not listed.
    ''' </summary>
    Private Sub GefaehrdungsDokumenteAnzeigen()
        Log.Trace("")
        Try
            LbDokumente.Items.Clear()
            LbDokumente.DisplayMember = "DisplayMember"
            LbDokumente.ValueMember = "ValueMember"
            For Each d As GefaehrdungsDokument In AngezeigterDatensatz.GefaehrdungsDokumente
                If d.LoeschenVorgemerkt = False Then
                    LbDokumente.Items.Add(d)
                End If
            Next

            ' Button states depend on the list content, so this runs after filling.
            DokumenteButtonsUmschalten()
        Catch ex As Exception

            Log.Error(ex)

        End Try
    End Sub

End Class
