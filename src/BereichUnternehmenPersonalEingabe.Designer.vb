<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichUnternehmenPersonalEingabe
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
        Me.components = New System.ComponentModel.Container()
        Me.PnlBasis = New AllevanPanel(Me.components)
        Me.BtnAbbrechen = New AllevanButton()
        Me.BtnSpeichern = New AllevanButton()
        Me.ChkIstPruefer = New AllevanCheckBox()
        Me.ChkIstVerantwortlicher = New AllevanCheckBox()
        Me.ChkIstErsteller = New AllevanCheckBox()
        Me.LblFunktion = New System.Windows.Forms.Label()
        Me.TxtFunktion = New AllevanTextbox()
        Me.LblNachname = New System.Windows.Forms.Label()
        Me.TxtNachname = New AllevanTextbox()
        Me.LblVorname = New System.Windows.Forms.Label()
        Me.TxtVorname = New AllevanTextbox()
        Me.LblTitel = New System.Windows.Forms.Label()
        Me.TxtTitel = New AllevanTextbox()
        Me.LblAnrede = New System.Windows.Forms.Label()
        Me.CboAnrede = New AllevanComboBox()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlBasis.Controls.Add(Me.BtnAbbrechen)
        Me.PnlBasis.Controls.Add(Me.BtnSpeichern)
        Me.PnlBasis.Controls.Add(Me.ChkIstPruefer)
        Me.PnlBasis.Controls.Add(Me.ChkIstVerantwortlicher)
        Me.PnlBasis.Controls.Add(Me.ChkIstErsteller)
        Me.PnlBasis.Controls.Add(Me.LblFunktion)
        Me.PnlBasis.Controls.Add(Me.TxtFunktion)
        Me.PnlBasis.Controls.Add(Me.LblNachname)
        Me.PnlBasis.Controls.Add(Me.TxtNachname)
        Me.PnlBasis.Controls.Add(Me.LblVorname)
        Me.PnlBasis.Controls.Add(Me.TxtVorname)
        Me.PnlBasis.Controls.Add(Me.LblTitel)
        Me.PnlBasis.Controls.Add(Me.TxtTitel)
        Me.PnlBasis.Controls.Add(Me.LblAnrede)
        Me.PnlBasis.Controls.Add(Me.CboAnrede)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(670, 68)
        Me.PnlBasis.TabIndex = 1
        '
        'BtnAbbrechen
        '
        Me.BtnAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAbbrechen.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnAbbrechen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAbbrechen.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAbbrechen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAbbrechen.Location = New System.Drawing.Point(576, 35)
        Me.BtnAbbrechen.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnAbbrechen.Name = "BtnAbbrechen"
        Me.BtnAbbrechen.Size = New System.Drawing.Size(88, 27)
        Me.BtnAbbrechen.TabIndex = 10
        Me.BtnAbbrechen.Text = "Abbrechen"
        Me.BtnAbbrechen.UseVisualStyleBackColor = False
        '
        'BtnSpeichern
        '
        Me.BtnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSpeichern.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnSpeichern.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSpeichern.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnSpeichern.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSpeichern.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSpeichern.Location = New System.Drawing.Point(576, 4)
        Me.BtnSpeichern.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnSpeichern.Name = "BtnSpeichern"
        Me.BtnSpeichern.Size = New System.Drawing.Size(88, 27)
        Me.BtnSpeichern.TabIndex = 9
        Me.BtnSpeichern.Text = "Speichern"
        Me.BtnSpeichern.UseVisualStyleBackColor = False
        '
        'ChkIstPruefer
        '
        Me.ChkIstPruefer.AutoSize = True
        Me.ChkIstPruefer.Location = New System.Drawing.Point(456, 38)
        Me.ChkIstPruefer.Name = "ChkIstPruefer"
        Me.ChkIstPruefer.Size = New System.Drawing.Size(40, 20)
        Me.ChkIstPruefer.TabIndex = 8
        Me.ChkIstPruefer.Text = "W"
        Me.ChkIstPruefer.UseVisualStyleBackColor = True
        '
        'ChkIstVerantwortlicher
        '
        Me.ChkIstVerantwortlicher.AutoSize = True
        Me.ChkIstVerantwortlicher.Location = New System.Drawing.Point(414, 38)
        Me.ChkIstVerantwortlicher.Name = "ChkIstVerantwortlicher"
        Me.ChkIstVerantwortlicher.Size = New System.Drawing.Size(36, 20)
        Me.ChkIstVerantwortlicher.TabIndex = 7
        Me.ChkIstVerantwortlicher.Text = "S"
        Me.ChkIstVerantwortlicher.UseVisualStyleBackColor = True
        '
        'ChkIstErsteller
        '
        Me.ChkIstErsteller.AutoSize = True
        Me.ChkIstErsteller.Location = New System.Drawing.Point(372, 38)
        Me.ChkIstErsteller.Name = "ChkIstErsteller"
        Me.ChkIstErsteller.Size = New System.Drawing.Size(36, 20)
        Me.ChkIstErsteller.TabIndex = 6
        Me.ChkIstErsteller.Text = "E"
        Me.ChkIstErsteller.UseVisualStyleBackColor = True
        '
        'LblFunktion
        '
        Me.LblFunktion.AutoSize = True
        Me.LblFunktion.BackColor = System.Drawing.Color.White
        Me.LblFunktion.ForeColor = System.Drawing.Color.DimGray
        Me.LblFunktion.Location = New System.Drawing.Point(7, 40)
        Me.LblFunktion.Name = "LblFunktion"
        Me.LblFunktion.Size = New System.Drawing.Size(63, 16)
        Me.LblFunktion.TabIndex = 5
        Me.LblFunktion.Text = "Funktion"
        '
        'TxtFunktion
        '
        Me.TxtFunktion.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFunktion.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtFunktion.ForeColor = System.Drawing.Color.Black
        Me.TxtFunktion.Location = New System.Drawing.Point(4, 36)
        Me.TxtFunktion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtFunktion.MaxLength = 32767
        Me.TxtFunktion.Multiline = False
        Me.TxtFunktion.Name = "TxtFunktion"
        Me.TxtFunktion.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtFunktion.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtFunktion.ReadOnly = False
        Me.TxtFunktion.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtFunktion.Size = New System.Drawing.Size(361, 24)
        Me.TxtFunktion.TabIndex = 5
        '
        'LblNachname
        '
        Me.LblNachname.AutoSize = True
        Me.LblNachname.BackColor = System.Drawing.Color.White
        Me.LblNachname.ForeColor = System.Drawing.Color.DimGray
        Me.LblNachname.Location = New System.Drawing.Point(376, 9)
        Me.LblNachname.Name = "LblNachname"
        Me.LblNachname.Size = New System.Drawing.Size(80, 16)
        Me.LblNachname.TabIndex = 4
        Me.LblNachname.Text = "Nachname*"
        '
        'TxtNachname
        '
        Me.TxtNachname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtNachname.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNachname.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtNachname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtNachname.Location = New System.Drawing.Point(371, 5)
        Me.TxtNachname.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtNachname.MaxLength = 32767
        Me.TxtNachname.Multiline = False
        Me.TxtNachname.Name = "TxtNachname"
        Me.TxtNachname.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtNachname.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtNachname.ReadOnly = False
        Me.TxtNachname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtNachname.Size = New System.Drawing.Size(200, 24)
        Me.TxtNachname.TabIndex = 4
        '
        'LblVorname
        '
        Me.LblVorname.AutoSize = True
        Me.LblVorname.BackColor = System.Drawing.Color.White
        Me.LblVorname.ForeColor = System.Drawing.Color.DimGray
        Me.LblVorname.Location = New System.Drawing.Point(170, 9)
        Me.LblVorname.Name = "LblVorname"
        Me.LblVorname.Size = New System.Drawing.Size(64, 16)
        Me.LblVorname.TabIndex = 3
        Me.LblVorname.Text = "Vorname"
        '
        'TxtVorname
        '
        Me.TxtVorname.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtVorname.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtVorname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtVorname.Location = New System.Drawing.Point(165, 5)
        Me.TxtVorname.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtVorname.MaxLength = 32767
        Me.TxtVorname.Multiline = False
        Me.TxtVorname.Name = "TxtVorname"
        Me.TxtVorname.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtVorname.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtVorname.ReadOnly = False
        Me.TxtVorname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtVorname.Size = New System.Drawing.Size(200, 24)
        Me.TxtVorname.TabIndex = 3
        '
        'LblTitel
        '
        Me.LblTitel.AutoSize = True
        Me.LblTitel.BackColor = System.Drawing.Color.White
        Me.LblTitel.ForeColor = System.Drawing.Color.DimGray
        Me.LblTitel.Location = New System.Drawing.Point(90, 9)
        Me.LblTitel.Name = "LblTitel"
        Me.LblTitel.Size = New System.Drawing.Size(34, 16)
        Me.LblTitel.TabIndex = 2
        Me.LblTitel.Text = "Titel"
        '
        'TxtTitel
        '
        Me.TxtTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTitel.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtTitel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtTitel.Location = New System.Drawing.Point(85, 5)
        Me.TxtTitel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtTitel.MaxLength = 32767
        Me.TxtTitel.Multiline = False
        Me.TxtTitel.Name = "TxtTitel"
        Me.TxtTitel.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtTitel.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtTitel.ReadOnly = False
        Me.TxtTitel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtTitel.Size = New System.Drawing.Size(75, 24)
        Me.TxtTitel.TabIndex = 2
        '
        'LblAnrede
        '
        Me.LblAnrede.BackColor = System.Drawing.Color.White
        Me.LblAnrede.ForeColor = System.Drawing.Color.DimGray
        Me.LblAnrede.Location = New System.Drawing.Point(7, 8)
        Me.LblAnrede.Name = "LblAnrede"
        Me.LblAnrede.Size = New System.Drawing.Size(56, 18)
        Me.LblAnrede.TabIndex = 1
        Me.LblAnrede.Text = "Anrede"
        Me.LblAnrede.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboAnrede
        '
        Me.CboAnrede.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAnrede.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboAnrede.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboAnrede.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboAnrede.FormattingEnabled = True
        Me.CboAnrede.Location = New System.Drawing.Point(4, 5)
        Me.CboAnrede.Name = "CboAnrede"
        Me.CboAnrede.Size = New System.Drawing.Size(76, 24)
        Me.CboAnrede.TabIndex = 1
        '
        'BereichUnternehmenPersonalEingabe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(670, 68)
        Me.Controls.Add(Me.PnlBasis)
        Me.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BereichUnternehmenPersonalEingabe"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents TxtTitel As AllevanTextbox
    Friend WithEvents TxtFunktion As AllevanTextbox
    Friend WithEvents TxtNachname As AllevanTextbox
    Friend WithEvents TxtVorname As AllevanTextbox
    Friend WithEvents ChkIstPruefer As AllevanCheckBox
    Friend WithEvents ChkIstVerantwortlicher As AllevanCheckBox
    Friend WithEvents ChkIstErsteller As AllevanCheckBox
    Friend WithEvents BtnSpeichern As AllevanButton
    Friend WithEvents CboAnrede As AllevanComboBox
    Friend WithEvents LblAnrede As Label
    Friend WithEvents LblFunktion As Label
    Friend WithEvents LblNachname As Label
    Friend WithEvents LblVorname As Label
    Friend WithEvents LblTitel As Label
    Friend WithEvents BtnAbbrechen As AllevanButton
End Class
