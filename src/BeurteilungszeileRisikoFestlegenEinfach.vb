' Lets the user pick one of four risk levels (not rated, low, medium, high) by clicking either a
' radio button or its matching picture box. Each click passes a code from "0" to "3" to
' RisikoSetzen, which resolves it through the current assessment's matrix, shows the result and
' raises RisikoGeaendert. The shared _Loading flag blocks that path during construction and while
' RisikoAnzeigen changes the buttons itself. Initialisieren must run Init, then AddHandlers, then
' clear the flag.
Option Strict On
Option Explicit On
Option Infer Off

Public Class BeurteilungszeileRisikoFestlegenEinfach
    Inherits Basiselement

    ''' <summary>
    ''' Starts True so that clicks during construction neither resolve a risk nor raise
    ''' RisikoGeaendert; RisikoAnzeigen also sets it while it changes Checked states.
    ''' </summary>
    Private _Loading As Boolean = True

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Initialisieren()

    End Sub

    Public Overloads Sub Initialisieren()

        NLogger.Log.Trace("")

        Init()

        AddHandlers()

        ' Cleared only after the handlers are attached, so nothing done in Init can trigger the
        ' lookup or the event.
        _Loading = False

    End Sub

    Private Sub AddHandlers()

        NLogger.Log.Trace("")

        ' Each level is wired to both its radio button and its picture box, so clicking either one
        ' reaches the same setter.
        AddHandler Me.RbRisikoNichtBewertet.Click, Sub() RisikoNichtBewertetSetzen()
        AddHandler Me.PbRisikoNichtBewertet.Click, Sub() RisikoNichtBewertetSetzen()

        AddHandler Me.RbRisikoGering.Click, Sub() RisikoGeringSetzen()
        AddHandler Me.PbRisikoGering.Click, Sub() RisikoGeringSetzen()

        AddHandler Me.RbRisikoMittel.Click, Sub() RisikoMittelSetzen()
        AddHandler Me.PbRisikoMittel.Click, Sub() RisikoMittelSetzen()

        AddHandler Me.RbRisikoHoch.Click, Sub() RisikoHochSetzen()
        AddHandler Me.PbRisikoHoch.Click, Sub() RisikoHochSetzen()

    End Sub

    Friend Sub RisikoNichtBewertetSetzen()
        ' The code is passed as text to the matrix lookup, and Select then moves focus to the
        ' matching radio button.
        RisikoSetzen("0")
        Me.RbRisikoNichtBewertet.Select()
    End Sub

    Friend Sub RisikoGeringSetzen()
        RisikoSetzen("1")
        Me.RbRisikoGering.Select()
    End Sub

    Friend Sub RisikoMittelSetzen()
        RisikoSetzen("2")
        Me.RbRisikoMittel.Select()
    End Sub

    Friend Sub RisikoHochSetzen()
        RisikoSetzen("3")
        Me.RbRisikoHoch.Select()
    End Sub

    Friend Sub RisikoSetzen(ByVal risiko As String)

        Try
            ' Skipped while loading, so a Checked change made by RisikoAnzeigen cannot re-enter
            ' here and raise the event a second time.
            If Not _Loading Then
                Dim risk As Risiko = AktuelleBeurteilung.Matrix.RisikoErmitteln(risiko)
                RisikoAnzeigen(risk)
                ' Subscribers receive the Risiko found by the matrix, not the raw code.
                RaiseEvent RisikoGeaendert(Me, New RisikoGeaendertEventArgs(risk))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Setzen des Risikos: " & vbNewLine & ex.Message, Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "Fehler")
        End Try

    End Sub

    Friend Sub RisikoAnzeigen(ByVal risk As Risiko)

        NLogger.Log.Trace("")

        Try
            _Loading = True

            If Not IsNothing(risk) Then
                ' Wert is compared first, by digit or German name and ignoring case. Bezeichnung
                ' is tried only if Wert matches nothing: for example, Wert "x" with Bezeichnung
                ' "Mittel" checks the medium button. Anything still unmatched, or a null risk,
                ' shows not rated.
                Select Case risk.Wert.ToUpper
                    Case "1", "GERING"
                        Me.RbRisikoGering.Checked = True
                    Case "2", "MITTEL"
                        Me.RbRisikoMittel.Checked = True
                    Case "3", "HOCH"
                        Me.RbRisikoHoch.Checked = True
                    Case Else
                        Select Case risk.Bezeichnung.ToUpper
                            Case "1", "GERING"
                                Me.RbRisikoGering.Checked = True
                            Case "2", "MITTEL"
                                Me.RbRisikoMittel.Checked = True
                            Case "3", "HOCH"
                                Me.RbRisikoHoch.Checked = True
                            Case Else
                                Me.RbRisikoNichtBewertet.Checked = True
                        End Select
                End Select
            Else
                Me.RbRisikoNichtBewertet.Checked = True
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler bei der Anzeige des Risikos: " & vbNewLine & ex.Message, Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "Fehler")
        Finally
            ' Runs even after an error, so the flag is always reset and later clicks are not
            ' ignored.
            _Loading = False
        End Try

    End Sub

    Public Event RisikoGeaendert(sender As Object, e As RisikoGeaendertEventArgs)

    ''' <summary>
    ''' Carries the resolved Risiko to RisikoGeaendert subscribers; risikoWert is set once, in the
    ''' constructor.
    ''' </summary>
    Public Class RisikoGeaendertEventArgs
        Inherits EventArgs

        Public ReadOnly Property risikoWert As Risiko

        Public Sub New(_risikoWert As Risiko)
            Me.risikoWert = _risikoWert
        End Sub

    End Class

End Class
