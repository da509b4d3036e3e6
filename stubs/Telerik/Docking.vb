' Stand-in for Telerik UI for WinForms (not the real library): dock windows, tab strips and their types.
Imports System.ComponentModel
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Localization

Namespace Telerik.WinControls.UI.Docking

    ''' <summary>
    ''' Telerik's enum also has an Absolute mode, which this stub leaves out, so the value 1 has no
    ''' member here.
    ''' </summary>
    Public Enum SplitPanelSizeMode
        Auto = 0
        Relative = 2
        Fill = 3
    End Enum

    ''' <summary>How a SplitPanel is sized by its container (see RadSplitContainer).</summary>
    Public Class SplitPanelSizeInfo
        Public Property SizeMode As SplitPanelSizeMode = SplitPanelSizeMode.Auto
        Public Property RelativeRatio As SizeF
        Public Property AbsoluteSize As Size
        Public Property MinimumSize As Size
        Public Property SplitterCorrection As Size
    End Class

    ''' <summary>
    ''' Only three states exist in this stub. Telerik's DockState also has AutoHide and Floating, so
    ''' no window here can be auto-hidden or floated.
    ''' </summary>
    Public Enum DockState
        Docked = 0
        TabbedDocument = 1
        Hidden = 2
    End Enum

    <Flags>
    Public Enum AllowedDockState
        Docked = 1
        TabbedDocument = 2
        Hidden = 4
        Floating = 16
        ''' <summary>
        ''' All is 31, so it still sets bit 8, which Telerik names AutoHide but which has no member
        ''' in this stub.
        ''' </summary>
        All = 31
    End Enum

    ''' <summary>
    ''' Only Hide exists in this stub, while Telerik also offers Close and CloseAndDispose.
    ''' </summary>
    Public Enum DockWindowCloseAction
        Hide = 2
    End Enum

    <Flags>
    Public Enum ToolStripCaptionButtons
        Close = 1
        SystemMenu = 2
        ''' <summary>
        ''' All is 7, so it also sets bit 4, which is Telerik's AutoHide button and has no member
        ''' here. CanClose in DockTabStrip reads only the Close bit.
        ''' </summary>
        All = 7
    End Enum

    Public Enum DragDropMode
        Auto = 0
        Preview = 2
    End Enum

    ''' <summary>Keeps the drag mode; the stand-in moves windows only through code and layouts.</summary>
    Public Class DragDropService
        Public Property DragDropMode As DragDropMode = DragDropMode.Auto
    End Class

    Public Class DockWindowEventArgs
        Inherits EventArgs
        Friend Sub New(window As DockWindow)
            DockWindow = window
        End Sub
        Public ReadOnly Property DockWindow As DockWindow
    End Class

    Public Class DockWindowCancelEventArgs
        Inherits CancelEventArgs
    End Class

    ''' <summary>A change of a window's dock state, offered to TransactionCommitting before it is done.</summary>
    Public Class RadDockTransaction
    End Class

    ''' <summary>Floating a window; the stand-in floats none, so none is offered.</summary>
    Public Class FloatTransaction
        Inherits RadDockTransaction
    End Class

    Public Class RadDockTransactionCancelEventArgs
        Inherits CancelEventArgs
        Friend Sub New(transaction As RadDockTransaction)
            Me.Transaction = transaction
        End Sub
        Public ReadOnly Property Transaction As RadDockTransaction
    End Class

    ''' <summary>
    ''' A window of a RadDock. It lives in a DockTabStrip; Hidden keeps it there without a tab.
    ''' </summary>
    Public MustInherit Class DockWindow
        Inherits Panel

        Private _dockState As DockState

        Protected Sub New(initialState As DockState)
            _dockState = initialState
            PreviousDockState = initialState
        End Sub

        Public Property PreviousDockState As DockState
        Public Property CloseAction As DockWindowCloseAction = DockWindowCloseAction.Hide
        Public Property AllowedDockState As AllowedDockState = AllowedDockState.All
        ''' <summary>
        ''' This value is stored only, because nothing in this stub floats a window, while Telerik
        ''' uses it as the size of a newly floated window.
        ''' </summary>
        Public Property DefaultFloatingSize As Size

        Public ReadOnly Property DockTabStrip As DockTabStrip
            Get
                Return TryCast(Parent, DockTabStrip)
            End Get
        End Property

        Friend ReadOnly Property DockManager As RadDock
            Get
                Dim c As Control = DockTabStrip
                While c IsNot Nothing AndAlso TypeOf c IsNot RadDock
                    c = c.Parent
                End While
                Return CType(c, RadDock)
            End Get
        End Property

        ''' <summary>Setting it goes through the RadDock (TransactionCommitting, DockStateChanged) when there is one.</summary>
        Public Property DockState As DockState
            Get
                Return _dockState
            End Get
            Set(value As DockState)
                Dim dock = DockManager
                If dock IsNot Nothing Then
                    dock.ChangeState(Me, value)
                Else
                    _dockState = value
                End If
            End Set
        End Property

        Friend Sub SetState(value As DockState)
            _dockState = value
        End Sub

        ''' <summary>Shown in its strip: not hidden.</summary>
        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _dockState <> DockState.Hidden
            End Get
        End Property

        ''' <summary>Closes the window as its close button does (DockWindowClosing may cancel).</summary>
        Public Sub Close()
            Dim dock = DockManager
            If dock IsNot Nothing Then
                dock.CloseWindow(Me)
            Else
                _dockState = DockState.Hidden
            End If
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            Activate()
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Activate()
        End Sub

        Private Sub Activate()
            Dim dock = DockManager
            If dock IsNot Nothing AndAlso dock.ActiveWindow IsNot Me Then dock.ActiveWindow = Me
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub
    End Class

    Public Class DocumentWindow
        Inherits DockWindow
        Public Sub New()
            MyBase.New(DockState.TabbedDocument)
        End Sub
    End Class

    Public Class ToolWindow
        Inherits DockWindow
        Public Sub New()
            MyBase.New(DockState.Docked)
        End Sub
        Public Property Caption As String
        Public Property ToolCaptionButtons As ToolStripCaptionButtons = ToolStripCaptionButtons.All
    End Class

    ''' <summary>
    ''' Shows its windows as tabs in a header row; the selected window fills the rest. A close
    ''' glyph on a tab closes that window through the RadDock.
    ''' </summary>
    Public MustInherit Class DockTabStrip
        Inherits SplitPanel

        Private _selectedIndex As Integer = -1
        Private _layouting As Boolean
        Private ReadOnly _toolTip As New ToolTip()
        Private _toolTipText As String

        Protected Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        ''' <summary>The state a window takes when shown in this kind of strip.</summary>
        Friend MustOverride ReadOnly Property ShownState As DockState

        Protected MustOverride ReadOnly Property HeaderColor As Color

        Friend ReadOnly Property Windows As List(Of DockWindow)
            Get
                Return Controls.OfType(Of DockWindow)().ToList()
            End Get
        End Property

        Friend Overrides ReadOnly Property HasContent As Boolean
            Get
                Return Windows.Any(Function(w) w.IsShown)
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return _selectedIndex
            End Get
            Set(value As Integer)
                _selectedIndex = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        ''' <summary>The window at SelectedIndex, or the first shown one when that one is not shown.</summary>
        Friend Property SelectedWindow As DockWindow
            Get
                Dim ws = Windows
                If _selectedIndex >= 0 AndAlso _selectedIndex < ws.Count AndAlso ws(_selectedIndex).IsShown Then Return ws(_selectedIndex)
                Return ws.FirstOrDefault(Function(w) w.IsShown)
            End Get
            Set(value As DockWindow)
                SelectedIndex = Windows.IndexOf(value)
            End Set
        End Property

        Private ReadOnly Property HeaderHeight As Integer
            Get
                Return Font.Height + 10
            End Get
        End Property

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim w = TryCast(e.Control, DockWindow)
            If w IsNot Nothing AndAlso w.IsShown Then w.SetState(ShownState)
            NeuAnordnen()
        End Sub

        Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            NeuAnordnen()
        End Sub

        ''' <summary>A strip that gains or loses a window may appear or vanish, so the whole dock is laid out again.</summary>
        Private Sub NeuAnordnen()
            Dim c As Control = Parent
            While c IsNot Nothing AndAlso TypeOf c IsNot RadDock
                c = c.Parent
            End While
            If c IsNot Nothing Then CType(c, RadDock).LayoutAll() Else Invalidate()
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If _layouting Then Return
            _layouting = True
            Try
                Dim selected = SelectedWindow
                Dim content As New Rectangle(1, HeaderHeight, Math.Max(0, Width - 2), Math.Max(0, Height - HeaderHeight - 1))
                For Each w In Windows
                    If w Is selected Then
                        w.Bounds = content
                        w.Visible = True
                    Else
                        w.Visible = False
                    End If
                Next
            Finally
                _layouting = False
            End Try
        End Sub

        Private Function CanClose(w As DockWindow) As Boolean
            Dim tw = TryCast(w, ToolWindow)
            Return tw Is Nothing OrElse (tw.ToolCaptionButtons And ToolStripCaptionButtons.Close) <> 0
        End Function

        Private Function TabText(w As DockWindow) As String
            Dim tw = TryCast(w, ToolWindow)
            If tw IsNot Nothing AndAlso Not String.IsNullOrEmpty(tw.Caption) Then Return tw.Caption
            Return w.Text
        End Function

        ''' <summary>Tab and close-glyph rectangles of the shown windows, left to right.</summary>
        Private Function Tabs() As List(Of Tuple(Of DockWindow, Rectangle, Rectangle))
            Dim result As New List(Of Tuple(Of DockWindow, Rectangle, Rectangle))
            Dim shown = Windows.Where(Function(w) w.IsShown).ToList()
            If shown.Count = 0 Then Return result
            Dim glyph = HeaderHeight - 10
            Dim maxWidth = Math.Max(30, (Width - 4) \ shown.Count)
            Dim x = 2
            For Each w In shown
                Dim breite = TextRenderer.MeasureText(TabText(w), Font).Width + 16 + If(CanClose(w), glyph + 4, 0)
                breite = Math.Min(breite, maxWidth)
                Dim tab As New Rectangle(x, 3, breite, HeaderHeight - 3)
                Dim close = If(CanClose(w), New Rectangle(tab.Right - glyph - 5, tab.Top + (tab.Height - glyph) \ 2, glyph, glyph), Rectangle.Empty)
                result.Add(Tuple.Create(w, tab, close))
                x += breite + 2
            Next
            Return result
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Using hintergrund As New SolidBrush(HeaderColor)
                g.FillRectangle(hintergrund, 0, 0, Width, HeaderHeight)
            End Using
            Dim selected = SelectedWindow
            For Each t In Tabs()
                Dim tabColor = If(t.Item1 Is selected, Color.White, ControlPaint.Light(HeaderColor))
                Using b As New SolidBrush(tabColor)
                    g.FillRectangle(b, t.Item2)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, t.Item2)
                Dim textRect = New Rectangle(t.Item2.X + 6, t.Item2.Y, t.Item2.Width - 8 - If(t.Item3.IsEmpty, 0, t.Item3.Width + 4), t.Item2.Height)
                TextRenderer.DrawText(g, TabText(t.Item1), Font, textRect, ForeColor,
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
                If Not t.Item3.IsEmpty Then
                    Using p As New Pen(ForeColor, 1.5F)
                        Dim r = Rectangle.Inflate(t.Item3, -3, -3)
                        g.DrawLine(p, r.Left, r.Top, r.Right, r.Bottom)
                        g.DrawLine(p, r.Left, r.Bottom, r.Right, r.Top)
                    End Using
                End If
            Next
            g.DrawRectangle(SystemPens.ControlDark, 0, HeaderHeight - 1, Width - 1, Height - HeaderHeight)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            For Each t In Tabs()
                If Not t.Item2.Contains(e.Location) Then Continue For
                Dim dock = t.Item1.DockManager
                If dock IsNot Nothing Then dock.ActiveWindow = t.Item1 Else SelectedWindow = t.Item1
                If t.Item3.Contains(e.Location) Then
                    t.Item1.Close()
                Else
                    t.Item1.Focus()
                End If
                Return
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim text As String = Nothing
            For Each t In Tabs()
                If t.Item3.Contains(e.Location) Then
                    text = RadDockLocalizationProvider.CurrentProvider.GetLocalizedString(
                        If(TypeOf Me Is ToolTabStrip, RadDockStringId.ToolTabStripCloseButton, RadDockStringId.DocumentTabStripCloseButton))
                End If
            Next
            If text <> _toolTipText Then
                _toolTipText = text
                _toolTip.SetToolTip(Me, text)
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _toolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class DocumentTabStrip
        Inherits DockTabStrip

        Friend Overrides ReadOnly Property ShownState As DockState
            Get
                Return DockState.TabbedDocument
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderColor As Color
            Get
                Return Color.FromArgb(222, 228, 236)
            End Get
        End Property
    End Class

    Public Class ToolTabStrip
        Inherits DockTabStrip

        Friend Overrides ReadOnly Property ShownState As DockState
            Get
                Return DockState.Docked
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderColor As Color
            Get
                Return Color.FromArgb(205, 214, 226)
            End Get
        End Property
    End Class

    ''' <summary>The split container that holds the document tab strips.</summary>
    Public Class DocumentContainer
        Inherits RadSplitContainer
    End Class

End Namespace
