''' <summary>
''' A user control that shows a grid of risk buttons, named by a column letter A–E and a row digit
''' 1–5 (for example "C4"), and lets the user pick or unpick one cell. Initialisieren fills the
''' header labels and cell colours from the matrix chosen by the current company's sector and wires
''' each found cell button to RisikoSetzen. A click looks up that button's Risiko in the current
''' assessment's matrix, highlights it through RisikoAnzeigen and raises RisikoGeaendert. _Loading
''' blocks clicks until initialisation ends and while RisikoAnzeigen redraws.
''' </summary>
Public Class BeurteilungszeileRisikoFestlegenMatrix
    Inherits Basiselement

#Region "Felder, Eigenschaften, Events"
    Public Event RisikoGeaendert(sender As Object, e As BeurteilungszeileRisikoFestlegenEinfach.RisikoGeaendertEventArgs)
    ''' <summary>
    ''' Starts True, so clicks that arrive before Initialisieren has finished are ignored.
    ''' RisikoAnzeigen sets it again for the length of its redraw.
    ''' </summary>
    Private _Loading As Boolean = True
    ''' <summary>
    ''' Holds the risk that RisikoAnzeigen last displayed. RisikoSetzen compares against its Wert,
    ''' so a second click on the same cell unselects it.
    ''' </summary>
    Private ZuletztGesetzesRisiko As New Risiko
    Private RisikoToolTip As New ToolTip()
#End Region

#Region "Konstruktor und Initialisierung"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Initialisieren()
    End Sub

    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        ' _Loading is cleared only after the handlers and the matrix labels are in place.
        Init()
        AddHandlers()
        RisikomatrixNachBrancheAnzeigen()

        _Loading = False
    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        'geht durch alle Buttons der Matrix und verknüpft sie mit der Funktion RisikoSetzen
        For Each CStufe As Char In "ABCDE".ToCharArray
            For Each RStufe As Char In "12345".ToCharArray
                Try
                    ' Find searches nested containers too. The exact type comparison skips
                    ' controls derived from Button.
                    Dim btn As Control = Me.Controls.Find(CStufe & RStufe, True).FirstOrDefault
                    If btn IsNot Nothing AndAlso btn.GetType = GetType(Button) Then
                        AddHandler btn.Click, AddressOf RisikoSetzen
                    End If
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                End Try
            Next
        Next
    End Sub
#End Region

