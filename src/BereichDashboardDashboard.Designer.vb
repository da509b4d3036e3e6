Partial Class BereichDashboardDashboard
    Inherits Basiselement

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.DockBasis = New Telerik.WinControls.UI.Docking.RadDock()
        Me.twEinstellungen = New Telerik.WinControls.UI.Docking.ToolWindow()
        Me.GrpFilter = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ChkRisikoLeer = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.pbRisikoGering = New System.Windows.Forms.PictureBox()
        Me.pbRisikoMittel = New System.Windows.Forms.PictureBox()
        Me.pbRisikoHoch = New System.Windows.Forms.PictureBox()
        Me.ChkRisikoGering = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkLesezeichen1 = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkRisikoMittel = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkLesezeichen2 = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkRisikoHoch = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.AllevanLesezeichenSymbol2 = New GefBU_ALLEVAN.AllevanLesezeichenSymbol()
        Me.AllevanLesezeichenSymbol3 = New GefBU_ALLEVAN.AllevanLesezeichenSymbol()
        Me.AllevanLesezeichenSymbol1 = New GefBU_ALLEVAN.AllevanLesezeichenSymbol()
        Me.chkLesezeichen3 = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.GrpAnsicht = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDatenLaden = New GefBU_ALLEVAN.AllevanButton()
        Me.GrpAnzeige = New System.Windows.Forms.GroupBox()
        Me.ChkAnzeigeLesezeichen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnzeigeMassnahmeUeberprüfung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnzeigeMassnahmeDurchfuehrung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnzeigeMassnahmePlanung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnzeigeTermine = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnzeigeUnternehmen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.GrpLayout = New System.Windows.Forms.GroupBox()
        Me.BtnAnordnungZuruecksetzen = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnAnordnungSpeichern = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnAnordnungLaden = New GefBU_ALLEVAN.AllevanButton()
        Me.btnThemeLaden = New GefBU_ALLEVAN.AllevanButton()
        Me.DcBasis = New Telerik.WinControls.UI.Docking.DocumentContainer()
        Me.RadSplitContainer1 = New Telerik.WinControls.UI.RadSplitContainer()
        Me.dtsUnternehmen = New Telerik.WinControls.UI.Docking.DocumentTabStrip()
        Me.dwUnternehmen = New GefBU_ALLEVAN.AllevanDocumentWindow()
        Me.chklstUnternehmen = New System.Windows.Forms.CheckedListBox()
        Me.chkAlleUnternehmen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.dtsTermine = New Telerik.WinControls.UI.Docking.DocumentTabStrip()
        Me.dwTermine = New GefBU_ALLEVAN.AllevanDocumentWindow()
        Me.AllevanDashboardPaginatorTermine = New GefBU_ALLEVAN.AllevanDashboardPaginator()
        Me.RadSplitContainer2 = New Telerik.WinControls.UI.RadSplitContainer()
        Me.dtsMassnahmePlanung = New Telerik.WinControls.UI.Docking.DocumentTabStrip()
        Me.dwMassnahmePlanung = New GefBU_ALLEVAN.AllevanDocumentWindow()
        Me.AllevanDashboardPaginatorMassnahmePlanung = New GefBU_ALLEVAN.AllevanDashboardPaginator()
        Me.dtsMassnahmeDurchfuehrung = New Telerik.WinControls.UI.Docking.DocumentTabStrip()
        Me.dwMassnahmeDurchfuehrung = New GefBU_ALLEVAN.AllevanDocumentWindow()
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung = New GefBU_ALLEVAN.AllevanDashboardPaginator()
        Me.dtsMassnahmeUeberpruefung = New Telerik.WinControls.UI.Docking.DocumentTabStrip()
        Me.dwMassnahmeUeberpruefung = New GefBU_ALLEVAN.AllevanDocumentWindow()
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung = New GefBU_ALLEVAN.AllevanDashboardPaginator()
        Me.dtsLesezeichen = New Telerik.WinControls.UI.Docking.DocumentTabStrip()
        Me.dwLesezeichen = New GefBU_ALLEVAN.AllevanDocumentWindow()
        Me.PnlLesezeichen = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.AllevanDashboardPaginatorLesezeichen = New GefBU_ALLEVAN.AllevanDashboardPaginator()
        Me.PnlLetzteBearbeitung = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LnkLetzteBearbeitung = New System.Windows.Forms.LinkLabel()
        Me.LzsLetzteBearbeitung = New GefBU_ALLEVAN.AllevanLesezeichenSymbol()
        Me.ttsEinstellungen = New Telerik.WinControls.UI.Docking.ToolTabStrip()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.AllevanStandard1 = New Themes.ALLEVANStandard()
        Me.RadThemeManager1 = New Telerik.WinControls.RadThemeManager()
        Me.PnlSplash = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlInfo = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RadWaitingBar1 = New Telerik.WinControls.UI.RadWaitingBar()
        Me.DotsSpinnerWaitingBarIndicatorElement1 = New Telerik.WinControls.UI.DotsSpinnerWaitingBarIndicatorElement()
        Me.BgwDatenLaden = New System.ComponentModel.BackgroundWorker()
        Me.PnlBasis.SuspendLayout()
        CType(Me.DockBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockBasis.SuspendLayout()
        Me.twEinstellungen.SuspendLayout()
        Me.GrpFilter.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbRisikoGering, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbRisikoMittel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbRisikoHoch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAnsicht.SuspendLayout()
        Me.GrpAnzeige.SuspendLayout()
        Me.GrpLayout.SuspendLayout()
        CType(Me.DcBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DcBasis.SuspendLayout()
        CType(Me.RadSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadSplitContainer1.SuspendLayout()
        CType(Me.dtsUnternehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtsUnternehmen.SuspendLayout()
        Me.dwUnternehmen.SuspendLayout()
        CType(Me.dtsTermine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtsTermine.SuspendLayout()
        Me.dwTermine.SuspendLayout()
        CType(Me.RadSplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadSplitContainer2.SuspendLayout()
        CType(Me.dtsMassnahmePlanung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtsMassnahmePlanung.SuspendLayout()
        Me.dwMassnahmePlanung.SuspendLayout()
        CType(Me.dtsMassnahmeDurchfuehrung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtsMassnahmeDurchfuehrung.SuspendLayout()
        Me.dwMassnahmeDurchfuehrung.SuspendLayout()
        CType(Me.dtsMassnahmeUeberpruefung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtsMassnahmeUeberpruefung.SuspendLayout()
        Me.dwMassnahmeUeberpruefung.SuspendLayout()
        CType(Me.dtsLesezeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtsLesezeichen.SuspendLayout()
        Me.dwLesezeichen.SuspendLayout()
        Me.PnlLesezeichen.SuspendLayout()
        Me.PnlLetzteBearbeitung.SuspendLayout()
        CType(Me.ttsEinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ttsEinstellungen.SuspendLayout()
        Me.PnlSplash.SuspendLayout()
        Me.PnlInfo.SuspendLayout()
        CType(Me.RadWaitingBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.AutoScrollMinSize = New System.Drawing.Size(663, 240)
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.DockBasis)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(1264, 700)
        Me.PnlBasis.TabIndex = 8
        '
        'DockBasis
        '
        Me.DockBasis.ActiveWindow = Me.dwUnternehmen
        Me.DockBasis.CausesValidation = False
        Me.DockBasis.Controls.Add(Me.DcBasis)
        Me.DockBasis.Controls.Add(Me.ttsEinstellungen)
        Me.DockBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockBasis.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.DockBasis.IsCleanUpTarget = True
        Me.DockBasis.Location = New System.Drawing.Point(0, 0)
        Me.DockBasis.MainDocumentContainer = Me.DcBasis
        Me.DockBasis.Name = "DockBasis"
        Me.DockBasis.Padding = New System.Windows.Forms.Padding(0)
        Me.DockBasis.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.DockBasis.Size = New System.Drawing.Size(1264, 700)
        Me.DockBasis.SplitterWidth = 8
        Me.DockBasis.TabIndex = 0
        Me.DockBasis.TabStop = False
        Me.DockBasis.ThemeName = "ALLEVANStandard"
        '
        'twEinstellungen
        '
        Me.twEinstellungen.Caption = Nothing
        Me.twEinstellungen.Controls.Add(Me.GrpFilter)
        Me.twEinstellungen.Controls.Add(Me.GrpAnsicht)
        Me.twEinstellungen.Controls.Add(Me.GrpAnzeige)
        Me.twEinstellungen.Controls.Add(Me.GrpLayout)
        Me.twEinstellungen.Controls.Add(Me.btnThemeLaden)
        Me.twEinstellungen.DefaultFloatingSize = New System.Drawing.Size(0, 0)
        Me.twEinstellungen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.twEinstellungen.Location = New System.Drawing.Point(4, 28)
        Me.twEinstellungen.Name = "twEinstellungen"
        Me.twEinstellungen.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        Me.twEinstellungen.Size = New System.Drawing.Size(227, 668)
        Me.twEinstellungen.Text = "Dashboard-Einstellungen"
        Me.twEinstellungen.ToolCaptionButtons = CType(2, Telerik.WinControls.UI.Docking.ToolStripCaptionButtons)
        '
        'GrpFilter
        '
        Me.GrpFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpFilter.Controls.Add(Me.PictureBox1)
        Me.GrpFilter.Controls.Add(Me.ChkRisikoLeer)
        Me.GrpFilter.Controls.Add(Me.pbRisikoGering)
        Me.GrpFilter.Controls.Add(Me.pbRisikoMittel)
        Me.GrpFilter.Controls.Add(Me.pbRisikoHoch)
        Me.GrpFilter.Controls.Add(Me.ChkRisikoGering)
        Me.GrpFilter.Controls.Add(Me.ChkLesezeichen1)
        Me.GrpFilter.Controls.Add(Me.ChkRisikoMittel)
        Me.GrpFilter.Controls.Add(Me.ChkLesezeichen2)
        Me.GrpFilter.Controls.Add(Me.ChkRisikoHoch)
        Me.GrpFilter.Controls.Add(Me.AllevanLesezeichenSymbol2)
        Me.GrpFilter.Controls.Add(Me.AllevanLesezeichenSymbol3)
        Me.GrpFilter.Controls.Add(Me.AllevanLesezeichenSymbol1)
        Me.GrpFilter.Controls.Add(Me.chkLesezeichen3)
        Me.GrpFilter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpFilter.Location = New System.Drawing.Point(12, 0)
        Me.GrpFilter.Name = "GrpFilter"
        Me.GrpFilter.Size = New System.Drawing.Size(212, 214)
        Me.GrpFilter.TabIndex = 20
        Me.GrpFilter.TabStop = False
        Me.GrpFilter.Text = "Filter"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.risiko_grau_10px
        Me.PictureBox1.Location = New System.Drawing.Point(7, 22)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 38
        Me.PictureBox1.TabStop = False
        '
        'ChkRisikoLeer
        '
        Me.ChkRisikoLeer.AutoEllipsis = True
        Me.ChkRisikoLeer.Checked = True
        Me.ChkRisikoLeer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkRisikoLeer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkRisikoLeer.Location = New System.Drawing.Point(27, 22)
        Me.ChkRisikoLeer.MaximumSize = New System.Drawing.Size(444, 20)
        Me.ChkRisikoLeer.Name = "ChkRisikoLeer"
        Me.ChkRisikoLeer.Size = New System.Drawing.Size(188, 20)
        Me.ChkRisikoLeer.TabIndex = 37
        Me.ChkRisikoLeer.Text = "Risiko unbewertet"
        Me.ChkRisikoLeer.UseVisualStyleBackColor = True
        '
        'pbRisikoGering
        '
        Me.pbRisikoGering.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.risiko_gruen_10px
        Me.pbRisikoGering.Location = New System.Drawing.Point(7, 100)
        Me.pbRisikoGering.Name = "pbRisikoGering"
        Me.pbRisikoGering.Size = New System.Drawing.Size(18, 18)
        Me.pbRisikoGering.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbRisikoGering.TabIndex = 36
        Me.pbRisikoGering.TabStop = False
        '
        'pbRisikoMittel
        '
        Me.pbRisikoMittel.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.risiko_gelb_10px
        Me.pbRisikoMittel.Location = New System.Drawing.Point(7, 74)
        Me.pbRisikoMittel.Name = "pbRisikoMittel"
        Me.pbRisikoMittel.Size = New System.Drawing.Size(18, 18)
        Me.pbRisikoMittel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbRisikoMittel.TabIndex = 35
        Me.pbRisikoMittel.TabStop = False
        '
        'pbRisikoHoch
        '
        Me.pbRisikoHoch.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.risiko_rot_10px
        Me.pbRisikoHoch.Location = New System.Drawing.Point(7, 48)
        Me.pbRisikoHoch.Name = "pbRisikoHoch"
        Me.pbRisikoHoch.Size = New System.Drawing.Size(18, 18)
        Me.pbRisikoHoch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbRisikoHoch.TabIndex = 34
        Me.pbRisikoHoch.TabStop = False
        '
        'ChkRisikoGering
        '
        Me.ChkRisikoGering.AutoEllipsis = True
        Me.ChkRisikoGering.Checked = True
        Me.ChkRisikoGering.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkRisikoGering.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkRisikoGering.Location = New System.Drawing.Point(27, 100)
        Me.ChkRisikoGering.MaximumSize = New System.Drawing.Size(444, 20)
        Me.ChkRisikoGering.Name = "ChkRisikoGering"
        Me.ChkRisikoGering.Size = New System.Drawing.Size(188, 20)
        Me.ChkRisikoGering.TabIndex = 33
        Me.ChkRisikoGering.Text = "Risiko gering"
        Me.ChkRisikoGering.UseVisualStyleBackColor = True
        '
        'ChkLesezeichen1
        '
        Me.ChkLesezeichen1.AutoEllipsis = True
        Me.ChkLesezeichen1.Checked = True
        Me.ChkLesezeichen1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLesezeichen1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkLesezeichen1.Location = New System.Drawing.Point(27, 126)
        Me.ChkLesezeichen1.MaximumSize = New System.Drawing.Size(444, 20)
        Me.ChkLesezeichen1.Name = "ChkLesezeichen1"
        Me.ChkLesezeichen1.Size = New System.Drawing.Size(188, 20)
        Me.ChkLesezeichen1.TabIndex = 26
        Me.ChkLesezeichen1.Text = "#"
        Me.ChkLesezeichen1.UseVisualStyleBackColor = False
        '
        'ChkRisikoMittel
        '
        Me.ChkRisikoMittel.AutoEllipsis = True
        Me.ChkRisikoMittel.Checked = True
        Me.ChkRisikoMittel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkRisikoMittel.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkRisikoMittel.Location = New System.Drawing.Point(27, 74)
        Me.ChkRisikoMittel.MaximumSize = New System.Drawing.Size(444, 20)
        Me.ChkRisikoMittel.Name = "ChkRisikoMittel"
        Me.ChkRisikoMittel.Size = New System.Drawing.Size(188, 20)
        Me.ChkRisikoMittel.TabIndex = 32
        Me.ChkRisikoMittel.Text = "Risiko mittel"
        Me.ChkRisikoMittel.UseVisualStyleBackColor = True
        '
        'ChkLesezeichen2
        '
        Me.ChkLesezeichen2.AutoEllipsis = True
        Me.ChkLesezeichen2.Checked = True
        Me.ChkLesezeichen2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLesezeichen2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkLesezeichen2.Location = New System.Drawing.Point(27, 154)
        Me.ChkLesezeichen2.MaximumSize = New System.Drawing.Size(444, 20)
        Me.ChkLesezeichen2.Name = "ChkLesezeichen2"
        Me.ChkLesezeichen2.Size = New System.Drawing.Size(188, 20)
        Me.ChkLesezeichen2.TabIndex = 28
        Me.ChkLesezeichen2.Text = "#"
        Me.ChkLesezeichen2.UseVisualStyleBackColor = True
        '
        'ChkRisikoHoch
        '
        Me.ChkRisikoHoch.AutoEllipsis = True
        Me.ChkRisikoHoch.Checked = True
        Me.ChkRisikoHoch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkRisikoHoch.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkRisikoHoch.Location = New System.Drawing.Point(27, 48)
        Me.ChkRisikoHoch.MaximumSize = New System.Drawing.Size(444, 20)
        Me.ChkRisikoHoch.Name = "ChkRisikoHoch"
        Me.ChkRisikoHoch.Size = New System.Drawing.Size(188, 20)
        Me.ChkRisikoHoch.TabIndex = 31
        Me.ChkRisikoHoch.Text = "Risiko hoch"
        Me.ChkRisikoHoch.UseVisualStyleBackColor = True
        '
        'AllevanLesezeichenSymbol2
        '
        Me.AllevanLesezeichenSymbol2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanLesezeichenSymbol2.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbol2.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbol2.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbol2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanLesezeichenSymbol2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanLesezeichenSymbol2.Location = New System.Drawing.Point(11, 153)
        Me.AllevanLesezeichenSymbol2.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbol2.MitNull = False
        Me.AllevanLesezeichenSymbol2.MitPunkt = False
        Me.AllevanLesezeichenSymbol2.Name = "AllevanLesezeichenSymbol2"
        Me.AllevanLesezeichenSymbol2.Size = New System.Drawing.Size(AnzahlMaximalerObjekteJeSeite, 23)
        Me.AllevanLesezeichenSymbol2.TabIndex = 27
        Me.AllevanLesezeichenSymbol2.TabStop = False
        '
        'AllevanLesezeichenSymbol3
        '
        Me.AllevanLesezeichenSymbol3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanLesezeichenSymbol3.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbol3.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbol3.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbol3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanLesezeichenSymbol3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanLesezeichenSymbol3.Location = New System.Drawing.Point(11, 180)
        Me.AllevanLesezeichenSymbol3.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbol3.MitNull = False
        Me.AllevanLesezeichenSymbol3.MitPunkt = False
        Me.AllevanLesezeichenSymbol3.Name = "AllevanLesezeichenSymbol3"
        Me.AllevanLesezeichenSymbol3.Size = New System.Drawing.Size(AnzahlMaximalerObjekteJeSeite, 23)
        Me.AllevanLesezeichenSymbol3.TabIndex = 29
        Me.AllevanLesezeichenSymbol3.TabStop = False
        '
        'AllevanLesezeichenSymbol1
        '
        Me.AllevanLesezeichenSymbol1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanLesezeichenSymbol1.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbol1.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbol1.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbol1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanLesezeichenSymbol1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanLesezeichenSymbol1.Location = New System.Drawing.Point(11, 126)
        Me.AllevanLesezeichenSymbol1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbol1.MitNull = False
        Me.AllevanLesezeichenSymbol1.MitPunkt = False
        Me.AllevanLesezeichenSymbol1.Name = "AllevanLesezeichenSymbol1"
        Me.AllevanLesezeichenSymbol1.Size = New System.Drawing.Size(AnzahlMaximalerObjekteJeSeite, 23)
        Me.AllevanLesezeichenSymbol1.TabIndex = 25
        Me.AllevanLesezeichenSymbol1.TabStop = False
        '
        'chkLesezeichen3
        '
        Me.chkLesezeichen3.AutoEllipsis = True
        Me.chkLesezeichen3.Checked = True
        Me.chkLesezeichen3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLesezeichen3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkLesezeichen3.Location = New System.Drawing.Point(27, 181)
        Me.chkLesezeichen3.MaximumSize = New System.Drawing.Size(444, 20)
        Me.chkLesezeichen3.Name = "chkLesezeichen3"
        Me.chkLesezeichen3.Size = New System.Drawing.Size(188, 20)
        Me.chkLesezeichen3.TabIndex = TerminFilterAnzahlNaechsteTage
        Me.chkLesezeichen3.Text = "#"
        Me.chkLesezeichen3.UseVisualStyleBackColor = True
        '
        'GrpAnsicht
        '
        Me.GrpAnsicht.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpAnsicht.Controls.Add(Me.Label1)
        Me.GrpAnsicht.Controls.Add(Me.Label5)
        Me.GrpAnsicht.Controls.Add(Me.Label2)
        Me.GrpAnsicht.Controls.Add(Me.Label4)
        Me.GrpAnsicht.Controls.Add(Me.Label3)
        Me.GrpAnsicht.Controls.Add(Me.btnDatenLaden)
        Me.GrpAnsicht.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpAnsicht.Location = New System.Drawing.Point(3, 220)
        Me.GrpAnsicht.Name = "GrpAnsicht"
        Me.GrpAnsicht.Size = New System.Drawing.Size(221, 60)
        Me.GrpAnsicht.TabIndex = 19
        Me.GrpAnsicht.TabStop = False
        Me.GrpAnsicht.Text = "Ansicht"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(6, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label5.Location = New System.Drawing.Point(6, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 16)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Label5"
        Me.Label5.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label2.Location = New System.Drawing.Point(6, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Label2"
        Me.Label2.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label4.Location = New System.Drawing.Point(6, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Label4"
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label3.Location = New System.Drawing.Point(6, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Label3"
        Me.Label3.Visible = False
        '
        'btnDatenLaden
        '
        Me.btnDatenLaden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDatenLaden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDatenLaden.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.btnDatenLaden.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDatenLaden.Location = New System.Drawing.Point(7, 25)
        Me.btnDatenLaden.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnDatenLaden.Name = "btnDatenLaden"
        Me.btnDatenLaden.Size = New System.Drawing.Size(207, 27)
        Me.btnDatenLaden.TabIndex = 11
        Me.btnDatenLaden.Text = "Aktualisieren"
        Me.btnDatenLaden.UseVisualStyleBackColor = False
        '
        'GrpAnzeige
        '
        Me.GrpAnzeige.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpAnzeige.Controls.Add(Me.ChkAnzeigeLesezeichen)
        Me.GrpAnzeige.Controls.Add(Me.ChkAnzeigeMassnahmeUeberprüfung)
        Me.GrpAnzeige.Controls.Add(Me.ChkAnzeigeMassnahmeDurchfuehrung)
        Me.GrpAnzeige.Controls.Add(Me.ChkAnzeigeMassnahmePlanung)
        Me.GrpAnzeige.Controls.Add(Me.ChkAnzeigeTermine)
        Me.GrpAnzeige.Controls.Add(Me.ChkAnzeigeUnternehmen)
        Me.GrpAnzeige.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpAnzeige.Location = New System.Drawing.Point(3, 286)
        Me.GrpAnzeige.Name = "GrpAnzeige"
        Me.GrpAnzeige.Size = New System.Drawing.Size(221, 187)
        Me.GrpAnzeige.TabIndex = 2
        Me.GrpAnzeige.TabStop = False
        Me.GrpAnzeige.Text = "Anzuzeigende Bereiche"
        '
        'ChkAnzeigeLesezeichen
        '
        Me.ChkAnzeigeLesezeichen.AutoSize = True
        Me.ChkAnzeigeLesezeichen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkAnzeigeLesezeichen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnzeigeLesezeichen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnzeigeLesezeichen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkAnzeigeLesezeichen.Location = New System.Drawing.Point(7, 163)
        Me.ChkAnzeigeLesezeichen.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkAnzeigeLesezeichen.Name = "ChkAnzeigeLesezeichen"
        Me.ChkAnzeigeLesezeichen.Size = New System.Drawing.Size(103, 20)
        Me.ChkAnzeigeLesezeichen.TabIndex = 9
        Me.ChkAnzeigeLesezeichen.Text = "Lesezeichen"
        Me.ChkAnzeigeLesezeichen.UseVisualStyleBackColor = True
        '
        'ChkAnzeigeMassnahmeUeberprüfung
        '
        Me.ChkAnzeigeMassnahmeUeberprüfung.AutoSize = True
        Me.ChkAnzeigeMassnahmeUeberprüfung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkAnzeigeMassnahmeUeberprüfung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnzeigeMassnahmeUeberprüfung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnzeigeMassnahmeUeberprüfung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkAnzeigeMassnahmeUeberprüfung.Location = New System.Drawing.Point(7, 135)
        Me.ChkAnzeigeMassnahmeUeberprüfung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkAnzeigeMassnahmeUeberprüfung.Name = "ChkAnzeigeMassnahmeUeberprüfung"
        Me.ChkAnzeigeMassnahmeUeberprüfung.Size = New System.Drawing.Size(181, 20)
        Me.ChkAnzeigeMassnahmeUeberprüfung.TabIndex = 8
        Me.ChkAnzeigeMassnahmeUeberprüfung.Text = "Maßnahmenüberprüfung"
        Me.ChkAnzeigeMassnahmeUeberprüfung.UseVisualStyleBackColor = True
        '
        'ChkAnzeigeMassnahmeDurchfuehrung
        '
        Me.ChkAnzeigeMassnahmeDurchfuehrung.AutoSize = True
        Me.ChkAnzeigeMassnahmeDurchfuehrung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkAnzeigeMassnahmeDurchfuehrung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnzeigeMassnahmeDurchfuehrung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnzeigeMassnahmeDurchfuehrung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkAnzeigeMassnahmeDurchfuehrung.Location = New System.Drawing.Point(7, 107)
        Me.ChkAnzeigeMassnahmeDurchfuehrung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkAnzeigeMassnahmeDurchfuehrung.Name = "ChkAnzeigeMassnahmeDurchfuehrung"
        Me.ChkAnzeigeMassnahmeDurchfuehrung.Size = New System.Drawing.Size(188, 20)
        Me.ChkAnzeigeMassnahmeDurchfuehrung.TabIndex = 7
        Me.ChkAnzeigeMassnahmeDurchfuehrung.Text = "Maßnahmendurchführung"
        Me.ChkAnzeigeMassnahmeDurchfuehrung.UseVisualStyleBackColor = True
        '
        'ChkAnzeigeMassnahmePlanung
        '
        Me.ChkAnzeigeMassnahmePlanung.AutoSize = True
        Me.ChkAnzeigeMassnahmePlanung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkAnzeigeMassnahmePlanung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnzeigeMassnahmePlanung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnzeigeMassnahmePlanung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkAnzeigeMassnahmePlanung.Location = New System.Drawing.Point(7, 79)
        Me.ChkAnzeigeMassnahmePlanung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkAnzeigeMassnahmePlanung.Name = "ChkAnzeigeMassnahmePlanung"
        Me.ChkAnzeigeMassnahmePlanung.Size = New System.Drawing.Size(154, 20)
        Me.ChkAnzeigeMassnahmePlanung.TabIndex = 6
        Me.ChkAnzeigeMassnahmePlanung.Text = "Maßnahmenplanung"
        Me.ChkAnzeigeMassnahmePlanung.UseVisualStyleBackColor = True
        '
        'ChkAnzeigeTermine
        '
        Me.ChkAnzeigeTermine.AutoSize = True
        Me.ChkAnzeigeTermine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkAnzeigeTermine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnzeigeTermine.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnzeigeTermine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkAnzeigeTermine.Location = New System.Drawing.Point(7, 51)
        Me.ChkAnzeigeTermine.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkAnzeigeTermine.Name = "ChkAnzeigeTermine"
        Me.ChkAnzeigeTermine.Size = New System.Drawing.Size(74, 20)
        Me.ChkAnzeigeTermine.TabIndex = 5
        Me.ChkAnzeigeTermine.Text = "Termine"
        Me.ChkAnzeigeTermine.UseVisualStyleBackColor = True
        '
        'ChkAnzeigeUnternehmen
        '
        Me.ChkAnzeigeUnternehmen.AutoSize = True
        Me.ChkAnzeigeUnternehmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkAnzeigeUnternehmen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnzeigeUnternehmen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnzeigeUnternehmen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkAnzeigeUnternehmen.Location = New System.Drawing.Point(7, 23)
        Me.ChkAnzeigeUnternehmen.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkAnzeigeUnternehmen.Name = "ChkAnzeigeUnternehmen"
        Me.ChkAnzeigeUnternehmen.Size = New System.Drawing.Size(109, 20)
        Me.ChkAnzeigeUnternehmen.TabIndex = 4
        Me.ChkAnzeigeUnternehmen.Text = "Unternehmen"
        Me.ChkAnzeigeUnternehmen.UseVisualStyleBackColor = True
        '
        'GrpLayout
        '
        Me.GrpLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpLayout.Controls.Add(Me.BtnAnordnungZuruecksetzen)
        Me.GrpLayout.Controls.Add(Me.BtnAnordnungSpeichern)
        Me.GrpLayout.Controls.Add(Me.BtnAnordnungLaden)
        Me.GrpLayout.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpLayout.Location = New System.Drawing.Point(3, 479)
        Me.GrpLayout.Name = "GrpLayout"
        Me.GrpLayout.Size = New System.Drawing.Size(221, 58)
        Me.GrpLayout.TabIndex = AnzahlMaximalerObjekteJeSeite
        Me.GrpLayout.TabStop = False
        Me.GrpLayout.Text = "Anordnung"
        '
        'BtnAnordnungZuruecksetzen
        '
        Me.BtnAnordnungZuruecksetzen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAnordnungZuruecksetzen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAnordnungZuruecksetzen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BtnAnordnungZuruecksetzen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAnordnungZuruecksetzen.Location = New System.Drawing.Point(7, 25)
        Me.BtnAnordnungZuruecksetzen.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnAnordnungZuruecksetzen.Name = "BtnAnordnungZuruecksetzen"
        Me.BtnAnordnungZuruecksetzen.Size = New System.Drawing.Size(207, 27)
        Me.BtnAnordnungZuruecksetzen.TabIndex = 6
        Me.BtnAnordnungZuruecksetzen.Text = "Zurücksetzen"
        Me.BtnAnordnungZuruecksetzen.UseVisualStyleBackColor = False
        '
        'BtnAnordnungSpeichern
        '
        Me.BtnAnordnungSpeichern.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAnordnungSpeichern.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAnordnungSpeichern.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BtnAnordnungSpeichern.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAnordnungSpeichern.Location = New System.Drawing.Point(14, 25)
        Me.BtnAnordnungSpeichern.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnAnordnungSpeichern.Name = "BtnAnordnungSpeichern"
        Me.BtnAnordnungSpeichern.Size = New System.Drawing.Size(54, 21)
        Me.BtnAnordnungSpeichern.TabIndex = 4
        Me.BtnAnordnungSpeichern.Text = "Speichern"
        Me.BtnAnordnungSpeichern.UseVisualStyleBackColor = False
        Me.BtnAnordnungSpeichern.Visible = False
        '
        'BtnAnordnungLaden
        '
        Me.BtnAnordnungLaden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAnordnungLaden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAnordnungLaden.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BtnAnordnungLaden.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAnordnungLaden.Location = New System.Drawing.Point(76, 25)
        Me.BtnAnordnungLaden.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnAnordnungLaden.Name = "BtnAnordnungLaden"
        Me.BtnAnordnungLaden.Size = New System.Drawing.Size(64, 24)
        Me.BtnAnordnungLaden.TabIndex = 5
        Me.BtnAnordnungLaden.Text = "Laden"
        Me.BtnAnordnungLaden.UseVisualStyleBackColor = False
        Me.BtnAnordnungLaden.Visible = False
        '
        'btnThemeLaden
        '
        Me.btnThemeLaden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnThemeLaden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnThemeLaden.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.btnThemeLaden.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnThemeLaden.Location = New System.Drawing.Point(9, 558)
        Me.btnThemeLaden.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnThemeLaden.Name = "btnThemeLaden"
        Me.btnThemeLaden.Size = New System.Drawing.Size(208, 27)
        Me.btnThemeLaden.TabIndex = 18
        Me.btnThemeLaden.Text = "#Theme laden"
        Me.btnThemeLaden.UseVisualStyleBackColor = False
        Me.btnThemeLaden.Visible = False
        '
        'DcBasis
        '
        Me.DcBasis.CausesValidation = False
        Me.DcBasis.Controls.Add(Me.RadSplitContainer1)
        Me.DcBasis.Controls.Add(Me.RadSplitContainer2)
        Me.DcBasis.Controls.Add(Me.dtsLesezeichen)
        Me.DcBasis.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.DcBasis.Name = "DcBasis"
        Me.DcBasis.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.DcBasis.SizeInfo.AbsoluteSize = New System.Drawing.Size(1021, 200)
        Me.DcBasis.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill
        Me.DcBasis.SizeInfo.SplitterCorrection = New System.Drawing.Size(-35, 0)
        Me.DcBasis.SplitterWidth = 8
        Me.DcBasis.ThemeName = "ALLEVANStandard"
        '
        'RadSplitContainer1
        '
        Me.RadSplitContainer1.Controls.Add(Me.dtsUnternehmen)
        Me.RadSplitContainer1.Controls.Add(Me.dtsTermine)
        Me.RadSplitContainer1.IsCleanUpTarget = True
        Me.RadSplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.RadSplitContainer1.Name = "RadSplitContainer1"
        Me.RadSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RadSplitContainer1.Padding = New System.Windows.Forms.Padding(5)
        Me.RadSplitContainer1.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.RadSplitContainer1.Size = New System.Drawing.Size(335, 700)
        Me.RadSplitContainer1.SizeInfo.RelativeRatio = New System.Drawing.SizeF(0.3333333!, 0.0!)
        Me.RadSplitContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative
        Me.RadSplitContainer1.SplitterWidth = 8
        Me.RadSplitContainer1.TabIndex = 2
        Me.RadSplitContainer1.TabStop = False
        Me.RadSplitContainer1.ThemeName = "ALLEVANStandard"
        '
        'dtsUnternehmen
        '
        Me.dtsUnternehmen.Controls.Add(Me.dwUnternehmen)
        Me.dtsUnternehmen.Location = New System.Drawing.Point(0, 0)
        Me.dtsUnternehmen.Name = "dtsUnternehmen"
        Me.dtsUnternehmen.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.dtsUnternehmen.SelectedIndex = 0
        Me.dtsUnternehmen.Size = New System.Drawing.Size(335, 346)
        Me.dtsUnternehmen.SizeInfo.MinimumSize = New System.Drawing.Size(100, 100)
        Me.dtsUnternehmen.SizeInfo.RelativeRatio = New System.Drawing.SizeF(0.0!, 0.5!)
        Me.dtsUnternehmen.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative
        Me.dtsUnternehmen.TabIndex = 2
        Me.dtsUnternehmen.TabStop = False
        Me.dtsUnternehmen.ThemeName = "ALLEVANStandard"
        '
        'dwUnternehmen
        '
        Me.dwUnternehmen.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        Me.dwUnternehmen.Controls.Add(Me.chklstUnternehmen)
        Me.dwUnternehmen.Controls.Add(Me.chkAlleUnternehmen)
        Me.dwUnternehmen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.dwUnternehmen.Location = New System.Drawing.Point(20, 51)
        Me.dwUnternehmen.Name = "dwUnternehmen"
        Me.dwUnternehmen.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument
        Me.dwUnternehmen.Size = New System.Drawing.Size(295, 275)
        Me.dwUnternehmen.Text = "Unternehmen"
        '
        'chklstUnternehmen
        '
        Me.chklstUnternehmen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.chklstUnternehmen.CheckOnClick = True
        Me.chklstUnternehmen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chklstUnternehmen.FormattingEnabled = True
        Me.chklstUnternehmen.HorizontalScrollbar = True
        Me.chklstUnternehmen.Location = New System.Drawing.Point(0, 20)
        Me.chklstUnternehmen.Name = "chklstUnternehmen"
        Me.chklstUnternehmen.Size = New System.Drawing.Size(295, 255)
        Me.chklstUnternehmen.TabIndex = 0
        '
        'chkAlleUnternehmen
        '
        Me.chkAlleUnternehmen.AutoSize = True
        Me.chkAlleUnternehmen.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkAlleUnternehmen.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.chkAlleUnternehmen.Location = New System.Drawing.Point(0, 0)
        Me.chkAlleUnternehmen.Name = "chkAlleUnternehmen"
        Me.chkAlleUnternehmen.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.chkAlleUnternehmen.Size = New System.Drawing.Size(295, 20)
        Me.chkAlleUnternehmen.TabIndex = 1
        Me.chkAlleUnternehmen.Text = "Alle Unternehmen"
        Me.chkAlleUnternehmen.UseVisualStyleBackColor = True
        '
        'dtsTermine
        '
        Me.dtsTermine.Controls.Add(Me.dwTermine)
        Me.dtsTermine.Location = New System.Drawing.Point(0, 354)
        Me.dtsTermine.Name = "dtsTermine"
        Me.dtsTermine.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.dtsTermine.SelectedIndex = 0
        Me.dtsTermine.Size = New System.Drawing.Size(335, 346)
        Me.dtsTermine.SizeInfo.MinimumSize = New System.Drawing.Size(100, 100)
        Me.dtsTermine.SizeInfo.RelativeRatio = New System.Drawing.SizeF(0.0!, 0.5!)
        Me.dtsTermine.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative
        Me.dtsTermine.TabIndex = 3
        Me.dtsTermine.TabStop = False
        Me.dtsTermine.ThemeName = "ALLEVANStandard"
        '
        'dwTermine
        '
        Me.dwTermine.AutoScroll = True
        Me.dwTermine.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        Me.dwTermine.Controls.Add(Me.AllevanDashboardPaginatorTermine)
        Me.dwTermine.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.dwTermine.Location = New System.Drawing.Point(20, 51)
        Me.dwTermine.Margin = New System.Windows.Forms.Padding(0)
        Me.dwTermine.Name = "dwTermine"
        Me.dwTermine.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument
        Me.dwTermine.Size = New System.Drawing.Size(295, 275)
        Me.dwTermine.Text = "Termine"
        '
        'AllevanDashboardPaginatorTermine
        '
        Me.AllevanDashboardPaginatorTermine.AnzahlSeiten = 1
        Me.AllevanDashboardPaginatorTermine.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanDashboardPaginatorTermine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AllevanDashboardPaginatorTermine.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanDashboardPaginatorTermine.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanDashboardPaginatorTermine.Location = New System.Drawing.Point(0, 244)
        Me.AllevanDashboardPaginatorTermine.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.AllevanDashboardPaginatorTermine.MinimumSize = New System.Drawing.Size(280, 0)
        Me.AllevanDashboardPaginatorTermine.Name = "AllevanDashboardPaginatorTermine"
        Me.AllevanDashboardPaginatorTermine.Size = New System.Drawing.Size(295, 31)
        Me.AllevanDashboardPaginatorTermine.TabIndex = 0
        '
        'RadSplitContainer2
        '
        Me.RadSplitContainer2.Controls.Add(Me.dtsMassnahmePlanung)
        Me.RadSplitContainer2.Controls.Add(Me.dtsMassnahmeDurchfuehrung)
        Me.RadSplitContainer2.Controls.Add(Me.dtsMassnahmeUeberpruefung)
        Me.RadSplitContainer2.IsCleanUpTarget = True
        Me.RadSplitContainer2.Location = New System.Drawing.Point(343, 0)
        Me.RadSplitContainer2.Name = "RadSplitContainer2"
        Me.RadSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RadSplitContainer2.Padding = New System.Windows.Forms.Padding(5)
        Me.RadSplitContainer2.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.RadSplitContainer2.Size = New System.Drawing.Size(335, 700)
        Me.RadSplitContainer2.SizeInfo.RelativeRatio = New System.Drawing.SizeF(0.3333334!, 0.0!)
        Me.RadSplitContainer2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative
        Me.RadSplitContainer2.SizeInfo.SplitterCorrection = New System.Drawing.Size(44, 0)
        Me.RadSplitContainer2.SplitterWidth = 8
        Me.RadSplitContainer2.TabIndex = 4
        Me.RadSplitContainer2.TabStop = False
        Me.RadSplitContainer2.ThemeName = "ALLEVANStandard"
        '
        'dtsMassnahmePlanung
        '
        Me.dtsMassnahmePlanung.CausesValidation = False
        Me.dtsMassnahmePlanung.Controls.Add(Me.dwMassnahmePlanung)
        Me.dtsMassnahmePlanung.Location = New System.Drawing.Point(0, 0)
        Me.dtsMassnahmePlanung.Name = "dtsMassnahmePlanung"
        Me.dtsMassnahmePlanung.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.dtsMassnahmePlanung.SelectedIndex = 0
        Me.dtsMassnahmePlanung.Size = New System.Drawing.Size(335, 228)
        Me.dtsMassnahmePlanung.SizeInfo.MinimumSize = New System.Drawing.Size(100, 100)
        Me.dtsMassnahmePlanung.SizeInfo.RelativeRatio = New System.Drawing.SizeF(0.3333334!, 0.3333334!)
        Me.dtsMassnahmePlanung.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative
        Me.dtsMassnahmePlanung.SizeInfo.SplitterCorrection = New System.Drawing.Size(44, 119)
        Me.dtsMassnahmePlanung.TabIndex = 1
        Me.dtsMassnahmePlanung.TabStop = False
        Me.dtsMassnahmePlanung.ThemeName = "ALLEVANStandard"
        '
        'dwMassnahmePlanung
        '
        Me.dwMassnahmePlanung.AutoScroll = True
        Me.dwMassnahmePlanung.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        Me.dwMassnahmePlanung.Controls.Add(Me.AllevanDashboardPaginatorMassnahmePlanung)
        Me.dwMassnahmePlanung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.dwMassnahmePlanung.Location = New System.Drawing.Point(20, 51)
        Me.dwMassnahmePlanung.Name = "dwMassnahmePlanung"
        Me.dwMassnahmePlanung.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument
        Me.dwMassnahmePlanung.Size = New System.Drawing.Size(295, 157)
        Me.dwMassnahmePlanung.Text = "Maßnahme noch zu planen"
        '
        'AllevanDashboardPaginatorMassnahmePlanung
        '
        Me.AllevanDashboardPaginatorMassnahmePlanung.AnzahlSeiten = 1
        Me.AllevanDashboardPaginatorMassnahmePlanung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanDashboardPaginatorMassnahmePlanung.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AllevanDashboardPaginatorMassnahmePlanung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanDashboardPaginatorMassnahmePlanung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanDashboardPaginatorMassnahmePlanung.Location = New System.Drawing.Point(0, 126)
        Me.AllevanDashboardPaginatorMassnahmePlanung.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.AllevanDashboardPaginatorMassnahmePlanung.MinimumSize = New System.Drawing.Size(280, 0)
        Me.AllevanDashboardPaginatorMassnahmePlanung.Name = "AllevanDashboardPaginatorMassnahmePlanung"
        Me.AllevanDashboardPaginatorMassnahmePlanung.Size = New System.Drawing.Size(295, 31)
        Me.AllevanDashboardPaginatorMassnahmePlanung.TabIndex = 1
        '
        'dtsMassnahmeDurchfuehrung
        '
        Me.dtsMassnahmeDurchfuehrung.Controls.Add(Me.dwMassnahmeDurchfuehrung)
        Me.dtsMassnahmeDurchfuehrung.Location = New System.Drawing.Point(0, 236)
        Me.dtsMassnahmeDurchfuehrung.Name = "dtsMassnahmeDurchfuehrung"
        Me.dtsMassnahmeDurchfuehrung.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.dtsMassnahmeDurchfuehrung.SelectedIndex = 0
        Me.dtsMassnahmeDurchfuehrung.Size = New System.Drawing.Size(335, 228)
        Me.dtsMassnahmeDurchfuehrung.SizeInfo.MinimumSize = New System.Drawing.Size(100, 100)
        Me.dtsMassnahmeDurchfuehrung.SizeInfo.RelativeRatio = New System.Drawing.SizeF(0.3333334!, 0.3333334!)
        Me.dtsMassnahmeDurchfuehrung.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative
        Me.dtsMassnahmeDurchfuehrung.SizeInfo.SplitterCorrection = New System.Drawing.Size(44, 164)
        Me.dtsMassnahmeDurchfuehrung.TabIndex = 2
        Me.dtsMassnahmeDurchfuehrung.TabStop = False
        Me.dtsMassnahmeDurchfuehrung.ThemeName = "ALLEVANStandard"
        '
        'dwMassnahmeDurchfuehrung
        '
        Me.dwMassnahmeDurchfuehrung.AutoScroll = True
        Me.dwMassnahmeDurchfuehrung.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        Me.dwMassnahmeDurchfuehrung.Controls.Add(Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung)
        Me.dwMassnahmeDurchfuehrung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.dwMassnahmeDurchfuehrung.Location = New System.Drawing.Point(20, 51)
        Me.dwMassnahmeDurchfuehrung.Name = "dwMassnahmeDurchfuehrung"
        Me.dwMassnahmeDurchfuehrung.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument
        Me.dwMassnahmeDurchfuehrung.Size = New System.Drawing.Size(295, 157)
        Me.dwMassnahmeDurchfuehrung.Text = "Maßnahme noch durchzuführen"
        '
        'AllevanDashboardPaginatorMassnahmeDurchfuehrung
        '
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.AnzahlSeiten = 1
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.Location = New System.Drawing.Point(0, 126)
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.MinimumSize = New System.Drawing.Size(280, 0)
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.Name = "AllevanDashboardPaginatorMassnahmeDurchfuehrung"
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.Size = New System.Drawing.Size(295, 31)
        Me.AllevanDashboardPaginatorMassnahmeDurchfuehrung.TabIndex = 2
        '
        'dtsMassnahmeUeberpruefung
        '
        Me.dtsMassnahmeUeberpruefung.Controls.Add(Me.dwMassnahmeUeberpruefung)
        Me.dtsMassnahmeUeberpruefung.Location = New System.Drawing.Point(0, 472)
        Me.dtsMassnahmeUeberpruefung.Name = "dtsMassnahmeUeberpruefung"
        Me.dtsMassnahmeUeberpruefung.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.dtsMassnahmeUeberpruefung.SelectedIndex = 0
        Me.dtsMassnahmeUeberpruefung.Size = New System.Drawing.Size(335, 228)
        Me.dtsMassnahmeUeberpruefung.SizeInfo.MinimumSize = New System.Drawing.Size(100, 100)
        Me.dtsMassnahmeUeberpruefung.SizeInfo.RelativeRatio = New System.Drawing.SizeF(0.3333334!, 0.3333334!)
        Me.dtsMassnahmeUeberpruefung.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative
        Me.dtsMassnahmeUeberpruefung.SizeInfo.SplitterCorrection = New System.Drawing.Size(44, -283)
        Me.dtsMassnahmeUeberpruefung.TabIndex = 3
        Me.dtsMassnahmeUeberpruefung.TabStop = False
        Me.dtsMassnahmeUeberpruefung.ThemeName = "ALLEVANStandard"
        '
        'dwMassnahmeUeberpruefung
        '
        Me.dwMassnahmeUeberpruefung.AutoScroll = True
        Me.dwMassnahmeUeberpruefung.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        Me.dwMassnahmeUeberpruefung.Controls.Add(Me.AllevanDashboardPaginatorMassnahmeUeberpruefung)
        Me.dwMassnahmeUeberpruefung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.dwMassnahmeUeberpruefung.Location = New System.Drawing.Point(20, 51)
        Me.dwMassnahmeUeberpruefung.Name = "dwMassnahmeUeberpruefung"
        Me.dwMassnahmeUeberpruefung.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument
        Me.dwMassnahmeUeberpruefung.Size = New System.Drawing.Size(295, 157)
        Me.dwMassnahmeUeberpruefung.Text = "Maßnahme noch zu überprüfen"
        '
        'AllevanDashboardPaginatorMassnahmeUeberpruefung
        '
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.AnzahlSeiten = 1
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.Location = New System.Drawing.Point(0, 126)
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.MinimumSize = New System.Drawing.Size(280, 0)
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.Name = "AllevanDashboardPaginatorMassnahmeUeberpruefung"
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.Size = New System.Drawing.Size(295, 31)
        Me.AllevanDashboardPaginatorMassnahmeUeberpruefung.TabIndex = 1
        '
        'dtsLesezeichen
        '
        Me.dtsLesezeichen.CausesValidation = False
        Me.dtsLesezeichen.Controls.Add(Me.dwLesezeichen)
        Me.dtsLesezeichen.Location = New System.Drawing.Point(686, 0)
        Me.dtsLesezeichen.Name = "dtsLesezeichen"
        Me.dtsLesezeichen.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.dtsLesezeichen.SelectedIndex = 0
        Me.dtsLesezeichen.Size = New System.Drawing.Size(335, 700)
        Me.dtsLesezeichen.SizeInfo.MinimumSize = New System.Drawing.Size(100, 100)
        Me.dtsLesezeichen.SizeInfo.RelativeRatio = New System.Drawing.SizeF(0.3333333!, 0.0!)
        Me.dtsLesezeichen.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Relative
        Me.dtsLesezeichen.SizeInfo.SplitterCorrection = New System.Drawing.Size(-44, 0)
        Me.dtsLesezeichen.TabIndex = 3
        Me.dtsLesezeichen.TabStop = False
        Me.dtsLesezeichen.ThemeName = "ALLEVANStandard"
        '
        'dwLesezeichen
        '
        Me.dwLesezeichen.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        Me.dwLesezeichen.Controls.Add(Me.PnlLesezeichen)
        Me.dwLesezeichen.Controls.Add(Me.PnlLetzteBearbeitung)
        Me.dwLesezeichen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.dwLesezeichen.Location = New System.Drawing.Point(20, 51)
        Me.dwLesezeichen.Name = "dwLesezeichen"
        Me.dwLesezeichen.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.TabbedDocument
        Me.dwLesezeichen.Size = New System.Drawing.Size(295, 629)
        Me.dwLesezeichen.Text = "Lesezeichen"
        '
        'PnlLesezeichen
        '
        Me.PnlLesezeichen.AutoScroll = True
        Me.PnlLesezeichen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlLesezeichen.Controls.Add(Me.AllevanDashboardPaginatorLesezeichen)
        Me.PnlLesezeichen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlLesezeichen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlLesezeichen.Location = New System.Drawing.Point(0, 33)
        Me.PnlLesezeichen.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlLesezeichen.MausradGesperrt = False
        Me.PnlLesezeichen.Name = "PnlLesezeichen"
        Me.PnlLesezeichen.Size = New System.Drawing.Size(295, 596)
        Me.PnlLesezeichen.TabIndex = 3
        '
        'AllevanDashboardPaginatorLesezeichen
        '
        Me.AllevanDashboardPaginatorLesezeichen.AnzahlSeiten = 1
        Me.AllevanDashboardPaginatorLesezeichen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanDashboardPaginatorLesezeichen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AllevanDashboardPaginatorLesezeichen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanDashboardPaginatorLesezeichen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanDashboardPaginatorLesezeichen.Location = New System.Drawing.Point(0, 565)
        Me.AllevanDashboardPaginatorLesezeichen.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.AllevanDashboardPaginatorLesezeichen.MinimumSize = New System.Drawing.Size(280, 0)
        Me.AllevanDashboardPaginatorLesezeichen.Name = "AllevanDashboardPaginatorLesezeichen"
        Me.AllevanDashboardPaginatorLesezeichen.Size = New System.Drawing.Size(295, 31)
        Me.AllevanDashboardPaginatorLesezeichen.TabIndex = 2
        '
        'PnlLetzteBearbeitung
        '
        Me.PnlLetzteBearbeitung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlLetzteBearbeitung.Controls.Add(Me.LnkLetzteBearbeitung)
        Me.PnlLetzteBearbeitung.Controls.Add(Me.LzsLetzteBearbeitung)
        Me.PnlLetzteBearbeitung.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlLetzteBearbeitung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlLetzteBearbeitung.Location = New System.Drawing.Point(0, 0)
        Me.PnlLetzteBearbeitung.MausradGesperrt = False
        Me.PnlLetzteBearbeitung.Name = "PnlLetzteBearbeitung"
        Me.PnlLetzteBearbeitung.Size = New System.Drawing.Size(295, 33)
        Me.PnlLetzteBearbeitung.TabIndex = 1
        '
        'LnkLetzteBearbeitung
        '
        Me.LnkLetzteBearbeitung.AutoSize = True
        Me.LnkLetzteBearbeitung.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LnkLetzteBearbeitung.Location = New System.Drawing.Point(26, 9)
        Me.LnkLetzteBearbeitung.Name = "LnkLetzteBearbeitung"
        Me.LnkLetzteBearbeitung.Size = New System.Drawing.Size(292, 16)
        Me.LnkLetzteBearbeitung.TabIndex = 16
        Me.LnkLetzteBearbeitung.TabStop = True
        Me.LnkLetzteBearbeitung.Text = "Machen Sie weiter, wo Sie aufgehört haben..."
        '
        'LzsLetzteBearbeitung
        '
        Me.LzsLetzteBearbeitung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LzsLetzteBearbeitung.Bezeichnung = Nothing
        Me.LzsLetzteBearbeitung.Farbe = System.Drawing.Color.Blue
        Me.LzsLetzteBearbeitung.FarbePunkt = System.Drawing.Color.Gold
        Me.LzsLetzteBearbeitung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LzsLetzteBearbeitung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LzsLetzteBearbeitung.Location = New System.Drawing.Point(6, 4)
        Me.LzsLetzteBearbeitung.Margin = New System.Windows.Forms.Padding(0)
        Me.LzsLetzteBearbeitung.MitNull = False
        Me.LzsLetzteBearbeitung.MitPunkt = True
        Me.LzsLetzteBearbeitung.Name = "LzsLetzteBearbeitung"
        Me.LzsLetzteBearbeitung.Size = New System.Drawing.Size(AnzahlMaximalerObjekteJeSeite, 25)
        Me.LzsLetzteBearbeitung.TabIndex = 0
        '
        'ttsEinstellungen
        '
        Me.ttsEinstellungen.AutoScroll = True
        Me.ttsEinstellungen.AutoScrollMinSize = New System.Drawing.Size(235, 694)
        Me.ttsEinstellungen.Controls.Add(Me.twEinstellungen)
        Me.ttsEinstellungen.Location = New System.Drawing.Point(1029, 0)
        Me.ttsEinstellungen.Name = "ttsEinstellungen"
        Me.ttsEinstellungen.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ttsEinstellungen.SelectedIndex = 0
        Me.ttsEinstellungen.Size = New System.Drawing.Size(235, 700)
        Me.ttsEinstellungen.SizeInfo.AbsoluteSize = New System.Drawing.Size(235, 694)
        Me.ttsEinstellungen.SizeInfo.MinimumSize = New System.Drawing.Size(235, 694)
        Me.ttsEinstellungen.TabIndex = 1
        Me.ttsEinstellungen.TabStop = False
        Me.ttsEinstellungen.ThemeName = "ALLEVANStandard"
        '
        'PnlSplash
        '
        Me.PnlSplash.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlSplash.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PnlSplash.Controls.Add(Me.PnlInfo)
        Me.PnlSplash.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlSplash.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlSplash.Location = New System.Drawing.Point(0, 0)
        Me.PnlSplash.MausradGesperrt = False
        Me.PnlSplash.Name = "PnlSplash"
        Me.PnlSplash.Size = New System.Drawing.Size(1264, 700)
        Me.PnlSplash.TabIndex = 21
        '
        'PnlInfo
        '
        Me.PnlInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PnlInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlInfo.Controls.Add(Me.lblInfo)
        Me.PnlInfo.Controls.Add(Me.Label6)
        Me.PnlInfo.Controls.Add(Me.RadWaitingBar1)
        Me.PnlInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInfo.Location = New System.Drawing.Point(226, 245)
        Me.PnlInfo.MausradGesperrt = False
        Me.PnlInfo.Name = "PnlInfo"
        Me.PnlInfo.Size = New System.Drawing.Size(812, 210)
        Me.PnlInfo.TabIndex = 4
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.lblInfo.Location = New System.Drawing.Point(5, 141)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(802, 24)
        Me.lblInfo.TabIndex = 2
        Me.lblInfo.Text = "Bitte haben Sie einen Moment Geduld: Das Dashboard wird gerade aktualisiert."
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(304, 172)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(205, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Sie können derweil weiterarbeiten."
        '
        'RadWaitingBar1
        '
        Me.RadWaitingBar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.RadWaitingBar1.ForeColor = System.Drawing.Color.Black
        Me.RadWaitingBar1.Location = New System.Drawing.Point(371, 15)
        Me.RadWaitingBar1.Name = "RadWaitingBar1"
        Me.RadWaitingBar1.Size = New System.Drawing.Size(70, 70)
        Me.RadWaitingBar1.TabIndex = 1
        Me.RadWaitingBar1.WaitingIndicators.Add(Me.DotsSpinnerWaitingBarIndicatorElement1)
        Me.RadWaitingBar1.WaitingSpeed = 100
        Me.RadWaitingBar1.WaitingStyle = CType(4, Telerik.WinControls.Enumerations.WaitingBarStyles)
        '
        'DotsSpinnerWaitingBarIndicatorElement1
        '
        Me.DotsSpinnerWaitingBarIndicatorElement1.DrawText = False
        Me.DotsSpinnerWaitingBarIndicatorElement1.ElementColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.DotsSpinnerWaitingBarIndicatorElement1.Name = "DotsSpinnerWaitingBarIndicatorElement1"
        '
        'BgwDatenLaden
        '
        Me.BgwDatenLaden.WorkerReportsProgress = True
        '
        'BereichDashboardDashboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.Controls.Add(Me.PnlSplash)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BereichDashboardDashboard"
        Me.Size = New System.Drawing.Size(1264, 700)
        Me.PnlBasis.ResumeLayout(False)
        CType(Me.DockBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockBasis.ResumeLayout(False)
        Me.twEinstellungen.ResumeLayout(False)
        Me.GrpFilter.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbRisikoGering, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbRisikoMittel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbRisikoHoch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAnsicht.ResumeLayout(False)
        Me.GrpAnsicht.PerformLayout()
        Me.GrpAnzeige.ResumeLayout(False)
        Me.GrpAnzeige.PerformLayout()
        Me.GrpLayout.ResumeLayout(False)
        CType(Me.DcBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DcBasis.ResumeLayout(False)
        CType(Me.RadSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadSplitContainer1.ResumeLayout(False)
        CType(Me.dtsUnternehmen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtsUnternehmen.ResumeLayout(False)
        Me.dwUnternehmen.ResumeLayout(False)
        Me.dwUnternehmen.PerformLayout()
        CType(Me.dtsTermine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtsTermine.ResumeLayout(False)
        Me.dwTermine.ResumeLayout(False)
        CType(Me.RadSplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadSplitContainer2.ResumeLayout(False)
        CType(Me.dtsMassnahmePlanung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtsMassnahmePlanung.ResumeLayout(False)
        Me.dwMassnahmePlanung.ResumeLayout(False)
        CType(Me.dtsMassnahmeDurchfuehrung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtsMassnahmeDurchfuehrung.ResumeLayout(False)
        Me.dwMassnahmeDurchfuehrung.ResumeLayout(False)
        CType(Me.dtsMassnahmeUeberpruefung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtsMassnahmeUeberpruefung.ResumeLayout(False)
        Me.dwMassnahmeUeberpruefung.ResumeLayout(False)
        CType(Me.dtsLesezeichen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtsLesezeichen.ResumeLayout(False)
        Me.dwLesezeichen.ResumeLayout(False)
        Me.PnlLesezeichen.ResumeLayout(False)
        Me.PnlLetzteBearbeitung.ResumeLayout(False)
        Me.PnlLetzteBearbeitung.PerformLayout()
        CType(Me.ttsEinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ttsEinstellungen.ResumeLayout(False)
        Me.PnlSplash.ResumeLayout(False)
        Me.PnlInfo.ResumeLayout(False)
        Me.PnlInfo.PerformLayout()
        CType(Me.RadWaitingBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents DockBasis As Telerik.WinControls.UI.Docking.RadDock
    Friend WithEvents DcBasis As Telerik.WinControls.UI.Docking.DocumentContainer
    Friend WithEvents dwTermine As AllevanDocumentWindow
    Friend WithEvents RadSplitContainer1 As Telerik.WinControls.UI.RadSplitContainer
    Friend WithEvents dtsUnternehmen As Telerik.WinControls.UI.Docking.DocumentTabStrip
    Friend WithEvents dwUnternehmen As AllevanDocumentWindow
    Friend WithEvents dtsTermine As Telerik.WinControls.UI.Docking.DocumentTabStrip
    Friend WithEvents dtsMassnahmePlanung As Telerik.WinControls.UI.Docking.DocumentTabStrip
    Friend WithEvents dwMassnahmeDurchfuehrung As AllevanDocumentWindow
    Friend WithEvents dwMassnahmePlanung As AllevanDocumentWindow
    Friend WithEvents dwMassnahmeUeberpruefung As AllevanDocumentWindow
    Friend WithEvents ttsEinstellungen As Telerik.WinControls.UI.Docking.ToolTabStrip
    Friend WithEvents twEinstellungen As Telerik.WinControls.UI.Docking.ToolWindow
    Friend WithEvents dwLesezeichen As AllevanDocumentWindow
    Friend WithEvents dtsLesezeichen As Telerik.WinControls.UI.Docking.DocumentTabStrip
    Friend WithEvents GrpAnzeige As System.Windows.Forms.GroupBox
    Friend WithEvents GrpLayout As System.Windows.Forms.GroupBox
    Friend WithEvents ChkAnzeigeLesezeichen As AllevanCheckBox
    Friend WithEvents ChkAnzeigeMassnahmeUeberprüfung As AllevanCheckBox
    Friend WithEvents ChkAnzeigeMassnahmeDurchfuehrung As AllevanCheckBox
    Friend WithEvents ChkAnzeigeMassnahmePlanung As AllevanCheckBox
    Friend WithEvents ChkAnzeigeTermine As AllevanCheckBox
    Friend WithEvents ChkAnzeigeUnternehmen As AllevanCheckBox
    Friend WithEvents BtnAnordnungLaden As AllevanButton
    Friend WithEvents BtnAnordnungSpeichern As AllevanButton
    Friend WithEvents BtnAnordnungZuruecksetzen As AllevanButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents AllevanStandard1 As Themes.ALLEVANStandard
    Friend WithEvents PnlLetzteBearbeitung As AllevanPanel
    Friend WithEvents LzsLetzteBearbeitung As AllevanLesezeichenSymbol
    Friend WithEvents LnkLetzteBearbeitung As System.Windows.Forms.LinkLabel
    Friend WithEvents btnDatenLaden As AllevanButton
    Friend WithEvents AllevanDashboardPaginatorTermine As AllevanDashboardPaginator
    Friend WithEvents AllevanDashboardPaginatorMassnahmeUeberpruefung As AllevanDashboardPaginator
    Friend WithEvents AllevanDashboardPaginatorMassnahmePlanung As AllevanDashboardPaginator
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chklstUnternehmen As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkAlleUnternehmen As AllevanCheckBox
    Friend WithEvents RadSplitContainer2 As Telerik.WinControls.UI.RadSplitContainer
    Friend WithEvents dtsMassnahmeDurchfuehrung As Telerik.WinControls.UI.Docking.DocumentTabStrip
    Friend WithEvents dtsMassnahmeUeberpruefung As Telerik.WinControls.UI.Docking.DocumentTabStrip
    Friend WithEvents AllevanDashboardPaginatorMassnahmeDurchfuehrung As AllevanDashboardPaginator
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents AllevanDashboardPaginatorLesezeichen As AllevanDashboardPaginator
    Friend WithEvents PnlLesezeichen As AllevanPanel
    Friend WithEvents btnThemeLaden As AllevanButton
    Friend WithEvents RadThemeManager1 As Telerik.WinControls.RadThemeManager
    Friend WithEvents GrpAnsicht As System.Windows.Forms.GroupBox
    Friend WithEvents AllevanLesezeichenSymbol3 As AllevanLesezeichenSymbol
    Friend WithEvents ChkLesezeichen1 As AllevanCheckBox
    Friend WithEvents chkLesezeichen3 As AllevanCheckBox
    Friend WithEvents AllevanLesezeichenSymbol1 As AllevanLesezeichenSymbol
    Friend WithEvents AllevanLesezeichenSymbol2 As AllevanLesezeichenSymbol
    Friend WithEvents ChkLesezeichen2 As AllevanCheckBox
    Friend WithEvents ChkRisikoGering As AllevanCheckBox
    Friend WithEvents ChkRisikoMittel As AllevanCheckBox
    Friend WithEvents ChkRisikoHoch As AllevanCheckBox
    Friend WithEvents GrpFilter As GroupBox
    Friend WithEvents pbRisikoGering As PictureBox
    Friend WithEvents pbRisikoMittel As PictureBox
    Friend WithEvents pbRisikoHoch As PictureBox
    Friend WithEvents PnlSplash As AllevanPanel
    Friend WithEvents RadWaitingBar1 As Telerik.WinControls.UI.RadWaitingBar
    Friend WithEvents BgwDatenLaden As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblInfo As Label

End Class
