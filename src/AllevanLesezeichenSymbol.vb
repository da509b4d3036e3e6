''' <summary>
''' Draws a small bookmark flag as a bitmap in PictureBox1 and raises one Geklickt event for clicks
''' on the control, the picture or lblNull. Setting Farbe, FarbePunkt or MitPunkt, and every paint,
''' rebuild the bitmap through NeuZeichnen, while MitNull only changes the control width through
''' NullAnzeigen. AllevanHauptMenuRenderer colours tool strip item text from AngewendetesFarbschema:
''' disabled items in HauptmenueInaktiv, selected items in HauptmenueAngesteuert, all others
''' unchanged.
''' </summary>
Public Class AllevanLesezeichenSymbol

    Public Event Geklickt()

    Private _Farbe As Color = Color.Blue
    Public Property Farbe() As Color
        Get
            Return _Farbe
        End Get
        Set(value As Color)
            _Farbe = value
            Call NeuZeichnen()
        End Set
    End Property

    Private _FarbePunkt As Color = Color.Yellow
    Public Property FarbePunkt() As Color
        Get
            Return _FarbePunkt
        End Get
        Set(value As Color)
            _FarbePunkt = value
            Call NeuZeichnen()
        End Set
    End Property

    Private _Bezeichnung As String
    Property Bezeichnung() As String
        Get
            Return _Bezeichnung
        End Get
        Set(value As String)
            _Bezeichnung = value
            ' In VB both an empty string and Nothing compare equal to "", so either one clears
            ' every tooltip of ToolTip1, not only the one on PictureBox1.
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

    Private _MitPunkt As Boolean = False
    Public Property MitPunkt() As Boolean
        Get
            Return _MitPunkt
        End Get
        Set(value As Boolean)
            _MitPunkt = value
            Call NeuZeichnen()
        End Set
    End Property


    Public Sub New()
        Me.InitializeComponent()
        ' This runs after InitializeComponent because AddHandler needs PictureBox1 and lblNull to
        ' exist already.
        Me.AddHandlers
        ' Painting the background inside WM_PAINT as well avoids a separate erase step before each
        ' redraw.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

    End Sub

    Private Sub AddHandlers()
        AddHandler PictureBox1.Click, AddressOf HauptBildAngeklickt
        AddHandler lblNull.Click, AddressOf NullAngeklickt
        AddHandler Me.Click, AddressOf ControlAngeklickt
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        NLogger.Log.Trace("")
        MyBase.OnPaint(e)
        ' Every paint rebuilds and reassigns the flag bitmap, so the picture always follows the
        ' current Farbe, FarbePunkt and MitPunkt values.
        Call NeuZeichnen()
    End Sub

    Private Sub ControlAngeklickt()
        RaiseEvent Geklickt()
    End Sub

    Private Sub NullAngeklickt()
        RaiseEvent Geklickt()
    End Sub

    Private Sub HauptBildAngeklickt()
        RaiseEvent Geklickt()
    End Sub

    Private Sub NeuZeichnen()
        NLogger.Log.Trace("")
        Try
            Dim br_s As New SolidBrush(Farbe)
            Dim br_p As New SolidBrush(FarbePunkt)
            Dim p As Pen = New Pen(Brushes.DarkGray, 1)

            'Fügen Sie einzelne Punkte in eine Liste ein, um eine Flagge zu bilden
            Dim lstPoints As New List(Of Point)
            Dim image_flag As New Bitmap(10, 23)
            Dim draw_flag As Graphics = Graphics.FromImage(image_flag)
            ' The five points outline the 10 by 23 flag: a top edge from (1,1) to (9,1), both
            ' sides running down to y 22, and a notch whose tip sits at (5,15) in the middle of
            ' the bottom.
            lstPoints.Add(New Point(1, 1))
            lstPoints.Add(New Point(9, 1))
            lstPoints.Add(New Point(9, 22))
            lstPoints.Add(New Point(5, 15))
            lstPoints.Add(New Point(1, 22))
            draw_flag.FillPolygon(br_s, lstPoints.ToArray())
            draw_flag.DrawPolygon(p, lstPoints.ToArray())  'Umriß 
            If _MitPunkt Then
                ' The dot is a 4 by 4 circle at (3,3), so its centre is (5,5) near the top of the
                ' flag.
                draw_flag.FillEllipse(br_p, New Drawing.RectangleF(3, 3, 4, 4))
            End If
            draw_flag.DrawImage(image_flag, 0, 0)
            draw_flag.Dispose()
            br_s.Dispose()
            br_p.Dispose()
            p.Dispose()
            ' The old image is disposed only after the new one is assigned, so PictureBox1 never
            ' holds a disposed bitmap; on the first call it is Nothing.
            Dim altesBild As Image = Me.PictureBox1.Image
            Me.PictureBox1.Image = image_flag
            If altesBild IsNot Nothing Then altesBild.Dispose()

        Catch ex As Exception
            ' Drawing errors are logged and swallowed, and the picture keeps its previous image.
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub NullAnzeigen()
        NLogger.Log.Trace("")
        Try
            ' A width of 10 matches the flag bitmap, while 20 leaves another 10 pixels beside it.
            If _MitNull Then
                Me.Width = 20
            Else
                Me.Width = 10
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

End Class

''' <summary>
''' Klasse zur Anpassung einer Menüleiste auf einen Toolstrip nach dem Muster der Hauptmenüleiste
''' </summary>
'''<remarks> Verwendung:
''' imports System.Windows.Forms.ToolStripProfessionalRenderer
''' ....
'''ToolStripProfessionalRenderer = New AllevanHauptMenuRenderer()
''' werden nur die Farben aus der Klasse AngewendetesFarbschema Verwendet! 
''' (HauptmenueInaktiv und 
''' HauptmenueAngesteuert)</remarks>
Public Class AllevanHauptMenuRenderer
    Inherits ToolStripProfessionalRenderer


    <DebuggerStepThrough()>
    Protected Overrides Sub OnRenderItemText(ByVal e As ToolStripItemTextRenderEventArgs)
        ' A disabled item is drawn directly in the scheme colour instead of its own disabled text
        ' colour (switching Enabled while painting would paint it again and again).
        If e.Item.Enabled = False Then
            TextRenderer.DrawText(e.Graphics, e.Text, e.TextFont, e.TextRectangle, AngewendetesFarbschema.HauptmenueInaktiv.Vordergrund, e.TextFormat)
        Else
            ' Selected items get the scheme's foreground colour before the base renderer draws
            ' them; unselected enabled items keep the base renderer's colour.
            If e.Item.Selected Then
                e.TextColor = AngewendetesFarbschema.HauptmenueAngesteuert.Vordergrund
                MyBase.OnRenderItemText(e)
            Else
                MyBase.OnRenderItemText(e)
            End If
        End If
    End Sub
End Class
