''' <summary>
''' Übergibt einen Grund für die OnNeuAngelegt der Gefährdungszeile
''' </summary>
Public Class ZeileNeuAngelegtEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Die Katalogzeilen Inf-File-IDs der gespeicherten Katalogzeilen
    ''' </summary>
    Public Property KatalogzeilenIds As List(Of Integer)

    ''' <summary>
    ''' optionale Übergebbare Eigenschaft, um die neue Gefährdungszeile auszuwählen
    ''' </summary>
    Public Property ZeileGeklickt As Object = Nothing

    ''' <summary>
    ''' Übergibt einen Grund für die OnNeuAngelegt der Gefährdungszeile
    ''' </summary>
    Public Sub New(katalogzeilenIds As List(Of Integer))
        ' The list is kept as passed and may be Nothing. ZeileGeklickt stays Nothing.
        Call MyBase.New()
        Me.KatalogzeilenIds = katalogzeilenIds
    End Sub

    ''' <summary>
    ''' Übergibt einen Grund für die OnNeuAngelegt der Gefährdungszeile
    ''' </summary>
    Public Sub New(zeileGeklickt As Object)
        ' This constructor always creates an empty list, so handlers never get Nothing for
        ' KatalogzeilenIds from this path.
        Call MyBase.New()
        Me.KatalogzeilenIds = New List(Of Integer)
        Me.ZeileGeklickt = zeileGeklickt
    End Sub

    ''' <summary>
    ''' Übergibt einen Grund für die OnNeuAngelegt der Gefährdungszeile
    ''' </summary>
    Public Sub New(katalogzeilenIds As List(Of Integer), zeileGeklickt As Object)
        Call MyBase.New()
        Me.KatalogzeilenIds = katalogzeilenIds
        Me.ZeileGeklickt = zeileGeklickt
    End Sub

End Class
