Partial Public Class BeurteilungszeileErfassen_RTF


    Private Sub GefaehrdungszeileZuruecksetzen()
        Log.Trace("")
        Try
            ' Works on a copy, so the backup stays intact for a further reset.
            AngezeigterDatensatz = SicherungskopieDatensatz.Copy(False)
            GefaehrdungszeileAnzeigen("")
            Statusmeldung.Text = "Ihre Änderungen wurden rückgängig gemacht."
        Catch ex As Exception

            Log.Error(ex)
        End Try
    End Sub

End Class
