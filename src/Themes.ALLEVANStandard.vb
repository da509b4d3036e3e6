Namespace Themes

    ''' <summary>
    ''' Theme-Komponente für das Thema "ALLEVANStandard". Das Themenpaket wird als eingebettete
    ''' Ressource "Themes.ALLEVANStandard.tssp" im Programm gesucht; fehlt es, bleibt das Standardaussehen.
    ''' </summary>
    Public Class ALLEVANStandard
        Inherits Telerik.WinControls.RadThemeComponentBase

        Public Overrides ReadOnly Property ThemeName As String
            Get
                Return "ALLEVANStandard"
            End Get
        End Property

        Public Overrides Sub Load()
            ' Ein fehlendes Paket ist kein Fehler: LoadPackageResource liefert dann nur False.
            Telerik.WinControls.ThemeResolutionService.LoadPackageResource(GetType(ALLEVANStandard).Assembly, "Themes.ALLEVANStandard.tssp")
        End Sub
    End Class

End Namespace
