<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungKopfzeile
    Inherits GefBU_ALLEVAN.Basiselement

    'UserControl overrides dispose to clean up the component list.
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
        Me.PnlKommentar = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.TxtErgaenzendeAngaben = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblErgaenzendeAngaben = New System.Windows.Forms.Label()
        Me.PnlErweitert = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.ErweitertWeitereTxt = New GefBU_ALLEVAN.AllevanTextbox()
        Me.ErweitertBetriebsarztTxt = New GefBU_ALLEVAN.AllevanTextbox()
        Me.ErweitertFasiTxt = New GefBU_ALLEVAN.AllevanTextbox()
        Me.ErweitertBetriebsratTxt = New GefBU_ALLEVAN.AllevanTextbox()
        Me.ErweitertSicherheitsbeauftragteTxt = New GefBU_ALLEVAN.AllevanTextbox()
        Me.ErweitertMitarbeiterTxt = New GefBU_ALLEVAN.AllevanTextbox()
        Me.ErweitertWeitereLbl = New System.Windows.Forms.Label()
        Me.ErweitertBetriebsarztLbl = New System.Windows.Forms.Label()
        Me.ErweitertFasiLbl = New System.Windows.Forms.Label()
        Me.ErweitertBetriebsratLbl = New System.Windows.Forms.Label()
        Me.ErweitertSicherheitsbeauftragteLbl = New System.Windows.Forms.Label()
        Me.ErweitertMitarbeiterLbl = New System.Windows.Forms.Label()
        Me.ErweitertFuehrunskraftTxt = New GefBU_ALLEVAN.AllevanTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ErweitertFuehrunskraftLbl = New System.Windows.Forms.Label()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblBearbeitungsstatusText = New System.Windows.Forms.Label()
        Me.CboKatalogVersion = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblKatalogVersion = New System.Windows.Forms.Label()
        Me.CboRisikomatrix = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblRisikomatrix = New System.Windows.Forms.Label()
        Me.LblBearbeitungsstatus = New System.Windows.Forms.Label()
        Me.TxtStand = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblStand = New System.Windows.Forms.Label()
        Me.LblGesperrtAmDurch = New System.Windows.Forms.Label()
        Me.LblGesperrtAm = New System.Windows.Forms.Label()
        Me.LblGeaendertAmDurch = New System.Windows.Forms.Label()
        Me.LblGeaendertAm = New System.Windows.Forms.Label()
        Me.BtnErstellerNeu = New GefBU_ALLEVAN.AllevanButton()
        Me.CboErstelltDurch = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblErstelltAmDurch = New System.Windows.Forms.Label()
        Me.LblErstelltDurch = New System.Windows.Forms.Label()
        Me.TxtBezeichnung = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblBezeichnung = New System.Windows.Forms.Label()
        Me.PbLogo = New System.Windows.Forms.PictureBox()
        Me.LblAdresse = New System.Windows.Forms.Label()
        Me.Lbl_B_Adresse = New System.Windows.Forms.Label()
        Me.LblUnternehmen = New System.Windows.Forms.Label()
        Me.Lbl_B_Unternehmen = New System.Windows.Forms.Label()
        Me.ChkErweiterteAngabenAnzeigen = New System.Windows.Forms.CheckBox()
        Me.PnlErweitertOption = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlStandardwerteOption = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.ChkStandardwerteAnzeigen = New System.Windows.Forms.CheckBox()
        Me.PnlStandardWerte = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnStandardwerteZurücksetzen = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnStandardwerteÜbertragen = New GefBU_ALLEVAN.AllevanButton()
        Me.GrpWi = New System.Windows.Forms.GroupBox()
        Me.BtnPrueferNeu = New GefBU_ALLEVAN.AllevanButton()
        Me.DtpWirksamkeitWann = New GefBU_ALLEVAN.AllevanDatePicker()
        Me.LblWirksamkeitWer = New System.Windows.Forms.Label()
        Me.LblWirksamkeitBis = New System.Windows.Forms.Label()
        Me.CboWirksamkeitWer = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblWirksamkeitWie = New System.Windows.Forms.Label()
        Me.RbnWirksamkeitWieGeplant = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnWirksamkeitWieJa = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnWirksamkeitWieNein = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.LblWirksamkeitWieRisiko = New System.Windows.Forms.Label()
        Me.GrpMa = New System.Windows.Forms.GroupBox()
        Me.BtnVerantwortlicherNeu = New GefBU_ALLEVAN.AllevanButton()
        Me.DtpMassnahmeWann = New GefBU_ALLEVAN.AllevanDatePicker()
        Me.LblMassnahmeWer = New System.Windows.Forms.Label()
        Me.LblMassnahmeBis = New System.Windows.Forms.Label()
        Me.CboMassnahmeWer = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblMassnahmeWie = New System.Windows.Forms.Label()
        Me.RbnMassnahmeWieJa = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnMassnahmeWieNein = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PnlKommentar.SuspendLayout()
        Me.PnlErweitert.SuspendLayout()
        Me.PnlBasis.SuspendLayout()
        CType(Me.PbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlErweitertOption.SuspendLayout()
        Me.PnlStandardwerteOption.SuspendLayout()
        Me.PnlStandardWerte.SuspendLayout()
        Me.GrpWi.SuspendLayout()
        Me.GrpMa.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlKommentar
        '
        Me.PnlKommentar.AutoScroll = True
        Me.PnlKommentar.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlKommentar.Controls.Add(Me.BtnCancel)
        Me.PnlKommentar.Controls.Add(Me.BtnOK)
        Me.PnlKommentar.Controls.Add(Me.TxtErgaenzendeAngaben)
        Me.PnlKommentar.Controls.Add(Me.LblErgaenzendeAngaben)
        Me.PnlKommentar.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlKommentar.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.PnlKommentar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlKommentar.Location = New System.Drawing.Point(0, 1230)
        Me.PnlKommentar.MausradGesperrt = False
        Me.PnlKommentar.Name = "PnlKommentar"
        Me.PnlKommentar.Size = New System.Drawing.Size(630, 115)
        Me.PnlKommentar.TabIndex = 6
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnCancel.Location = New System.Drawing.Point(358, 83)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 27)
        Me.BtnCancel.TabIndex = 4
        Me.BtnCancel.Text = "Abbrechen"
        Me.BtnCancel.UseVisualStyleBackColor = False
        '
        'BtnOK
        '
        Me.BtnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnOK.Location = New System.Drawing.Point(492, 83)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(123, 27)
        Me.BtnOK.TabIndex = 3
        Me.BtnOK.Text = "Speichern"
        Me.BtnOK.UseVisualStyleBackColor = False
        '
        'TxtErgaenzendeAngaben
        '
        Me.TxtErgaenzendeAngaben.AutoScroll = True
        Me.TxtErgaenzendeAngaben.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtErgaenzendeAngaben.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtErgaenzendeAngaben.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtErgaenzendeAngaben.Location = New System.Drawing.Point(176, 7)
        Me.TxtErgaenzendeAngaben.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtErgaenzendeAngaben.MaxLength = 32767
        Me.TxtErgaenzendeAngaben.Multiline = True
        Me.TxtErgaenzendeAngaben.Name = "TxtErgaenzendeAngaben"
        Me.TxtErgaenzendeAngaben.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtErgaenzendeAngaben.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtErgaenzendeAngaben.ReadOnly = False
        Me.TxtErgaenzendeAngaben.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtErgaenzendeAngaben.Size = New System.Drawing.Size(439, 55)
        Me.TxtErgaenzendeAngaben.TabIndex = 2
        '
        'LblErgaenzendeAngaben
        '
        Me.LblErgaenzendeAngaben.Location = New System.Drawing.Point(12, 7)
        Me.LblErgaenzendeAngaben.Name = "LblErgaenzendeAngaben"
        Me.LblErgaenzendeAngaben.Size = New System.Drawing.Size(153, 53)
        Me.LblErgaenzendeAngaben.TabIndex = 1
        Me.LblErgaenzendeAngaben.Text = "Ergänzende Angaben:"
        '
        'PnlErweitert
        '
        Me.PnlErweitert.AutoScroll = True
        Me.PnlErweitert.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlErweitert.Controls.Add(Me.ErweitertWeitereTxt)
        Me.PnlErweitert.Controls.Add(Me.ErweitertBetriebsarztTxt)
        Me.PnlErweitert.Controls.Add(Me.ErweitertFasiTxt)
        Me.PnlErweitert.Controls.Add(Me.ErweitertBetriebsratTxt)
        Me.PnlErweitert.Controls.Add(Me.ErweitertSicherheitsbeauftragteTxt)
        Me.PnlErweitert.Controls.Add(Me.ErweitertMitarbeiterTxt)
        Me.PnlErweitert.Controls.Add(Me.ErweitertWeitereLbl)
        Me.PnlErweitert.Controls.Add(Me.ErweitertBetriebsarztLbl)
        Me.PnlErweitert.Controls.Add(Me.ErweitertFasiLbl)
        Me.PnlErweitert.Controls.Add(Me.ErweitertBetriebsratLbl)
        Me.PnlErweitert.Controls.Add(Me.ErweitertSicherheitsbeauftragteLbl)
        Me.PnlErweitert.Controls.Add(Me.ErweitertMitarbeiterLbl)
        Me.PnlErweitert.Controls.Add(Me.ErweitertFuehrunskraftTxt)
        Me.PnlErweitert.Controls.Add(Me.Label2)
        Me.PnlErweitert.Controls.Add(Me.ErweitertFuehrunskraftLbl)
        Me.PnlErweitert.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlErweitert.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.PnlErweitert.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlErweitert.Location = New System.Drawing.Point(0, 415)
        Me.PnlErweitert.MausradGesperrt = False
        Me.PnlErweitert.Name = "PnlErweitert"
        Me.PnlErweitert.Size = New System.Drawing.Size(630, 480)
        Me.PnlErweitert.TabIndex = 3
        Me.PnlErweitert.Visible = False
        '
        'ErweitertWeitereTxt
        '
        Me.ErweitertWeitereTxt.AutoScroll = True
        Me.ErweitertWeitereTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ErweitertWeitereTxt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ErweitertWeitereTxt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ErweitertWeitereTxt.Location = New System.Drawing.Point(176, 401)
        Me.ErweitertWeitereTxt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ErweitertWeitereTxt.MaxLength = 32767
        Me.ErweitertWeitereTxt.Multiline = True
        Me.ErweitertWeitereTxt.Name = "ErweitertWeitereTxt"
        Me.ErweitertWeitereTxt.Padding = New System.Windows.Forms.Padding(2)
        Me.ErweitertWeitereTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ErweitertWeitereTxt.ReadOnly = False
        Me.ErweitertWeitereTxt.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.ErweitertWeitereTxt.Size = New System.Drawing.Size(439, 55)
        Me.ErweitertWeitereTxt.TabIndex = 14
        '
        'ErweitertBetriebsarztTxt
        '
        Me.ErweitertBetriebsarztTxt.AutoScroll = True
        Me.ErweitertBetriebsarztTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ErweitertBetriebsarztTxt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ErweitertBetriebsarztTxt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ErweitertBetriebsarztTxt.Location = New System.Drawing.Point(176, 340)
        Me.ErweitertBetriebsarztTxt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ErweitertBetriebsarztTxt.MaxLength = 32767
        Me.ErweitertBetriebsarztTxt.Multiline = True
        Me.ErweitertBetriebsarztTxt.Name = "ErweitertBetriebsarztTxt"
        Me.ErweitertBetriebsarztTxt.Padding = New System.Windows.Forms.Padding(2)
        Me.ErweitertBetriebsarztTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ErweitertBetriebsarztTxt.ReadOnly = False
        Me.ErweitertBetriebsarztTxt.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.ErweitertBetriebsarztTxt.Size = New System.Drawing.Size(439, 55)
        Me.ErweitertBetriebsarztTxt.TabIndex = 12
        '
        'ErweitertFasiTxt
        '
        Me.ErweitertFasiTxt.AutoScroll = True
        Me.ErweitertFasiTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ErweitertFasiTxt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ErweitertFasiTxt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ErweitertFasiTxt.Location = New System.Drawing.Point(176, 279)
        Me.ErweitertFasiTxt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ErweitertFasiTxt.MaxLength = 32767
        Me.ErweitertFasiTxt.Multiline = True
        Me.ErweitertFasiTxt.Name = "ErweitertFasiTxt"
        Me.ErweitertFasiTxt.Padding = New System.Windows.Forms.Padding(2)
        Me.ErweitertFasiTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ErweitertFasiTxt.ReadOnly = False
        Me.ErweitertFasiTxt.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.ErweitertFasiTxt.Size = New System.Drawing.Size(439, 55)
        Me.ErweitertFasiTxt.TabIndex = 10
        '
        'ErweitertBetriebsratTxt
        '
        Me.ErweitertBetriebsratTxt.AutoScroll = True
        Me.ErweitertBetriebsratTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ErweitertBetriebsratTxt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ErweitertBetriebsratTxt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ErweitertBetriebsratTxt.Location = New System.Drawing.Point(176, 218)
        Me.ErweitertBetriebsratTxt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ErweitertBetriebsratTxt.MaxLength = 32767
        Me.ErweitertBetriebsratTxt.Multiline = True
        Me.ErweitertBetriebsratTxt.Name = "ErweitertBetriebsratTxt"
        Me.ErweitertBetriebsratTxt.Padding = New System.Windows.Forms.Padding(2)
        Me.ErweitertBetriebsratTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ErweitertBetriebsratTxt.ReadOnly = False
        Me.ErweitertBetriebsratTxt.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.ErweitertBetriebsratTxt.Size = New System.Drawing.Size(439, 55)
        Me.ErweitertBetriebsratTxt.TabIndex = 8
        '
        'ErweitertSicherheitsbeauftragteTxt
        '
        Me.ErweitertSicherheitsbeauftragteTxt.AutoScroll = True
        Me.ErweitertSicherheitsbeauftragteTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ErweitertSicherheitsbeauftragteTxt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ErweitertSicherheitsbeauftragteTxt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ErweitertSicherheitsbeauftragteTxt.Location = New System.Drawing.Point(176, 157)
        Me.ErweitertSicherheitsbeauftragteTxt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ErweitertSicherheitsbeauftragteTxt.MaxLength = 32767
        Me.ErweitertSicherheitsbeauftragteTxt.Multiline = True
        Me.ErweitertSicherheitsbeauftragteTxt.Name = "ErweitertSicherheitsbeauftragteTxt"
        Me.ErweitertSicherheitsbeauftragteTxt.Padding = New System.Windows.Forms.Padding(2)
        Me.ErweitertSicherheitsbeauftragteTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ErweitertSicherheitsbeauftragteTxt.ReadOnly = False
        Me.ErweitertSicherheitsbeauftragteTxt.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.ErweitertSicherheitsbeauftragteTxt.Size = New System.Drawing.Size(439, 55)
        Me.ErweitertSicherheitsbeauftragteTxt.TabIndex = 6
        '
        'ErweitertMitarbeiterTxt
        '
        Me.ErweitertMitarbeiterTxt.AutoScroll = True
        Me.ErweitertMitarbeiterTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ErweitertMitarbeiterTxt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ErweitertMitarbeiterTxt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ErweitertMitarbeiterTxt.Location = New System.Drawing.Point(176, 96)
        Me.ErweitertMitarbeiterTxt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ErweitertMitarbeiterTxt.MaxLength = 32767
        Me.ErweitertMitarbeiterTxt.Multiline = True
        Me.ErweitertMitarbeiterTxt.Name = "ErweitertMitarbeiterTxt"
        Me.ErweitertMitarbeiterTxt.Padding = New System.Windows.Forms.Padding(2)
        Me.ErweitertMitarbeiterTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ErweitertMitarbeiterTxt.ReadOnly = False
        Me.ErweitertMitarbeiterTxt.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.ErweitertMitarbeiterTxt.Size = New System.Drawing.Size(439, 55)
        Me.ErweitertMitarbeiterTxt.TabIndex = 4
        '
        'ErweitertWeitereLbl
        '
        Me.ErweitertWeitereLbl.Location = New System.Drawing.Point(12, 403)
        Me.ErweitertWeitereLbl.Name = "ErweitertWeitereLbl"
        Me.ErweitertWeitereLbl.Size = New System.Drawing.Size(158, 23)
        Me.ErweitertWeitereLbl.TabIndex = 13
        Me.ErweitertWeitereLbl.Text = "Weitere Personen:"
        '
        'ErweitertBetriebsarztLbl
        '
        Me.ErweitertBetriebsarztLbl.Location = New System.Drawing.Point(12, 340)
        Me.ErweitertBetriebsarztLbl.Name = "ErweitertBetriebsarztLbl"
        Me.ErweitertBetriebsarztLbl.Size = New System.Drawing.Size(153, 39)
        Me.ErweitertBetriebsarztLbl.TabIndex = 11
        Me.ErweitertBetriebsarztLbl.Text = "Betriebsärztin / Betriebsarzt:"
        '
        'ErweitertFasiLbl
        '
        Me.ErweitertFasiLbl.Location = New System.Drawing.Point(12, 279)
        Me.ErweitertFasiLbl.Name = "ErweitertFasiLbl"
        Me.ErweitertFasiLbl.Size = New System.Drawing.Size(153, 39)
        Me.ErweitertFasiLbl.TabIndex = 9
        Me.ErweitertFasiLbl.Text = "Fachkraft für Arbeitssicherheit:"
        '
        'ErweitertBetriebsratLbl
        '
        Me.ErweitertBetriebsratLbl.Location = New System.Drawing.Point(12, 218)
        Me.ErweitertBetriebsratLbl.Name = "ErweitertBetriebsratLbl"
        Me.ErweitertBetriebsratLbl.Size = New System.Drawing.Size(153, 22)
        Me.ErweitertBetriebsratLbl.TabIndex = 7
        Me.ErweitertBetriebsratLbl.Text = "Betriebsrat:"
        '
        'ErweitertSicherheitsbeauftragteLbl
        '
        Me.ErweitertSicherheitsbeauftragteLbl.Location = New System.Drawing.Point(12, 157)
        Me.ErweitertSicherheitsbeauftragteLbl.Name = "ErweitertSicherheitsbeauftragteLbl"
        Me.ErweitertSicherheitsbeauftragteLbl.Size = New System.Drawing.Size(158, 22)
        Me.ErweitertSicherheitsbeauftragteLbl.TabIndex = 5
        Me.ErweitertSicherheitsbeauftragteLbl.Text = "Sicherheitsbeauftragte:"
        '
        'ErweitertMitarbeiterLbl
        '
        Me.ErweitertMitarbeiterLbl.Location = New System.Drawing.Point(12, 96)
        Me.ErweitertMitarbeiterLbl.Name = "ErweitertMitarbeiterLbl"
        Me.ErweitertMitarbeiterLbl.Size = New System.Drawing.Size(153, 36)
        Me.ErweitertMitarbeiterLbl.TabIndex = 3
        Me.ErweitertMitarbeiterLbl.Text = "Mitarbeiterin / Mitarbeiter:"
        '
        'ErweitertFuehrunskraftTxt
        '
        Me.ErweitertFuehrunskraftTxt.AutoScroll = True
        Me.ErweitertFuehrunskraftTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ErweitertFuehrunskraftTxt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ErweitertFuehrunskraftTxt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ErweitertFuehrunskraftTxt.Location = New System.Drawing.Point(176, 35)
        Me.ErweitertFuehrunskraftTxt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ErweitertFuehrunskraftTxt.MaxLength = 32767
        Me.ErweitertFuehrunskraftTxt.Multiline = True
        Me.ErweitertFuehrunskraftTxt.Name = "ErweitertFuehrunskraftTxt"
        Me.ErweitertFuehrunskraftTxt.Padding = New System.Windows.Forms.Padding(2)
        Me.ErweitertFuehrunskraftTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ErweitertFuehrunskraftTxt.ReadOnly = False
        Me.ErweitertFuehrunskraftTxt.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.ErweitertFuehrunskraftTxt.Size = New System.Drawing.Size(439, 55)
        Me.ErweitertFuehrunskraftTxt.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(522, 25)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "An der Gefährdungsbeurteilung für den Arbeitsbereich waren beteiligt"
        '
        'ErweitertFuehrunskraftLbl
        '
        Me.ErweitertFuehrunskraftLbl.Location = New System.Drawing.Point(12, 35)
        Me.ErweitertFuehrunskraftLbl.Name = "ErweitertFuehrunskraftLbl"
        Me.ErweitertFuehrunskraftLbl.Size = New System.Drawing.Size(153, 36)
        Me.ErweitertFuehrunskraftLbl.TabIndex = 1
        Me.ErweitertFuehrunskraftLbl.Text = "Unternehmensleitung / Führungskraft:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.LblBearbeitungsstatusText)
        Me.PnlBasis.Controls.Add(Me.CboKatalogVersion)
        Me.PnlBasis.Controls.Add(Me.LblKatalogVersion)
        Me.PnlBasis.Controls.Add(Me.CboRisikomatrix)
        Me.PnlBasis.Controls.Add(Me.LblRisikomatrix)
        Me.PnlBasis.Controls.Add(Me.LblBearbeitungsstatus)
        Me.PnlBasis.Controls.Add(Me.TxtStand)
        Me.PnlBasis.Controls.Add(Me.LblStand)
        Me.PnlBasis.Controls.Add(Me.LblGesperrtAmDurch)
        Me.PnlBasis.Controls.Add(Me.LblGesperrtAm)
        Me.PnlBasis.Controls.Add(Me.LblGeaendertAmDurch)
        Me.PnlBasis.Controls.Add(Me.LblGeaendertAm)
        Me.PnlBasis.Controls.Add(Me.BtnErstellerNeu)
        Me.PnlBasis.Controls.Add(Me.CboErstelltDurch)
        Me.PnlBasis.Controls.Add(Me.LblErstelltAmDurch)
        Me.PnlBasis.Controls.Add(Me.LblErstelltDurch)
        Me.PnlBasis.Controls.Add(Me.TxtBezeichnung)
        Me.PnlBasis.Controls.Add(Me.LblBezeichnung)
        Me.PnlBasis.Controls.Add(Me.PbLogo)
        Me.PnlBasis.Controls.Add(Me.LblAdresse)
        Me.PnlBasis.Controls.Add(Me.Lbl_B_Adresse)
        Me.PnlBasis.Controls.Add(Me.LblUnternehmen)
        Me.PnlBasis.Controls.Add(Me.Lbl_B_Unternehmen)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlBasis.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(630, 390)
        Me.PnlBasis.TabIndex = 1
        '
        'LblBearbeitungsstatusText
        '
        Me.LblBearbeitungsstatusText.Location = New System.Drawing.Point(176, 330)
        Me.LblBearbeitungsstatusText.Name = "LblBearbeitungsstatusText"
        Me.LblBearbeitungsstatusText.Size = New System.Drawing.Size(439, 16)
        Me.LblBearbeitungsstatusText.TabIndex = 37
        '
        'CboKatalogVersion
        '
        Me.CboKatalogVersion.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboKatalogVersion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboKatalogVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboKatalogVersion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboKatalogVersion.FormattingEnabled = True
        Me.CboKatalogVersion.Location = New System.Drawing.Point(176, 354)
        Me.CboKatalogVersion.Name = "CboKatalogVersion"
        Me.CboKatalogVersion.Size = New System.Drawing.Size(439, 24)
        Me.CboKatalogVersion.TabIndex = 7
        Me.CboKatalogVersion.Visible = False
        '
        'LblKatalogVersion
        '
        Me.LblKatalogVersion.Location = New System.Drawing.Point(12, 356)
        Me.LblKatalogVersion.Name = "LblKatalogVersion"
        Me.LblKatalogVersion.Size = New System.Drawing.Size(158, 22)
        Me.LblKatalogVersion.TabIndex = 6
        Me.LblKatalogVersion.Text = "Basiert auf Kat. Vers.:"
        Me.LblKatalogVersion.Visible = False
        '
        'CboRisikomatrix
        '
        Me.CboRisikomatrix.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRisikomatrix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboRisikomatrix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboRisikomatrix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboRisikomatrix.FormattingEnabled = True
        Me.CboRisikomatrix.ItemHeight = 16
        Me.CboRisikomatrix.Location = New System.Drawing.Point(176, 354)
        Me.CboRisikomatrix.Name = "CboRisikomatrix"
        Me.CboRisikomatrix.Size = New System.Drawing.Size(439, 24)
        Me.CboRisikomatrix.TabIndex = 22
        Me.CboRisikomatrix.Visible = False
        '
        'LblRisikomatrix
        '
        Me.LblRisikomatrix.Location = New System.Drawing.Point(12, 356)
        Me.LblRisikomatrix.Name = "LblRisikomatrix"
        Me.LblRisikomatrix.Size = New System.Drawing.Size(158, 22)
        Me.LblRisikomatrix.TabIndex = 21
        Me.LblRisikomatrix.Text = "Risikomatrix:"
        Me.LblRisikomatrix.Visible = False
        '
        'LblBearbeitungsstatus
        '
        Me.LblBearbeitungsstatus.Location = New System.Drawing.Point(12, 330)
        Me.LblBearbeitungsstatus.Name = "LblBearbeitungsstatus"
        Me.LblBearbeitungsstatus.Size = New System.Drawing.Size(158, 22)
        Me.LblBearbeitungsstatus.TabIndex = 19
        Me.LblBearbeitungsstatus.Text = "Bearbeitungsstatus:"
        '
        'TxtStand
        '
        Me.TxtStand.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtStand.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtStand.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtStand.Location = New System.Drawing.Point(176, 295)
        Me.TxtStand.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtStand.MaxLength = 32767
        Me.TxtStand.Multiline = False
        Me.TxtStand.Name = "TxtStand"
        Me.TxtStand.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtStand.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtStand.ReadOnly = False
        Me.TxtStand.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtStand.Size = New System.Drawing.Size(439, 24)
        Me.TxtStand.TabIndex = 18
        '
        'LblStand
        '
        Me.LblStand.Location = New System.Drawing.Point(12, 299)
        Me.LblStand.Name = "LblStand"
        Me.LblStand.Size = New System.Drawing.Size(158, 16)
        Me.LblStand.TabIndex = 17
        Me.LblStand.Text = "Stand:"
        '
        'LblGesperrtAmDurch
        '
        Me.LblGesperrtAmDurch.Location = New System.Drawing.Point(176, 269)
        Me.LblGesperrtAmDurch.Name = "LblGesperrtAmDurch"
        Me.LblGesperrtAmDurch.Size = New System.Drawing.Size(439, 16)
        Me.LblGesperrtAmDurch.TabIndex = 14
        Me.LblGesperrtAmDurch.Visible = False
        '
        'LblGesperrtAm
        '
        Me.LblGesperrtAm.AutoSize = True
        Me.LblGesperrtAm.Location = New System.Drawing.Point(12, 269)
        Me.LblGesperrtAm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblGesperrtAm.Name = "LblGesperrtAm"
        Me.LblGesperrtAm.Size = New System.Drawing.Size(123, 16)
        Me.LblGesperrtAm.TabIndex = 13
        Me.LblGesperrtAm.Text = "Gesperrt seit / für:"
        Me.LblGesperrtAm.Visible = False
        '
        'LblGeaendertAmDurch
        '
        Me.LblGeaendertAmDurch.Location = New System.Drawing.Point(176, 243)
        Me.LblGeaendertAmDurch.Name = "LblGeaendertAmDurch"
        Me.LblGeaendertAmDurch.Size = New System.Drawing.Size(439, 16)
        Me.LblGeaendertAmDurch.TabIndex = 12
        '
        'LblGeaendertAm
        '
        Me.LblGeaendertAm.Location = New System.Drawing.Point(12, 243)
        Me.LblGeaendertAm.Name = "LblGeaendertAm"
        Me.LblGeaendertAm.Size = New System.Drawing.Size(158, 16)
        Me.LblGeaendertAm.TabIndex = 11
        Me.LblGeaendertAm.Text = "Letzte Änderung:"
        '
        'BtnErstellerNeu
        '
        Me.BtnErstellerNeu.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnErstellerNeu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnErstellerNeu.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnErstellerNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnErstellerNeu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnErstellerNeu.Location = New System.Drawing.Point(591, 210)
        Me.BtnErstellerNeu.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnErstellerNeu.Name = "BtnErstellerNeu"
        Me.BtnErstellerNeu.Size = New System.Drawing.Size(24, 24)
        Me.BtnErstellerNeu.TabIndex = 8
        Me.BtnErstellerNeu.Text = "+"
        Me.BtnErstellerNeu.UseVisualStyleBackColor = False
        '
        'CboErstelltDurch
        '
        Me.CboErstelltDurch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboErstelltDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboErstelltDurch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboErstelltDurch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboErstelltDurch.FormattingEnabled = True
        Me.CboErstelltDurch.Location = New System.Drawing.Point(176, 210)
        Me.CboErstelltDurch.Name = "CboErstelltDurch"
        Me.CboErstelltDurch.Size = New System.Drawing.Size(408, 24)
        Me.CboErstelltDurch.TabIndex = 7
        '
        'LblErstelltAmDurch
        '
        Me.LblErstelltAmDurch.Location = New System.Drawing.Point(176, 214)
        Me.LblErstelltAmDurch.Name = "LblErstelltAmDurch"
        Me.LblErstelltAmDurch.Size = New System.Drawing.Size(439, 16)
        Me.LblErstelltAmDurch.TabIndex = 9
        Me.LblErstelltAmDurch.Visible = False
        '
        'LblErstelltDurch
        '
        Me.LblErstelltDurch.Location = New System.Drawing.Point(12, 214)
        Me.LblErstelltDurch.Name = "LblErstelltDurch"
        Me.LblErstelltDurch.Size = New System.Drawing.Size(158, 16)
        Me.LblErstelltDurch.TabIndex = 6
        Me.LblErstelltDurch.Text = "Erstellt durch*:"
        '
        'TxtBezeichnung
        '
        Me.TxtBezeichnung.AutoScroll = True
        Me.TxtBezeichnung.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtBezeichnung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtBezeichnung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtBezeichnung.Location = New System.Drawing.Point(176, 148)
        Me.TxtBezeichnung.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtBezeichnung.MaxLength = 32767
        Me.TxtBezeichnung.Multiline = True
        Me.TxtBezeichnung.Name = "TxtBezeichnung"
        Me.TxtBezeichnung.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtBezeichnung.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtBezeichnung.ReadOnly = False
        Me.TxtBezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBezeichnung.Size = New System.Drawing.Size(439, 55)
        Me.TxtBezeichnung.TabIndex = 5
        '
        'LblBezeichnung
        '
        Me.LblBezeichnung.Location = New System.Drawing.Point(12, 150)
        Me.LblBezeichnung.Name = "LblBezeichnung"
        Me.LblBezeichnung.Size = New System.Drawing.Size(158, 22)
        Me.LblBezeichnung.TabIndex = 4
        Me.LblBezeichnung.Text = "Bezeichnung*:"
        '
        'PbLogo
        '
        Me.PbLogo.Location = New System.Drawing.Point(485, 15)
        Me.PbLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.PbLogo.Name = "PbLogo"
        Me.PbLogo.Size = New System.Drawing.Size(130, 130)
        Me.PbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PbLogo.TabIndex = 35
        Me.PbLogo.TabStop = False
        '
        'LblAdresse
        '
        Me.LblAdresse.Location = New System.Drawing.Point(176, 87)
        Me.LblAdresse.Name = "LblAdresse"
        Me.LblAdresse.Size = New System.Drawing.Size(298, 54)
        Me.LblAdresse.TabIndex = 3
        Me.LblAdresse.Text = "LblAdresse"
        '
        'Lbl_B_Adresse
        '
        Me.Lbl_B_Adresse.Location = New System.Drawing.Point(12, 87)
        Me.Lbl_B_Adresse.Name = "Lbl_B_Adresse"
        Me.Lbl_B_Adresse.Size = New System.Drawing.Size(158, 22)
        Me.Lbl_B_Adresse.TabIndex = 2
        Me.Lbl_B_Adresse.Text = "Adresse:"
        '
        'LblUnternehmen
        '
        Me.LblUnternehmen.Location = New System.Drawing.Point(176, 15)
        Me.LblUnternehmen.Name = "LblUnternehmen"
        Me.LblUnternehmen.Size = New System.Drawing.Size(298, 68)
        Me.LblUnternehmen.TabIndex = 1
        Me.LblUnternehmen.Text = "LblUnternehmen"
        '
        'Lbl_B_Unternehmen
        '
        Me.Lbl_B_Unternehmen.Location = New System.Drawing.Point(12, 15)
        Me.Lbl_B_Unternehmen.Name = "Lbl_B_Unternehmen"
        Me.Lbl_B_Unternehmen.Size = New System.Drawing.Size(158, 22)
        Me.Lbl_B_Unternehmen.TabIndex = 0
        Me.Lbl_B_Unternehmen.Text = "Unternehmen:"
        '
        'ChkErweiterteAngabenAnzeigen
        '
        Me.ChkErweiterteAngabenAnzeigen.AutoSize = True
        Me.ChkErweiterteAngabenAnzeigen.Location = New System.Drawing.Point(176, 3)
        Me.ChkErweiterteAngabenAnzeigen.Name = "ChkErweiterteAngabenAnzeigen"
        Me.ChkErweiterteAngabenAnzeigen.Size = New System.Drawing.Size(149, 20)
        Me.ChkErweiterteAngabenAnzeigen.TabIndex = 36
        Me.ChkErweiterteAngabenAnzeigen.Text = "erweiterte Angaben"
        Me.ChkErweiterteAngabenAnzeigen.UseVisualStyleBackColor = True
        '
        'PnlErweitertOption
        '
        Me.PnlErweitertOption.AutoScroll = True
        Me.PnlErweitertOption.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlErweitertOption.Controls.Add(Me.ChkErweiterteAngabenAnzeigen)
        Me.PnlErweitertOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlErweitertOption.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.PnlErweitertOption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlErweitertOption.Location = New System.Drawing.Point(0, 390)
        Me.PnlErweitertOption.MausradGesperrt = False
        Me.PnlErweitertOption.Name = "PnlErweitertOption"
        Me.PnlErweitertOption.Size = New System.Drawing.Size(630, 25)
        Me.PnlErweitertOption.TabIndex = 2
        '
        'PnlStandardwerteOption
        '
        Me.PnlStandardwerteOption.AutoScroll = True
        Me.PnlStandardwerteOption.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlStandardwerteOption.Controls.Add(Me.ChkStandardwerteAnzeigen)
        Me.PnlStandardwerteOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlStandardwerteOption.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.PnlStandardwerteOption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlStandardwerteOption.Location = New System.Drawing.Point(0, 895)
        Me.PnlStandardwerteOption.MausradGesperrt = False
        Me.PnlStandardwerteOption.Name = "PnlStandardwerteOption"
        Me.PnlStandardwerteOption.Size = New System.Drawing.Size(630, 25)
        Me.PnlStandardwerteOption.TabIndex = 4
        '
        'ChkStandardwerteAnzeigen
        '
        Me.ChkStandardwerteAnzeigen.AutoSize = True
        Me.ChkStandardwerteAnzeigen.Location = New System.Drawing.Point(176, 3)
        Me.ChkStandardwerteAnzeigen.Name = "ChkStandardwerteAnzeigen"
        Me.ChkStandardwerteAnzeigen.Size = New System.Drawing.Size(361, 20)
        Me.ChkStandardwerteAnzeigen.TabIndex = 36
        Me.ChkStandardwerteAnzeigen.Text = "Standardwerte für zuständige Personen bzw. Termine"
        Me.ChkStandardwerteAnzeigen.UseVisualStyleBackColor = True
        '
        'PnlStandardWerte
        '
        Me.PnlStandardWerte.AutoScroll = True
        Me.PnlStandardWerte.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlStandardWerte.Controls.Add(Me.BtnStandardwerteZurücksetzen)
        Me.PnlStandardWerte.Controls.Add(Me.BtnStandardwerteÜbertragen)
        Me.PnlStandardWerte.Controls.Add(Me.GrpWi)
        Me.PnlStandardWerte.Controls.Add(Me.GrpMa)
        Me.PnlStandardWerte.Controls.Add(Me.Label8)
        Me.PnlStandardWerte.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlStandardWerte.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.PnlStandardWerte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlStandardWerte.Location = New System.Drawing.Point(0, 920)
        Me.PnlStandardWerte.MausradGesperrt = False
        Me.PnlStandardWerte.Name = "PnlStandardWerte"
        Me.PnlStandardWerte.Size = New System.Drawing.Size(630, 310)
        Me.PnlStandardWerte.TabIndex = 5
        Me.PnlStandardWerte.Visible = False
        '
        'BtnStandardwerteZurücksetzen
        '
        Me.BtnStandardwerteZurücksetzen.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnStandardwerteZurücksetzen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnStandardwerteZurücksetzen.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnStandardwerteZurücksetzen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnStandardwerteZurücksetzen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnStandardwerteZurücksetzen.Location = New System.Drawing.Point(15, 261)
        Me.BtnStandardwerteZurücksetzen.Name = "BtnStandardwerteZurücksetzen"
        Me.BtnStandardwerteZurücksetzen.Size = New System.Drawing.Size(107, 27)
        Me.BtnStandardwerteZurücksetzen.TabIndex = 33
        Me.BtnStandardwerteZurücksetzen.Text = "Zurücksetzen"
        Me.BtnStandardwerteZurücksetzen.UseVisualStyleBackColor = False
        '
        'BtnStandardwerteÜbertragen
        '
        Me.BtnStandardwerteÜbertragen.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnStandardwerteÜbertragen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnStandardwerteÜbertragen.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnStandardwerteÜbertragen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnStandardwerteÜbertragen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnStandardwerteÜbertragen.Location = New System.Drawing.Point(358, 261)
        Me.BtnStandardwerteÜbertragen.Name = "BtnStandardwerteÜbertragen"
        Me.BtnStandardwerteÜbertragen.Size = New System.Drawing.Size(257, 27)
        Me.BtnStandardwerteÜbertragen.TabIndex = 32
        Me.BtnStandardwerteÜbertragen.Text = "Standardwerte übertragen"
        Me.BtnStandardwerteÜbertragen.UseVisualStyleBackColor = False
        '
        'GrpWi
        '
        Me.GrpWi.Controls.Add(Me.BtnPrueferNeu)
        Me.GrpWi.Controls.Add(Me.DtpWirksamkeitWann)
        Me.GrpWi.Controls.Add(Me.LblWirksamkeitWer)
        Me.GrpWi.Controls.Add(Me.LblWirksamkeitBis)
        Me.GrpWi.Controls.Add(Me.CboWirksamkeitWer)
        Me.GrpWi.Controls.Add(Me.LblWirksamkeitWie)
        Me.GrpWi.Controls.Add(Me.RbnWirksamkeitWieGeplant)
        Me.GrpWi.Controls.Add(Me.RbnWirksamkeitWieJa)
        Me.GrpWi.Controls.Add(Me.RbnWirksamkeitWieNein)
        Me.GrpWi.Controls.Add(Me.LblWirksamkeitWieRisiko)
        Me.GrpWi.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpWi.Location = New System.Drawing.Point(15, 131)
        Me.GrpWi.Name = "GrpWi"
        Me.GrpWi.Size = New System.Drawing.Size(600, 118)
        Me.GrpWi.TabIndex = 31
        Me.GrpWi.TabStop = False
        Me.GrpWi.Text = "Wirksamkeitskontrolle"
        '
        'BtnPrueferNeu
        '
        Me.BtnPrueferNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPrueferNeu.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnPrueferNeu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnPrueferNeu.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnPrueferNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPrueferNeu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnPrueferNeu.Location = New System.Drawing.Point(430, 24)
        Me.BtnPrueferNeu.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnPrueferNeu.Name = "BtnPrueferNeu"
        Me.BtnPrueferNeu.Size = New System.Drawing.Size(24, 24)
        Me.BtnPrueferNeu.TabIndex = 2
        Me.BtnPrueferNeu.Text = "+"
        Me.BtnPrueferNeu.UseVisualStyleBackColor = False
        '
        'DtpWirksamkeitWann
        '
        Me.DtpWirksamkeitWann.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpWirksamkeitWann.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpWirksamkeitWann.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DtpWirksamkeitWann.Location = New System.Drawing.Point(113, 56)
        Me.DtpWirksamkeitWann.Margin = New System.Windows.Forms.Padding(0)
        Me.DtpWirksamkeitWann.Name = "DtpWirksamkeitWann"
        Me.DtpWirksamkeitWann.SelectedDate = Nothing
        Me.DtpWirksamkeitWann.Size = New System.Drawing.Size(208, 25)
        Me.DtpWirksamkeitWann.TabIndex = 4
        '
        'LblWirksamkeitWer
        '
        Me.LblWirksamkeitWer.AutoSize = True
        Me.LblWirksamkeitWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblWirksamkeitWer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblWirksamkeitWer.Location = New System.Drawing.Point(16, 27)
        Me.LblWirksamkeitWer.Name = "LblWirksamkeitWer"
        Me.LblWirksamkeitWer.Size = New System.Drawing.Size(91, 16)
        Me.LblWirksamkeitWer.TabIndex = 0
        Me.LblWirksamkeitWer.Text = "Beurteilt von:"
        '
        'LblWirksamkeitBis
        '
        Me.LblWirksamkeitBis.AutoSize = True
        Me.LblWirksamkeitBis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblWirksamkeitBis.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblWirksamkeitBis.Location = New System.Drawing.Point(75, 60)
        Me.LblWirksamkeitBis.Name = "LblWirksamkeitBis"
        Me.LblWirksamkeitBis.Size = New System.Drawing.Size(32, 16)
        Me.LblWirksamkeitBis.TabIndex = 3
        Me.LblWirksamkeitBis.Text = "Am:"
        Me.LblWirksamkeitBis.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CboWirksamkeitWer
        '
        Me.CboWirksamkeitWer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboWirksamkeitWer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboWirksamkeitWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboWirksamkeitWer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboWirksamkeitWer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboWirksamkeitWer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CboWirksamkeitWer.FormattingEnabled = True
        Me.CboWirksamkeitWer.Location = New System.Drawing.Point(113, 24)
        Me.CboWirksamkeitWer.Name = "CboWirksamkeitWer"
        Me.CboWirksamkeitWer.Size = New System.Drawing.Size(314, 24)
        Me.CboWirksamkeitWer.TabIndex = 1
        '
        'LblWirksamkeitWie
        '
        Me.LblWirksamkeitWie.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblWirksamkeitWie.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblWirksamkeitWie.Location = New System.Drawing.Point(483, 24)
        Me.LblWirksamkeitWie.Name = "LblWirksamkeitWie"
        Me.LblWirksamkeitWie.Size = New System.Drawing.Size(85, 43)
        Me.LblWirksamkeitWie.TabIndex = 7
        Me.LblWirksamkeitWie.Text = "Maßnahme wirksam?"
        '
        'RbnWirksamkeitWieGeplant
        '
        Me.RbnWirksamkeitWieGeplant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnWirksamkeitWieGeplant.AutoSize = True
        Me.RbnWirksamkeitWieGeplant.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnWirksamkeitWieGeplant.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnWirksamkeitWieGeplant.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnWirksamkeitWieGeplant.Location = New System.Drawing.Point(485, 92)
        Me.RbnWirksamkeitWieGeplant.Name = "RbnWirksamkeitWieGeplant"
        Me.RbnWirksamkeitWieGeplant.Size = New System.Drawing.Size(75, 20)
        Me.RbnWirksamkeitWieGeplant.TabIndex = 10
        Me.RbnWirksamkeitWieGeplant.TabStop = True
        Me.RbnWirksamkeitWieGeplant.Text = "Geplant"
        Me.RbnWirksamkeitWieGeplant.UseVisualStyleBackColor = True
        '
        'RbnWirksamkeitWieJa
        '
        Me.RbnWirksamkeitWieJa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnWirksamkeitWieJa.AutoSize = True
        Me.RbnWirksamkeitWieJa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnWirksamkeitWieJa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnWirksamkeitWieJa.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnWirksamkeitWieJa.Location = New System.Drawing.Point(485, 66)
        Me.RbnWirksamkeitWieJa.Name = "RbnWirksamkeitWieJa"
        Me.RbnWirksamkeitWieJa.Size = New System.Drawing.Size(39, 20)
        Me.RbnWirksamkeitWieJa.TabIndex = 8
        Me.RbnWirksamkeitWieJa.TabStop = True
        Me.RbnWirksamkeitWieJa.Text = "Ja"
        Me.RbnWirksamkeitWieJa.UseVisualStyleBackColor = True
        '
        'RbnWirksamkeitWieNein
        '
        Me.RbnWirksamkeitWieNein.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnWirksamkeitWieNein.AutoSize = True
        Me.RbnWirksamkeitWieNein.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnWirksamkeitWieNein.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnWirksamkeitWieNein.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnWirksamkeitWieNein.Location = New System.Drawing.Point(535, 66)
        Me.RbnWirksamkeitWieNein.Name = "RbnWirksamkeitWieNein"
        Me.RbnWirksamkeitWieNein.Size = New System.Drawing.Size(53, 20)
        Me.RbnWirksamkeitWieNein.TabIndex = 9
        Me.RbnWirksamkeitWieNein.TabStop = True
        Me.RbnWirksamkeitWieNein.Text = "Nein"
        Me.RbnWirksamkeitWieNein.UseVisualStyleBackColor = True
        '
        'LblWirksamkeitWieRisiko
        '
        Me.LblWirksamkeitWieRisiko.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblWirksamkeitWieRisiko.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblWirksamkeitWieRisiko.Location = New System.Drawing.Point(465, 24)
        Me.LblWirksamkeitWieRisiko.Name = "LblWirksamkeitWieRisiko"
        Me.LblWirksamkeitWieRisiko.Size = New System.Drawing.Size(132, 80)
        Me.LblWirksamkeitWieRisiko.TabIndex = 11
        Me.LblWirksamkeitWieRisiko.Text = "Entspricht der Risikobewertung mit Schutzmaßnahmen"
        Me.LblWirksamkeitWieRisiko.Visible = False
        '
        'GrpMa
        '
        Me.GrpMa.Controls.Add(Me.BtnVerantwortlicherNeu)
        Me.GrpMa.Controls.Add(Me.DtpMassnahmeWann)
        Me.GrpMa.Controls.Add(Me.LblMassnahmeWer)
        Me.GrpMa.Controls.Add(Me.LblMassnahmeBis)
        Me.GrpMa.Controls.Add(Me.CboMassnahmeWer)
        Me.GrpMa.Controls.Add(Me.LblMassnahmeWie)
        Me.GrpMa.Controls.Add(Me.RbnMassnahmeWieJa)
        Me.GrpMa.Controls.Add(Me.RbnMassnahmeWieNein)
        Me.GrpMa.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpMa.Location = New System.Drawing.Point(15, 36)
        Me.GrpMa.Name = "GrpMa"
        Me.GrpMa.Size = New System.Drawing.Size(600, 90)
        Me.GrpMa.TabIndex = 30
        Me.GrpMa.TabStop = False
        Me.GrpMa.Text = "Durchführung der Maßnahmen"
        '
        'BtnVerantwortlicherNeu
        '
        Me.BtnVerantwortlicherNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnVerantwortlicherNeu.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnVerantwortlicherNeu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnVerantwortlicherNeu.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnVerantwortlicherNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnVerantwortlicherNeu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnVerantwortlicherNeu.Location = New System.Drawing.Point(430, 25)
        Me.BtnVerantwortlicherNeu.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnVerantwortlicherNeu.Name = "BtnVerantwortlicherNeu"
        Me.BtnVerantwortlicherNeu.Size = New System.Drawing.Size(24, 24)
        Me.BtnVerantwortlicherNeu.TabIndex = 2
        Me.BtnVerantwortlicherNeu.Text = "+"
        Me.BtnVerantwortlicherNeu.UseVisualStyleBackColor = False
        '
        'DtpMassnahmeWann
        '
        Me.DtpMassnahmeWann.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpMassnahmeWann.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpMassnahmeWann.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DtpMassnahmeWann.Location = New System.Drawing.Point(113, 56)
        Me.DtpMassnahmeWann.Margin = New System.Windows.Forms.Padding(0)
        Me.DtpMassnahmeWann.Name = "DtpMassnahmeWann"
        Me.DtpMassnahmeWann.SelectedDate = Nothing
        Me.DtpMassnahmeWann.Size = New System.Drawing.Size(208, 25)
        Me.DtpMassnahmeWann.TabIndex = 4
        '
        'LblMassnahmeWer
        '
        Me.LblMassnahmeWer.AutoSize = True
        Me.LblMassnahmeWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblMassnahmeWer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblMassnahmeWer.Location = New System.Drawing.Point(6, 27)
        Me.LblMassnahmeWer.Name = "LblMassnahmeWer"
        Me.LblMassnahmeWer.Size = New System.Drawing.Size(100, 16)
        Me.LblMassnahmeWer.TabIndex = 0
        Me.LblMassnahmeWer.Text = "Verantwortlich:"
        Me.LblMassnahmeWer.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblMassnahmeBis
        '
        Me.LblMassnahmeBis.AutoSize = True
        Me.LblMassnahmeBis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblMassnahmeBis.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblMassnahmeBis.Location = New System.Drawing.Point(75, 60)
        Me.LblMassnahmeBis.Name = "LblMassnahmeBis"
        Me.LblMassnahmeBis.Size = New System.Drawing.Size(31, 16)
        Me.LblMassnahmeBis.TabIndex = 3
        Me.LblMassnahmeBis.Text = "Bis:"
        Me.LblMassnahmeBis.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CboMassnahmeWer
        '
        Me.CboMassnahmeWer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboMassnahmeWer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMassnahmeWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboMassnahmeWer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMassnahmeWer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboMassnahmeWer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CboMassnahmeWer.FormattingEnabled = True
        Me.CboMassnahmeWer.Location = New System.Drawing.Point(113, 25)
        Me.CboMassnahmeWer.Name = "CboMassnahmeWer"
        Me.CboMassnahmeWer.Size = New System.Drawing.Size(314, 24)
        Me.CboMassnahmeWer.TabIndex = 1
        '
        'LblMassnahmeWie
        '
        Me.LblMassnahmeWie.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblMassnahmeWie.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblMassnahmeWie.Location = New System.Drawing.Point(482, 24)
        Me.LblMassnahmeWie.Name = "LblMassnahmeWie"
        Me.LblMassnahmeWie.Size = New System.Drawing.Size(103, 39)
        Me.LblMassnahmeWie.TabIndex = 7
        Me.LblMassnahmeWie.Text = "Maßnahme durchgeführt?"
        '
        'RbnMassnahmeWieJa
        '
        Me.RbnMassnahmeWieJa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnMassnahmeWieJa.AutoSize = True
        Me.RbnMassnahmeWieJa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnMassnahmeWieJa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnMassnahmeWieJa.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnMassnahmeWieJa.Location = New System.Drawing.Point(485, 64)
        Me.RbnMassnahmeWieJa.Name = "RbnMassnahmeWieJa"
        Me.RbnMassnahmeWieJa.Size = New System.Drawing.Size(39, 20)
        Me.RbnMassnahmeWieJa.TabIndex = 8
        Me.RbnMassnahmeWieJa.TabStop = True
        Me.RbnMassnahmeWieJa.Text = "Ja"
        Me.RbnMassnahmeWieJa.UseVisualStyleBackColor = True
        '
        'RbnMassnahmeWieNein
        '
        Me.RbnMassnahmeWieNein.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnMassnahmeWieNein.AutoSize = True
        Me.RbnMassnahmeWieNein.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnMassnahmeWieNein.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnMassnahmeWieNein.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnMassnahmeWieNein.Location = New System.Drawing.Point(535, 64)
        Me.RbnMassnahmeWieNein.Name = "RbnMassnahmeWieNein"
        Me.RbnMassnahmeWieNein.Size = New System.Drawing.Size(53, 20)
        Me.RbnMassnahmeWieNein.TabIndex = 9
        Me.RbnMassnahmeWieNein.TabStop = True
        Me.RbnMassnahmeWieNein.Text = "Nein"
        Me.RbnMassnahmeWieNein.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(522, 25)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Folgende Werte werden als Standard für die Zeilen der Beurteilung verwendet"
        '
        'BeurteilungKopfzeile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.PnlKommentar)
        Me.Controls.Add(Me.PnlStandardWerte)
        Me.Controls.Add(Me.PnlStandardwerteOption)
        Me.Controls.Add(Me.PnlErweitert)
        Me.Controls.Add(Me.PnlErweitertOption)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Name = "BeurteilungKopfzeile"
        Me.Size = New System.Drawing.Size(630, 1345)
        Me.PnlKommentar.ResumeLayout(False)
        Me.PnlErweitert.ResumeLayout(False)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        CType(Me.PbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlErweitertOption.ResumeLayout(False)
        Me.PnlErweitertOption.PerformLayout()
        Me.PnlStandardwerteOption.ResumeLayout(False)
        Me.PnlStandardwerteOption.PerformLayout()
        Me.PnlStandardWerte.ResumeLayout(False)
        Me.GrpWi.ResumeLayout(False)
        Me.GrpWi.PerformLayout()
        Me.GrpMa.ResumeLayout(False)
        Me.GrpMa.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents CboRisikomatrix As AllevanComboBox
    Friend WithEvents LblRisikomatrix As Label
    Friend WithEvents TxtStand As AllevanTextbox
    Friend WithEvents LblStand As Label
    Friend WithEvents LblGeaendertAmDurch As Label
    Friend WithEvents LblGeaendertAm As Label
    Friend WithEvents CboErstelltDurch As AllevanComboBox
    Friend WithEvents LblErstelltDurch As Label
    Friend WithEvents TxtBezeichnung As AllevanTextbox
    Friend WithEvents LblBezeichnung As Label
    Friend WithEvents PbLogo As PictureBox
    Friend WithEvents LblAdresse As Label
    Friend WithEvents Lbl_B_Adresse As Label
    Friend WithEvents LblUnternehmen As Label
    Friend WithEvents Lbl_B_Unternehmen As Label
    Friend WithEvents LblBearbeitungsstatus As Label
    Friend WithEvents BtnErstellerNeu As AllevanButton
    Friend WithEvents LblKatalogVersion As Label
    Friend WithEvents LblErstelltAmDurch As Label
    Friend WithEvents LblGesperrtAm As Label
    Friend WithEvents CboKatalogVersion As AllevanComboBox
    Friend WithEvents LblGesperrtAmDurch As Label
    Friend WithEvents ChkErweiterteAngabenAnzeigen As CheckBox
    Friend WithEvents PnlKommentar As AllevanPanel
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents TxtErgaenzendeAngaben As AllevanTextbox
    Friend WithEvents LblErgaenzendeAngaben As Label
    Friend WithEvents PnlErweitert As AllevanPanel
    Friend WithEvents ErweitertWeitereTxt As AllevanTextbox
    Friend WithEvents ErweitertBetriebsarztTxt As AllevanTextbox
    Friend WithEvents ErweitertFasiTxt As AllevanTextbox
    Friend WithEvents ErweitertBetriebsratTxt As AllevanTextbox
    Friend WithEvents ErweitertSicherheitsbeauftragteTxt As AllevanTextbox
    Friend WithEvents ErweitertMitarbeiterTxt As AllevanTextbox
    Friend WithEvents ErweitertWeitereLbl As Label
    Friend WithEvents ErweitertBetriebsarztLbl As Label
    Friend WithEvents ErweitertFasiLbl As Label
    Friend WithEvents ErweitertBetriebsratLbl As Label
    Friend WithEvents ErweitertSicherheitsbeauftragteLbl As Label
    Friend WithEvents ErweitertMitarbeiterLbl As Label
    Friend WithEvents ErweitertFuehrunskraftTxt As AllevanTextbox
    Friend WithEvents Label2 As Label
    Friend WithEvents ErweitertFuehrunskraftLbl As Label
    Friend WithEvents LblBearbeitungsstatusText As Label
    Friend WithEvents PnlErweitertOption As AllevanPanel
    Friend WithEvents PnlStandardwerteOption As AllevanPanel
    Friend WithEvents ChkStandardwerteAnzeigen As CheckBox
    Friend WithEvents PnlStandardWerte As AllevanPanel
    Friend WithEvents Label8 As Label
    Friend WithEvents BtnStandardwerteÜbertragen As AllevanButton
    Friend WithEvents GrpWi As GroupBox
    Friend WithEvents BtnPrueferNeu As AllevanButton
    Friend WithEvents DtpWirksamkeitWann As AllevanDatePicker
    Friend WithEvents LblWirksamkeitWer As Label
    Friend WithEvents LblWirksamkeitBis As Label
    Friend WithEvents CboWirksamkeitWer As AllevanComboBox
    Friend WithEvents LblWirksamkeitWie As Label
    Friend WithEvents RbnWirksamkeitWieGeplant As AllevanRadioButton
    Friend WithEvents RbnWirksamkeitWieJa As AllevanRadioButton
    Friend WithEvents RbnWirksamkeitWieNein As AllevanRadioButton
    Friend WithEvents LblWirksamkeitWieRisiko As Label
    Friend WithEvents GrpMa As GroupBox
    Friend WithEvents BtnVerantwortlicherNeu As AllevanButton
    Friend WithEvents DtpMassnahmeWann As AllevanDatePicker
    Friend WithEvents LblMassnahmeWer As Label
    Friend WithEvents LblMassnahmeBis As Label
    Friend WithEvents CboMassnahmeWer As AllevanComboBox
    Friend WithEvents LblMassnahmeWie As Label
    Friend WithEvents RbnMassnahmeWieJa As AllevanRadioButton
    Friend WithEvents RbnMassnahmeWieNein As AllevanRadioButton
    Friend WithEvents BtnStandardwerteZurücksetzen As AllevanButton
End Class
