Imports Telerik.WinControls.UI

Partial Public Class BereichBeurteilungen
    Inherits Basiselement

    ''' <summary>
    ''' IstInitialisiert stays private, while IstGeladen can be read and set from outside.
    ''' </summary>
    Private Property IstInitialisiert As Boolean
    Public Property IstGeladen As Boolean
    ''' <summary>
    ''' These lists are Nothing until assigned, so code that reads them before loading must handle
    ''' that case.
    ''' </summary>
    Private Property AngezeigteGefaehrdungsbeurteilungen As List(Of GefaehrdungsBeurteilung)
    Private Property AngezeigteDokumente As List(Of OrganisationsDokument)
    ''' <summary>
    ''' BearbeitungsModus has a public setter, so the editing mode can be changed from outside this
    ''' panel.
    ''' </summary>
    Public Property BearbeitungsModus As Globales.Bearbeitungsmodus

End Class
