<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AllevanDashboardPaginator
    Inherits Basiselement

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

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Das Bearbeiten ist mit dem Komponenten-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BtnSeiteZurueck = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnSeiteWeiter = New GefBU_ALLEVAN.AllevanButton()
        Me.lblSeitenzahl = New System.Windows.Forms.Label()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.AllevanPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSeiteZurueck
        '
        Me.BtnSeiteZurueck.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSeiteZurueck.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSeiteZurueck.Location = New System.Drawing.Point(3, 4)
        Me.BtnSeiteZurueck.Name = "BtnSeiteZurueck"
        Me.BtnSeiteZurueck.Size = New System.Drawing.Size(30, 23)
        Me.BtnSeiteZurueck.TabIndex = 0
        Me.BtnSeiteZurueck.Text = "<-"
        Me.BtnSeiteZurueck.UseVisualStyleBackColor = True
        '
        'BtnSeiteWeiter
        '
        Me.BtnSeiteWeiter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSeiteWeiter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSeiteWeiter.Location = New System.Drawing.Point(153, 4)
        Me.BtnSeiteWeiter.Name = "BtnSeiteWeiter"
        Me.BtnSeiteWeiter.Size = New System.Drawing.Size(30, 23)
        Me.BtnSeiteWeiter.TabIndex = 1
        Me.BtnSeiteWeiter.Text = "->"
        Me.BtnSeiteWeiter.UseVisualStyleBackColor = True
        '
        'lblSeitenzahl
        '
        Me.lblSeitenzahl.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSeitenzahl.AutoSize = True
        Me.lblSeitenzahl.Location = New System.Drawing.Point(40, 7)
        Me.lblSeitenzahl.MinimumSize = New System.Drawing.Size(107, 16)
        Me.lblSeitenzahl.Name = "lblSeitenzahl"
        Me.lblSeitenzahl.Size = New System.Drawing.Size(107, 16)
        Me.lblSeitenzahl.TabIndex = 2
        Me.lblSeitenzahl.Text = "Seite 88 von 88"
        Me.lblSeitenzahl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanPanel1.Controls.Add(Me.lblSeitenzahl)
        Me.AllevanPanel1.Controls.Add(Me.BtnSeiteZurueck)
        Me.AllevanPanel1.Controls.Add(Me.BtnSeiteWeiter)
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.MinimumSize = New System.Drawing.Size(186, 31)
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Size = New System.Drawing.Size(186, 31)
        Me.AllevanPanel1.TabIndex = 3
        '
        'AllevanDashboardPaginator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AllevanPanel1)
        Me.MinimumSize = New System.Drawing.Size(180, 0)
        Me.Name = "AllevanDashboardPaginator"
        Me.Size = New System.Drawing.Size(186, 31)
        Me.AllevanPanel1.ResumeLayout(False)
        Me.AllevanPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnSeiteZurueck As GefBU_ALLEVAN.AllevanButton
    Friend WithEvents BtnSeiteWeiter As GefBU_ALLEVAN.AllevanButton
    Friend WithEvents lblSeitenzahl As System.Windows.Forms.Label
    Friend WithEvents AllevanPanel1 As GefBU_ALLEVAN.AllevanPanel
End Class
