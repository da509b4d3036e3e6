''' <summary>
''' ALLEVAN ComboBox
''' </summary>
''' <remarks>Rechtschachschreibprüfung nicht möglich!!!! (Siehe RichEdit Textbox)</remarks>
Public Class AllevanComboBox

    Private Anzeigestatus As Globales.ControlAnzeigestatus
    Private Hintergrundfarbe As Color
    Private Rahmenfarbe As Color
    Private Vordergrundfarbe As Color

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' Refresh repaints at once, so the border from WndProc is drawn again at the new size.
        Me.Refresh()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' The base paint comes first; the border and background below are applied over it.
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

            Using gfx As Graphics = Graphics.FromHwnd(Me.Handle)

                Using drawing = New Pen(If(Me.Focused, Globales.AngewendetesFarbschema.TexteingabeAngesteuert.Rahmen, If(Me.Enabled, Globales.AngewendetesFarbschema.TexteingabeNormal.Rahmen, Globales.AngewendetesFarbschema.TexteingabeInaktiv.Rahmen)), If(Me.Focused, 2, 1))
                    ' When focused, a 2-pixel pen is inset at (1,1) with size Width-2 by Height-2.
                    ' Otherwise a 1-pixel outline sits on the outer edge, e.g. from (0,0) with
                    ' size 99×19 for a 100×20 box.
                    If Me.Focused Then
                        gfx.DrawRectangle(drawing, 1, 1, Me.Width - 2, Me.Height - 2)

                    Else
                        gfx.DrawRectangle(drawing, 0, 0, Me.Width - 1, Me.Height - 1)

                    End If
                End Using

                ' The background follows the same order as the pen: focused, then enabled, then
                ' inactive. Setting it to a new colour can itself trigger another paint.
                Me.BackColor = If(Me.Focused, Globales.AngewendetesFarbschema.TexteingabeAngesteuert.Hintergrund, If(Me.Enabled, Globales.AngewendetesFarbschema.TexteingabeNormal.Hintergrund, Globales.AngewendetesFarbschema.TexteingabeInaktiv.Hintergrund))

            End Using

        End If


    End Sub

End Class
