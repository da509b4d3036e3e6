' A user control's filter button shows whether a filter is active and also stores that state in
' its own look, while a one-time initialization adds tooltips to the navigation buttons. The
' constructor runs the initialization right away, so later calls from outside change nothing.
Option Strict On
Option Explicit On

Public Class BereichBeurteilungenSteuerungsmenu

    Private tt As New ToolTip

#Region "Eigenschaften"
    Public Property FilterAktiv As Boolean
        Get
            ' The state is read back from the button's colour, so setting BtnFilter.ForeColor
            ' anywhere else also changes what FilterAktiv reports.
            Return BtnFilter.ForeColor = Color.Red
        End Get
        Set(value As Boolean)
            If value Then
                BtnFilter.Text = "Filter aktiv"
                BtnFilter.ForeColor = Color.Red
                BtnFilter.Font = New Font(Me.BtnFilter.Font, FontStyle.Bold)
            Else
                BtnFilter.Text = "Filter      "
                BtnFilter.ForeColor = Color.Black
                BtnFilter.Font = New Font(Me.BtnFilter.Font, FontStyle.Regular)
            End If
        End Set
    End Property
    Private Property IstInitialisiert As Boolean = False
#End Region

#Region "Initialisieren"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Initialisieren()
    End Sub

    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try
            ' If Init or a tooltip call throws, the flag stays False and the next call tries the
            ' whole setup again.
            If IstInitialisiert Then Exit Sub

            Init()

            tt.SetToolTip(BtnSchliessen, "Liste der Beurteilungen anzeigen")
            tt.SetToolTip(BtnKopfzeile, "Kopfzeile der gewählten Beurteilung anzeigen")
            tt.SetToolTip(BtnInhalte, "Inhalte der gewählten Beurteilung anzeigen")
            tt.SetToolTip(BtnDokumente, "Liste der Dokumente, die dieser Organisationseinheit zugeordnet sind, anzeigen")

            IstInitialisiert = True
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")
    End Sub
#End Region

End Class
