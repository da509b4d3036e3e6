''' <summary>
''' Zeigt die senkrechte Bildlaufleiste einer mehrzeiligen Textbox nur, solange ihr Text nicht hineinpasst.
''' </summary>
Public Class TextBoxScollbar

    Private WithEvents Tb As TextBox

    Public Sub New(tb As TextBox)
        Me.Tb = tb
        BildlaufleisteAnpassen()
    End Sub

    Private Sub BildlaufleisteAnpassen() Handles Tb.TextChanged, Tb.SizeChanged, Tb.FontChanged
        Dim groesse As Size = TextRenderer.MeasureText(Tb.Text, Tb.Font, New Size(Tb.ClientSize.Width, Integer.MaxValue), TextFormatFlags.WordBreak Or TextFormatFlags.TextBoxControl)
        Dim benoetigt As ScrollBars = If(groesse.Height > Tb.ClientSize.Height, ScrollBars.Vertical, ScrollBars.None)
        If Tb.ScrollBars <> benoetigt Then Tb.ScrollBars = benoetigt
    End Sub

End Class
