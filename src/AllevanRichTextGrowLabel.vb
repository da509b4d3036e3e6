' A user control that wraps a RichTextBox named RTB and sets its own height to fit the rich text.
' Changes to text, font or size, and text changes inside RTB, all lead to ResizeLabel. ResizeLabel
' copies the RTF into a throwaway RichTextBox of the same width, forces a vertical scrollbar, and
' reads its scroll range through user32 to get the content height. The mGrowing flag stops the
' resulting height change from running ResizeLabel again through OnSizeChanged. Most properties
' pass straight through to RTB.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class AllevanRichTextGrowLabel
    Inherits Basiselement

    Public Event Geklickt(sender As Object, e As GeklicktEventArgs)

    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    Public Sub New()
        InitializeComponent()
        DoubleBuffered = True

        ' When DesignMode reports true, user painting, the default colors and the event wiring are
        ' all skipped.
        If DesignMode Then
            Exit Sub
        End If

        SetStyle(ControlStyles.UserPaint, True)

        RTB.BackColor = Color.FromArgb(255, 255, 255)
        RTB.ForeColor = Color.FromArgb(0, 0, 0)

        AddHandlers()
    End Sub

    ''' <summary>
    ''' Each call attaches another set of handlers, and the constructor already calls it once, so a
    ''' second call would double every forwarded event and resize.
    ''' </summary>
    Public Sub AddHandlers()
        ' The wheel event is raised again from this control, with RTB as the sender.
        AddHandler RTB.MouseWheel, Sub(sender, e) RaiseEvent MouseWheel(sender, e)
        AddHandler RTB.LinkClicked, Sub(sender, e) LinkÖffnen(e.LinkText)
        AddHandler RTB.TextChanged, Sub(sender, e) ResizeLabel()
    End Sub

    ''' <summary>
    ''' Only absolute URIs with the http, https, ftp or mailto scheme are started; relative text or
    ''' any other scheme is ignored without a message.
    ''' </summary>
    Private Shared Sub LinkÖffnen(linkText As String)
        Dim ziel As Uri = Nothing
        If Uri.TryCreate(linkText, UriKind.Absolute, ziel) AndAlso
           (ziel.Scheme = Uri.UriSchemeHttp OrElse ziel.Scheme = Uri.UriSchemeHttps OrElse
            ziel.Scheme = Uri.UriSchemeFtp OrElse ziel.Scheme = Uri.UriSchemeMailto) Then
            Process.Start(ziel.AbsoluteUri)
        End If
    End Sub

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SCROLLBARINFO
        Public cbSize As Integer
        Public rcScrollBar As RECT
        Public dxyLineButton As Integer
        Public xyThumbTop As Integer
        Public xyThumbBottom As Integer
        Public reserved As Integer
        Public rgstate() As Integer
    End Structure

    Public Event TextChanged(sender As Object, e As EventArgs)
    Public Event MouseWheel(sender As Object, e As MouseEventArgs)

    Private SB_VERT As UInteger = 1
    ''' <summary>
    ''' As an Integer, &amp;HFFFFFFFB is -5, the vertical scrollbar object id that GetScrollBarInfo
    ''' expects.
    ''' </summary>
    Const OBJID_VSCROLL As Integer = &HFFFFFFFB

    <Runtime.InteropServices.DllImport("user32.dll", Entrypoint:="GetScrollRange")>
    Private Shared Function GetScrollRange(hWnd As IntPtr, nBar As Integer, ByRef lpMinPos As Integer, ByRef lpMaxPos As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("user32.dll", Entrypoint:="GetScrollBarInfo")>
    Private Shared Function GetScrollBarInfo(hWnd As IntPtr, idObject As Integer, ByRef psbi As SCROLLBARINFO) As Integer
    End Function

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        ResizeLabel()
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        ResizeLabel()
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' When ResizeLabel itself sets Height, this call returns at once because mGrowing is still
        ' True.
        ResizeLabel()
    End Sub

    ''' <summary>
    ''' Extra pixels added to the measured height, on top of RTB's top and bottom margins.
    ''' </summary>
    Const MagicNumber As Integer = 4
    ''' <summary>
    ''' Reentrancy guard: it is True only while ResizeLabel is measuring and assigning Height.
    ''' </summary>
    Private Property mGrowing As Boolean

    Public Property AcceptsTab As Boolean
        Get
            Return RTB.AcceptsTab
        End Get
        Set(value As Boolean)
            RTB.AcceptsTab = value
        End Set
    End Property
    Public Overrides Property BackColor As Color
        Get
            Return RTB.BackColor
        End Get
        Set(value As Color)
            ' The setter ignores values while RTB is Nothing, but the getter does not check.
            If IsNothing(RTB) = False Then
                RTB.BackColor = value
            End If
        End Set
    End Property
    Public Overrides Property ForeColor As Color
        Get
            Return RTB.ForeColor
        End Get
        Set(value As Color)
            If IsNothing(RTB) = False Then
                RTB.ForeColor = value
            End If
        End Set
    End Property
    Public Property InnererRahmen As Padding
        Get
            Return RTB.Margin
        End Get
        Set(value As Padding)
            RTB.Margin = value
        End Set
    End Property
    Public Property [ReadOnly] As Boolean
        Get
            Return RTB.ReadOnly
        End Get
        Set(value As Boolean)
            RTB.ReadOnly = value
        End Set
    End Property
    ''' <summary>
    ''' Hidden so that the designer does not write the RTF or plain text into generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RichText As String
        Get
            Return RTB.Rtf
        End Get
        Set(value As String)
            RTB.Rtf = value
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property NurText As String
        Get
            Return RTB.Text
        End Get
        Set(value As String)
            RTB.Text = value
        End Set
    End Property
    Public Sub RTB_Refresh()
        Invalidate()
    End Sub
    Public Sub ResizeLabel()
        NLogger.Log.Trace("")
        If mGrowing = False Then
            If RTB Is Nothing OrElse DesignMode = True Then
                Exit Sub
            End If
            Try
                mGrowing = True
                Dim sh As Integer = 0
                ' Measuring happens in a separate box, so RTB's own height and scrollbars are
                ' never touched.
                Using tmpRTB = New RichTextBox()
                    tmpRTB.Rtf = Me.RTB.Rtf
                    tmpRTB.Height = Me.Bounds.Height
                    tmpRTB.Width = Me.Bounds.Width
                    tmpRTB.WordWrap = True

                    Dim tMin = 0
                    Dim tMax = 0


                    Dim sbi As New SCROLLBARINFO()
                    sbi.cbSize = Marshal.SizeOf(sbi)

                    ' A 10-pixel height makes almost any content overflow, so the vertical scroll
                    ' range covers the full text height at this width.
                    tmpRTB.Height = 10
                    tmpRTB.ScrollBars = RichTextBoxScrollBars.Vertical
                    GetScrollBarInfo(tmpRTB.Handle, OBJID_VSCROLL, sbi)

                    GetScrollRange(tmpRTB.Handle, CInt(SB_VERT), tMin, tMax)
                    sh = tMax - tMin

                    ' Example: range 0 to 120 with margins of 2 and 2 gives a Height of 120 + 2 +
                    ' 2 + 4 = 128.
                    Me.Height = sh + RTB.Margin.Top + RTB.Margin.Bottom + MagicNumber

                End Using
            Catch exp As Exception
                ' Failures are only logged; if the exception comes before the assignment, the
                ' height stays unchanged.
                NLogger.Log.Error(exp.Message)
            Finally
                ' Clearing the flag here keeps later resizes working even after an exception.
                mGrowing = False
            End Try
        End If
    End Sub

    Public Class GeklicktEventArgs
        Inherits EventArgs
    End Class

End Class
