Imports Telerik.WinControls.UI.Localization

Namespace RadDockLocalization

    ''' <summary>
    ''' Deutsche Texte für das Docking des Dashboards.
    ''' </summary>
    Public Class Deutsch
        Inherits RadDockLocalizationProvider

        Public Overrides Function GetLocalizedString(id As String) As String
            Select Case id
                Case RadDockStringId.DocumentTabStripCloseButton
                    Return "Dokument schließen"
                Case RadDockStringId.ToolTabStripCloseButton
                    Return "Fenster schließen"
                Case Else
                    ' Unbekannte Texte bleiben wie im Standard.
                    Return MyBase.GetLocalizedString(id)
            End Select
        End Function
    End Class

End Namespace
