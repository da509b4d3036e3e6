<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BeurteilungZeilenSchnellfilter
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Lbl_Header_Zeilenauswahl = New System.Windows.Forms.Label()
        Me.RbAlle = New System.Windows.Forms.RadioButton()
        Me.RbWahl = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Lbl_Header_Zeilenauswahl
        '
        Me.Lbl_Header_Zeilenauswahl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Lbl_Header_Zeilenauswahl.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Header_Zeilenauswahl.Name = "Lbl_Header_Zeilenauswahl"
        Me.Lbl_Header_Zeilenauswahl.Size = New System.Drawing.Size(61, 24)
        Me.Lbl_Header_Zeilenauswahl.Text = "Zeilen:"
        Me.Lbl_Header_Zeilenauswahl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'RbAlle
        '
        Me.RbAlle.Font = New System.Drawing.Font("Arial Narrow", 9.0!)
        Me.RbAlle.Location = New System.Drawing.Point(1, 27)
        Me.RbAlle.Name = "RbAlle"
        Me.RbAlle.Size = New System.Drawing.Size(60, 20)
        Me.RbAlle.TabIndex = 1
        Me.RbAlle.Text = "alle"
        '
        'RbWahl
        '
        Me.RbWahl.Checked = True
        Me.RbWahl.Font = New System.Drawing.Font("Arial Narrow", 9.0!)
        Me.RbWahl.Location = New System.Drawing.Point(1, 49)
        Me.RbWahl.Name = "RbWahl"
        Me.RbWahl.Size = New System.Drawing.Size(60, 20)
        Me.RbWahl.TabIndex = 2
        Me.RbWahl.Text = "Auswahl"
        '
        'BeurteilungZeilenSchnellfilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RbWahl)
        Me.Controls.Add(Me.RbAlle)
        Me.Controls.Add(Me.Lbl_Header_Zeilenauswahl)
        Me.Name = "BeurteilungZeilenSchnellfilter"
        Me.Size = New System.Drawing.Size(61, 90)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Lbl_Header_Zeilenauswahl As System.Windows.Forms.Label
    Friend WithEvents RbAlle As System.Windows.Forms.RadioButton
    Friend WithEvents RbWahl As System.Windows.Forms.RadioButton
End Class
