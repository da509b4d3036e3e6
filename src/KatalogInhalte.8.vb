Option Strict Off
Option Explicit On

Partial Public Class KatalogInhalte
    Inherits Basiselement

    ''' <summary>
    ''' Each Description is the column header text; vbCrLf breaks a header onto a second line.
    ''' Members from col02 on number themselves 2 to 7.
    ''' </summary>
    Public Enum ColsKatalog
        <System.ComponentModel.Description("Zeilen")> col00_ZeilenAktion = 0

        <System.ComponentModel.Description("Arbeitsbereich / Anwendungsbereich")> col01_Arbeitsbereich = 1

        <System.ComponentModel.Description("Arbeitsumgebung / " & vbCrLf & "-mittel / -bedingung")> col02_Arbeitsumgebung

        <System.ComponentModel.Description("Teilbereich / Betrachtungs-" & vbCrLf & "gegenstand / Tätigkeit")> col03_Teilbereich

        <System.ComponentModel.Description("Gefährdung / Belastung")> col04_Gefaehrdung
        <System.ComponentModel.Description("Schutzmaßnahmen")> col05_Massnahme
        <System.ComponentModel.Description("Zusatzinformationen")> col06_Zusatzinformationen
        <System.ComponentModel.Description("Redaktioneller Kommentar")> col07_Kommentar

    End Enum

    ''' <summary>
    ''' Widths per column under the same member names as ColsKatalog, so renaming or adding a column
    ''' must change both enums.
    ''' </summary>
    Public Enum ColsKatalogBreiten
        col00_ZeilenAktion = 61
        col01_Arbeitsbereich = 160
        col02_Arbeitsumgebung = 160
        col03_Teilbereich = 160
        col04_Gefaehrdung = 368
        col05_Massnahme = 365
        col06_Zusatzinformationen = 196
        col07_Kommentar = 196
    End Enum

    ''' <summary>
    ''' Description holds the text shown for each empty-list state; AllesOK shows only "-".
    ''' </summary>
    Private Enum LeerZustand
        <System.ComponentModel.Description("-")> AllesOK
        <System.ComponentModel.Description("In dieser Beurteilung sind noch keine Inhalte erfasst." & vbCrLf & vbCrLf & "Klicken Sie HIER um eine erste Zeile zu erstellen." & vbCrLf & vbCrLf & "Weitere Zeilen können über [ Beurteilung > Inhalt > ...] erstellt werden.")> AllesLeer
        <System.ComponentModel.Description("Es sind keine Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & vbCrLf & "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")> AllesLeerGefiltert
        <System.ComponentModel.Description("Es sind keine gewählten Zeilen vorhanden." & vbCrLf & vbCrLf & "Klicken Sie HIER um alle Zeilen anzuzeigen.")> GewaehltLeer
        <System.ComponentModel.Description("Es sind keine gewählten Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & "Evtl. finden Sie die gesuchten Informationen auf der Kopfzeile." & vbCrLf & vbCrLf & "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")> GewaehltLeerGefiltert
    End Enum

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub TlpInhalt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        NLogger.Log.Trace("")
        HorizontalScrollen()
        VerticalScrollen()
        Sbar.Select()
    End Sub

    Private Sub ZeilenSchnellfilter1_SchnellfilterGeaendert()
        ' Index 0 is the "(alle)" entry that the quick filter always adds first, so this is true
        ' only for "show all".
        AlleZeilenAngezeigt = (0 = ZeilenSchnellfilter1.SelectedIndex)
        ' Saves the choice so the filter restores it on the next start; "(alle)" stores -1.
        ConfigurationManager.ZeilenAnzeigenMarkierung = ZeilenSchnellfilter1.SelectedValue
        ZeilenAnzeigen(-2)
        ' The row set changed, so the bar and the stored position both go back to 0 before
        ' VerticalScrollen runs.
        Sbar.Value = 0
        LastVerticalScrollPostion = 0
        VerticalScrollen()
    End Sub

    Private Sub ZeilenSchnellfilter1_AngezeigteZeilenGeaendert()
        LeerAktion()
    End Sub

    Private Sub ResizeNachSchnellfilterGeaendert()
        ' Skipped while hidden or before initialisation.
        If Me.Visible = True And IstInitialisiert Then
            AlleZeilenAngezeigt = (0 = ZeilenSchnellfilter1.SelectedIndex)
            SpaltenAnzeigeUmstellen()
        End If
    End Sub

End Class
