Imports Telerik.WinControls.UI

Partial Public Class BereichDashboardDashboard
    Inherits Basiselement

#Region "Eigenschaften"

    ''' <summary>
    ''' Handlers receive the GefaehrdungsZeile to show, plus the Organisationseinheit to show it
    ''' for.
    ''' </summary>
    Public Delegate Sub GefaehrdungsZeileSollAngezeigtwerdenEventHandler(GefaehrdungsZeile As GefaehrdungsZeile, Orgeinheit As Organisationseinheit)

#End Region

End Class
