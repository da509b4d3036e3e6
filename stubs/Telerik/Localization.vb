' Stand-in for Telerik UI for WinForms (not the real library): texts the dock stand-in shows.
Namespace Telerik.WinControls.UI.Localization

    ''' <summary>Ids of the texts the dock stand-in shows.</summary>
    Public NotInheritable Class RadDockStringId
        Private Sub New()
        End Sub

        ''' <summary>Tool tip of the close glyph on a document tab.</summary>
        Public Const DocumentTabStripCloseButton As String = "DocumentTabStripCloseButton"
        ''' <summary>Tool tip of the close glyph on a tool window tab.</summary>
        Public Const ToolTabStripCloseButton As String = "ToolTabStripCloseButton"
    End Class

    ''' <summary>Gives the dock's texts; replace CurrentProvider with a subclass to translate them.</summary>
    Public Class RadDockLocalizationProvider
        Private Shared _currentProvider As RadDockLocalizationProvider = New RadDockLocalizationProvider()

        Public Shared Property CurrentProvider As RadDockLocalizationProvider
            Get
                Return _currentProvider
            End Get
            Set(value As RadDockLocalizationProvider)
                _currentProvider = If(value, New RadDockLocalizationProvider())
            End Set
        End Property

        Public Overridable Function GetLocalizedString(id As String) As String
            Select Case id
                Case RadDockStringId.DocumentTabStripCloseButton : Return "Close Document"
                Case RadDockStringId.ToolTabStripCloseButton : Return "Close Window"
                Case Else : Return ""
            End Select
        End Function
    End Class

End Namespace
