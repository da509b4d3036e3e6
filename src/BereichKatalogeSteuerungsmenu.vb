' Catalog-area control menu whose filter button shows, via its text, colour and font, whether the
' platform filter is active. The constructor calls Initialisieren, which runs the setup once: it
' hides the cover-sheet button, moves the contents button into its place and attaches tooltips.
Partial Public Class BereichKatalogeSteuerungsmenu
    Inherits Basiselement


    Dim tt As New ToolTip

    ''' <summary>Gibt zurück ob das Plattformfilter aktiviert ist</summary>
    Public Property FilterAktiv As Boolean
        Get
            ' The state is read back from the button colour, so any other code that turns the
            ' button red also makes this report True.
            Return BtnFilter.ForeColor = Color.Red
        End Get
        Set(value As Boolean)
            If value Then
                BtnFilter.Text = "Filter aktiv"
                BtnFilter.ForeColor = Color.Red
                ' The new font is built from the current font, so only the style changes.
                BtnFilter.Font = New Font(BtnFilter.Font, FontStyle.Bold)
            Else
                BtnFilter.Text = "Filter      "
                BtnFilter.ForeColor = Color.Black
                BtnFilter.Font = New Font(BtnFilter.Font, FontStyle.Regular)
            End If
        End Set
    End Property

    Private Property IstInitialisiert As Boolean = False


    ''' <summary>Wird durch Konstruktor aufgerufen und initialisiert die Komponente im Designer</summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Initialisieren()

    End Sub
    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try
            ' IstInitialisiert becomes True only after every step succeeds, so an exception leaves
            ' it False and a later call runs the setup again.
            If Not IstInitialisiert Then
                Init()
                BtnDeckblatt.Visible = False
                ' The contents button takes over the hidden button's position.
                BtnInhalte.Location = BtnDeckblatt.Location

                tt.SetToolTip(BtnSchliessen, "Liste der Kataloge anzeigen")
                tt.SetToolTip(BtnInhalte, "Inhalte der gewählten Katalogversion anzeigen")

                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")

    End Sub

End Class
