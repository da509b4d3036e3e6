' Update notice with a "don't show again" checkbox whose content is a local HTML page shown in a
' web browser control. Unlike the plain notice, it is not topmost and always sets its title. The
' page loads once the form is first shown, and a checked box hides the dialog by name on close.
Imports System.Windows.Forms

Public Class HinweisUpdateMitNichtMehrAnzeigen
    Inherits BasisForm
    Private Property DialogName As String

    Public Sub New(EindeutigerDialogName As String, Optional ByVal windowTitle As String = "")
        Me.InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterParent

        Me.TopMost = False
        Me.Text = windowTitle

        Me.DialogName = EindeutigerDialogName
    End Sub
    Private Sub UrlAnzeigen() Handles Me.Shown
        Try
            ' The page path is built from the application's install directory.
            WebBrowser1.Url = New Uri(My.Application.Info.DirectoryPath & "\WhatsNew\whatisnew.html")
        Catch ex As Exception
            ' On failure the error is logged and the form closes with Abort, so callers can tell a
            ' load failure from a normal OK.
            NLogger.Log.[Error](ex)
            DialogResult = DialogResult.Abort
            Close()
        End Try
    End Sub
    ''' <summary>
    ''' Despite its name, this handles this form's own Closed event, including the close after a
    ''' load failure.
    ''' </summary>
    Private Sub HinweisMitNichtMehrAnzeigen_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        If Me.ChkNichtMehrAnzeigen.Checked Then
            ConfigurationManager.DialogVerbergen(Me.DialogName) = True
        End If
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Close()
    End Sub

End Class
