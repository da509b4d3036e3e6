' Panel controls that paint themselves double-buffered and take their colours from the applied
' colour scheme, reapplying them whenever FarbschemaGewechselt fires. AllevanPanel subscribes to
' that event in its constructors and unsubscribes in Dispose. It can also suspend and resume
' drawing through BeginUpdate and EndUpdate, and can swallow mouse-wheel input.
' AllevanPanelMitScrollbar adds an extra window style at creation, plus properties that enable,
' disable, show or hide its scroll bars through the user32 functions in NativeMethods, using
' arguments from ScrollBarEnums.
Imports System.ComponentModel

<DebuggerStepThrough>
Public Class AllevanPanel
    Inherits Panel
    ''' <summary>
    ''' When True, wheel input is marked handled and not passed to the base panel, so the panel does
    ''' not scroll.
    ''' </summary>
    Public Property MausradGesperrt As Boolean = False

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.CacheText Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Sub New()

        If DesignMode = False Then
            ' The constructor subscribes first and then applies the current colours, so the panel
            ' starts in the active scheme and follows later changes.
            AddHandlers()
            Me.SetStyle(ControlStyles.UserPaint Or
                        ControlStyles.AllPaintingInWmPaint Or
                        ControlStyles.CacheText Or
                        ControlStyles.OptimizedDoubleBuffer, True)
            FarbschemaAnwenden()
        End If

    End Sub

    Sub New(container As IContainer)

        If DesignMode = False Then
            AddHandlers()
            ' Registering with the container lets the container dispose this panel together with
            ' its other components.
            container.Add(Me)
            Me.SetStyle(ControlStyles.UserPaint Or
                        ControlStyles.AllPaintingInWmPaint Or
                        ControlStyles.CacheText Or
                        ControlStyles.OptimizedDoubleBuffer, True)
            FarbschemaAnwenden()
        End If

    End Sub

    Private Sub AddHandlers()
        AddHandler FarbschemaGewechselt, AddressOf FarbschemaAnwenden
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' FarbschemaAnwenden has the event's parameters; a relaxed AddressOf would remove nothing.
        If disposing Then RemoveHandler FarbschemaGewechselt, AddressOf FarbschemaAnwenden
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The optional parameters let the same method serve both as the event handler and as a plain
    ''' call.
    ''' </summary>
    Private Sub FarbschemaAnwenden(Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)
        Me.BackColor = AngewendetesFarbschema.Mengentexte.Hintergrund
        Me.ForeColor = AngewendetesFarbschema.Mengentexte.Vordergrund
    End Sub
    Public Sub BeginUpdate()
        ' wParam 0 stops drawing until EndUpdate sends 1.
        Globales.NativeMethods.SendMessage(Me.Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Public Sub EndUpdate()
        ' Drawing resumes with wParam 1, then the parent and all of its children are invalidated
        ' so the whole area repaints; Parent must be set, or this throws.
        Globales.NativeMethods.SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        Me.Parent.Invalidate(True)
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        If MausradGesperrt = True Then CType(e, HandledMouseEventArgs).Handled = True Else MyBase.OnMouseWheel(e)
    End Sub
End Class

Public Class ScrollBarEnums
   
    <Flags()>
    Enum SBTYPES
        ''' <summary>
        ''' Values are implicit, 0 to 3, which are the same numbers as SBFlags.
        ''' </summary>
        SB_HORZ
        SB_VERT
        SB_CTL
        SB_BOTH
    End Enum

    'Potential Flags for EnableScrollBar
    <Flags()>
    Enum SBArrows
        ESB_ENABLE_BOTH = &H0
        ''' <summary>
        ''' Disabling both combines the two single-arrow bits, 1 and 2; the directional names share
        ''' those two values.
        ''' </summary>
        ESB_DISABLE_BOTH = &H3

        ESB_DISABLE_LEFT = &H1
        ESB_DISABLE_RIGHT = &H2

        ESB_DISABLE_UP = &H1
        ESB_DISABLE_DOWN = &H2

        ESB_DISABLE_LTUP = &H1
        ESB_DISABLE_RTDN = &H2
    End Enum

    <Flags()>
    Enum SBFlags As UInt32
        SB_HORZ = &H0& ' Used to target the horizontal scroll bar 
        SB_VERT = &H1& ' Used to target the vertical scroll bar 
        SB_CTL = &H2& ' Used to target a scroll bar control 
        SB_BOTH = &H3& ' Used to target both the horizontal and vertical scroll bars
    End Enum
End Class

Public Class AllevanPanelMitScrollbar
    Inherits AllevanPanel

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim baseParams As CreateParams
            baseParams = MyBase.CreateParams()
            ' The extra style bit is ORed into the base parameters, so it takes effect only when
            ' the window handle is created.
            baseParams.Style = baseParams.Style Or &H200000
            Return baseParams
        End Get
    End Property

    Private _ScrollbarAktiviertY As Boolean = True

    ''' <summary>
    ''' Declared without a type, so it is Object; the getter returns the last stored value, not the
    ''' window's actual scroll bar state.
    ''' </summary>
    Public Property ScrollbarAktiviertY
        Get
            Return _ScrollbarAktiviertY
        End Get
        Set(value)
            _ScrollbarAktiviertY = value
            ' Enables or disables both arrows of the vertical bar, then shows or hides it; reading
            ' Handle forces the window handle to exist.
            If value = True Then
                NativeMethods.EnableScrollBar(Handle, ScrollBarEnums.SBFlags.SB_VERT, ScrollBarEnums.SBArrows.ESB_ENABLE_BOTH)
            Else
                NativeMethods.EnableScrollBar(Handle, ScrollBarEnums.SBFlags.SB_VERT, ScrollBarEnums.SBArrows.ESB_DISABLE_BOTH)
            End If
            NativeMethods.ShowScrollBar(Handle, ScrollBarEnums.SBFlags.SB_VERT, value)
        End Set
    End Property

    Private _ScrollbarAktiviertX As Boolean = True

    Public Property ScrollbarAktiviertX
        Get
            Return _ScrollbarAktiviertX
        End Get
        Set(value)
            ' Same sequence as ScrollbarAktiviertY, applied to the horizontal bar.
            _ScrollbarAktiviertX = value
            If value = True Then
                NativeMethods.EnableScrollBar(Handle, ScrollBarEnums.SBFlags.SB_HORZ, ScrollBarEnums.SBArrows.ESB_ENABLE_BOTH)
            Else
                NativeMethods.EnableScrollBar(Handle, ScrollBarEnums.SBFlags.SB_HORZ, ScrollBarEnums.SBArrows.ESB_DISABLE_BOTH)
            End If
            NativeMethods.ShowScrollBar(Handle, ScrollBarEnums.SBFlags.SB_HORZ, value)
        End Set
    End Property

    Sub New()
        If DesignMode = False Then
            ' Outside design mode, the base constructor has already subscribed and applied the
            ' colours, so this assigns the same colours again.
            FarbschemaAnwenden()
        End If
    End Sub

    Sub New(container As IContainer)

        ' The parameterless AllevanPanel constructor has already run by this point.
        container.Add(Me)
        Me.SetStyle(ControlStyles.UserPaint Or
                                        ControlStyles.AllPaintingInWmPaint Or
                                        ControlStyles.CacheText Or
                                        ControlStyles.OptimizedDoubleBuffer, True)
        ScrollbarAktiviertY = True
        ScrollbarAktiviertX = True

        If DesignMode = False Then
            FarbschemaAnwenden()
        End If

    End Sub

    ''' <summary>
    ''' Not subscribed to FarbschemaGewechselt; later scheme changes reach this panel through the
    ''' base class handler.
    ''' </summary>
    Private Sub FarbschemaAnwenden()
        Me.BackColor = AngewendetesFarbschema.Mengentexte.Hintergrund
        Me.ForeColor = AngewendetesFarbschema.Mengentexte.Vordergrund
    End Sub

End Class

Friend Class NativeMethods

    ''' <summary>
    ''' Both functions return a success flag, which the property setters ignore.
    ''' </summary>
    Friend Declare Function EnableScrollBar Lib "user32" (ByVal hWnd As IntPtr, ByVal wSBflags As ScrollBarEnums.SBFlags, ByVal wArrows As ScrollBarEnums.SBArrows) As Boolean

    Friend Declare Function ShowScrollBar Lib "user32" (ByVal hWnd As IntPtr, ByVal wSBflags As ScrollBarEnums.SBFlags, ByVal show As Boolean) As Boolean
End Class
