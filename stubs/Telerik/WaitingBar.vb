' Stand-in for Telerik UI for WinForms (not the real library): waiting bar with a dots spinner.
Imports System.Collections.ObjectModel
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI

    Public Class BaseWaitingBarIndicatorElement
        Inherits RadElement
        Public Property ElementColor As Color = Color.SteelBlue
        Public Property DrawText As Boolean
    End Class

    Public Class DotsSpinnerWaitingBarIndicatorElement
        Inherits BaseWaitingBarIndicatorElement
    End Class

    ''' <summary>Spins a ring of dots while waiting (between StartWaiting and StopWaiting).</summary>
    Public Class RadWaitingBar
        Inherits RadControl

        Private Const Punkte As Integer = 8
        Private ReadOnly _timer As New System.Windows.Forms.Timer()
        Private ReadOnly _indicators As New Collection(Of BaseWaitingBarIndicatorElement)
        Private _schritt As Integer

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            AddHandler _timer.Tick, Sub()
                                        _schritt = (_schritt + 1) Mod Punkte
                                        Invalidate()
                                    End Sub
        End Sub

        Public ReadOnly Property WaitingIndicators As Collection(Of BaseWaitingBarIndicatorElement)
            Get
                Return _indicators
            End Get
        End Property

        ''' <summary>
        ''' This stub only stores WaitingStyle and never reads it, so OnPaint draws the ring of dots
        ''' for every style, whereas Telerik draws a different indicator for each style, such as a
        ''' moving bar for Indeterminate.
        ''' </summary>
        Public Property WaitingStyle As WaitingBarStyles

        ''' <summary>Milliseconds per step of the spinner.</summary>
        Public Property WaitingSpeed As Integer
            Get
                Return _timer.Interval
            End Get
            Set(value As Integer)
                _timer.Interval = Math.Max(10, value)
            End Set
        End Property

        Public Sub StartWaiting()
            _timer.Start()
            Invalidate()
        End Sub

        Public Sub StopWaiting()
            _timer.Stop()
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not _timer.Enabled Then Return
            Dim indicator = _indicators.FirstOrDefault()
            Dim farbe = If(indicator Is Nothing, ForeColor, indicator.ElementColor)
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim radius = Math.Min(Width, Height) / 2.0F
            Dim punkt = radius / 4.0F
            Dim mitte As New PointF(Width / 2.0F, Height / 2.0F)
            For i = 0 To Punkte - 1
                ' The dot at the current step is full colour; those behind it fade out.
                Dim abstand = (_schritt - i + Punkte) Mod Punkte
                Dim alpha = CInt(255 * (1.0 - abstand / Punkte))
                Dim winkel = 2 * Math.PI * i / Punkte
                Dim x = mitte.X + CSng(Math.Cos(winkel)) * (radius - punkt) - punkt / 2
                Dim y = mitte.Y + CSng(Math.Sin(winkel)) * (radius - punkt) - punkt / 2
                Using b As New SolidBrush(Color.FromArgb(Math.Max(30, alpha), farbe))
                    g.FillEllipse(b, x, y, punkt, punkt)
                End Using
            Next
            If indicator IsNot Nothing AndAlso indicator.DrawText Then
                TextRenderer.DrawText(g, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
