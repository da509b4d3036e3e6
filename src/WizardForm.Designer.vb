<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WizardForm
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
        Me.MainLayoutPanel = New System.Windows.Forms.Panel()
        Me.PnlRahmen = New System.Windows.Forms.Panel()
        Me.PnlInhalt = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.RTFSchritt = New GefBU_ALLEVAN.AllevanRichTextbox()
        Me.ChkWizardNichtAnzeigen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.lblSchrittNr = New System.Windows.Forms.Label()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MainLayoutPanel.SuspendLayout()
        Me.PnlRahmen.SuspendLayout()
        Me.PnlInhalt.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.Controls.Add(Me.PnlRahmen)
        Me.MainLayoutPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.MainLayoutPanel.Name = "MainLayoutPanel"
        Me.MainLayoutPanel.Size = New System.Drawing.Size(662, 414)
        Me.MainLayoutPanel.TabIndex = 5
        '
        'PnlRahmen
        '
        Me.PnlRahmen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlRahmen.BackColor = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(6, Byte), Integer))
        Me.PnlRahmen.Controls.Add(Me.PnlInhalt)
        Me.PnlRahmen.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.PnlRahmen.Location = New System.Drawing.Point(0, 0)
        Me.PnlRahmen.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlRahmen.Name = "PnlRahmen"
        Me.PnlRahmen.Padding = New System.Windows.Forms.Padding(10)
        Me.PnlRahmen.Size = New System.Drawing.Size(662, 414)
        Me.PnlRahmen.TabIndex = 0
        '
        'PnlInhalt
        '
        Me.PnlInhalt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlInhalt.BackColor = System.Drawing.Color.White
        Me.PnlInhalt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlInhalt.Controls.Add(Me.RTFSchritt)
        Me.PnlInhalt.Controls.Add(Me.ChkWizardNichtAnzeigen)
        Me.PnlInhalt.Controls.Add(Me.lblSchrittNr)
        Me.PnlInhalt.Controls.Add(Me.BtnOK)
        Me.PnlInhalt.Controls.Add(Me.Label1)
        Me.PnlInhalt.Cursor = System.Windows.Forms.Cursors.Default
        Me.PnlInhalt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInhalt.Location = New System.Drawing.Point(10, 10)
        Me.PnlInhalt.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlInhalt.MausradGesperrt = False
        Me.PnlInhalt.Name = "PnlInhalt"
        Me.PnlInhalt.Size = New System.Drawing.Size(642, 394)
        Me.PnlInhalt.TabIndex = 0
        '
        'RTFSchritt
        '
        Me.RTFSchritt.AcceptsTab = False
        Me.RTFSchritt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RTFSchritt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RTFSchritt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RTFSchritt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RTFSchritt.InnererRahmen = New System.Windows.Forms.Padding(3)
        Me.RTFSchritt.Location = New System.Drawing.Point(6, 61)
        Me.RTFSchritt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RTFSchritt.Name = "RTFSchritt"
        Me.RTFSchritt.ReadOnly = True
        Me.RTFSchritt.Size = New System.Drawing.Size(630, 289)
        Me.RTFSchritt.TabIndex = 12
        '
        'ChkWizardNichtAnzeigen
        '
        Me.ChkWizardNichtAnzeigen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkWizardNichtAnzeigen.AutoSize = True
        Me.ChkWizardNichtAnzeigen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkWizardNichtAnzeigen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkWizardNichtAnzeigen.Location = New System.Drawing.Point(6, 363)
        Me.ChkWizardNichtAnzeigen.Name = "ChkWizardNichtAnzeigen"
        Me.ChkWizardNichtAnzeigen.Size = New System.Drawing.Size(341, 20)
        Me.ChkWizardNichtAnzeigen.TabIndex = 11
        Me.ChkWizardNichtAnzeigen.Text = "Diesen Assistenten in Zukunft nicht mehr anzeigen"
        Me.ChkWizardNichtAnzeigen.UseVisualStyleBackColor = True
        '
        'lblSchrittNr
        '
        Me.lblSchrittNr.AutoSize = True
        Me.lblSchrittNr.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblSchrittNr.Location = New System.Drawing.Point(3, 42)
        Me.lblSchrittNr.Name = "lblSchrittNr"
        Me.lblSchrittNr.Size = New System.Drawing.Size(66, 16)
        Me.lblSchrittNr.TabIndex = 9
        Me.lblSchrittNr.Text = "Schritt #"
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnOK.Location = New System.Drawing.Point(498, 359)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(138, 27)
        Me.BtnOK.TabIndex = 8
        Me.BtnOK.Text = "Ausblenden"
        Me.BtnOK.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(308, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Gefährdungsbeurteilung Schritt-für-Schritt"
        '
        'WizardForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(662, 414)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(518, 416)
        Me.Name = "WizardForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.PnlRahmen.ResumeLayout(False)
        Me.PnlInhalt.ResumeLayout(False)
        Me.PnlInhalt.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainLayoutPanel As Panel
    Friend WithEvents PnlRahmen As Panel
    Friend WithEvents PnlInhalt As AllevanPanel
    Friend WithEvents RTFSchritt As AllevanRichTextbox
    Friend WithEvents ChkWizardNichtAnzeigen As AllevanCheckBox
    Friend WithEvents lblSchrittNr As Label
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents Label1 As Label
End Class
