''' <summary>
''' A one-button popup form for the filter: the owner sets IstGefiltert and IstEingeblendet, and
''' each time the form is shown the button caption is derived from them. Clicking the button raises
''' FilterGeaendert with the two current flags and then closes the form. Closing only hides it, so
''' the same instance and its handlers can be shown again. IstSichtbar is shared by the visibility,
''' closing and activation handlers. Escape, or a change of activation while the cursor is outside
''' the form, also closes (hides) it.
''' </summary>
Public Class BeurteilungInhalteFilter
	Public Class FilterAnzeigeGeaendertEventArgs
		Inherits EventArgs
		Public ReadOnly Property IstGefiltert As Boolean
		Public ReadOnly Property IstEingeblendet As Boolean
		Public Sub New(istGefiltert As Boolean, istEingeblendet As Boolean)
			_IstGefiltert = istGefiltert
			_IstEingeblendet = istEingeblendet
		End Sub
	End Class

	Public Event FilterGeaendert(sender As Object, e As FilterAnzeigeGeaendertEventArgs)
	Public Property IstGefiltert As Boolean
	Public Property IstEingeblendet As Boolean
	''' <summary>
	''' Guards AddHandlers so that the handler lambdas are attached only once for this instance.
	''' </summary>
	Private Property IstInitialisiert As Boolean = False

	Public Sub New()
		InitializeComponent()
		Me.KeyPreview = True
		If IstInitialisiert = False Then
			AddHandlers()
			IstInitialisiert = True
		End If
		Me.Height = 23
	End Sub

	Private Sub AddHandlers()
		AddHandler Me.BtnFilterEA.Click, Sub()
			ButtonAktionAusfuehren()
			Me.Close()
		End Sub
		AddHandler Me.VisibleChanged, Sub()
			' Hide in FormClosing raises VisibleChanged while IstSichtbar is still True, so the
			' caption refresh runs only when the form is being shown.
			If Not IstSichtbar Then
				ButtonStatusErmitteln()
				Me.BringToFront()
				IstSichtbar = True
			End If
		End Sub
		AddHandler Me.FormClosing, Sub(sender As Object, e As FormClosingEventArgs)
			' Cancelling keeps the form and its handlers alive, so every Close in this class ends
			' as a hide that resets IstSichtbar.
			e.Cancel = True
			Me.Hide()
			IstSichtbar = False
		End Sub
	End Sub

	Private Sub OnLoad(sender As Object, e As EventArgs) Handles MyBase.Load
		Me.Width = 140
		Me.Height = 26
	End Sub

	Private Sub ButtonStatusErmitteln()
		' An active filter takes priority over the shown/hidden state: IstGefiltert True with
		' IstEingeblendet False still gives "Filter zurücksetzen".
		If IstGefiltert Then
			Me.BtnFilterEA.Text = "Filter zurücksetzen"
		ElseIf Not IstEingeblendet Then
			Me.BtnFilterEA.Text = "Filter einblenden"
		Else
			Me.BtnFilterEA.Text = "Filter ausblenden"
		End If
	End Sub

	Private Sub ButtonAktionAusfuehren()
		If IstGefiltert Then
			' The event carries the flags as they were before the click, and the subscriber
			' decides the action from them; after a reset the caption offers "Filter einblenden".
			RaiseEvent FilterGeaendert(Me, New FilterAnzeigeGeaendertEventArgs(IstGefiltert, IstEingeblendet))
			Me.BtnFilterEA.Text = "Filter einblenden"
		ElseIf Not IstEingeblendet Then
			RaiseEvent FilterGeaendert(Me, New FilterAnzeigeGeaendertEventArgs(IstGefiltert, IstEingeblendet))
			Me.BtnFilterEA.Text = "Filter einblenden"
		Else
			RaiseEvent FilterGeaendert(Me, New FilterAnzeigeGeaendertEventArgs(IstGefiltert, IstEingeblendet))
			Me.BtnFilterEA.Text = "Filter ausblenden"
		End If
	End Sub

	Public Property IstSichtbar As Boolean = False

	Private Sub RahmenlosesFensterSchliessenBeiEscape(sender As Object, e As KeyEventArgs) Handles MyClass.KeyUp
		If e.KeyCode = Keys.Escape Then
			Me.Close()
		End If
	End Sub

	Private Sub RahmenlosesFensterSchliessenBeiMouseLeave()
		Try
			Dim point As Point = PointToClient(Cursor.Position)
			If Not ClientRectangle.Contains(point) Then
				Me.Close()
			End If
		Catch ex As Exception
			NLogger.Log.Error(ex)
		End Try
	End Sub

	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		' WM_NCACTIVATE is sent when the window becomes active or inactive.
		Const WM_NCACTIVATE As Integer = &H86

		MyBase.WndProc(m)

		' Runs after the base processing and only while the form counts as shown; if activation
		' changes with the cursor outside the form's screen area, the form is hidden.
		If m.Msg = WM_NCACTIVATE AndAlso IstSichtbar Then
			Dim displayRect = Me.RectangleToScreen(Me.DisplayRectangle)
			If Not displayRect.Contains(Cursor.Position) Then
				Me.Close()
			End If
		End If
	End Sub
End Class
