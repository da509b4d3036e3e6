' Shows a topmost notice, centred on its parent, with a "don't show again" checkbox. The
' constructor stores a unique dialog name, and Load fits the height to the content. When the form
' closes for any reason, a checked box stores True in ConfigurationManager.DialogVerbergen under
' that name.
Imports System.Windows.Forms

Public Class HinweisMitNichtMehrAnzeigen
    Inherits BasisForm
    Private Property DialogName As String

    Public Sub New(messageText As String, EindeutigerDialogName As String, Optional ByVal windowTitle As String = "")
        Me.InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterParent

        Me.TopMost = True
        If Not String.IsNullOrEmpty(windowTitle) Then Me.Text = windowTitle

        Me.DialogName = EindeutigerDialogName

        Me.lblMessage.Text = messageText
    End Sub
    Private Sub HinweisMitNichtMehrAnzeigen_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Screen top of the client area minus the form top gives the title bar and upper border
        ' height. The panels, label and a 3D border are added to that.
        Me.Height = Me.RectangleToScreen(Me.ClientRectangle).Top - Me.Top + Me.PnlTop.Height + Me.lblMessage.Height + Me.PnlBottom.Height + System.Windows.Forms.SystemInformation.Border3DSize.Height
    End Sub
    Private Sub HinweisMitNichtMehrAnzeigen_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Only ever writes True, so an unchecked box leaves any earlier stored value unchanged.
        If Me.ChkNichtMehrAnzeigen.Checked Then
            ConfigurationManager.DialogVerbergen(Me.DialogName) = True
        End If
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Close()
    End Sub

End Class