#Region "Risiko setzen/anzeigen etc."
    'Junction für die "Nicht beurteilt"-Schaltfläche
    Friend Sub RisikoNichtBewertetSetzen(sender As Object, e As EventArgs)
        If Not _Loading Then
            ' Asks the matrix for key "0", which RisikoAnzeigen shows as "-" in the coordinate
            ' label. Unlike RisikoSetzen, there is no comparison with the last risk, so this
            ' always sets rather than toggles.
            Dim nRisk As Risiko = AktuelleBeurteilung.Matrix.RisikoErmitteln("0")
            RisikoAnzeigen(nRisk)

            'Gesetztes Risiko weiterleiten
            RaiseEvent RisikoGeaendert(Me, New BeurteilungszeileRisikoFestlegenEinfach.RisikoGeaendertEventArgs(nRisk))
        End If
    End Sub

    'Events, die einem bestimmten Risiko entsprechen, werden hier jeweils auf die allgemeine Set-Funktion weitergegeben:
    Friend Sub RisikoGeringSetzen(sender As Object, e As EventArgs)
        ' The Gering, Mittel and Hoch handlers do nothing beyond forwarding, so every cell click
        ' ends in the same lookup.
        RisikoSetzen(sender, e)
    End Sub

    Friend Sub RisikoMittelSetzen(sender As Object, e As EventArgs)
        RisikoSetzen(sender, e)
    End Sub

    Friend Sub RisikoHochSetzen(sender As Object, e As EventArgs)
        RisikoSetzen(sender, e)
    End Sub

    Friend Sub RisikoSetzen(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")
        Try

            If _Loading Then Return

            ' The button's Name is the matrix key; clicking button "B3" looks up "B3". A sender
            ' that is not a Button makes CType throw, which ends in the error dialog below.
            Dim nRisk As Risiko = AktuelleBeurteilung.Matrix.RisikoErmitteln(CType(sender, Button).Name)

            ' Example: "B3" is shown and B3 is clicked again. The Wert values match, so
            ' RisikoNichtBewertet is shown and raised instead, clearing the selection.
            If nRisk.Wert = ZuletztGesetzesRisiko.Wert Then nRisk = Risiko.RisikoNichtBewertet

            RisikoAnzeigen(nRisk)

            'Gesetztes Risiko weiterleiten
            RaiseEvent RisikoGeaendert(Me, New BeurteilungszeileRisikoFestlegenEinfach.RisikoGeaendertEventArgs(nRisk))
        Catch ex As Exception
            NLogger.Log.Error(ex)
            GefBU_ALLEVAN.AuswahlDialog.SingleUse("Fehler beim Setzen des Risikos in der Matrix: " & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
            Exit Sub
        End Try
    End Sub

    'Zustandsänderung aller Elemente je nach Risiko: 
    Friend Sub RisikoAnzeigen(risk As Risiko)
        NLogger.Log.Trace("")
        Try
            ' Set during the redraw so that RisikoSetzen ignores clicks. Finally always resets it
            ' to False, whatever its value was before.
            _Loading = True

            'einzelnes Risiko aufheben:
            For Each ctrl As Control In GetAllControls()
                If ctrl.GetType = GetType(Button) Then
                    DirectCast(ctrl, Button).Font = New System.Drawing.Font(DirectCast(ctrl, Button).Font, FontStyle.Regular)

                    RisikoToolTip.SetToolTip(DirectCast(ctrl, Button), CType(ctrl, Button).Name & " - klicken um auszuwählen")

                    'Ausgewählten Button hervorheben (fett und unterstrichen) und Tooltip anpassen:
                    If risk IsNot Nothing AndAlso ctrl.Name = risk.Wert Then
                        DirectCast(ctrl, Button).Font = New System.Drawing.Font(DirectCast(ctrl, Button).Font, FontStyle.Bold Or FontStyle.Underline)
                        RisikoToolTip.SetToolTip(DirectCast(ctrl, Button), CType(ctrl, Button).Name & " - klicken um abzuwählen")
                    End If
                End If
            Next

            ' Kept as the reference for the next toggle check in RisikoSetzen.
            ZuletztGesetzesRisiko = risk

            'Risikomasszahl anzeigen
            If AktuellesUnternehmen IsNot Nothing AndAlso AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios Then
                Me.PnlRisikomasszahl.Visible = True
                Me.LblRisikomasszahl.Text = risk.Masszahl
                Me.LblKoordinate.Text = IIf(risk.Wert = "0", "-", risk.Wert)
            Else
                Me.PnlRisikomasszahl.Visible = False
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            GefBU_ALLEVAN.AuswahlDialog.SingleUse("Fehler bei der Anzeige des Risikos in der Matrix: " & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
            Exit Sub
        Finally
            _Loading = False
        End Try
    End Sub
#End Region

#Region "Risikomatrix selbst setzen"
    Friend Sub RisikomatrixNachBrancheAnzeigen()
        NLogger.Log.Trace("")
        Try
            ' The company's sector picks which matrix definition drives the labels and colours. A
            ' missing company falls back to the standard matrix.
            If AktuellesUnternehmen IsNot Nothing AndAlso AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios Then
                Me.PnlRisikomasszahl.Visible = True
                RisikomatrixWieDefiniertAnzeigen(RisikoMatrix.MatrixCode.BuehnenUndStudios)
            Else
                Me.PnlRisikomasszahl.Visible = False
                RisikomatrixWieDefiniertAnzeigen(RisikoMatrix.MatrixCode.Standard)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            'Fehler anzeigen
            AuswahlDialog.SingleUse("Fehler beim Laden der Risiko-Matrix: " & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Die angegebene Matrix aus RisikoMatrixCodes kann in der Oberfläche angezeigt werden.
    ''' </summary>
    ''' <param name="matrixCode">Code der Risikomatrix</param>
    ''' <remarks></remarks>
    Private Sub RisikomatrixWieDefiniertAnzeigen(matrixCode As RisikoMatrix.MatrixCode)
        NLogger.Log.Trace("")
        Try
            'Dem AktuellenUnternehmen anpassen
            Dim Matrix As Matrix = RisikoMatrix.RisikoMatrixen.Where(Function(r) r.Id = matrixCode).FirstOrDefault
            If Matrix IsNot Nothing Then 'Ausgewählte Matrix gefunden:

                'Kopfzeilen ersetzen:
                For Each RStufe As Char In "ABCDE".ToCharArray
                    Try
                        ' Header labels are named "S_A" to "S_E" and take their text from
                        ' Liste_Schweren keyed by the same letter. A missing label or key throws,
                        ' is logged, and the loop goes on with the next letter.
                        DirectCast(Me.Controls.Find("S_" & RStufe, True).FirstOrDefault, Label).Text = Matrix.Liste_Schweren(RStufe)
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                Next

                'Vorspaltennamen ersetzen:
                For Each WStufe As Char In "12345".ToCharArray
                    Try
                        ' Side labels "W_1" to "W_5" are filled the same way from
                        ' Liste_Wahrscheinlichkeiten.
                        DirectCast(Me.Controls.Find("W_" & WStufe, True).FirstOrDefault, Label).Text = Matrix.Liste_Wahrscheinlichkeiten(WStufe)
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                Next

                'Zellen einsetzen:
                For Each Koordinate As String In Matrix.SchwereWahrscheinlichkeit_Risikowert.Keys
                    Try
                        Dim btn As Button = Me.Controls.Find(Koordinate, True).FirstOrDefault
                        ButtonAufRisikoUmstellen(btn, Matrix.RisikoErmitteln(Koordinate))
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                Next
            Else
                NLogger.Log.Warn("Matrix mit Code/Id '" & matrixCode & "' in RisikoMatrixen nicht gefunden!")

                'Kopfzeilen zurücksetzen:
                For Each RStufe As Char In "ABCDE".ToCharArray
                    Try
                        DirectCast(Me.Controls.Find("S_" & RStufe, True).FirstOrDefault, Label).Text = "?"
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                Next

                'Seitenzeilen zurücksetzen:
                For Each WStufe As Char In "12345".ToCharArray
                    Try
                        DirectCast(Me.Controls.Find("W_" & WStufe, True).FirstOrDefault, Label).Text = "?"
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                Next

                'Zellen zurücksetzen:
                For Each CStufe As Char In "ABCDE".ToCharArray
                    For Each RStufe As Char In "12345".ToCharArray
                        Try
                            Dim btn As Button = Me.Controls.Find(CStufe & RStufe, True).FirstOrDefault
                            ' Passing Nothing makes ButtonAufRisikoUmstellen fall into its Catch,
                            ' so each cell shows the not-rated colours and "?".
                            ButtonAufRisikoUmstellen(btn, Nothing)
                        Catch ex As Exception
                            NLogger.Log.Error(ex)
                        End Try
                    Next
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Exit Sub
        End Try
    End Sub

    Private Sub ButtonAufRisikoUmstellen(ByRef btn As Button, risk As Risiko)
        NLogger.Log.Trace("")
        Try
            ' Any failure here, such as a Nothing risk or missing colours, switches to the
            ' not-rated colours and the text "?". The label is lower-cased, so "Hoch" shows as
            ' "hoch".
            btn.BackColor = risk.Farben.Hintergrund
            btn.ForeColor = risk.Farben.Vordergrund
            btn.Text = risk.Bezeichnung.ToLower
        Catch ex As Exception
            NLogger.Log.Error(ex) 'Risiko nicht bekannt? Wahrscheinlich Matrix für Branche. RisikoNichtBewertet setzen
            btn.BackColor = Risiko.RisikoNichtBewertet.Farben.Hintergrund
            btn.ForeColor = Risiko.RisikoNichtBewertet.Farben.Vordergrund
            btn.Text = "?"
        End Try
    End Sub
#End Region


End Class
