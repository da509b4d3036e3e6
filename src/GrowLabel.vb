''' <summary>
''' Label, das seinen Text umbricht und in der Höhe mitwächst (Aufrufer richten sich nach .Height).
''' </summary>
Public Class GrowLabel
    Inherits Label

    Public Sub New()
        MyBase.AutoSize = False
    End Sub

    Private Sub HoeheAnpassen()
        ' Bei AutoSize übernimmt das Label die Größe selbst.
        If AutoSize OrElse Width <= 0 Then Return
        Dim breite As Integer = Width - Padding.Horizontal
        Dim groesse As Size = TextRenderer.MeasureText(Text, Font, New Size(breite, Integer.MaxValue), TextFormatFlags.WordBreak)
        Height = groesse.Height + Padding.Vertical
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        HoeheAnpassen()
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        HoeheAnpassen()
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        HoeheAnpassen()
    End Sub

End Class
