<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungBearbeitsungsstandForm
    Inherits BasisForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnBearbeitet = New System.Windows.Forms.Button()
        Me.BtnInBearbeitung = New System.Windows.Forms.Button()
        Me.BtnUnbearbeitet = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnBearbeitet
        '
        Me.BtnBearbeitet.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnBearbeitet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBearbeitet.FlatAppearance.BorderSize = 0
        Me.BtnBearbeitet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBearbeitet.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.bearbeitungsstand_bearbeitet
        Me.BtnBearbeitet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBearbeitet.Location = New System.Drawing.Point(1, 52)
        Me.BtnBearbeitet.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnBearbeitet.Name = "BtnBearbeitet"
        Me.BtnBearbeitet.Size = New System.Drawing.Size(149, 25)
        Me.BtnBearbeitet.TabIndex = 2
        Me.BtnBearbeitet.Text = "Bearbeitet"
        Me.BtnBearbeitet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBearbeitet.UseVisualStyleBackColor = False
        '
        'BtnInBearbeitung
        '
        Me.BtnInBearbeitung.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnInBearbeitung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnInBearbeitung.FlatAppearance.BorderSize = 0
        Me.BtnInBearbeitung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnInBearbeitung.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.bearbeitungsstand_inbearbeitung
        Me.BtnInBearbeitung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnInBearbeitung.Location = New System.Drawing.Point(1, 26)
        Me.BtnInBearbeitung.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnInBearbeitung.Name = "BtnInBearbeitung"
        Me.BtnInBearbeitung.Size = New System.Drawing.Size(149, 25)
        Me.BtnInBearbeitung.TabIndex = 1
        Me.BtnInBearbeitung.Text = "In Bearbeitung"
        Me.BtnInBearbeitung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnInBearbeitung.UseVisualStyleBackColor = False
        '
        'BtnUnbearbeitet
        '
        Me.BtnUnbearbeitet.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnUnbearbeitet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnUnbearbeitet.FlatAppearance.BorderSize = 0
        Me.BtnUnbearbeitet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnUnbearbeitet.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.bearbeitungsstand_unbearbeitet
        Me.BtnUnbearbeitet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnUnbearbeitet.Location = New System.Drawing.Point(1, 0)
        Me.BtnUnbearbeitet.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnUnbearbeitet.Name = "BtnUnbearbeitet"
        Me.BtnUnbearbeitet.Size = New System.Drawing.Size(149, 25)
        Me.BtnUnbearbeitet.TabIndex = 0
        Me.BtnUnbearbeitet.Text = "Unbearbeitet"
        Me.BtnUnbearbeitet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnUnbearbeitet.UseVisualStyleBackColor = False
        '
        'BeurteilungBearbeitsungsstandForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(150, 78)
        Me.Controls.Add(Me.BtnBearbeitet)
        Me.Controls.Add(Me.BtnInBearbeitung)
        Me.Controls.Add(Me.BtnUnbearbeitet)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BeurteilungBearbeitsungsstandForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.ResumeLayout(False)

    End Sub

	Friend WithEvents BtnBearbeitet As Button
	Friend WithEvents BtnInBearbeitung As Button
	Friend WithEvents BtnUnbearbeitet As Button
End Class
