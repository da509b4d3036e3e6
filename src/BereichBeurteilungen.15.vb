Option Strict Off
Imports System.ComponentModel
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.UI.Localization
Imports GefBU_ALLEVAN.CodeMaster
Imports Ical.Net
Imports System.Runtime.InteropServices

Partial Public Class BereichBeurteilungen
    Inherits Basiselement


#Region "Enum für die Views"

    ''' <summary>
    ''' The values are 0, 1 and 5, with gaps, so code that stores or casts a state must use these
    ''' numbers, not positions.
    ''' </summary>
    Private Enum LeerZustand
        <Description("-")>
        AllesOK = 0
        ''' <summary>
        ''' This state's Description asks the user to click to create a first assessment.
        ''' </summary>
        <Description("Zu dieser Organisationseinheit sind noch keine Beurteilungen erfasst." & vbNewLine & vbNewLine &
                     "Klicken Sie HIER um einer erste Beurteilung zu erstellen." & vbNewLine & vbNewLine &
                     "Weitere Beurteilungen können über [ Beurteilung > Neue Beurteilung anlegen ] erstellt werden.")>
        AllesLeer = 1
        <Description("In dieser OE sind keine Beurteilungen vorhanden, die auf den eingestellten Filter passen." & vbNewLine & vbNewLine &
                     "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        EingeblendetLeerGefiltert = 5
    End Enum

#End Region

#Region "OE, Organisationseinheiten: Schließen"
    ''' <summary>
    ''' Handlers must take the event args type nested in BereichUnternehmenStammdaten.
    ''' </summary>
    Public Delegate Sub UnternehmenGeschlossenEventHandler(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs)

#End Region

End Class
