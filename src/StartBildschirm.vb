' Splash form that logs its window lifecycle events at debug level. On load it fills the version
' label and shows the wait cursor.
Partial Public NotInheritable Class Startbildschirm
    Inherits Form

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        NLogger.Log.Debug("Shown")
    End Sub

    Private Sub Me_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        NLogger.Log.Debug("Activated")
    End Sub

    Private Sub Me_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        NLogger.Log.Debug("VisibleChanged")
    End Sub

    Private Sub Startbildschirm_Load(sender As Object, e As EventArgs) Handles Me.Load

        NLogger.Log.Debug("Load")
        ' LblVersion's designer text is used as a format string whose placeholders 0 to 3 receive
        ' the major, minor, build and minor revision numbers; text without placeholders stays
        ' unchanged.
        Me.LblVersion.Text = String.Format(Me.LblVersion.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.MinorRevision)
        Me.Cursor = Cursors.WaitCursor

    End Sub

    Private Sub Me_BindingContextChanged(sender As Object, e As EventArgs) Handles Me.BindingContextChanged
        NLogger.Log.Debug("BindingContextChanged")
    End Sub

    Private Sub Me_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        NLogger.Log.Debug("HandleCreated")
    End Sub
End Class
