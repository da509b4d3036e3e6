<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichAdministrationAnmeldung
    Inherits Basiselement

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
        Me.components = New System.ComponentModel.Container()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnAbmelden = New GefBU_ALLEVAN.AllevanButton()
        Me.TxtPasswort = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblPasswort = New System.Windows.Forms.Label()
        Me.TxtBenutzername = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblBenutzername = New System.Windows.Forms.Label()
        Me.LblInfo = New System.Windows.Forms.Label()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BtnCancel)
        Me.PnlBasis.Controls.Add(Me.BtnOK)
        Me.PnlBasis.Controls.Add(Me.BtnAbmelden)
        Me.PnlBasis.Controls.Add(Me.TxtPasswort)
        Me.PnlBasis.Controls.Add(Me.LblPasswort)
        Me.PnlBasis.Controls.Add(Me.TxtBenutzername)
        Me.PnlBasis.Controls.Add(Me.LblBenutzername)
        Me.PnlBasis.Controls.Add(Me.LblInfo)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(654, 220)
        Me.PnlBasis.TabIndex = 8
        '
        'BtnCancel
        '
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.Location = New System.Drawing.Point(390, 180)
        Me.BtnCancel.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 27)
        Me.BtnCancel.TabIndex = 21
        Me.BtnCancel.Text = "Abbrechen"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.Location = New System.Drawing.Point(520, 180)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(123, 27)
        Me.BtnOK.TabIndex = 20
        Me.BtnOK.Text = "Anmelden"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnAbmelden
        '
        Me.BtnAbmelden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAbmelden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAbmelden.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAbmelden.Location = New System.Drawing.Point(138, 180)
        Me.BtnAbmelden.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnAbmelden.Name = "BtnAbmelden"
        Me.BtnAbmelden.Size = New System.Drawing.Size(123, 27)
        Me.BtnAbmelden.TabIndex = 22
        Me.BtnAbmelden.Text = "Abmelden"
        Me.BtnAbmelden.UseVisualStyleBackColor = False
        '
        'TxtPasswort
        '
        Me.TxtPasswort.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtPasswort.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPasswort.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtPasswort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtPasswort.Location = New System.Drawing.Point(138, 94)
        Me.TxtPasswort.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtPasswort.MaxLength = 32767
        Me.TxtPasswort.Multiline = False
        Me.TxtPasswort.Name = "TxtPasswort"
        Me.TxtPasswort.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPasswort.ReadOnly = False
        Me.TxtPasswort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtPasswort.Size = New System.Drawing.Size(505, 24)
        Me.TxtPasswort.TabIndex = 13
        '
        'LblPasswort
        '
        Me.LblPasswort.AutoSize = True
        Me.LblPasswort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblPasswort.Location = New System.Drawing.Point(7, 98)
        Me.LblPasswort.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblPasswort.Name = "LblPasswort"
        Me.LblPasswort.Size = New System.Drawing.Size(74, 16)
        Me.LblPasswort.TabIndex = 12
        Me.LblPasswort.Text = "Passwort*:"
        '
        'TxtBenutzername
        '
        Me.TxtBenutzername.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtBenutzername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBenutzername.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtBenutzername.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtBenutzername.Location = New System.Drawing.Point(138, 64)
        Me.TxtBenutzername.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtBenutzername.MaxLength = 32767
        Me.TxtBenutzername.Multiline = False
        Me.TxtBenutzername.Name = "TxtBenutzername"
        Me.TxtBenutzername.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtBenutzername.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtBenutzername.ReadOnly = False
        Me.TxtBenutzername.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtBenutzername.Size = New System.Drawing.Size(505, 24)
        Me.TxtBenutzername.TabIndex = 11
        '
        'LblBenutzername
        '
        Me.LblBenutzername.AutoSize = True
        Me.LblBenutzername.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblBenutzername.Location = New System.Drawing.Point(7, 68)
        Me.LblBenutzername.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblBenutzername.Name = "LblBenutzername"
        Me.LblBenutzername.Size = New System.Drawing.Size(108, 16)
        Me.LblBenutzername.TabIndex = 10
        Me.LblBenutzername.Text = "Benutzername*:"
        '
        'LblInfo
        '
        Me.LblInfo.AutoSize = True
        Me.LblInfo.Location = New System.Drawing.Point(7, 12)
        Me.LblInfo.Name = "LblInfo"
        Me.LblInfo.Size = New System.Drawing.Size(421, 32)
        Me.LblInfo.TabIndex = 1
        Me.LblInfo.Text = "Geben Sie hier die Zugangsdaten eines Benutzers mit" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "administrativen Rechten ein, um zu d" & _
    "iesem Benutzer zu wechseln."
        '
        'BereichAdministrationAnmeldung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Name = "BereichAdministrationAnmeldung"
        Me.Size = New System.Drawing.Size(654, 220)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlBasis As GefBU_ALLEVAN.AllevanPanel
    Friend WithEvents BtnCancel As GefBU_ALLEVAN.AllevanButton
    Friend WithEvents BtnOK As GefBU_ALLEVAN.AllevanButton
    Friend WithEvents TxtPasswort As GefBU_ALLEVAN.AllevanTextbox
    Friend WithEvents LblPasswort As System.Windows.Forms.Label
    Friend WithEvents TxtBenutzername As GefBU_ALLEVAN.AllevanTextbox
    Friend WithEvents LblBenutzername As System.Windows.Forms.Label
    Friend WithEvents LblInfo As System.Windows.Forms.Label
    Friend WithEvents BtnAbmelden As GefBU_ALLEVAN.AllevanButton
End Class
