' Stand-in for Telerik UI for WinForms (not the real library): control base, split panels and split containers.
Imports System.ComponentModel
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Docking

Namespace Telerik.WinControls.UI

    ''' <summary>Base of the stand-in controls: a panel with a theme name and a root element.</summary>
    Public Class RadControl
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly _rootElement As New RootRadElement()

        Public Property ThemeName As String

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return _rootElement
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class

    ''' <summary>A panel that a RadSplitContainer sizes by its SizeInfo.</summary>
    Public Class SplitPanel
        Inherits RadControl

        Private ReadOnly _sizeInfo As New SplitPanelSizeInfo()

        Public ReadOnly Property SizeInfo As SplitPanelSizeInfo
            Get
                Return _sizeInfo
            End Get
        End Property

        ''' <summary>False when there is nothing to show; such a panel takes no room in its container.</summary>
        Friend Overridable ReadOnly Property HasContent As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Lays out its child SplitPanels side by side (Orientation Vertical, the default) or stacked
    ''' (Orientation Horizontal), sized by their SizeInfo, with draggable splitters between them.
    ''' </summary>
    Public Class RadSplitContainer
        Inherits SplitPanel

        Private _orientation As Orientation = Orientation.Vertical
        Private _splitterWidth As Integer = 4
        Private _dragIndex As Integer = -1
        Private _dragStart As Integer

        Public Property IsCleanUpTarget As Boolean

        Public Property Orientation As Orientation
            Get
                Return _orientation
            End Get
            Set(value As Orientation)
                _orientation = value
                PerformLayout()
            End Set
        End Property

        Public Property SplitterWidth As Integer
            Get
                Return _splitterWidth
            End Get
            Set(value As Integer)
                _splitterWidth = Math.Max(0, value)
                PerformLayout()
            End Set
        End Property

        Friend Overrides ReadOnly Property HasContent As Boolean
            Get
                Return Controls.OfType(Of SplitPanel)().Any(Function(p) p.HasContent)
            End Get
        End Property

        Private ReadOnly Property SideBySide As Boolean
            Get
                Return _orientation = Orientation.Vertical
            End Get
        End Property

        Private Function Axis(s As Size) As Integer
            Return If(SideBySide, s.Width, s.Height)
        End Function

        Private Function ShownPanels() As List(Of SplitPanel)
            Return Controls.OfType(Of SplitPanel)().Where(Function(p) p.HasContent).ToList()
        End Function

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim panels = ShownPanels()
            For Each p In Controls.OfType(Of SplitPanel)().ToList()
                If Not panels.Contains(p) Then p.Visible = False
            Next
            If panels.Count = 0 Then Return

            Dim area As New Rectangle(Padding.Left, Padding.Top,
                                      Math.Max(0, ClientSize.Width - Padding.Horizontal),
                                      Math.Max(0, ClientSize.Height - Padding.Vertical))
            Dim total = Math.Max(0, If(SideBySide, area.Width, area.Height) - _splitterWidth * (panels.Count - 1))
            Dim lengths = PanelLengths(panels, total)

            Dim pos = If(SideBySide, area.Left, area.Top)
            For i = 0 To panels.Count - 1
                If SideBySide Then
                    panels(i).SetBounds(pos, area.Top, lengths(i), area.Height)
                Else
                    panels(i).SetBounds(area.Left, pos, area.Width, lengths(i))
                End If
                panels(i).Visible = True
                pos += lengths(i) + _splitterWidth
            Next
        End Sub

        ''' <summary>
        ''' Auto panels with an absolute size keep it, Relative panels
        ''' share the rest by their ratio and Fill panels take what is left; then each SplitterCorrection
        ''' is added and minimum sizes are kept. Any difference goes to the fill (or else the last) panel.
        ''' </summary>
        Private Function PanelLengths(panels As List(Of SplitPanel), total As Integer) As Integer()
            Dim n = panels.Count
            Dim lengths(n - 1) As Double
            Dim weights(n - 1) As Double
            Dim fills As New List(Of Integer)
            Dim fixedSum = 0.0
            Dim weightSum = 0.0
            For i = 0 To n - 1
                Dim info = panels(i).SizeInfo
                Dim absolute = Axis(info.AbsoluteSize)
                Dim ratio = If(SideBySide, info.RelativeRatio.Width, info.RelativeRatio.Height)
                Select Case info.SizeMode
                    Case SplitPanelSizeMode.Fill
                        fills.Add(i)
                    Case SplitPanelSizeMode.Auto
                        If absolute > 0 Then
                            lengths(i) = absolute
                            fixedSum += absolute
                        Else
                            weights(i) = 1.0 / n
                        End If
                    Case Else
                        weights(i) = If(ratio > 0, ratio, 1.0 / n)
                End Select
                weightSum += weights(i)
            Next
            Dim rest = Math.Max(0.0, total - fixedSum)
            For i = 0 To n - 1
                If weights(i) > 0 Then
                    ' With a fill panel the ratios are shares of the rest; without one they divide it.
                    lengths(i) = If(fills.Count > 0, rest * weights(i), rest * weights(i) / weightSum)
                End If
            Next
            If fills.Count > 0 Then
                Dim others = lengths.Sum()
                For Each i In fills
                    lengths(i) = Math.Max(0.0, (total - others) / fills.Count)
                Next
            End If

            Dim result(n - 1) As Integer
            For i = 0 To n - 1
                result(i) = Math.Max(Axis(panels(i).SizeInfo.MinimumSize),
                                     CInt(Math.Round(lengths(i))) + Axis(panels(i).SizeInfo.SplitterCorrection))
                result(i) = Math.Max(0, result(i))
            Next
            Dim diff = total - result.Sum()
            If diff >= 0 Then
                result(If(fills.Count > 0, fills(0), n - 1)) += diff
            Else
                ' Too long: shorten the panels above their minimum, each by its share of the surplus.
                Dim mins = panels.Select(Function(p) Axis(p.SizeInfo.MinimumSize)).ToArray()
                Dim surplus = Enumerable.Range(0, n).Sum(Function(i) Math.Max(0, result(i) - mins(i)))
                If surplus > 0 Then
                    Dim offen = -diff
                    For i = 0 To n - 1
                        Dim cut = CInt(Math.Ceiling(Math.Max(0, result(i) - mins(i)) * Math.Min(1.0, -diff / surplus)))
                        cut = Math.Min(cut, offen)
                        result(i) -= cut
                        offen -= cut
                    Next
                End If
            End If
            Return result
        End Function

        ''' <summary>Index of the splitter (between panel i and i + 1) under a point, or -1.</summary>
        Private Function SplitterAt(location As Point) As Integer
            Dim panels = ShownPanels()
            For i = 0 To panels.Count - 2
                Dim ende = If(SideBySide, panels(i).Right, panels(i).Bottom)
                Dim start = If(SideBySide, panels(i + 1).Left, panels(i + 1).Top)
                Dim p = If(SideBySide, location.X, location.Y)
                If p >= ende AndAlso p < Math.Max(start, ende + 1) Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            _dragIndex = SplitterAt(e.Location)
            _dragStart = If(SideBySide, e.X, e.Y)
            If _dragIndex >= 0 Then Capture = True
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _dragIndex < 0 Then
                Cursor = If(SplitterAt(e.Location) >= 0, If(SideBySide, Cursors.VSplit, Cursors.HSplit), Cursors.Default)
                Return
            End If
            ' Moving a splitter shifts size from one neighbour to the other through their corrections.
            Dim pos = If(SideBySide, e.X, e.Y)
            Dim delta = pos - _dragStart
            If delta = 0 Then Return
            Dim panels = ShownPanels()
            If _dragIndex + 1 >= panels.Count Then Return
            Shift(panels(_dragIndex).SizeInfo, delta)
            Shift(panels(_dragIndex + 1).SizeInfo, -delta)
            _dragStart = pos
            PerformLayout()
        End Sub

        Private Sub Shift(info As SplitPanelSizeInfo, delta As Integer)
            Dim c = info.SplitterCorrection
            info.SplitterCorrection = If(SideBySide, New Size(c.Width + delta, c.Height), New Size(c.Width, c.Height + delta))
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _dragIndex = -1
            Capture = False
        End Sub
    End Class

End Namespace
