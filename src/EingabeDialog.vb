''' <summary>
''' Extends the option-button dialog with a free-text input box. The base constructor builds the
''' message and option buttons; this constructor then places the text box 10 pixels below the
''' message label, grows the form if it is too short, pre-fills the box and gives it focus.
''' InputValue reads and writes the box text. On Load the height is recomputed, which overrides any
''' height set in the constructor.
''' </summary>
Public Class EingabeDialog

	Inherits AuswahlDialog
	Public Sub New(ByVal messageText As String, ByVal optionList As List(Of String), Optional ByVal defaultOption As String = "",
				   Optional ByVal defaultCancelValue As String = "", Optional ByVal windowTitle As String = "", Optional ByVal defaultInputValue As String = "")

		MyBase.New(messageText, optionList, defaultOption, defaultCancelValue, windowTitle)

		Me.InitializeComponent()

		Me.Text = windowTitle

		Dim unteresDrittelStart As Integer = Me.lblMessage.Location.Y + Me.lblMessage.Height
		Dim abstand = 10
		' Needed height is the label bottom plus two 10-pixel gaps plus the box height: a label
		' ending at y=60 with a 20-pixel box needs 100 pixels.
		If Me.Height < unteresDrittelStart + abstand + txtInput.Height + abstand Then
			Me.Height = unteresDrittelStart + abstand + txtInput.Height + abstand
		End If
		txtInput.Location = New Point(txtInput.Location.X, unteresDrittelStart + abstand)
		txtInput.Text = defaultInputValue
		txtInput.Select()
	End Sub

	Property InputValue As String
		Get
			Return txtInput.Text
		End Get
		Set(value As String)
			txtInput.Text = value
		End Set
	End Property

	Private Sub EingabeDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
		' Load runs after the constructor, so this height wins. It adds caption, both frame
		' borders, the box bottom, a 20-pixel gap and the button panel.
		Me.Height = System.Windows.Forms.SystemInformation.CaptionHeight + 2 * System.Windows.Forms.SystemInformation.FrameBorderSize.Height + txtInput.Top + txtInput.Height + 20 + pnlOptionButtons.Height
	End Sub
End Class
