''' <summary>
''' A popup form for choosing how contents are zoomed: fitted (Eingepasst) or user-defined
''' (Benutzerdefiniert) with a percentage from a track bar. ZoomModus and ZoomFaktor map onto the
''' two radio buttons and the track bar. Control events reach InhalteZoomAendern, which stores both
''' values in ConfigurationManager and raises InhalteZoomGeaendert. The property setters switch
''' HandleEvents off, so values set from code are still stored but raise no event. Closing only
''' hides the form, and each time it is shown again it reloads the stored settings.
''' </summary>
Public Class BeurteilungInhalteZoom
	Public Class InhalteZoomEventArgs
		Inherits EventArgs
		Public Property ZoomModus As Globales.GefbuInhalteZoommodus
		Public Property ZoomFaktor As Integer = 1

		Public Sub New(modus As Globales.GefbuInhalteZoommodus, faktor As Integer)
			ZoomModus = modus
			ZoomFaktor = faktor
		End Sub
	End Class

	Public Event InhalteZoomGeaendert(sender As Object, e As InhalteZoomEventArgs)

	Public Property ZoomModus As Globales.GefbuInhalteZoommodus
		Get
			If RbDarstellungSkaliert.Checked Then
				Return Globales.GefbuInhalteZoommodus.Benutzerdefiniert
			Else
				Return Globales.GefbuInhalteZoommodus.Eingepasst
			End If
		End Get
		Set(value As Globales.GefbuInhalteZoommodus)
			' Setting Checked fires CheckedChanged and then InhalteZoomAendern; with HandleEvents
			' False both values are still written to ConfigurationManager, but
			' InhalteZoomGeaendert is not raised.
			HandleEvents = False
			If value = Globales.GefbuInhalteZoommodus.Benutzerdefiniert Then
				RbDarstellungSkaliert.Checked = True
			Else
				RbDarstellungEingepasst.Checked = True
			End If

			HandleEvents = True
		End Set
	End Property

	Public Property ZoomFaktor As Integer
		Get
			Return TbZoomfaktor.Value
		End Get
		Set(value As Integer)
			HandleEvents = False

			' Clamps to the track bar range. With the constructor defaults of 50 to 200, a value
			' of 250 becomes 200 and 30 becomes 50, so assigning TbZoomfaktor.Value cannot go out
			' of range.
			If value < TbZoomfaktor.Minimum Then
				value = TbZoomfaktor.Minimum
			End If

			If value > TbZoomfaktor.Maximum Then
				value = TbZoomfaktor.Maximum
			End If

			TbZoomfaktor.Value = value
			' The label is set here because the constructors call this setter before AddHandlers
			' attaches the ValueChanged handler that normally updates it.
			LblZoomfaktor.Text = CStr(TbZoomfaktor.Value) & "%"
			HandleEvents = True
		End Set
	End Property

	Private Property HandleEvents As Boolean = True
	Private Property IstInitialisiert As Boolean = False

	Public Sub New()
		InitializeComponent()
		Me.KeyPreview = True
		If IstInitialisiert = False Then
			' Loads the last stored settings before AddHandlers, so no control handler runs during
			' this initial assignment.
			ZoomModus = ConfigurationManager.SpaltenZoommodus
			ZoomFaktor = ConfigurationManager.SpaltenZoomfaktor
			AddHandlers()
			IstInitialisiert = True
		End If
	End Sub

	Public Sub New(currentModus As Globales.GefbuInhalteZoommodus, currentZoom As Integer, Optional min As Integer = 50, Optional max As Integer = 200)
		InitializeComponent()
		Me.KeyPreview = True

		' The range is set before ZoomFaktor so the clamp uses the given limits: currentZoom 150
		' with max 120 shows 120%.
		ZoomModus = currentModus
		TbZoomfaktor.Minimum = min
		TbZoomfaktor.Maximum = max

		ZoomFaktor = currentZoom

		If IstInitialisiert = False Then
			AddHandlers()
			IstInitialisiert = True
		End If
	End Sub

	Private Sub AddHandlers()
		AddHandler Me.RbDarstellungEingepasst.CheckedChanged, Sub()
			If Me.RbDarstellungEingepasst.Checked Then
				InhalteZoomAendern()
			End If
		End Sub
		AddHandler Me.RbDarstellungSkaliert.CheckedChanged, Sub()
			If Me.RbDarstellungSkaliert.Checked Then
				InhalteZoomAendern()
			End If
		End Sub
		' Double-clicking the label resets the zoom to 100% only in scaled mode; 100 has to lie
		' within the track bar range. Setting Value does not fire Scroll, so InhalteZoomAendern is
		' called directly.
		AddHandler Me.LblZoomfaktor.DoubleClick, Sub()
			If Me.RbDarstellungSkaliert.Checked Then
				Me.TbZoomfaktor.Value = 100
				InhalteZoomAendern()
			End If
		End Sub
		' Scroll comes from user movement. If fitted mode is active, switching to scaled first
		' fires CheckedChanged, so InhalteZoomAendern runs twice for that move.
		AddHandler Me.TbZoomfaktor.Scroll, Sub()
			If Not Me.RbDarstellungSkaliert.Checked Then
				Me.RbDarstellungSkaliert.Checked = True
			End If
			InhalteZoomAendern()
		End Sub
		' Keeps the percentage label in sync for every value change, whether from the user or from
		' code.
		AddHandler Me.TbZoomfaktor.ValueChanged, Sub()
			Me.LblZoomfaktor.Text = CStr(Me.TbZoomfaktor.Value) + "%"
		End Sub
		AddHandler Me.VisibleChanged, Sub()
			' On show, reloads the stored settings and discards any unstored state.
			' IstInitialisiert is True for every show after construction, and the setters suppress
			' InhalteZoomGeaendert.
			If Not IstSichtbar Then
				If IstInitialisiert Then
					Me.ZoomFaktor = ConfigurationManager.SpaltenZoomfaktor
					Me.ZoomModus = ConfigurationManager.SpaltenZoommodus
				End If
				Me.BringToFront()
				IstSichtbar = True
			End If
		End Sub
		AddHandler Me.FormClosing, Sub(sender As Object, e As FormClosingEventArgs)
			' Cancelling keeps the instance for reuse; every Close here becomes a hide, and
			' IstSichtbar is reset so the next show reloads the settings.
			e.Cancel = True
			Me.Hide()
			IstSichtbar = False
		End Sub
	End Sub

	Private Sub InhalteZoomAendern()
		' Storing happens before and regardless of HandleEvents, so ConfigurationManager always
		' mirrors the controls after any change.
		ConfigurationManager.SpaltenZoommodus = ZoomModus
		ConfigurationManager.SpaltenZoomfaktor = ZoomFaktor
		If HandleEvents Then
			RaiseEvent InhalteZoomGeaendert(Me, New InhalteZoomEventArgs(ZoomModus, ZoomFaktor))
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

		' Only while the form is shown: an activation change with the cursor outside the form's
		' screen area hides it.
		If m.Msg = WM_NCACTIVATE AndAlso IstSichtbar Then
			Dim displayRect = Me.RectangleToScreen(Me.DisplayRectangle)
			If Not displayRect.Contains(Cursor.Position) Then
				Me.Close()
			End If
		End If
	End Sub
End Class
