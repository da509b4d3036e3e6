''' <summary>
''' Displays a risk rating as an image and a text label, plus a free-text label about who rated it
''' and when. Assigning AnzuzeigendesRisiko redraws both through RisikoAnzeigen, whose text also
''' depends on the current company's sector. BackColor, Font and ForeColor are passed on to the
''' child controls.
''' </summary>
Public Class BeurteilungRisikoNachMassnahme
    Inherits Basiselement

    ''' <summary>
    ''' RisikoAnzeigen runs only from the property setter, so this default is not drawn until the
    ''' property is first assigned.
    ''' </summary>
    Dim _Risiko As Risiko = Risiko.RisikoNichtBewertet

    Public Property AnzuzeigendesRisiko As Risiko
        Get
            Return _Risiko
        End Get
        Set(value As Risiko)
            _Risiko = value
            RisikoAnzeigen()
        End Set
    End Property

    ''' <summary>
    ''' Kept only in the label, with no backing field, so reading returns whatever the label
    ''' currently shows.
    ''' </summary>
    Public Property AnzuzeigenderTextWerWann As String
        Get
            Return LblWerWann.Text
        End Get
        Set(value As String)
            LblWerWann.Text = value
        End Set
    End Property

#Region "Getter/Setter"

    Public Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set
            MyBase.BackColor = Value
            If Not IsNothing(PnlBasis) Then
                PnlBasis.BackColor = Value
            End If
            If Not IsNothing(LblBewertung) Then
                LblBewertung.BackColor = Value
            End If
            If Not IsNothing(LblWerWann) Then
                LblWerWann.BackColor = Value
            End If
            If Not IsNothing(PicRisiko) Then
                PicRisiko.BackColor = Value
            End If
        End Set
    End Property

    Overrides Property Font As Font
        Get
            Return MyBase.Font
        End Get
        Set(value As Font)
            MyBase.Font = value
            If Not IsNothing(LblBewertung) Then
                LblBewertung.Font = value
                LblWerWann.Font = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the rating label follows ForeColor, so LblWerWann keeps its own colour, while Font is
    ''' applied to both labels.
    ''' </summary>
    Overrides Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As Color)
            MyBase.ForeColor = value
            If Not IsNothing(LblBewertung) Then
                LblBewertung.ForeColor = value
            End If
        End Set
    End Property

#End Region

#Region "Konstruktor"

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        AddHandlers()
    End Sub

#End Region

#Region "EventHandler"

    Private Sub AddHandlers()
        AddHandler PnlBasis.Click, Sub(sender, e) OnClick(e)
        AddHandler LblBewertung.Click, Sub(sender, e) OnClick(e)
        AddHandler LblWerWann.Click, Sub(sender, e) OnClick(e)
        AddHandler PicRisiko.Click, Sub(sender, e) OnClick(e)

        AddHandler PnlBasis.DoubleClick, Sub(sender, e) OnDoubleClick(e)
        AddHandler LblBewertung.DoubleClick, Sub(sender, e) OnDoubleClick(e)
        AddHandler LblWerWann.DoubleClick, Sub(sender, e) OnDoubleClick(e)
        AddHandler PicRisiko.DoubleClick, Sub(sender, e) OnDoubleClick(e)
    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' The text is the designation, then the Masszahl on a new line only for the BuehnenUndStudios
    ''' sector, then the Wert in parentheses on a new line if it has more than one character, so a
    ''' one-character Wert is left out. Without a risk or a current company, the not-rated
    ''' designation and image are shown instead.
    ''' </summary>
    Private Sub RisikoAnzeigen()
        NLogger.Log.Trace("")
        If Not IsNothing(_Risiko) AndAlso Not IsNothing(AktuellesUnternehmen) Then
            LblBewertung.Text = _Risiko.Bezeichnung & If(AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios, vbNewLine & _Risiko.Masszahl, "") & If(_Risiko.Wert.Length > 1, vbNewLine & "(" & _Risiko.Wert & ")", "")
            PicRisiko.Image = _Risiko.Kugel
        Else
            LblBewertung.Text = Risiko.RisikoNichtBewertet.Bezeichnung
            PicRisiko.Image = Risiko.RisikoNichtBewertet.Kugel
        End If
    End Sub

#End Region

End Class
