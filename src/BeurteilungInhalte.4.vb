Partial Public Class BeurteilungInhalte
    Inherits Basiselement

    Private Sub Me_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        NLogger.Log.Trace("")

        Sbar.Top = 0
        Sbar.Height = PnlScrollbarYsbar.Height
        ' Right-aligns the scrollbar so its right edge meets the panel's right edge.
        Sbar.Left = PnlScrollbarYsbar.Width - Sbar.Width

        ' Scrollbar placement always runs; rows, scrolling and zoom wait until setup has finished.
        If IstInitialisiert Then
            'Anzahl der Zeilen ermitteln und einpassen
            ZeilenControlsErzeugen()
            'Basis für vertikales Scrollen ermitteln (Umbruch)
            ZeilenAnzeigen(-1)
            'Scrollen
            HorizontalScrollen()
            VerticalScrollen()
            'Zoom anpassen
            RTFZoomen()
        End If

    End Sub

End Class
