Partial Public Class BeurteilungszeileErfassen_RTF

    ''' <summary>
    ''' Shows up to three bookmark markers for the row and a marker for the last saved row.
    ''' </summary>
    Public Sub LesezeichenAnzeigen()
        Log.Trace("")
        Try
            Dim c As Integer = 0

            ' Each marker is hidden with width 0, so only types present on the row become visible
            ' below.
            AllevanLesezeichenSymbol1.Farbe = AngewendetesFarbschema.TabellenKopf.Hintergrund
            AllevanLesezeichenSymbol1.Width = 0
            AllevanLesezeichenSymbol2.Farbe = AngewendetesFarbschema.TabellenKopf.Hintergrund
            AllevanLesezeichenSymbol2.Width = 0
            AllevanLesezeichenSymbol3.Farbe = AngewendetesFarbschema.TabellenKopf.Hintergrund
            AllevanLesezeichenSymbol3.Width = 0
            ' Requires at least three entries in BenutzerLesezeichenTypen. Fewer throw, and the
            ' rest of the method is skipped. Tag holds the type Id compared in the loop.
            AllevanLesezeichenSymbol1.Tag = BenutzerLesezeichenTypen(0).Id
            AllevanLesezeichenSymbol1.Farbe = BenutzerLesezeichenTypen(0).Farbe
            AllevanLesezeichenSymbol1.Bezeichnung = BenutzerLesezeichenTypen(0).Bezeichnung
            AllevanLesezeichenSymbol2.Tag = BenutzerLesezeichenTypen(1).Id
            AllevanLesezeichenSymbol2.Farbe = BenutzerLesezeichenTypen(1).Farbe
            AllevanLesezeichenSymbol2.Bezeichnung = BenutzerLesezeichenTypen(1).Bezeichnung
            AllevanLesezeichenSymbol3.Tag = BenutzerLesezeichenTypen(2).Id
            AllevanLesezeichenSymbol3.Farbe = BenutzerLesezeichenTypen(2).Farbe
            AllevanLesezeichenSymbol3.Bezeichnung = BenutzerLesezeichenTypen(2).Bezeichnung

            ' Layout is suspended so the width changes cause a single layout pass.
            PnlLesezeichen.SuspendLayout()
            ' c counts matching bookmarks. Two bookmarks of one type count twice but still show
            ' one marker.
            For Each bzz As GefaehrdungsZeileLesezeichen In AngezeigterDatensatz.Lesezeichen
                If bzz.LesezeichenTypId = AllevanLesezeichenSymbol1.Tag Then
                    c += 1
                    AllevanLesezeichenSymbol1.Bezeichnung = BenutzerLesezeichenTypen.Find(Function(x) x.Id = bzz.LesezeichenTypId).Bezeichnung
                    AllevanLesezeichenSymbol1.Farbe = BenutzerLesezeichenTypen.Find(Function(x) x.Id = bzz.LesezeichenTypId).Farbe
                    AllevanLesezeichenSymbol1.Width = 10
                End If
                If bzz.LesezeichenTypId = AllevanLesezeichenSymbol2.Tag Then
                    c += 1
                    AllevanLesezeichenSymbol2.Bezeichnung = BenutzerLesezeichenTypen.Find(Function(x) x.Id = bzz.LesezeichenTypId).Bezeichnung
                    AllevanLesezeichenSymbol2.Farbe = BenutzerLesezeichenTypen.Find(Function(x) x.Id = bzz.LesezeichenTypId).Farbe
                    AllevanLesezeichenSymbol2.Width = 10
                End If
                If bzz.LesezeichenTypId = AllevanLesezeichenSymbol3.Tag Then
                    c += 1
                    AllevanLesezeichenSymbol3.Bezeichnung = BenutzerLesezeichenTypen.Find(Function(x) x.Id = bzz.LesezeichenTypId).Bezeichnung
                    AllevanLesezeichenSymbol3.Farbe = BenutzerLesezeichenTypen.Find(Function(x) x.Id = bzz.LesezeichenTypId).Farbe
                    AllevanLesezeichenSymbol3.Width = 10
                End If
            Next
            PnlLesezeichen.ResumeLayout()

            ' Highlighted when this row is the one GefaehrdungszeileSpeichern stored as the last
            ' saved.
            If AngezeigterDatensatz.Id = ConfigurationManager.LetzteGefaehrdungsZeileId Then
                AllevanLesezeichenSymbolLetzteBearbeitung.Farbe = Farbschema.TORRITORBlau
            Else
                AllevanLesezeichenSymbolLetzteBearbeitung.Farbe = AngewendetesFarbschema.TabellenKopf.Hintergrund
            End If

            ' With at least one bookmark, the last-edit marker is hidden unless this row was the
            ' last saved. Its width is never made non-zero here.
            If c = 0 Then
                AllevanLesezeichenSymbolLetzteBearbeitung.MitNull = True
            Else
                AllevanLesezeichenSymbolLetzteBearbeitung.MitNull = False
                If AngezeigterDatensatz.Id <> ConfigurationManager.LetzteGefaehrdungsZeileId Then
                    AllevanLesezeichenSymbolLetzteBearbeitung.Width = 0
                End If
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
End Class
