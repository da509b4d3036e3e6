Imports System.Windows.Forms

Public Class BasisForm
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Return MyBase.CreateParams
        End Get
    End Property

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If Not Me.DesignMode() Then
            AddHandlers()
            FarbschemaAnwenden()
        End If

    End Sub

    Private Sub AddHandlers()
        ' Each instance re-applies the colours whenever the global scheme changes.
        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden
        AddHandler Me.Disposed, AddressOf HandlerEntfernen

    End Sub

    Private Sub HandlerEntfernen(sender As Object, e As EventArgs)
        ' FarbschemaAnwenden has the event's parameters; a relaxed AddressOf would remove nothing.
        RemoveHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden
    End Sub
    ''' <summary>
    ''' Es müssen bereits alle Elemente bestückt sein
    ''' </summary>
    Private Sub FarbschemaAnwenden(Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)


        ' There is no exception handling here, so a failure leaves the constructor.
        Me.BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
        Me.ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund

    End Sub

End Class
