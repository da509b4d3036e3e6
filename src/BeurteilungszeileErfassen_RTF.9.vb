Partial Public Class BeurteilungszeileErfassen_RTF
    Public Sub GefaehrdungszeileDrucken()
        Log.Trace("")

        ' Saves first so the printout shows the current field values. The dialog opens even when
        ' saving fails or is refused.
        GefaehrdungszeileSpeichern()
        Using d As New DruckdialogBeurteilungszeile(Me.AngezeigterDatensatz)
            d.ShowDialog()
        End Using

        Log.Debug((AngezeigterDatensatz Is Nothing).ToString)

    End Sub
End Class
