<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungszeileNotizErfassen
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
        Me.components = New ComponentModel.Container()
        Me.BtnSpeichern = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnAbbrechen = New GefBU_ALLEVAN.AllevanButton()
        Me.LblOrganisationseinheit = New System.Windows.Forms.Label()
        Me.TxtNotiz = New GefBU_ALLEVAN.AllevanTextbox()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.AllevanPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSpeichern
        '
        Me.BtnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSpeichern.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSpeichern.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSpeichern.Location = New System.Drawing.Point(349, 154)
        Me.BtnSpeichern.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnSpeichern.Name = "BtnSpeichern"
        Me.BtnSpeichern.Size = New System.Drawing.Size(123, 27)
        Me.BtnSpeichern.TabIndex = 3
        Me.BtnSpeichern.Text = "Speichern"
        Me.BtnSpeichern.UseVisualStyleBackColor = True
        '
        'BtnAbbrechen
        '
        Me.BtnAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAbbrechen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAbbrechen.Location = New System.Drawing.Point(222, 154)
        Me.BtnAbbrechen.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnAbbrechen.Name = "BtnAbbrechen"
        Me.BtnAbbrechen.Size = New System.Drawing.Size(123, 27)
        Me.BtnAbbrechen.TabIndex = 4
        Me.BtnAbbrechen.Text = "Abbrechen"
        Me.BtnAbbrechen.UseVisualStyleBackColor = True
        '
        'LblOrganisationseinheit
        '
        Me.LblOrganisationseinheit.Location = New System.Drawing.Point(3, 8)
        Me.LblOrganisationseinheit.Name = "LblOrganisationseinheit"
        Me.LblOrganisationseinheit.Size = New System.Drawing.Size(460, 16)
        Me.LblOrganisationseinheit.TabIndex = 1
        Me.LblOrganisationseinheit.Text = "Notizen können von allen Programm-Benutzenden gesehen werden."
        '
        'TxtNotiz
        '
        Me.TxtNotiz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtNotiz.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNotiz.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtNotiz.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtNotiz.Location = New System.Drawing.Point(6, 27)
        Me.TxtNotiz.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtNotiz.MaxLength = 32767
        Me.TxtNotiz.Multiline = True
        Me.TxtNotiz.Name = "TxtNotiz"
        Me.TxtNotiz.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtNotiz.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtNotiz.ReadOnly = False
        Me.TxtNotiz.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtNotiz.Size = New System.Drawing.Size(465, 120)
        Me.TxtNotiz.TabIndex = 2
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AllevanPanel1.Controls.Add(Me.BtnAbbrechen)
        Me.AllevanPanel1.Controls.Add(Me.BtnSpeichern)
        Me.AllevanPanel1.Controls.Add(Me.LblOrganisationseinheit)
        Me.AllevanPanel1.Controls.Add(Me.TxtNotiz)
        Me.AllevanPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Size = New System.Drawing.Size(484, 187)
        Me.AllevanPanel1.TabIndex = 3
        '
        'BeurteilungszeileNotizErfassen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(484, 187)
        Me.Controls.Add(Me.AllevanPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BeurteilungszeileNotizErfassen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Notiz"
        Me.AllevanPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnAbbrechen As AllevanButton
    Friend WithEvents BtnSpeichern As AllevanButton
    Friend WithEvents LblOrganisationseinheit As Label
    Friend WithEvents TxtNotiz As AllevanTextbox
    Friend WithEvents AllevanPanel1 As AllevanPanel
End Class
