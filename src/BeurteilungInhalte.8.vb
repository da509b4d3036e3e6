Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports GefBU_ALLEVAN.My.Resources
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class BeurteilungInhalte
    Inherits Basiselement

#Region "Objekte"

    ''' <summary>
    ''' Values are column indices. Each Description is the heading text, and vbCrLf splits a heading
    ''' onto two lines.
    ''' </summary>
    Public Enum Cols
        <Description("Zeilen")>
        col00_ZeilenAktion = 0
        <Description("Arbeitsbereich / Anwendungsbereich")>
        col01_Arbeitsbereich = 1
        <Description("Arbeitsumgebung / " & vbCrLf & "-mittel / -bedingung")>
        col02_Arbeitsumgebung = 2
        <Description("Teilbereich / Betrachtungs-" & vbCrLf & "gegenstand / Tätigkeit")>
        col03_Teilbereich = 3
        <Description("Gefährdung / Belastung")>
        col04_Gefaehrdung = 4
        <Description("Anhänge")>
        col05_Anhaenge = 5
        <Description("Risiko")>
        col06_Risiko = 6
        <Description("Schutzmaßnahmen")>
        col07_Massnahme = 7
        <Description("Durchführung der Maßnahmen")>
        col08_MassnahmeWerWannWie = 8
        <Description("Wirksamkeitskontrolle")>
        col09_WirksamkeitWerWannWie = 9
        <Description("Kommentar")>
        col10_Kommentar = 10
    End Enum

    ''' <summary>
    ''' Each width belongs to the Cols member of the same name. Together they add up to 1876.
    ''' </summary>
    Public Enum ColsBreiten
        col00_ZeilenAktion = 61
        col01_Arbeitsbereich = 160
        col02_Arbeitsumgebung = 160
        col03_Teilbereich = 160
        col04_Gefaehrdung = 368
        col05_Anhaenge = 40
        col06_Risiko = 70
        col07_Massnahme = 365
        col08_MassnahmeWerWannWie = 196
        col09_WirksamkeitWerWannWie = 196
        col10_Kommentar = 100
    End Enum

    ''' <summary>
    ''' This is a reduced column set with its own numbering: Massnahme is 5 and Kommentar is 6 here,
    ''' so values do not match Cols.
    ''' </summary>
    Public Enum ColsRedaktion
        <Description("Zeilen")>
        col00_ZeilenAktion = 0
        <Description("Arbeitsbereich / Anwendungsbereich")>
        col01_Arbeitsbereich = 1
        <Description("Arbeitsumgebung / " & vbCrLf & "-mittel / -bedingung")>
        col02_Arbeitsumgebung = 2
        <Description("Teilbereich / Betrachtungs-" & vbCrLf & "gegenstand / Tätigkeit")>
        col03_Teilbereich = 3
        <Description("Gefährdung / Belastung")>
        col04_Gefaehrdung = 4
        <Description("Schutzmaßnahmen")>
        col07_Massnahme = 5
        <Description("Kommentar")>
        col10_Kommentar = 6
    End Enum

    ''' <summary>
    ''' Each Description is the message shown for that state. AllesOK only carries a placeholder.
    ''' </summary>
    Private Enum LeerZustand
        <Description("-")>
        AllesOK
        <Description("In dieser Beurteilung sind noch keine Inhalte erfasst." & vbCrLf & vbCrLf & "Klicken Sie HIER um eine erste Zeile zu erstellen." & vbCrLf & vbCrLf & "Weitere Zeilen können über [ Beurteilung > Inhalt > ...] erstellt werden.")>
        AllesLeer
        <Description("Es sind keine Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & vbCrLf & "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        AllesLeerGefiltert
        <Description("Es sind keine gewählten Zeilen vorhanden." & vbCrLf & vbCrLf & "Klicken Sie HIER um alle Zeilen anzuzeigen.")>
        GewaehltLeer
        <Description("Es sind keine gewählten Zeilen vorhanden, die auf den eingestellten Filter passen." & vbCrLf & "Evtl. finden Sie die gesuchten Informationen auf der Kopfzeile." & vbCrLf & vbCrLf & "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        GewaehltLeerGefiltert
    End Enum

#End Region

#Region "Zellen Events"

    Protected Friend Sub Zelle_MouseWheel(sender As Object, e As MouseEventArgs)
        NLogger.Log.Trace("")
        Try

            ' A negative Delta means scrolling down. Each notch moves one SmallChange, clamped to
            ' Minimum..Maximum.
            If e.Delta < 0 Then
                If (Sbar.Value + Sbar.SmallChange) > Sbar.Maximum Then
                    Sbar.Value = Sbar.Maximum
                Else
                    Sbar.Value += Sbar.SmallChange
                End If
            Else
                If (Sbar.Value - Sbar.SmallChange) < Sbar.Minimum Then
                    Sbar.Value = Sbar.Minimum
                Else
                    Sbar.Value -= Sbar.SmallChange
                End If
            End If

            ' Setting Value in code does not raise Scroll, so the handler is called directly to
            ' redraw the rows.
            If Not e.Delta = 0 Then
                Sbar_Scroll(Me, New ScrollEventArgs(ScrollEventType.ThumbTrack, Sbar.Value, ScrollOrientation.VerticalScroll))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub Sbar_MouseWheel(sender As Object, e As MouseEventArgs) Handles Sbar.MouseWheel
        NLogger.Log.Trace("")
    End Sub

    Private Sub Sbar_Scroll(sender As Object, e As ScrollEventArgs) Handles Sbar.Scroll
        NLogger.Log.Trace("")
        Dim anzahlZeilenGefiltert As Integer = AnzuzeigendeZeilen.Count
        Dim anzahlDarstellbar As Integer = AnzahlDarstellbarerZeilen

        If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then
            LastVerticalScrollPostion = e.NewValue
            ' Turns the pixel offset into the first row to show. For example, NewValue 250 with
            ' Zeilenhoehe 100 gives Ceiling(2.5) = 3.
            Dim dargestellteZeilen As Integer = CInt(Math.Ceiling(e.NewValue / Zeilenhoehe))

            ' An index past the last visible row leaves the current display unchanged.
            If dargestellteZeilen < AnzuzeigendeZeilen.Count Then
                ZeilenAnzeigen(dargestellteZeilen)
            End If
        End If

        HorizontalScrollen()

        RTFZoomen()
    End Sub

    Private Sub ColsContainer_MouseWheel(sender As Object, e As MouseEventArgs) Handles ColsContainer.MouseWheel
        NLogger.Log.Trace("")
        ' Invokes the scrollbar's non-public OnMouseWheel, so the wheel over the column area
        ' scrolls the rows as if it were over the scrollbar. Marking the event handled keeps the
        ' container from scrolling itself as well.
        Dim method As MethodInfo = Sbar.[GetType]().GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance)
        method.Invoke(Sbar, New Object() {e})
        DirectCast(e, HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub PnlInhaltScrollbarXauto_Scroll(sender As Object, e As ScrollEventArgs) Handles PnlScrollbarX.Scroll
        NLogger.Log.Trace("")
        Try
            If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
                LastHorizontalScrollPostion = e.NewValue
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    <DebuggerStepThrough>
    Private Sub TlpInhalt_GotFocus(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")

        HorizontalScrollen()
        VerticalScrollen()

        ' Moves focus to the scrollbar so that it receives the wheel input.
        Sbar.Select()

    End Sub

#End Region

#Region "Zeilen Objekte"

#End Region

End Class
