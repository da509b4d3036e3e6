Imports System.Data.SqlClient
Imports GefBu_ALLEVAN.GefaehrdungsBeurteilung
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Telerik.WinControls.UI
Partial Public Class BereichBeurteilungen
    Inherits Basiselement

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Keiner for both type and action means nothing is held for pasting.
    ''' </summary>
    Private ZuKopierendeElementeTyp As Globales.KopierElementTyp = Globales.KopierElementTyp.Keiner
    Private ZuKopierendeElemente As New List(Of Object)
    Private Kopieraktion As Globales.KopierAktionsTyp = Globales.KopierAktionsTyp.Keiner

    ''' <summary>
    ''' Each dialog is created once with the panel and reused every time it opens.
    ''' </summary>
    Private ZoomDialog As New BeurteilungInhalteZoom
    Private AnsichtDialog As New InhalteAnsicht
    Private FilterDialog As New BeurteilungInhalteFilter

    Public Sub New()
        IstInitialisiert = False
        IstGeladen = False
        ' The lists exist before InitializeComponent runs, so anything it triggers finds empty
        ' lists rather than Nothing.
        AngezeigteGefaehrdungsbeurteilungen = New List(Of GefaehrdungsBeurteilung)
        AngezeigteDokumente = New List(Of OrganisationsDokument)
        BearbeitungsModus = Globales.Bearbeitungsmodus.Keiner
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
