<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AuswahlDialogC1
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
        Me.pnlOptionButtons = New System.Windows.Forms.Panel()
        Me.lblMessage = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.SuspendLayout()
        '
        'pnlOptionButtons
        '
        Me.pnlOptionButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlOptionButtons.AutoSize = True
        Me.pnlOptionButtons.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptionButtons.Location = New System.Drawing.Point(0, 205)
        Me.pnlOptionButtons.Name = "pnlOptionButtons"
        Me.pnlOptionButtons.Padding = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.pnlOptionButtons.Size = New System.Drawing.Size(400, 41)
        Me.pnlOptionButtons.TabIndex = 5
        '
        'lblMessage
        '
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessage.Location = New System.Drawing.Point(0, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Padding = New System.Windows.Forms.Padding(5)
        Me.lblMessage.Size = New System.Drawing.Size(400, 246)
        Me.lblMessage.TabIndex = 1006
        Me.lblMessage.Text = "Dies ist eine im Funktionsumfang begrenzte Demoversion. <br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<br><br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Um eine Vollversion " & _
    "zu erwerben, wenden Sie si" & _
    "ch bitte an den <a href=""""http://www.musterfirma.example"""">Musterfirma</a>."
        Me.lblMessage.UseMnemonic = True
        '
        'AuswahlDialogC1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(400, 246)
        Me.Controls.Add(Me.pnlOptionButtons)
        Me.Controls.Add(Me.lblMessage)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "AuswahlDialogC1"
        Me.ShowIcon = False
        Me.Text = "AuswahlDialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlOptionButtons As Panel
    Friend WithEvents lblMessage As C1.Win.C1SuperTooltip.C1SuperLabel
End Class
