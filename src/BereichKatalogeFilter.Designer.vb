<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichKatalogeFilter
    Inherits Basiselement

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.CboFilterAktivStatus = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterAktivStatus = New System.Windows.Forms.Label()
        Me.ChkFilterNurMitKommentaren = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.CboFilterGesperrtDurch = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterGesperrtDurch = New System.Windows.Forms.Label()
        Me.CboFilterBearbeitungsstand = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterBearbeitungsstand = New System.Windows.Forms.Label()
        Me.BtnFilterZuruecksetzen = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnFilterAnwenden = New GefBU_ALLEVAN.AllevanButton()
        Me.GrpFilterAenderungsdatum = New System.Windows.Forms.GroupBox()
        Me.RbFilterAenderungAlle = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbFilterAenderungFilter = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.LblFilterAenderungVon = New System.Windows.Forms.Label()
        Me.DtpFilterAenderungVon = New System.Windows.Forms.DateTimePicker()
        Me.LblFilterAenderungBis = New System.Windows.Forms.Label()
        Me.DtpFilterAenderungBis = New System.Windows.Forms.DateTimePicker()
        Me.CboFilterGeaendertDurch = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterGeaendertDurch = New System.Windows.Forms.Label()
        Me.TxtFilterSuche = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblFilterSuche = New System.Windows.Forms.Label()
        Me.PnlBasis.SuspendLayout()
        Me.GrpFilterAenderungsdatum.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.CboFilterAktivStatus)
        Me.PnlBasis.Controls.Add(Me.LblFilterAktivStatus)
        Me.PnlBasis.Controls.Add(Me.ChkFilterNurMitKommentaren)
        Me.PnlBasis.Controls.Add(Me.CboFilterGesperrtDurch)
        Me.PnlBasis.Controls.Add(Me.LblFilterGesperrtDurch)
        Me.PnlBasis.Controls.Add(Me.CboFilterBearbeitungsstand)
        Me.PnlBasis.Controls.Add(Me.LblFilterBearbeitungsstand)
        Me.PnlBasis.Controls.Add(Me.BtnFilterZuruecksetzen)
        Me.PnlBasis.Controls.Add(Me.BtnFilterAnwenden)
        Me.PnlBasis.Controls.Add(Me.GrpFilterAenderungsdatum)
        Me.PnlBasis.Controls.Add(Me.CboFilterGeaendertDurch)
        Me.PnlBasis.Controls.Add(Me.LblFilterGeaendertDurch)
        Me.PnlBasis.Controls.Add(Me.TxtFilterSuche)
        Me.PnlBasis.Controls.Add(Me.LblFilterSuche)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(200, 830)
        Me.PnlBasis.TabIndex = 62
        '
        'CboFilterAktivStatus
        '
        Me.CboFilterAktivStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterAktivStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterAktivStatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterAktivStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterAktivStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterAktivStatus.FormattingEnabled = True
        Me.CboFilterAktivStatus.Location = New System.Drawing.Point(7, 126)
        Me.CboFilterAktivStatus.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterAktivStatus.Name = "CboFilterAktivStatus"
        Me.CboFilterAktivStatus.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterAktivStatus.TabIndex = 5
        '
        'LblFilterAktivStatus
        '
        Me.LblFilterAktivStatus.AutoSize = True
        Me.LblFilterAktivStatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterAktivStatus.Location = New System.Drawing.Point(4, 105)
        Me.LblFilterAktivStatus.Name = "LblFilterAktivStatus"
        Me.LblFilterAktivStatus.Size = New System.Drawing.Size(86, 16)
        Me.LblFilterAktivStatus.TabIndex = 4
        Me.LblFilterAktivStatus.Text = "Aktiv Status:"
        '
        'ChkFilterNurMitKommentaren
        '
        Me.ChkFilterNurMitKommentaren.AutoSize = True
        Me.ChkFilterNurMitKommentaren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkFilterNurMitKommentaren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterNurMitKommentaren.Location = New System.Drawing.Point(6, 68)
        Me.ChkFilterNurMitKommentaren.Name = "ChkFilterNurMitKommentaren"
        Me.ChkFilterNurMitKommentaren.Size = New System.Drawing.Size(190, 20)
        Me.ChkFilterNurMitKommentaren.TabIndex = 3
        Me.ChkFilterNurMitKommentaren.Text = "Nur mit Kommentaren anz."
        Me.ChkFilterNurMitKommentaren.UseVisualStyleBackColor = True
        '
        'CboFilterGesperrtDurch
        '
        Me.CboFilterGesperrtDurch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterGesperrtDurch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterGesperrtDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterGesperrtDurch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterGesperrtDurch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterGesperrtDurch.FormattingEnabled = True
        Me.CboFilterGesperrtDurch.Location = New System.Drawing.Point(6, 189)
        Me.CboFilterGesperrtDurch.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterGesperrtDurch.Name = "CboFilterGesperrtDurch"
        Me.CboFilterGesperrtDurch.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterGesperrtDurch.TabIndex = 7
        '
        'LblFilterGesperrtDurch
        '
        Me.LblFilterGesperrtDurch.AutoSize = True
        Me.LblFilterGesperrtDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterGesperrtDurch.Location = New System.Drawing.Point(3, 170)
        Me.LblFilterGesperrtDurch.Name = "LblFilterGesperrtDurch"
        Me.LblFilterGesperrtDurch.Size = New System.Drawing.Size(144, 16)
        Me.LblFilterGesperrtDurch.TabIndex = 6
        Me.LblFilterGesperrtDurch.Text = "In Bearbeitung durch:"
        '
        'CboFilterBearbeitungsstand
        '
        Me.CboFilterBearbeitungsstand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterBearbeitungsstand.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterBearbeitungsstand.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterBearbeitungsstand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterBearbeitungsstand.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterBearbeitungsstand.FormattingEnabled = True
        Me.CboFilterBearbeitungsstand.Location = New System.Drawing.Point(7, 621)
        Me.CboFilterBearbeitungsstand.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterBearbeitungsstand.Name = "CboFilterBearbeitungsstand"
        Me.CboFilterBearbeitungsstand.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterBearbeitungsstand.TabIndex = 9
        Me.CboFilterBearbeitungsstand.Visible = False
        '
        'LblFilterBearbeitungsstand
        '
        Me.LblFilterBearbeitungsstand.AutoSize = True
        Me.LblFilterBearbeitungsstand.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterBearbeitungsstand.Location = New System.Drawing.Point(4, 600)
        Me.LblFilterBearbeitungsstand.Name = "LblFilterBearbeitungsstand"
        Me.LblFilterBearbeitungsstand.Size = New System.Drawing.Size(131, 16)
        Me.LblFilterBearbeitungsstand.TabIndex = 8
        Me.LblFilterBearbeitungsstand.Text = "Bearbeitungsstand:"
        Me.LblFilterBearbeitungsstand.Visible = False
        '
        'BtnFilterZuruecksetzen
        '
        Me.BtnFilterZuruecksetzen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFilterZuruecksetzen.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnFilterZuruecksetzen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnFilterZuruecksetzen.Enabled = False
        Me.BtnFilterZuruecksetzen.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnFilterZuruecksetzen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFilterZuruecksetzen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnFilterZuruecksetzen.Location = New System.Drawing.Point(7, 475)
        Me.BtnFilterZuruecksetzen.MinimumSize = New System.Drawing.Size(182, 27)
        Me.BtnFilterZuruecksetzen.Name = "BtnFilterZuruecksetzen"
        Me.BtnFilterZuruecksetzen.Size = New System.Drawing.Size(182, 27)
        Me.BtnFilterZuruecksetzen.TabIndex = 92
        Me.BtnFilterZuruecksetzen.Text = "Filter zurücksetzen"
        Me.BtnFilterZuruecksetzen.UseVisualStyleBackColor = False
        '
        'BtnFilterAnwenden
        '
        Me.BtnFilterAnwenden.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFilterAnwenden.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnFilterAnwenden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnFilterAnwenden.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnFilterAnwenden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFilterAnwenden.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnFilterAnwenden.Location = New System.Drawing.Point(7, 442)
        Me.BtnFilterAnwenden.MinimumSize = New System.Drawing.Size(182, 27)
        Me.BtnFilterAnwenden.Name = "BtnFilterAnwenden"
        Me.BtnFilterAnwenden.Size = New System.Drawing.Size(182, 27)
        Me.BtnFilterAnwenden.TabIndex = 91
        Me.BtnFilterAnwenden.Text = "Filtern"
        Me.BtnFilterAnwenden.UseVisualStyleBackColor = False
        '
        'GrpFilterAenderungsdatum
        '
        Me.GrpFilterAenderungsdatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.RbFilterAenderungAlle)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.RbFilterAenderungFilter)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.LblFilterAenderungVon)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.DtpFilterAenderungVon)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.LblFilterAenderungBis)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.DtpFilterAenderungBis)
        Me.GrpFilterAenderungsdatum.Location = New System.Drawing.Point(7, 293)
        Me.GrpFilterAenderungsdatum.MinimumSize = New System.Drawing.Size(182, 138)
        Me.GrpFilterAenderungsdatum.Name = "GrpFilterAenderungsdatum"
        Me.GrpFilterAenderungsdatum.Size = New System.Drawing.Size(182, 138)
        Me.GrpFilterAenderungsdatum.TabIndex = 50
        Me.GrpFilterAenderungsdatum.TabStop = False
        Me.GrpFilterAenderungsdatum.Text = "Änderungsdatum"
        '
        'RbFilterAenderungAlle
        '
        Me.RbFilterAenderungAlle.AutoSize = True
        Me.RbFilterAenderungAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbFilterAenderungAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbFilterAenderungAlle.Location = New System.Drawing.Point(6, 21)
        Me.RbFilterAenderungAlle.Name = "RbFilterAenderungAlle"
        Me.RbFilterAenderungAlle.Size = New System.Drawing.Size(124, 20)
        Me.RbFilterAenderungAlle.TabIndex = 51
        Me.RbFilterAenderungAlle.TabStop = True
        Me.RbFilterAenderungAlle.Text = "Alle (kein Filter)"
        Me.RbFilterAenderungAlle.UseVisualStyleBackColor = True
        '
        'RbFilterAenderungFilter
        '
        Me.RbFilterAenderungFilter.AutoSize = True
        Me.RbFilterAenderungFilter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbFilterAenderungFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbFilterAenderungFilter.Location = New System.Drawing.Point(6, 48)
        Me.RbFilterAenderungFilter.Name = "RbFilterAenderungFilter"
        Me.RbFilterAenderungFilter.Size = New System.Drawing.Size(110, 20)
        Me.RbFilterAenderungFilter.TabIndex = 52
        Me.RbFilterAenderungFilter.TabStop = True
        Me.RbFilterAenderungFilter.Text = "Nur folgende:"
        Me.RbFilterAenderungFilter.UseVisualStyleBackColor = True
        '
        'LblFilterAenderungVon
        '
        Me.LblFilterAenderungVon.AutoSize = True
        Me.LblFilterAenderungVon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterAenderungVon.Location = New System.Drawing.Point(6, 80)
        Me.LblFilterAenderungVon.Name = "LblFilterAenderungVon"
        Me.LblFilterAenderungVon.Size = New System.Drawing.Size(32, 16)
        Me.LblFilterAenderungVon.TabIndex = 53
        Me.LblFilterAenderungVon.Text = "Von"
        '
        'DtpFilterAenderungVon
        '
        Me.DtpFilterAenderungVon.Checked = False
        Me.DtpFilterAenderungVon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DtpFilterAenderungVon.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFilterAenderungVon.Location = New System.Drawing.Point(61, 76)
        Me.DtpFilterAenderungVon.Name = "DtpFilterAenderungVon"
        Me.DtpFilterAenderungVon.Size = New System.Drawing.Size(114, 23)
        Me.DtpFilterAenderungVon.TabIndex = 54
        '
        'LblFilterAenderungBis
        '
        Me.LblFilterAenderungBis.AutoSize = True
        Me.LblFilterAenderungBis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterAenderungBis.Location = New System.Drawing.Point(6, 112)
        Me.LblFilterAenderungBis.Name = "LblFilterAenderungBis"
        Me.LblFilterAenderungBis.Size = New System.Drawing.Size(27, 16)
        Me.LblFilterAenderungBis.TabIndex = 55
        Me.LblFilterAenderungBis.Text = "Bis"
        '
        'DtpFilterAenderungBis
        '
        Me.DtpFilterAenderungBis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DtpFilterAenderungBis.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFilterAenderungBis.Location = New System.Drawing.Point(61, 108)
        Me.DtpFilterAenderungBis.Name = "DtpFilterAenderungBis"
        Me.DtpFilterAenderungBis.Size = New System.Drawing.Size(114, 23)
        Me.DtpFilterAenderungBis.TabIndex = 56
        '
        'CboFilterGeaendertDurch
        '
        Me.CboFilterGeaendertDurch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterGeaendertDurch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterGeaendertDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterGeaendertDurch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterGeaendertDurch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterGeaendertDurch.FormattingEnabled = True
        Me.CboFilterGeaendertDurch.Location = New System.Drawing.Point(7, 252)
        Me.CboFilterGeaendertDurch.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterGeaendertDurch.Name = "CboFilterGeaendertDurch"
        Me.CboFilterGeaendertDurch.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterGeaendertDurch.TabIndex = 9
        '
        'LblFilterGeaendertDurch
        '
        Me.LblFilterGeaendertDurch.AutoSize = True
        Me.LblFilterGeaendertDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterGeaendertDurch.Location = New System.Drawing.Point(4, 232)
        Me.LblFilterGeaendertDurch.Name = "LblFilterGeaendertDurch"
        Me.LblFilterGeaendertDurch.Size = New System.Drawing.Size(112, 16)
        Me.LblFilterGeaendertDurch.TabIndex = 8
        Me.LblFilterGeaendertDurch.Text = "Geändert durch:"
        '
        'TxtFilterSuche
        '
        Me.TxtFilterSuche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFilterSuche.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtFilterSuche.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFilterSuche.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtFilterSuche.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtFilterSuche.Location = New System.Drawing.Point(7, 26)
        Me.TxtFilterSuche.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtFilterSuche.MaxLength = 32767
        Me.TxtFilterSuche.Multiline = False
        Me.TxtFilterSuche.Name = "TxtFilterSuche"
        Me.TxtFilterSuche.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtFilterSuche.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtFilterSuche.ReadOnly = False
        Me.TxtFilterSuche.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtFilterSuche.Size = New System.Drawing.Size(182, 24)
        Me.TxtFilterSuche.TabIndex = 2
        '
        'LblFilterSuche
        '
        Me.LblFilterSuche.AutoSize = True
        Me.LblFilterSuche.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterSuche.Location = New System.Drawing.Point(4, 5)
        Me.LblFilterSuche.Name = "LblFilterSuche"
        Me.LblFilterSuche.Size = New System.Drawing.Size(37, 16)
        Me.LblFilterSuche.TabIndex = 1
        Me.LblFilterSuche.Text = "Text:"
        '
        'BereichKatalogeFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScroll = True
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BereichKatalogeFilter"
        Me.Size = New System.Drawing.Size(200, 830)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.GrpFilterAenderungsdatum.ResumeLayout(False)
        Me.GrpFilterAenderungsdatum.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LblFilterSuche As Label
    Friend WithEvents TxtFilterSuche As AllevanTextbox
    Friend WithEvents LblFilterGeaendertDurch As Label
    Friend WithEvents CboFilterGeaendertDurch As AllevanComboBox
    Friend WithEvents GrpFilterAenderungsdatum As GroupBox
    Friend WithEvents RbFilterAenderungAlle As AllevanRadioButton
    Friend WithEvents RbFilterAenderungFilter As AllevanRadioButton
    Friend WithEvents LblFilterAenderungVon As Label
    Friend WithEvents DtpFilterAenderungVon As DateTimePicker
    Friend WithEvents LblFilterAenderungBis As Label
    Friend WithEvents DtpFilterAenderungBis As DateTimePicker
    Friend WithEvents BtnFilterAnwenden As AllevanButton
    Friend WithEvents BtnFilterZuruecksetzen As AllevanButton
    Friend WithEvents LblFilterBearbeitungsstand As Label
    Friend WithEvents CboFilterBearbeitungsstand As AllevanComboBox
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents CboFilterGesperrtDurch As AllevanComboBox
    Friend WithEvents LblFilterGesperrtDurch As Label
    Friend WithEvents ChkFilterNurMitKommentaren As AllevanCheckBox
    Friend WithEvents CboFilterAktivStatus As AllevanComboBox
    Friend WithEvents LblFilterAktivStatus As Label
End Class
