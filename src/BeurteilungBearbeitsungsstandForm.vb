''' <summary>
''' A popup that lets the user set one of three processing states on a single GefaehrdungsZeile
''' record. The caller passes the record to DatensatzAnzeigen, which bolds and focuses the button
''' for its current state. Clicking a button, or releasing Enter on it, writes that state to the
''' record and persists it through DatensatzSpeichern, restoring the old state if saving fails, and
''' then closes the form. Escape closes the form without saving. A change of window activation while
''' the cursor is outside the form also closes it once the form has been shown.
''' </summary>
Public Class BeurteilungBearbeitsungsstandForm

	Inherits BasisForm

	Private Property AngezeigterDatensatz As GefaehrdungsZeile
	Public Event ZeileBearbeitungsstandSetzen(ByVal sender As Object, ByVal e As Globales.Bearbeitungsstatus)
	Private Property IstInitialisiert As Boolean
	''' <summary>
	''' Passing beschreibbar False disables all three buttons, so the form only shows the state and
	''' cannot save one.
	''' </summary>
	Public Sub New(Optional beschreibbar As Boolean = True)
		IstInitialisiert = False
		IstSichtbar = False
		' Dieser Aufruf ist für den Designer erforderlich.
		Me.InitializeComponent()
		' KeyPreview lets the form's own KeyUp handler see Escape even while a button has focus.
		Me.KeyPreview = True
		' This is only the initial focus; DatensatzAnzeigen later moves focus to the button of the
		' record's current state.
		Me.BtnUnbearbeitet.Select()
		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		If Not IstInitialisiert Then
			AnzeigeUmstellen(beschreibbar)
			AddHandlers()
			IstInitialisiert = True
		End If
		FarbschemaAnwenden()
	End Sub

	Public Sub AnzeigeUmstellen(beschreibbar As Boolean)
		BtnBearbeitet.Enabled = beschreibbar
		BtnInBearbeitung.Enabled = beschreibbar
		BtnUnbearbeitet.Enabled = beschreibbar
	End Sub

	''' <summary>
	''' Mouse click and Enter on the same button run identical code: save the matching state, then
	''' close. Close runs even when saving failed.
	''' </summary>
	Private Sub AddHandlers()
		AddHandler BtnBearbeitet.MouseClick, Sub()
			DatensatzSpeichern(Globales.Bearbeitungsstatus.Bearbeitet)
			Close()
		End Sub
		AddHandler BtnBearbeitet.KeyUp, Sub(sender As Object, e As KeyEventArgs)
			If e.KeyValue = Keys.Enter Then
				DatensatzSpeichern(Globales.Bearbeitungsstatus.Bearbeitet)
				Close()
			End If
		End Sub
		AddHandler BtnInBearbeitung.MouseClick, Sub()
			DatensatzSpeichern(Globales.Bearbeitungsstatus.InBearbeitung)
			Close()
		End Sub
		AddHandler BtnInBearbeitung.KeyUp, Sub(sender As Object, e As KeyEventArgs)
			If e.KeyValue = Keys.Enter Then
				DatensatzSpeichern(Globales.Bearbeitungsstatus.InBearbeitung)
				Close()
			End If
		End Sub
		AddHandler BtnUnbearbeitet.MouseClick, Sub()
			DatensatzSpeichern(Globales.Bearbeitungsstatus.Unbearbeitet)
			Close()
		End Sub
		AddHandler BtnUnbearbeitet.KeyUp, Sub(sender As Object, e As KeyEventArgs)
			If e.KeyValue = Keys.Enter Then
				DatensatzSpeichern(Globales.Bearbeitungsstatus.Unbearbeitet)
				Close()
			End If
		End Sub
	End Sub

	Private Sub FarbschemaAnwenden()
		NLogger.Log.Trace("")
		BtnBearbeitet.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
		BtnUnbearbeitet.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
		BtnInBearbeitung.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
		BtnBearbeitet.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
		BtnUnbearbeitet.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
		BtnInBearbeitung.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
	End Sub

	''' <summary>
	''' Call this before any button can be pressed, because DatensatzSpeichern reads
	''' AngezeigterDatensatz. All three fonts are built from BtnBearbeitet's font, so every button
	''' takes that button's family and size. A state outside the three cases leaves the fonts and
	''' focus unchanged.
	''' </summary>
	Public Sub DatensatzAnzeigen(anzuzeigenderDatensatz As GefaehrdungsZeile)
		AngezeigterDatensatz = anzuzeigenderDatensatz
		Select Case anzuzeigenderDatensatz.Bearbeitungsstatus
			Case Globales.Bearbeitungsstatus.Bearbeitet
				BtnBearbeitet.Font = New Font(BtnBearbeitet.Font, FontStyle.Bold)
				BtnUnbearbeitet.Font = New Font(BtnBearbeitet.Font, FontStyle.Regular)
				BtnInBearbeitung.Font = New Font(BtnBearbeitet.Font, FontStyle.Regular)
				BtnBearbeitet.Select()
			Case Globales.Bearbeitungsstatus.Unbearbeitet
				BtnBearbeitet.Font = New Font(BtnBearbeitet.Font, FontStyle.Regular)
				BtnUnbearbeitet.Font = New Font(BtnBearbeitet.Font, FontStyle.Bold)
				BtnInBearbeitung.Font = New Font(BtnBearbeitet.Font, FontStyle.Regular)
				BtnUnbearbeitet.Select()
			Case Globales.Bearbeitungsstatus.InBearbeitung
				BtnBearbeitet.Font = New Font(BtnBearbeitet.Font, FontStyle.Regular)
				BtnUnbearbeitet.Font = New Font(BtnBearbeitet.Font, FontStyle.Regular)
				BtnInBearbeitung.Font = New Font(BtnBearbeitet.Font, FontStyle.Bold)
				BtnInBearbeitung.Select()
		End Select
	End Sub

	Private Function DatensatzSpeichern(status As Globales.Bearbeitungsstatus) As ReturnValue
		NLogger.Log.Trace("")
		Dim retVal As New ReturnValue(False, "")
		Dim vorherigerStatus As Globales.Bearbeitungsstatus
		Dim statusGesetzt As Boolean = False
		Try
			vorherigerStatus = AngezeigterDatensatz.Bearbeitungsstatus
			AngezeigterDatensatz.Bearbeitungsstatus = status
			statusGesetzt = True
			Dim status1 = AngezeigterDatensatz.BearbeitungsstatusSpeichernInDB()
			If status1.Success Then
				DialogResult = DialogResult.OK
			Else
				AngezeigterDatensatz.Bearbeitungsstatus = vorherigerStatus
				AuswahlDialog.SingleUse("Der Bearbeitungsstand konnte nicht gespeichert werden! " & vbCrLf & status1.Message, MsgBoxStyle.Exclamation, "Fehler")
				DialogResult = DialogResult.Cancel
			End If
		Catch ex As Exception
			NLogger.Log.Error(ex)
			If statusGesetzt Then
				AngezeigterDatensatz.Bearbeitungsstatus = vorherigerStatus
			End If
			AuswahlDialog.SingleUse("Der Bearbeitungsstand konnte nicht gespeichert werden! " & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
		End Try
		Return retVal
	End Function

	''' <summary>
	''' Set on Shown and cleared on Closed, so WndProc ignores activation messages that arrive
	''' before the form is displayed.
	''' </summary>
	Public Property IstSichtbar As Boolean

	Private Sub FensterSichtbarmachen() Handles Me.Shown
		IstSichtbar = True
	End Sub

	Private Sub FensterUnsichtbarmachen() Handles Me.Closed
		IstSichtbar = False
	End Sub

	''' <summary>
	''' Closes without saving, so the record keeps its state.
	''' </summary>
	Private Sub RahmenlosesFensterSchliessenBeiEscape(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
		If e.KeyCode = Keys.Escape Then
			Me.Close()
		End If
	End Sub

	Private Sub RahmenlosesFensterSchliessenBeiMouseLeave()
		Try
			Dim Pos As Point = PointToClient(Cursor.Position)
			If Not Me.ClientRectangle.Contains(Pos) Then
				Me.Close()
			End If
		Catch ex As Exception
			NLogger.Log.Error(ex)
		End Try
	End Sub

	''' <summary>
	''' The form acts on message 134 (WM_NCACTIVATE), which comes after the base handler runs. If
	''' the form is visible and the cursor is outside its display area, it closes. Clicking
	''' elsewhere therefore dismisses the popup, while activation changes with the cursor over it do
	''' not.
	''' </summary>
	Protected Overrides Sub WndProc(ByRef m As Message)
		MyBase.WndProc(m)
		Const WM_NCACTIVATE As Integer = 134
		If m.Msg = WM_NCACTIVATE Then
			If IstSichtbar Then
				If Not RectangleToScreen(DisplayRectangle).Contains(Cursor.Position) Then
					Me.Close()
				End If
			End If
		End If
	End Sub
End Class
