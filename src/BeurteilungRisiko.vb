''' <summary>
''' A user control that shows a risk rating as label text plus a ball image, and redraws whenever
''' the risk or the rating method is set. Both property setters store the value and then call
''' RisikoAnzeigen, which reads the current company's industry to build the text. If the risk or the
''' current company is missing, the display falls back to the not-rated risk. Colour and font
''' overrides are passed on to the inner label and picture box.
''' </summary>
Public Class BeurteilungRisiko
    Inherits Basiselement

    Private _Risiko As Risiko = Risiko.RisikoNichtBewertet
    Private _Bewertungsmethode As RisikoBewertungsmethode = RisikoBewertungsmethode.Normal

    Public Property AnzuzeigendesRisiko() As Risiko
        Get
            Return _Risiko
        End Get
        Set(ByVal Value As Risiko)
            _Risiko = Value
            RisikoAnzeigen()
        End Set
    End Property

    Public Property AnzuzeigendeBewertungsmethode() As RisikoBewertungsmethode
        Get
            Return _Bewertungsmethode
        End Get
        Set(ByVal Value As RisikoBewertungsmethode)
            _Bewertungsmethode = Value
            RisikoAnzeigen()
        End Set
    End Property

    Public Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
            If LblBewertung IsNot Nothing Then LblBewertung.BackColor = Value
            If PicRisiko IsNot Nothing Then PicRisiko.BackColor = Value
        End Set
    End Property

    Public Overrides Property Font As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value
            If LblBewertung IsNot Nothing Then LblBewertung.Font = Value
        End Set
    End Property

    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.ForeColor = Value
            If LblBewertung IsNot Nothing Then LblBewertung.ForeColor = Value
        End Set
    End Property

    Public Sub New()
        ' Der Aufruf ist für den Komponenten-Designer erforderlich.
        InitializeComponent()

        AddHandlers()
    End Sub

    ''' <summary>
    ''' Clicks and double clicks on the panel, label and picture are re-raised as the control's own
    ''' events, so a click anywhere on it counts as a click on the control.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler PnlBasis.Click, Sub(sender, e) OnClick(e)
        AddHandler LblBewertung.Click, Sub(sender, e) OnClick(e)
        AddHandler PicRisiko.Click, Sub(sender, e) OnClick(e)

        AddHandler PnlBasis.DoubleClick, Sub(sender, e) OnDoubleClick(e)
        AddHandler LblBewertung.DoubleClick, Sub(sender, e) OnDoubleClick(e)
        AddHandler PicRisiko.DoubleClick, Sub(sender, e) OnDoubleClick(e)
    End Sub

    Private Sub RisikoAnzeigen()
        NLogger.Log.Trace("")
        ' A risk set before a current company exists still shows the not-rated text until the next
        ' setter call.
        If _Risiko IsNot Nothing AndAlso IsNothing(AktuellesUnternehmen) = False Then

            ' Example: with Wert "12" the text ends in a line "(12)", but with a one-character
            ' Wert nothing is added; Masszahl gets its own line only for the BuehnenUndStudios
            ' industry.
            LblBewertung.Text = _Risiko.Bezeichnung & If(AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios, vbNewLine & _Risiko.Masszahl, "") & If(_Risiko.Wert.Length > 1, vbNewLine & "(" & _Risiko.Wert & ")", "")
            ' The specific method adds a blank line and then the marker.
            If _Bewertungsmethode = RisikoBewertungsmethode.Spezifisch Then LblBewertung.Text &= vbNewLine & vbNewLine & "Spez. Verf."
            PicRisiko.Image = _Risiko.Kugel
        Else
            LblBewertung.Text = Risiko.RisikoNichtBewertet.Bezeichnung
            PicRisiko.Image = Risiko.RisikoNichtBewertet.Kugel
        End If
    End Sub

End Class
