''' <summary>
''' Bundles background, foreground and border colours with a font style for one display state as
''' public fields; the empty constructor leaves the colours at Color.Empty and the style Regular.
''' </summary>
Public Class Farbkombination

    Public Hintergrund As Color
    Public Vordergrund As Color
    Public Rahmen As Color
    Public Schriftformat As FontStyle = FontStyle.Regular
    Public Sub New()

    End Sub

    Public Sub New(ByVal hintergrund As Color, ByVal vordergrund As Color, ByVal rahmen As Color, ByVal schriftformat As FontStyle)
        Me.Hintergrund = hintergrund
        Me.Vordergrund = vordergrund
        Me.Rahmen = rahmen
        Me.Schriftformat = schriftformat
    End Sub
End Class
