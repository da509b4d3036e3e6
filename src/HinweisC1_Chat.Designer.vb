<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HinweisC1_Chat
    Inherits BasisForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HinweisC1_Chat))
        Me.pnlOptionButtons = New System.Windows.Forms.Panel
        Me.lblMessage = New C1.Win.C1SuperTooltip.C1SuperLabel
        Me.SuspendLayout()
        '
        'pnlOptionButtons
        '
        Me.pnlOptionButtons.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptionButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOptionButtons.Location = New System.Drawing.Point(0, 316)
        Me.pnlOptionButtons.Name = "pnlOptionButtons"
        Me.pnlOptionButtons.Padding = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.pnlOptionButtons.Size = New System.Drawing.Size(584, 45)
        Me.pnlOptionButtons.TabIndex = 5
        '
        'lblMessage
        '
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessage.Location = New System.Drawing.Point(0, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Padding = New System.Windows.Forms.Padding(5)
        Me.lblMessage.Size = New System.Drawing.Size(584, 316)
        Me.lblMessage.TabIndex = 1006
        Me.lblMessage.Text = resources.GetString("lblMessage.Text")
        Me.lblMessage.UseMnemonic = True
        '
        'HinweisC1_Chat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(584, 361)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.pnlOptionButtons)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "HinweisC1_Chat"
        Me.ShowIcon = False
        Me.Text = "KI-Chat"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlOptionButtons As System.Windows.Forms.Panel
    Friend WithEvents lblMessage As C1.Win.C1SuperTooltip.C1SuperLabel
End Class
