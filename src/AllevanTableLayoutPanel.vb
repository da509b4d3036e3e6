''' <summary>
''' A TableLayoutPanel that paints double-buffered in the application's colour scheme and can
''' suspend and resume its own redrawing. Both constructors set the painting styles and apply the
''' scheme's Mengentexte colours. WndProc applies those colours again before the base class handles
''' each WM_PAINT. BeginUpdate and EndUpdate must be called in pairs.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class AllevanTableLayoutPanel
    Inherits TableLayoutPanel
    Implements RTBNoFlicker.IMousable

    ''' <summary>
    ''' Lets code that holds the panel as RTBNoFlicker.IMousable run the base mouse-wheel handling.
    ''' </summary>
    Public Sub DoMouseWheel(e As System.Windows.Forms.MouseEventArgs) Implements RTBNoFlicker.IMousable.DoMouseWheel
        MyBase.OnMouseWheel(e)
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.CacheText, True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If Not Me.DesignMode AndAlso m.Msg = WM_PAINT Then
            ' The colour scheme is re-read before each WM_PAINT, so a scheme change shows at
            ' the next repaint.
            FarbschemaAnwenden()
        End If

        ' This runs after FarbschemaAnwenden, so the paint already uses the current colours.
        MyBase.WndProc(m)
    End Sub

    Public Sub BeginUpdate()
        ' wParam 0 stops redrawing. Pair every call with EndUpdate.
        Globales.NativeMethods.SendMessage(Me.Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Public Sub EndUpdate()
        Globales.NativeMethods.SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        ' The parent and all its children are invalidated, so changes made while redrawing was off
        ' appear at once.
        Me.Parent.Invalidate(True)
    End Sub

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)

        If Not Me.DesignMode Then
            FarbschemaAnwenden()
        End If
    End Sub

    Public Sub New(container As ComponentModel.IContainer)
        container.Add(Me)
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)

        If Not Me.DesignMode Then
            FarbschemaAnwenden()
        End If
    End Sub

    Public Sub FarbschemaAnwenden()
        Me.BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
        Me.ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund
    End Sub
End Class
