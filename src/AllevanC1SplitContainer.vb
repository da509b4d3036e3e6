Public Class AllevanC1SplitContainer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then

            'AddHandler
            AddHandlers()

            'Farbschema anwenden
            FarbschemaAnwenden()

        End If

    End Sub

    Private Sub AddHandlers()
        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden
        AddHandler Me.Disposed, AddressOf HandlerEntfernen
    End Sub

    Private Sub HandlerEntfernen(sender As Object, e As EventArgs)
        ' FarbschemaAnwenden has the event's parameters; a relaxed AddressOf would remove nothing.
        RemoveHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden
    End Sub

    ''' <summary>
    ''' Runs once at construction and on each FarbschemaGewechselt. There is no paint hook, so the
    ''' colours only change at those times.
    ''' </summary>
    Private Sub FarbschemaAnwenden(Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)

        Me.BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
        Me.ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund

    End Sub

End Class
