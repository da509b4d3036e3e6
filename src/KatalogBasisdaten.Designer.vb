<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KatalogBasisdaten
    Inherits GefBU_ALLEVAN.Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnLoeschen = New GefBU_ALLEVAN.AllevanButton()
        Me.GrpBearbeitungsInfo = New System.Windows.Forms.GroupBox()
        Me.BtnSperre = New GefBU_ALLEVAN.AllevanButton()
        Me.CboGesperrtDurch = New GefBU_ALLEVAN.AllevanComboBox()
        Me.TxtGesperrtAm = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblGesperrtDurch = New System.Windows.Forms.Label()
        Me.LblErstellt = New System.Windows.Forms.Label()
        Me.TxtErstelltAm = New GefBU_ALLEVAN.AllevanTextbox()
        Me.TxtGeaendertDurch = New GefBU_ALLEVAN.AllevanTextbox()
        Me.TxtGeaendertAm = New GefBU_ALLEVAN.AllevanTextbox()
        Me.TxtErstelltDurch = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblGeaendert = New System.Windows.Forms.Label()
        Me.CboAktivStatus = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblAktivStatus = New System.Windows.Forms.Label()
        Me.CboBranche = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblBranche = New System.Windows.Forms.Label()
        Me.CboKatalogTyp = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblKatalogTyp = New System.Windows.Forms.Label()
        Me.TxtKatalogThema = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblKatalogThema = New System.Windows.Forms.Label()
        Me.TxtBezeichnung = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblBezeichnung = New System.Windows.Forms.Label()
        Me.PnlBasis.SuspendLayout()
        Me.GrpBearbeitungsInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BtnOK)
        Me.PnlBasis.Controls.Add(Me.BtnCancel)
        Me.PnlBasis.Controls.Add(Me.BtnLoeschen)
        Me.PnlBasis.Controls.Add(Me.GrpBearbeitungsInfo)
        Me.PnlBasis.Controls.Add(Me.CboAktivStatus)
        Me.PnlBasis.Controls.Add(Me.LblAktivStatus)
        Me.PnlBasis.Controls.Add(Me.CboBranche)
        Me.PnlBasis.Controls.Add(Me.LblBranche)
        Me.PnlBasis.Controls.Add(Me.CboKatalogTyp)
        Me.PnlBasis.Controls.Add(Me.LblKatalogTyp)
        Me.PnlBasis.Controls.Add(Me.TxtKatalogThema)
        Me.PnlBasis.Controls.Add(Me.LblKatalogThema)
        Me.PnlBasis.Controls.Add(Me.TxtBezeichnung)
        Me.PnlBasis.Controls.Add(Me.LblBezeichnung)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(700, 400)
        Me.PnlBasis.TabIndex = 0
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.Location = New System.Drawing.Point(561, 187)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(123, 27)
        Me.BtnOK.TabIndex = 902
        Me.BtnOK.Text = "Speichern"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.Location = New System.Drawing.Point(412, 187)
        Me.BtnCancel.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 27)
        Me.BtnCancel.TabIndex = 901
        Me.BtnCancel.Text = "Abbrechen"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnLoeschen
        '
        Me.BtnLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnLoeschen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLoeschen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLoeschen.Location = New System.Drawing.Point(123, 187)
        Me.BtnLoeschen.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnLoeschen.Name = "BtnLoeschen"
        Me.BtnLoeschen.Size = New System.Drawing.Size(123, 27)
        Me.BtnLoeschen.TabIndex = 903
        Me.BtnLoeschen.Text = "Löschen"
        Me.BtnLoeschen.UseVisualStyleBackColor = True
        '
        'GrpBearbeitungsInfo
        '
        Me.GrpBearbeitungsInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.BtnSperre)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.CboGesperrtDurch)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.TxtGesperrtAm)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.LblGesperrtDurch)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.LblErstellt)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.TxtErstelltAm)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.TxtGeaendertDurch)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.TxtGeaendertAm)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.TxtErstelltDurch)
        Me.GrpBearbeitungsInfo.Controls.Add(Me.LblGeaendert)
        Me.GrpBearbeitungsInfo.Location = New System.Drawing.Point(8, 251)
        Me.GrpBearbeitungsInfo.Name = "GrpBearbeitungsInfo"
        Me.GrpBearbeitungsInfo.Size = New System.Drawing.Size(676, 132)
        Me.GrpBearbeitungsInfo.TabIndex = 1000
        Me.GrpBearbeitungsInfo.TabStop = False
        Me.GrpBearbeitungsInfo.Text = "Bearbeitungs-Infos"
        '
        'BtnSperre
        '
        Me.BtnSperre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSperre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSperre.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSperre.Location = New System.Drawing.Point(593, 94)
        Me.BtnSperre.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnSperre.Name = "BtnSperre"
        Me.BtnSperre.Size = New System.Drawing.Size(75, 27)
        Me.BtnSperre.TabIndex = 904
        Me.BtnSperre.Text = "Ändern"
        Me.BtnSperre.UseVisualStyleBackColor = True
        Me.BtnSperre.Visible = False
        '
        'CboGesperrtDurch
        '
        Me.CboGesperrtDurch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboGesperrtDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboGesperrtDurch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboGesperrtDurch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboGesperrtDurch.FormattingEnabled = True
        Me.CboGesperrtDurch.Location = New System.Drawing.Point(329, 95)
        Me.CboGesperrtDurch.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.CboGesperrtDurch.Name = "CboGesperrtDurch"
        Me.CboGesperrtDurch.Size = New System.Drawing.Size(260, 24)
        Me.CboGesperrtDurch.TabIndex = 108
        Me.CboGesperrtDurch.Visible = False
        '
        'TxtGesperrtAm
        '
        Me.TxtGesperrtAm.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGesperrtAm.Enabled = False
        Me.TxtGesperrtAm.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtGesperrtAm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtGesperrtAm.Location = New System.Drawing.Point(192, 95)
        Me.TxtGesperrtAm.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtGesperrtAm.MaxLength = 32767
        Me.TxtGesperrtAm.Multiline = False
        Me.TxtGesperrtAm.Name = "TxtGesperrtAm"
        Me.TxtGesperrtAm.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtGesperrtAm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtGesperrtAm.ReadOnly = False
        Me.TxtGesperrtAm.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtGesperrtAm.Size = New System.Drawing.Size(132, 24)
        Me.TxtGesperrtAm.TabIndex = 106
        Me.TxtGesperrtAm.Visible = False
        '
        'LblGesperrtDurch
        '
        Me.LblGesperrtDurch.AutoSize = True
        Me.LblGesperrtDurch.Location = New System.Drawing.Point(7, 99)
        Me.LblGesperrtDurch.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGesperrtDurch.Name = "LblGesperrtDurch"
        Me.LblGesperrtDurch.Size = New System.Drawing.Size(178, 16)
        Me.LblGesperrtDurch.TabIndex = 107
        Me.LblGesperrtDurch.Text = "In Bearbeitung seit / durch:"
        Me.LblGesperrtDurch.Visible = False
        '
        'LblErstellt
        '
        Me.LblErstellt.AutoSize = True
        Me.LblErstellt.Location = New System.Drawing.Point(7, 26)
        Me.LblErstellt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblErstellt.Name = "LblErstellt"
        Me.LblErstellt.Size = New System.Drawing.Size(126, 16)
        Me.LblErstellt.TabIndex = 101
        Me.LblErstellt.Text = "Erstellt am / durch:"
        '
        'TxtErstelltAm
        '
        Me.TxtErstelltAm.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtErstelltAm.Enabled = False
        Me.TxtErstelltAm.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtErstelltAm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtErstelltAm.Location = New System.Drawing.Point(157, 22)
        Me.TxtErstelltAm.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtErstelltAm.MaxLength = 32767
        Me.TxtErstelltAm.Multiline = False
        Me.TxtErstelltAm.Name = "TxtErstelltAm"
        Me.TxtErstelltAm.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtErstelltAm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtErstelltAm.ReadOnly = False
        Me.TxtErstelltAm.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtErstelltAm.Size = New System.Drawing.Size(132, 24)
        Me.TxtErstelltAm.TabIndex = 102
        '
        'TxtGeaendertDurch
        '
        Me.TxtGeaendertDurch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtGeaendertDurch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGeaendertDurch.Enabled = False
        Me.TxtGeaendertDurch.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtGeaendertDurch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtGeaendertDurch.Location = New System.Drawing.Point(295, 58)
        Me.TxtGeaendertDurch.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtGeaendertDurch.MaxLength = 32767
        Me.TxtGeaendertDurch.Multiline = False
        Me.TxtGeaendertDurch.Name = "TxtGeaendertDurch"
        Me.TxtGeaendertDurch.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtGeaendertDurch.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtGeaendertDurch.ReadOnly = False
        Me.TxtGeaendertDurch.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtGeaendertDurch.Size = New System.Drawing.Size(371, 24)
        Me.TxtGeaendertDurch.TabIndex = 106
        '
        'TxtGeaendertAm
        '
        Me.TxtGeaendertAm.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGeaendertAm.Enabled = False
        Me.TxtGeaendertAm.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtGeaendertAm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtGeaendertAm.Location = New System.Drawing.Point(157, 58)
        Me.TxtGeaendertAm.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtGeaendertAm.MaxLength = 32767
        Me.TxtGeaendertAm.Multiline = False
        Me.TxtGeaendertAm.Name = "TxtGeaendertAm"
        Me.TxtGeaendertAm.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtGeaendertAm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtGeaendertAm.ReadOnly = False
        Me.TxtGeaendertAm.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtGeaendertAm.Size = New System.Drawing.Size(132, 24)
        Me.TxtGeaendertAm.TabIndex = 105
        '
        'TxtErstelltDurch
        '
        Me.TxtErstelltDurch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtErstelltDurch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtErstelltDurch.Enabled = False
        Me.TxtErstelltDurch.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtErstelltDurch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtErstelltDurch.Location = New System.Drawing.Point(295, 22)
        Me.TxtErstelltDurch.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtErstelltDurch.MaxLength = 32767
        Me.TxtErstelltDurch.Multiline = False
        Me.TxtErstelltDurch.Name = "TxtErstelltDurch"
        Me.TxtErstelltDurch.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtErstelltDurch.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtErstelltDurch.ReadOnly = False
        Me.TxtErstelltDurch.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtErstelltDurch.Size = New System.Drawing.Size(371, 24)
        Me.TxtErstelltDurch.TabIndex = 103
        '
        'LblGeaendert
        '
        Me.LblGeaendert.AutoSize = True
        Me.LblGeaendert.Location = New System.Drawing.Point(7, 62)
        Me.LblGeaendert.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGeaendert.Name = "LblGeaendert"
        Me.LblGeaendert.Size = New System.Drawing.Size(143, 16)
        Me.LblGeaendert.TabIndex = 104
        Me.LblGeaendert.Text = "Geändert am / durch:"
        '
        'CboAktivStatus
        '
        Me.CboAktivStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboAktivStatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboAktivStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboAktivStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboAktivStatus.FormattingEnabled = True
        Me.CboAktivStatus.Location = New System.Drawing.Point(123, 147)
        Me.CboAktivStatus.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.CboAktivStatus.Name = "CboAktivStatus"
        Me.CboAktivStatus.Size = New System.Drawing.Size(561, 24)
        Me.CboAktivStatus.TabIndex = 10
        '
        'LblAktivStatus
        '
        Me.LblAktivStatus.AutoSize = True
        Me.LblAktivStatus.Location = New System.Drawing.Point(5, 151)
        Me.LblAktivStatus.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblAktivStatus.Name = "LblAktivStatus"
        Me.LblAktivStatus.Size = New System.Drawing.Size(86, 16)
        Me.LblAktivStatus.TabIndex = 9
        Me.LblAktivStatus.Text = "Aktiv Status:"
        '
        'CboBranche
        '
        Me.CboBranche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboBranche.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboBranche.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranche.Enabled = False
        Me.CboBranche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboBranche.FormattingEnabled = True
        Me.CboBranche.Location = New System.Drawing.Point(123, 116)
        Me.CboBranche.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.CboBranche.Name = "CboBranche"
        Me.CboBranche.Size = New System.Drawing.Size(561, 24)
        Me.CboBranche.TabIndex = 8
        '
        'LblBranche
        '
        Me.LblBranche.AutoSize = True
        Me.LblBranche.Location = New System.Drawing.Point(5, 120)
        Me.LblBranche.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblBranche.Name = "LblBranche"
        Me.LblBranche.Size = New System.Drawing.Size(65, 16)
        Me.LblBranche.TabIndex = 7
        Me.LblBranche.Text = "Branche:"
        '
        'CboKatalogTyp
        '
        Me.CboKatalogTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboKatalogTyp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboKatalogTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboKatalogTyp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboKatalogTyp.FormattingEnabled = True
        Me.CboKatalogTyp.Location = New System.Drawing.Point(123, 85)
        Me.CboKatalogTyp.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.CboKatalogTyp.Name = "CboKatalogTyp"
        Me.CboKatalogTyp.Size = New System.Drawing.Size(561, 24)
        Me.CboKatalogTyp.TabIndex = 6
        '
        'LblKatalogTyp
        '
        Me.LblKatalogTyp.AutoSize = True
        Me.LblKatalogTyp.Location = New System.Drawing.Point(5, 89)
        Me.LblKatalogTyp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblKatalogTyp.Name = "LblKatalogTyp"
        Me.LblKatalogTyp.Size = New System.Drawing.Size(40, 16)
        Me.LblKatalogTyp.TabIndex = 5
        Me.LblKatalogTyp.Text = "Typ*:"
        '
        'TxtKatalogThema
        '
        Me.TxtKatalogThema.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtKatalogThema.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtKatalogThema.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtKatalogThema.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtKatalogThema.Location = New System.Drawing.Point(123, 54)
        Me.TxtKatalogThema.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtKatalogThema.MaxLength = 32767
        Me.TxtKatalogThema.Multiline = False
        Me.TxtKatalogThema.Name = "TxtKatalogThema"
        Me.TxtKatalogThema.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtKatalogThema.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtKatalogThema.ReadOnly = False
        Me.TxtKatalogThema.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtKatalogThema.Size = New System.Drawing.Size(561, 24)
        Me.TxtKatalogThema.TabIndex = 4
        '
        'LblKatalogThema
        '
        Me.LblKatalogThema.AutoSize = True
        Me.LblKatalogThema.Location = New System.Drawing.Point(5, 58)
        Me.LblKatalogThema.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblKatalogThema.Name = "LblKatalogThema"
        Me.LblKatalogThema.Size = New System.Drawing.Size(56, 16)
        Me.LblKatalogThema.TabIndex = 3
        Me.LblKatalogThema.Text = "Thema:"
        '
        'TxtBezeichnung
        '
        Me.TxtBezeichnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtBezeichnung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBezeichnung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtBezeichnung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtBezeichnung.Location = New System.Drawing.Point(123, 23)
        Me.TxtBezeichnung.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtBezeichnung.MaxLength = 32767
        Me.TxtBezeichnung.Multiline = False
        Me.TxtBezeichnung.Name = "TxtBezeichnung"
        Me.TxtBezeichnung.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtBezeichnung.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtBezeichnung.ReadOnly = False
        Me.TxtBezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtBezeichnung.Size = New System.Drawing.Size(561, 24)
        Me.TxtBezeichnung.TabIndex = 2
        '
        'LblBezeichnung
        '
        Me.LblBezeichnung.AutoSize = True
        Me.LblBezeichnung.Location = New System.Drawing.Point(5, 27)
        Me.LblBezeichnung.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblBezeichnung.Name = "LblBezeichnung"
        Me.LblBezeichnung.Size = New System.Drawing.Size(98, 16)
        Me.LblBezeichnung.TabIndex = 1
        Me.LblBezeichnung.Text = "Bezeichnung*:"
        '
        'KatalogBasisdaten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Name = "KatalogBasisdaten"
        Me.Size = New System.Drawing.Size(700, 400)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.GrpBearbeitungsInfo.ResumeLayout(False)
        Me.GrpBearbeitungsInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents CboKatalogTyp As AllevanComboBox
    Friend WithEvents LblKatalogTyp As Label
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents LblKatalogThema As Label
    Friend WithEvents TxtBezeichnung As AllevanTextbox
    Friend WithEvents LblBezeichnung As Label
    Friend WithEvents LblGesperrtDurch As Label
    Friend WithEvents TxtGeaendertDurch As AllevanTextbox
    Friend WithEvents TxtGeaendertAm As AllevanTextbox
    Friend WithEvents LblGeaendert As Label
    Friend WithEvents TxtErstelltDurch As AllevanTextbox
    Friend WithEvents TxtErstelltAm As AllevanTextbox
    Friend WithEvents LblErstellt As Label
    Friend WithEvents CboGesperrtDurch As AllevanComboBox
    Friend WithEvents TxtKatalogThema As AllevanTextbox
    Friend WithEvents CboBranche As AllevanComboBox
    Friend WithEvents LblBranche As Label
    Friend WithEvents GrpBearbeitungsInfo As GroupBox
    Friend WithEvents BtnLoeschen As AllevanButton
    Friend WithEvents TxtGesperrtAm As AllevanTextbox
    Friend WithEvents BtnSperre As AllevanButton
    Friend WithEvents CboAktivStatus As AllevanComboBox
    Friend WithEvents LblAktivStatus As Label
End Class
