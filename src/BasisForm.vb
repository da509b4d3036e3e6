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
        AddHandler Globales.FarbschemaGewechselt, Sub()
                                                      FarbschemaAnwenden()
                                                  End Sub

    End Sub
    ''' <summary>
    ''' Es müssen bereits alle Elemente bestückt sein
    ''' </summary>
    Private Sub FarbschemaAnwenden()


        ' There is no exception handling here, so a failure leaves the constructor.
        Me.BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
        Me.ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund

    End Sub

End Class
