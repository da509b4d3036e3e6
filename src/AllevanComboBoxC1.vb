''' <summary>
''' Draws a border over the C1 combo box after each native paint and sets its background to match
''' focus and enabled state, using colors from the globally applied scheme.
''' </summary>
Public Class AllevanComboBoxC1
	Inherits C1.Win.C1List.C1Combo

	Private Anzeigestatus As Globales.ControlAnzeigestatus
	Private Hintergrundfarbe, Rahmenfarbe, Vordergrundfarbe As Color

	Public Sub New()
		InitializeComponent()
	End Sub


	Protected Overrides Sub OnResize(ByVal e As EventArgs)
		MyBase.OnResize(e)

		Refresh()
	End Sub

	<System.Diagnostics.DebuggerStepThrough()>
	Protected Overrides Sub WndProc(ByRef m As Message)
		MyBase.WndProc(m)

		' Drawing runs after the base has handled the paint message, so the border lands on top of
		' the combo's own drawing; design mode is left alone.
		If DesignMode = False AndAlso m.Msg = Globales.WM_PAINT Then
			If Enabled = True Then
				If Focused = True Then
					Me.Anzeigestatus = Globales.ControlAnzeigestatus.Angesteuert
				Else
					Me.Anzeigestatus = Globales.ControlAnzeigestatus.Normal
				End If
			Else
				Me.Anzeigestatus = Globales.ControlAnzeigestatus.Inaktiv
			End If

			Using g As Graphics = Graphics.FromHwnd(Handle)
				Using p As Pen = New Pen(If(Focused, Globales.AngewendetesFarbschema.TexteingabeAngesteuert.Rahmen, If(Enabled, Globales.AngewendetesFarbschema.TexteingabeNormal.Rahmen, Globales.AngewendetesFarbschema.TexteingabeInaktiv.Rahmen)), If(Focused, 2, 1))

					If Focused = True Then
						' The 2-pixel focus pen is inset by one pixel so its full width stays
						' inside the control; the 1-pixel pen uses Width-1 and Height-1 to reach
						' the last row and column.
						g.DrawRectangle(p, 1, 1, Width - 2, Height - 2)
					Else
						g.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
					End If
				End Using

				BackColor = If(Focused, Globales.AngewendetesFarbschema.TexteingabeAngesteuert.Hintergrund, If(Enabled, Globales.AngewendetesFarbschema.TexteingabeNormal.Hintergrund, Globales.AngewendetesFarbschema.TexteingabeInaktiv.Hintergrund))
			End Using
		End If
	End Sub

	Private Sub InitializeComponent()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.AutoSize = False
		Me.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub

End Class
