' Stand-in for ComponentOne C1SplitContainer (not the real library): panels docked in their order, the rest to the fill panel.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms

Namespace C1.Framework

    Public Enum AutoSizeElement
        None = 0
        Both = 3
    End Enum

    Public Class XView
        Inherits Control

        Public Property AutoSizeElement As AutoSizeElement
    End Class

End Namespace

Namespace C1.Win.C1SplitContainer

    Public Enum PanelDockStyle
        Top
        Bottom
        Left
        Right
        Fill
    End Enum

    ''' <summary>Panels in their order; adding one puts it into the container.</summary>
    Public Class C1SplitterPanelCollection
        Inherits System.Collections.ObjectModel.Collection(Of C1SplitterPanel)

        Private ReadOnly _besitzer As C1SplitContainer

        Friend Sub New(besitzer As C1SplitContainer)
            _besitzer = besitzer
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As C1SplitterPanel)
            MyBase.InsertItem(index, item)
            _besitzer.Controls.Add(item)
            _besitzer.PerformLayout()
        End Sub
    End Class

    ''' <summary>
    ''' Lays the visible panels out in collection order: each takes its width (Left/Right) or height
    ''' (Top/Bottom) from SizeRatio (percent of the container) or from the size the code set, followed
    ''' by a splitter. The panel with Dock Fill or AutoSize, else the last visible one, gets the rest;
    ''' panels after it are placed from the far side, so Left panels still run left to right.
    ''' </summary>
    Public Class C1SplitContainer
        Inherits C1.Framework.XView
        Implements ISupportInitialize

        Private Const StreifenBreite As Integer = 16

        Private Class Bereich
            Public Rechteck As Rectangle
            Public Panel As C1SplitterPanel
            Public Waagerecht As Boolean
            Public Vorzeichen As Integer
        End Class

        Private ReadOnly _splitter As New List(Of Bereich)
        Private ReadOnly _koepfe As New List(Of Bereich)
        Private ReadOnly _streifen As New List(Of Bereich)
        Private _zug As Bereich
        Private _zugStart As Point
        Private _zugGroesse As Integer
        Private _splitterWidth As Integer = 4
        Private _headerHeight As Integer = 21
        Private _borderWidth As Integer

        Public Sub New()
            Panels = New C1SplitterPanelCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public ReadOnly Property Panels As C1SplitterPanelCollection

        Public Property SplitterWidth As Integer
            Get
                Return _splitterWidth
            End Get
            Set(value As Integer)
                _splitterWidth = Math.Max(0, value)
                PerformLayout()
            End Set
        End Property

        Public Property HeaderHeight As Integer
            Get
                Return _headerHeight
            End Get
            Set(value As Integer)
                _headerHeight = Math.Max(0, value)
                PerformLayout()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                _borderWidth = Math.Max(0, value)
                PerformLayout()
            End Set
        End Property

        Public Property BorderColor As Color = Color.Gray
        Public Property SplitterColor As Color = SystemColors.ControlDark
        Public Property FixedLineColor As Color = SystemColors.ControlDark
        Public Property CollapsingAreaColor As Color = SystemColors.Control
        Public Property CollapsingCueColor As Color = SystemColors.ControlText
        ''' <summary>
        ''' HeaderButtonBackColor, the two tooltip texts, EnlargeCollapsingHandle,
        ''' UseParentVisualStyle and UpdateNestedContainers are stored but never read in this stub.
        ''' So no tooltip appears on the collapse arrows and nested containers are not touched,
        ''' whereas the real C1SplitContainer uses these settings for its header buttons, collapse
        ''' handles and nested containers.
        ''' </summary>
        Public Property HeaderButtonBackColor As Color = Color.Transparent
        Public Property CollapsedToolTip As String = ""
        Public Property CollapsingToolTip As String = ""
        Public Property EnlargeCollapsingHandle As Boolean
        Public Property LineBelowHeader As Boolean = True
        Public Property UseParentVisualStyle As Boolean = True
        Public Property UpdateNestedContainers As Boolean = True

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub

        Friend Function Innenraum() As Rectangle
            Dim r As Rectangle = ClientRectangle
            r.Inflate(-_borderWidth, -_borderWidth)
            Return r
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            PanelsAnordnen()
        End Sub

        Private Sub PanelsAnordnen()
            _splitter.Clear()
            _koepfe.Clear()
            _streifen.Clear()
            Dim rest As Rectangle = Innenraum()
            Dim gesamt As Size = rest.Size
            Dim liste As List(Of C1SplitterPanel) = Panels.Where(Function(p) p.EigenSichtbar).ToList()
            Dim offen As List(Of C1SplitterPanel) = liste.Where(Function(p) Not p.Collapsed).ToList()
            Dim fuell As C1SplitterPanel = offen.FirstOrDefault(Function(p) p.Dock = PanelDockStyle.Fill OrElse p.AutoSize)
            If fuell Is Nothing Then fuell = offen.LastOrDefault()
            Dim pos As Integer = If(fuell Is Nothing, liste.Count, liste.IndexOf(fuell))
            For i As Integer = 0 To pos - 1
                Abschneiden(liste(i), rest, gesamt, True)
            Next
            For i As Integer = liste.Count - 1 To pos + 1 Step -1
                Abschneiden(liste(i), rest, gesamt, False)
            Next
            If fuell IsNot Nothing Then Platzieren(fuell, rest)
            Invalidate()
        End Sub

        ''' <summary>Takes the panel's strip off one side of rest, with the splitter between it and rest.</summary>
        Private Sub Abschneiden(p As C1SplitterPanel, ByRef rest As Rectangle, gesamt As Size, vorn As Boolean)
            Dim waagerecht As Boolean = (p.Dock = PanelDockStyle.Left OrElse p.Dock = PanelDockStyle.Right)
            Dim anfang As Boolean = vorn AndAlso (p.Dock = PanelDockStyle.Left OrElse p.Dock = PanelDockStyle.Top OrElse p.Dock = PanelDockStyle.Fill)
            Dim verfuegbar As Integer = If(waagerecht, rest.Width, rest.Height)
            Dim groesse As Integer
            If p.Collapsed Then
                groesse = StreifenBreite
            Else
                groesse = p.Sollgroesse(waagerecht, If(waagerecht, gesamt.Width, gesamt.Height))
            End If
            groesse = Math.Max(0, Math.Min(groesse, verfuegbar))
            Dim trenn As Integer = Math.Min(_splitterWidth, verfuegbar - groesse)
            Dim r, s As Rectangle
            If waagerecht Then
                If anfang Then
                    r = New Rectangle(rest.Left, rest.Top, groesse, rest.Height)
                    s = New Rectangle(r.Right, rest.Top, trenn, rest.Height)
                    rest = Rectangle.FromLTRB(s.Right, rest.Top, rest.Right, rest.Bottom)
                Else
                    r = New Rectangle(rest.Right - groesse, rest.Top, groesse, rest.Height)
                    s = New Rectangle(r.Left - trenn, rest.Top, trenn, rest.Height)
                    rest = Rectangle.FromLTRB(rest.Left, rest.Top, s.Left, rest.Bottom)
                End If
            Else
                If anfang Then
                    r = New Rectangle(rest.Left, rest.Top, rest.Width, groesse)
                    s = New Rectangle(rest.Left, r.Bottom, rest.Width, trenn)
                    rest = Rectangle.FromLTRB(rest.Left, s.Bottom, rest.Right, rest.Bottom)
                Else
                    r = New Rectangle(rest.Left, rest.Bottom - groesse, rest.Width, groesse)
                    s = New Rectangle(rest.Left, r.Top - trenn, rest.Width, trenn)
                    rest = Rectangle.FromLTRB(rest.Left, rest.Top, rest.Right, s.Top)
                End If
            End If
            If p.Collapsed Then
                _streifen.Add(New Bereich With {.Rechteck = r, .Panel = p, .Waagerecht = waagerecht})
            Else
                Platzieren(p, r)
            End If
            If trenn > 0 Then
                _splitter.Add(New Bereich With {.Rechteck = s, .Panel = p, .Waagerecht = waagerecht, .Vorzeichen = If(anfang, 1, -1)})
            End If
        End Sub

        Private Sub Platzieren(p As C1SplitterPanel, r As Rectangle)
            If _headerHeight > 0 AndAlso Not String.IsNullOrEmpty(p.Text) Then
                Dim kopf As Integer = Math.Min(_headerHeight, r.Height)
                _koepfe.Add(New Bereich With {.Rechteck = New Rectangle(r.Left, r.Top, r.Width, kopf), .Panel = p})
                r = Rectangle.FromLTRB(r.Left, r.Top + kopf, r.Right, r.Bottom)
            End If
            p.GrenzenSetzen(r)
        End Sub

        Private Function KnopfRechteck(kopf As Rectangle) As Rectangle
            Return New Rectangle(kopf.Right - kopf.Height, kopf.Top, kopf.Height, kopf.Height)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            If _borderWidth > 0 Then
                Using stift As New Pen(BorderColor, _borderWidth)
                    Dim h As Single = _borderWidth / 2.0F
                    g.DrawRectangle(stift, h, h, Width - _borderWidth, Height - _borderWidth)
                End Using
            End If
            Using pinsel As New SolidBrush(SplitterColor)
                For Each s As Bereich In _splitter
                    g.FillRectangle(pinsel, s.Rechteck)
                Next
            End Using
            For Each k As Bereich In _koepfe
                Using hinter As New SolidBrush(ControlPaint.Dark(BackColor, 0.05F))
                    g.FillRectangle(hinter, k.Rechteck)
                End Using
                Dim textRaum As Rectangle = Rectangle.FromLTRB(k.Rechteck.Left + 4, k.Rechteck.Top, k.Rechteck.Right - k.Rechteck.Height, k.Rechteck.Bottom)
                TextRenderer.DrawText(g, k.Panel.Text, Font, textRaum, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
                If k.Panel.Collapsible Then
                    TextRenderer.DrawText(g, Pfeil(k.Panel, False), Font, KnopfRechteck(k.Rechteck), CollapsingCueColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                End If
                If LineBelowHeader Then
                    Using stift As New Pen(FixedLineColor)
                        g.DrawLine(stift, k.Rechteck.Left, k.Rechteck.Bottom - 1, k.Rechteck.Right, k.Rechteck.Bottom - 1)
                    End Using
                End If
            Next
            For Each st As Bereich In _streifen
                Using hinter As New SolidBrush(CollapsingAreaColor)
                    g.FillRectangle(hinter, st.Rechteck)
                End Using
                TextRenderer.DrawText(g, Pfeil(st.Panel, True), Font, st.Rechteck, CollapsingCueColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub

        ''' <summary>Arrow pointing the way the panel moves: out of view when collapsing, into view when expanding.</summary>
        Private Shared Function Pfeil(p As C1SplitterPanel, aufklappen As Boolean) As String
            Dim i As Integer = Math.Max(0, Array.IndexOf({PanelDockStyle.Left, PanelDockStyle.Right, PanelDockStyle.Top, PanelDockStyle.Bottom}, p.Dock))
            Return If(aufklappen, "»«▼▲", "«»▲▼")(i).ToString()
        End Function

        Private Function SplitterBei(pt As Point) As Bereich
            Return _splitter.FirstOrDefault(Function(s) s.Panel.Resizable AndAlso Not s.Panel.Collapsed AndAlso s.Rechteck.Contains(pt))
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                Dim st As Bereich = _streifen.FirstOrDefault(Function(b) b.Rechteck.Contains(e.Location))
                If st IsNot Nothing Then
                    st.Panel.Collapsed = False
                Else
                    Dim k As Bereich = _koepfe.FirstOrDefault(Function(b) b.Panel.Collapsible AndAlso KnopfRechteck(b.Rechteck).Contains(e.Location))
                    If k IsNot Nothing Then
                        k.Panel.Collapsed = True
                    Else
                        _zug = SplitterBei(e.Location)
                        If _zug IsNot Nothing Then
                            _zugStart = e.Location
                            _zugGroesse = If(_zug.Waagerecht, _zug.Panel.Width, _zug.Panel.Sollgroesse(False, Innenraum().Height))
                            Capture = True
                        End If
                    End If
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If _zug IsNot Nothing Then
                Dim delta As Integer = If(_zug.Waagerecht, e.X - _zugStart.X, e.Y - _zugStart.Y) * _zug.Vorzeichen
                Dim p As C1SplitterPanel = _zug.Panel
                If _zug.Waagerecht Then
                    p.Width = Math.Max(p.MinWidth, _zugGroesse + delta)
                Else
                    p.Height = Math.Max(p.MinHeight, _zugGroesse + delta)
                End If
            Else
                Dim s As Bereich = SplitterBei(e.Location)
                Cursor = If(s Is Nothing, Cursors.Default, If(s.Waagerecht, Cursors.VSplit, Cursors.HSplit))
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If _zug IsNot Nothing Then
                _zug = Nothing
                Capture = False
            End If
            MyBase.OnMouseUp(e)
        End Sub

    End Class

    ''' <summary>
    ''' A panel of a C1SplitContainer. Width and Height set by code are kept as the wanted size
    ''' (and turn into SizeRatio when that is in use); the bounds the container gives it are not.
    ''' Collapsing hides the panel and leaves a small strip in its place.
    ''' </summary>
    Public Class C1SplitterPanel
        Inherits Panel

        Private _dock As PanelDockStyle = PanelDockStyle.Top
        Private _autoSize As Boolean
        Private _collapsed As Boolean
        Private _eigenSichtbar As Boolean = True
        Private _sizeRatio As Double
        Private _wunschBreite As Integer = 100
        Private _wunschHoehe As Integer = 100
        Private _vomBehaelter As Boolean
        Private _intern As Boolean

        Public Property Collapsible As Boolean
        Public Property Resizable As Boolean = True
        Public Property KeepRelativeSize As Boolean = True
        Public Property MinWidth As Integer
        Public Property MinHeight As Integer

        Private ReadOnly Property Behaelter As C1SplitContainer
            Get
                Return TryCast(Parent, C1SplitContainer)
            End Get
        End Property

        Private Sub NeuAnordnen()
            Dim b As C1SplitContainer = Behaelter
            If b IsNot Nothing Then b.PerformLayout()
        End Sub

        Public Shadows Property Dock As PanelDockStyle
            Get
                Return _dock
            End Get
            Set(value As PanelDockStyle)
                _dock = value
                NeuAnordnen()
            End Set
        End Property

        ''' <summary>True makes this panel the one that takes the space left over.</summary>
        Public Shadows Property AutoSize As Boolean
            Get
                Return _autoSize
            End Get
            Set(value As Boolean)
                _autoSize = value
                NeuAnordnen()
            End Set
        End Property

        Public Property SizeRatio As Double
            Get
                Return _sizeRatio
            End Get
            Set(value As Double)
                _sizeRatio = Math.Max(0, value)
                NeuAnordnen()
            End Set
        End Property

        Public Property Collapsed As Boolean
            Get
                Return _collapsed
            End Get
            Set(value As Boolean)
                If value = _collapsed Then Return
                _collapsed = value
                SichtbarkeitAnwenden()
                NeuAnordnen()
            End Set
        End Property

        Public Shadows Property Visible As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(value As Boolean)
                _eigenSichtbar = value
                SichtbarkeitAnwenden()
                NeuAnordnen()
            End Set
        End Property

        ''' <summary>Shown by the code's own setting (collapsed or not), whatever the parents show.</summary>
        Friend ReadOnly Property EigenSichtbar As Boolean
            Get
                Return _eigenSichtbar
            End Get
        End Property

        Private Sub SichtbarkeitAnwenden()
            _intern = True
            Try
                MyBase.Visible = _eigenSichtbar AndAlso Not _collapsed
            Finally
                _intern = False
            End Try
        End Sub

        Protected Overrides Sub SetVisibleCore(value As Boolean)
            If Not _intern Then
                _eigenSichtbar = value
                value = value AndAlso Not _collapsed
            End If
            MyBase.SetVisibleCore(value)
            If Not _intern Then NeuAnordnen()
        End Sub

        ''' <summary>Wanted width (waagerecht) or height in pixels, from SizeRatio of basis where kept relative.</summary>
        Friend Function Sollgroesse(waagerecht As Boolean, basis As Integer) As Integer
            Dim groesse As Integer
            If _sizeRatio > 0 AndAlso KeepRelativeSize AndAlso basis > 0 Then
                groesse = CInt(basis * _sizeRatio / 100)
            Else
                groesse = If(waagerecht, _wunschBreite, _wunschHoehe)
            End If
            Return Math.Max(groesse, If(waagerecht, MinWidth, MinHeight))
        End Function

        Friend Sub GrenzenSetzen(r As Rectangle)
            _vomBehaelter = True
            Try
                Bounds = r
            Finally
                _vomBehaelter = False
            End Try
        End Sub

        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            MyBase.SetBoundsCore(x, y, width, height, specified)
            If _vomBehaelter Then Return
            Dim b As C1SplitContainer = Behaelter
            Dim raum As Size = If(b Is Nothing, Size.Empty, b.Innenraum().Size)
            If (specified And BoundsSpecified.Width) <> 0 Then
                _wunschBreite = width
                If _sizeRatio > 0 AndAlso (_dock = PanelDockStyle.Left OrElse _dock = PanelDockStyle.Right) Then
                    _sizeRatio = If(raum.Width > 0, width * 100.0 / raum.Width, 0)
                End If
            End If
            If (specified And BoundsSpecified.Height) <> 0 Then
                _wunschHoehe = height
                If _sizeRatio > 0 AndAlso Not (_dock = PanelDockStyle.Left OrElse _dock = PanelDockStyle.Right) Then
                    _sizeRatio = If(raum.Height > 0, height * 100.0 / raum.Height, 0)
                End If
            End If
            If (specified And BoundsSpecified.Size) <> 0 AndAlso b IsNot Nothing Then b.PerformLayout()
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            NeuAnordnen()
        End Sub

    End Class

End Namespace
