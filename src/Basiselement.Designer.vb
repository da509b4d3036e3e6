<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Basiselement
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ControlDebugToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CtlExtender = New GefBU_ALLEVAN.ControlExtender(Me.components)
        Me.SuspendLayout()
        '
        'ControlDebugToolTip
        '
        Me.ControlDebugToolTip.ShowAlways = True
        Me.ControlDebugToolTip.UseAnimation = False
        Me.ControlDebugToolTip.UseFading = False
        '
        'CtlExtender
        '
        Me.CtlExtender.IsInitialized = False
        '
        'Basiselement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "Basiselement"
        Me.CtlExtender.SetOriginalLocation(Me, New System.Drawing.Point(0, 0))
        Me.CtlExtender.SetOriginalSize(Me, New System.Drawing.Size(0, 0))
        Me.Size = New System.Drawing.Size(200, 162)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ControlDebugToolTip As ToolTip
    Friend WithEvents CtlExtender As ControlExtender
End Class
