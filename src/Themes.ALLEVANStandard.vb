Namespace Themes

    ''' <summary>
    ''' Theme-Komponente für das Thema "ALLEVANStandard". Beim Programmstart wird das Themenpaket
    ''' "Themes.ALLEVANStandard.tssp" in der Assembly dieser Klasse gesucht; fehlt es, bleibt das
    ''' Standardaussehen (LoadPackageResource liefert dann nur False).
    ''' </summary>
    Public Class ALLEVANStandard
        Inherits Telerik.WinControls.RadThemeComponentBase

        Public Overrides ReadOnly Property ThemeName As String
            Get
                Return "ALLEVANStandard"
            End Get
        End Property
    End Class

End Namespace
