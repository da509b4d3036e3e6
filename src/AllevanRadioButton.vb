''' <summary>
''' Draws a focus border over the radio button after its normal painting. Every WM_PAINT is first
''' passed to the base control. Then a display state (Angesteuert, Normal or Inaktiv) is derived
''' from Enabled and Focused, and the matching input-field colours from the current scheme are
''' stored in fields. Only when the global design mode is RahmenKomplett and the control has focus
''' is a 2-pixel rectangle drawn in the focused border colour. Unfocused or disabled controls, and
''' other design modes, keep the base painting.
''' </summary>
Public Class AllevanRadioButton

#Region "Private Member"

    Private Anzeigestatus As Globales.ControlAnzeigestatus
    Private Hintergrundfarbe As Color
    Private Rahmenfarbe As Color
    Private Vordergrundfarbe As Color

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Painting over the base output only works if the base paints first; otherwise the border
        ' would be painted over.
        MyBase.WndProc(m)

        If (Not DesignMode) AndAlso m.Msg = Globales.WM_PAINT Then

            If Me.Enabled Then
                If Me.Focused Then
                    Anzeigestatus = Globales.ControlAnzeigestatus.Angesteuert
                Else
                    Anzeigestatus = Globales.ControlAnzeigestatus.Normal
                End If
            Else
                Anzeigestatus = Globales.ControlAnzeigestatus.Inaktiv
            End If

            ' Drawing goes through a Graphics created from the window handle rather than from a
            ' paint event, so it covers the client area; Using releases it once this paint is
            ' done.
            Using gfx As Graphics = Graphics.FromHwnd(Me.Handle)

                ' Focus counts only for an enabled control; Enabled False always selects the
                ' Inaktiv colours.
                Select Case Anzeigestatus

                    Case Globales.ControlAnzeigestatus.Normal
                        Me.Hintergrundfarbe = Globales.AngewendetesFarbschema.EingabefelderNormal.Hintergrund
                        Me.Rahmenfarbe = Globales.AngewendetesFarbschema.EingabefelderNormal.Rahmen
                        Me.Vordergrundfarbe = Globales.AngewendetesFarbschema.EingabefelderNormal.Vordergrund

                    Case Globales.ControlAnzeigestatus.Angesteuert
                        Me.Hintergrundfarbe = Globales.AngewendetesFarbschema.EingabefelderAngesteuert.Hintergrund
                        Me.Rahmenfarbe = Globales.AngewendetesFarbschema.EingabefelderAngesteuert.Rahmen
                        Me.Vordergrundfarbe = Globales.AngewendetesFarbschema.EingabefelderAngesteuert.Vordergrund

                    Case Globales.ControlAnzeigestatus.Inaktiv
                        Me.Hintergrundfarbe = Globales.AngewendetesFarbschema.EingabefelderInaktiv.Hintergrund
                        Me.Rahmenfarbe = Globales.AngewendetesFarbschema.EingabefelderInaktiv.Rahmen
                        Me.Vordergrundfarbe = Globales.AngewendetesFarbschema.EingabefelderInaktiv.Vordergrund

                End Select

                Select Case Globales.AngewendeterDesignmodus
                    Case Globales.Designmodi.RahmenKomplett

                        'Rahmen um das ganze Control
                        Using drawing = New Pen(If(Me.Focused, Globales.AngewendetesFarbschema.EingabefelderAngesteuert.Rahmen, If(Me.Enabled, Globales.AngewendetesFarbschema.EingabefelderNormal.Rahmen, Globales.AngewendetesFarbschema.EingabefelderInaktiv.Rahmen)), If(Me.Focused, 2, 1))
                            ' The pen is 2 pixels wide when focused, but nothing is drawn
                            ' otherwise. For a 120×24 control the rectangle starts at (1,1) with
                            ' size 118×22.
                            If Me.Focused Then
                                gfx.DrawRectangle(drawing, 1, 1, Me.Width - 2, Me.Height - 2)
                            End If
                        End Using

                    Case Else
                        ' Leaving the Sub here still disposes gfx through the outer Using block.
                        Exit Sub

                End Select

            End Using

        End If

    End Sub

End Class
