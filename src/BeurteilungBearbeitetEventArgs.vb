''' <summary>
''' Carries a BeurteilungsId as event data; the parameterless constructor leaves it at 0.
''' </summary>
Public Class BeurteilungBearbeitetEventArgs
    Inherits EventArgs

    Public Sub New()

    End Sub

    Public Sub New(beurteilungsId As Integer)
        _BeurteilungsId = beurteilungsId
    End Sub

    Public ReadOnly Property BeurteilungsId As Integer
End Class
