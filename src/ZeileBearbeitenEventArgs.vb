''' <summary>
''' Übergibt einen Grund für die OnBearbeitung der Gefährdungszeile
''' </summary>
Public Class ZeileBearbeitenEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Die geklickte Gefährdungszeile
    ''' </summary>
    Public Property ZeileGeklickt As Object

    ''' <summary>
    ''' Converts ZeileGeklickt implicitly, so reading the property that does not match the stored
    ''' type throws. Nothing stays Nothing.
    ''' </summary>
    Public ReadOnly Property GefaehrdungsZeileGeklickt As GefaehrdungsZeile
        Get
            Return ZeileGeklickt
        End Get
    End Property

    Public ReadOnly Property KatalogZeileGeklickt As KatalogZeile
        Get
            Return ZeileGeklickt
        End Get
    End Property
    ''' <summary>
    ''' Übergibt einen Grund für die OnBearbeitung der Gefährdungszeile
    ''' </summary>
    Public Sub New(zeileGeklickt As Object)
        Call MyBase.New()
        Me.ZeileGeklickt = zeileGeklickt

    End Sub

End Class
