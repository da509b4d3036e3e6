''' <summary>
''' Shows a marker picture in PictureBox1 with an optional tooltip and raises one Geklickt event
''' whether the picture or the control itself is clicked. MitNull switches between two resource
''' images through NullAnzeigen rather than drawing anything.
''' </summary>
Public Class AllevanMarkerSymbol

    Public Event Geklickt()

    Private _Bezeichnung As String
    Property Bezeichnung() As String
        Get
            Return _Bezeichnung
        End Get
        Set(value As String)
            _Bezeichnung = value
            ' Nothing compares equal to "" in VB, so a null label also clears all tooltips of
            ' ToolTip1.
            If value = "" Then
                ToolTip1.RemoveAll()
            Else
                ToolTip1.SetToolTip(Me.PictureBox1, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Die Eigenschaft legt fest ob die Null angezeigt wird oder nicht.
    ''' </summary>
    Private _MitNull As Boolean = False
    Public Property MitNull() As Boolean
        Get
            Return _MitNull
        End Get
        Set(value As Boolean)
            _MitNull = value
            Call NullAnzeigen()
        End Set
    End Property

    Public Sub New()
        Me.InitializeComponent()
        Me.AddHandlers
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    End Sub


    Private Sub AddHandlers()
        AddHandler PictureBox1.Click, AddressOf HauptBildAngeklickt
        AddHandler Me.Click, AddressOf ControlAngeklickt
    End Sub

    Private Sub ControlAngeklickt()
        RaiseEvent Geklickt()
    End Sub

    Private Sub HauptBildAngeklickt()
        RaiseEvent Geklickt()
    End Sub

    Private Sub NullAnzeigen()
        NLogger.Log.Trace("")
        Try
            ' True shows actionBar_notiz_0 and false shows actionBar_notiz; if loading fails, the
            ' error is logged and the previous image stays.
            If _MitNull Then
                Me.PictureBox1.Image = My.Resources.Resources.actionBar_notiz_0
            Else
                Me.PictureBox1.Image = My.Resources.Resources.actionBar_notiz
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub


End Class
