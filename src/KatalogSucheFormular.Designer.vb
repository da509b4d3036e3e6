<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KatalogSucheFormular
    Inherits BasisForm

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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KatalogSucheFormular))
        Me.ScBasis = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlInfo = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.RtfInfo = New System.Windows.Forms.RichTextBox()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.DgvKatalogDaten = New System.Windows.Forms.DataGridView()
        Me.colAuswahl = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColKatalogTypTEXT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColKatalogBezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColArbeitsbereich = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColArbeitsumgebung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTeilbereich = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColGefaehrdung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSchutzmassnahmen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColInfotexte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColZeileId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KontextMenü = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.KontextMenü_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.PnlKatalogFilter = New System.Windows.Forms.Panel()
        Me.BtnUebernehmen = New GefBU_ALLEVAN.AllevanButton()
        Me.ChkAlleWaehlen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.LblAnzahlAuswahl = New System.Windows.Forms.Label()
        Me.LblAnzahlTreffer = New System.Windows.Forms.Label()
        Me.PbPfeil = New System.Windows.Forms.PictureBox()
        Me.GrpSpalten = New System.Windows.Forms.GroupBox()
        Me.ChkSpalteSchutzmassnahmen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteGefaehrdung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteTeilbereich = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteArbeitsumgebung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteArbeitsbereich = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteKatalogbezeichnung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.GrpKataloge = New System.Windows.Forms.GroupBox()
        Me.ChkKatalogeAllgemein = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkKatalogeThema = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkKatalogeBranche = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkKatalogeBasis = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.BtnSuche = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnKiSucheFeedbackThumbsDown = New System.Windows.Forms.Button()
        Me.BtnKiSucheFeedbackThumbsUp = New System.Windows.Forms.Button()
        Me.BtnKiSucheFeedbackText = New System.Windows.Forms.Button()
        Me.ChkKISuche = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.CboSucheMethode = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblSucheMethode = New System.Windows.Forms.Label()
        Me.TxtSucheText = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblSucheBegriff = New System.Windows.Forms.Label()
        Me.CboSucheKatalog = New GefBU_ALLEVAN.AllevanComboBoxC1()
        Me.LblSucheKatalog = New System.Windows.Forms.Label()
        Me.PnlUeberschrift = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.TTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScBasis.SuspendLayout()
        Me.PnlInfo.SuspendLayout()
        Me.AllevanPanel1.SuspendLayout()
        Me.PnlBasis.SuspendLayout()
        CType(Me.DgvKatalogDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KontextMenü.SuspendLayout()
        Me.PnlKatalogFilter.SuspendLayout()
        CType(Me.PbPfeil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpSpalten.SuspendLayout()
        Me.GrpKataloge.SuspendLayout()
        CType(Me.CboSucheKatalog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlUeberschrift.SuspendLayout()
        Me.SuspendLayout()
        '
        'ScBasis
        '
        CType(Me.ScBasis, C1.Framework.XView).AutoSizeElement = C1.Framework.AutoSizeElement.Both
        Me.ScBasis.BackColor = System.Drawing.SystemColors.Window
        Me.ScBasis.CollapsedToolTip = "{0} einblenden"
        Me.ScBasis.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.ScBasis.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.ScBasis.CollapsingToolTip = "{0} ausblenden"
        Me.ScBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScBasis.EnlargeCollapsingHandle = True
        Me.ScBasis.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.ScBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScBasis.HeaderButtonBackColor = System.Drawing.Color.Transparent
        Me.ScBasis.Location = New System.Drawing.Point(0, 38)
        Me.ScBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.ScBasis.Name = "ScBasis"
        Me.ScBasis.Panels.Add(Me.PnlInfo)
        Me.ScBasis.Panels.Add(Me.PnlBasis)
        Me.ScBasis.Size = New System.Drawing.Size(1067, 447)
        Me.ScBasis.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScBasis.SplitterWidth = 2
        Me.ScBasis.TabIndex = 103
        Me.ScBasis.UseParentVisualStyle = False
        '
        'PnlInfo
        '
        Me.PnlInfo.AutoScroll = True
        Me.PnlInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInfo.Collapsible = True
        Me.PnlInfo.Controls.Add(Me.AllevanPanel1)
        Me.PnlInfo.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Bottom
        Me.PnlInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInfo.Height = 144
        Me.PnlInfo.Location = New System.Drawing.Point(0, 335)
        Me.PnlInfo.MinHeight = 100
        Me.PnlInfo.Name = "PnlInfo"
        Me.PnlInfo.Size = New System.Drawing.Size(1067, 112)
        Me.PnlInfo.SizeRatio = 32.258R
        Me.PnlInfo.TabIndex = 1
        Me.PnlInfo.Text = "Info"
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AllevanPanel1.AutoScroll = True
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.Controls.Add(Me.RtfInfo)
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Padding = New System.Windows.Forms.Padding(6)
        Me.AllevanPanel1.Size = New System.Drawing.Size(1067, 109)
        Me.AllevanPanel1.TabIndex = 0
        '
        'RtfInfo
        '
        Me.RtfInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.RtfInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RtfInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RtfInfo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RtfInfo.Location = New System.Drawing.Point(6, 6)
        Me.RtfInfo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RtfInfo.Name = "RtfInfo"
        Me.RtfInfo.ReadOnly = True
        Me.RtfInfo.Size = New System.Drawing.Size(1055, 97)
        Me.RtfInfo.TabIndex = 0
        Me.RtfInfo.TabStop = False
        Me.RtfInfo.Text = ""
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.DgvKatalogDaten)
        Me.PnlBasis.Controls.Add(Me.PnlKatalogFilter)
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Height = 301
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(1067, 301)
        Me.PnlBasis.TabIndex = 0
        '
        'DgvKatalogDaten
        '
        Me.DgvKatalogDaten.AllowUserToAddRows = False
        Me.DgvKatalogDaten.AllowUserToDeleteRows = False
        Me.DgvKatalogDaten.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.DgvKatalogDaten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgvKatalogDaten.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 10.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvKatalogDaten.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DgvKatalogDaten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvKatalogDaten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAuswahl, Me.ColKatalogTypTEXT, Me.ColKatalogBezeichnung, Me.ColArbeitsbereich, Me.ColArbeitsumgebung, Me.ColTeilbereich, Me.ColGefaehrdung, Me.ColSchutzmassnahmen, Me.ColInfotexte, Me.ColUUID, Me.ColZeileId})
        Me.DgvKatalogDaten.ContextMenuStrip = Me.KontextMenü
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 10.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(248, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvKatalogDaten.DefaultCellStyle = DataGridViewCellStyle2
        Me.DgvKatalogDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvKatalogDaten.EnableHeadersVisualStyles = False
        Me.DgvKatalogDaten.Location = New System.Drawing.Point(0, 202)
        Me.DgvKatalogDaten.MultiSelect = False
        Me.DgvKatalogDaten.Name = "DgvKatalogDaten"
        Me.DgvKatalogDaten.RowHeadersVisible = False
        Me.DgvKatalogDaten.Size = New System.Drawing.Size(1067, 99)
        Me.DgvKatalogDaten.StandardTab = True
        Me.DgvKatalogDaten.TabIndex = 2
        '
        'colAuswahl
        '
        Me.colAuswahl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle3.NullValue = False
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.colAuswahl.DefaultCellStyle = DataGridViewCellStyle3
        Me.colAuswahl.HeaderText = "Auswahl"
        Me.colAuswahl.MinimumWidth = 70
        Me.colAuswahl.Name = "colAuswahl"
        Me.colAuswahl.ReadOnly = True
        Me.colAuswahl.Width = 70
        '
        'ColKatalogTypTEXT
        '
        Me.ColKatalogTypTEXT.DataPropertyName = "KatalogTypTEXT"
        Me.ColKatalogTypTEXT.HeaderText = "Katalogtyp"
        Me.ColKatalogTypTEXT.Name = "ColKatalogTypTEXT"
        Me.ColKatalogTypTEXT.ReadOnly = True
        Me.ColKatalogTypTEXT.Width = 197
        '
        'ColKatalogBezeichnung
        '
        Me.ColKatalogBezeichnung.DataPropertyName = "Katalog_Bezeichnung"
        Me.ColKatalogBezeichnung.HeaderText = "Katalogbezeichnung"
        Me.ColKatalogBezeichnung.Name = "ColKatalogBezeichnung"
        Me.ColKatalogBezeichnung.ReadOnly = True
        Me.ColKatalogBezeichnung.Width = 197
        '
        'ColArbeitsbereich
        '
        Me.ColArbeitsbereich.DataPropertyName = "Arbeitsbereich"
        Me.ColArbeitsbereich.HeaderText = "Arbeitsbereich"
        Me.ColArbeitsbereich.Name = "ColArbeitsbereich"
        Me.ColArbeitsbereich.ReadOnly = True
        Me.ColArbeitsbereich.Width = 196
        '
        'ColArbeitsumgebung
        '
        Me.ColArbeitsumgebung.DataPropertyName = "Arbeitsumgebung"
        Me.ColArbeitsumgebung.HeaderText = "Arbeitsumgebung"
        Me.ColArbeitsumgebung.Name = "ColArbeitsumgebung"
        Me.ColArbeitsumgebung.ReadOnly = True
        Me.ColArbeitsumgebung.Width = 197
        '
        'ColTeilbereich
        '
        Me.ColTeilbereich.DataPropertyName = "Teilbereich"
        Me.ColTeilbereich.HeaderText = "Teilbereich"
        Me.ColTeilbereich.Name = "ColTeilbereich"
        Me.ColTeilbereich.ReadOnly = True
        Me.ColTeilbereich.Width = 197
        '
        'ColGefaehrdung
        '
        Me.ColGefaehrdung.DataPropertyName = "GefaehrdungTEXT"
        Me.ColGefaehrdung.HeaderText = "Gefährdung"
        Me.ColGefaehrdung.Name = "ColGefaehrdung"
        Me.ColGefaehrdung.ReadOnly = True
        Me.ColGefaehrdung.Width = 197
        '
        'ColSchutzmassnahmen
        '
        Me.ColSchutzmassnahmen.DataPropertyName = "SchutzmassnahmenTEXT"
        Me.ColSchutzmassnahmen.HeaderText = "Schutzmaßnahmen"
        Me.ColSchutzmassnahmen.Name = "ColSchutzmassnahmen"
        Me.ColSchutzmassnahmen.ReadOnly = True
        '
        'ColInfotexte
        '
        Me.ColInfotexte.DataPropertyName = "InfotexteTEXT"
        Me.ColInfotexte.HeaderText = "Infotexte"
        Me.ColInfotexte.Name = "ColInfotexte"
        Me.ColInfotexte.ReadOnly = True
        Me.ColInfotexte.Visible = False
        '
        'ColUUID
        '
        Me.ColUUID.HeaderText = "UUID"
        Me.ColUUID.Name = "ColUUID"
        Me.ColUUID.ReadOnly = True
        Me.ColUUID.Visible = False
        '
        'ColZeileId
        '
        Me.ColZeileId.DataPropertyName = "KatalogZeile_Id"
        Me.ColZeileId.HeaderText = "ZeileId"
        Me.ColZeileId.Name = "ColZeileId"
        Me.ColZeileId.ReadOnly = True
        Me.ColZeileId.Visible = False
        '
        'KontextMenü
        '
        Me.KontextMenü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KontextMenü_Kopieren})
        Me.KontextMenü.Name = "KontextMenü"
        Me.KontextMenü.Size = New System.Drawing.Size(122, 26)
        '
        'KontextMenü_Kopieren
        '
        Me.KontextMenü_Kopieren.Image = My.Resources.Resources.kopieren_16x16_neu
        Me.KontextMenü_Kopieren.Name = "KontextMenü_Kopieren"
        Me.KontextMenü_Kopieren.Size = New System.Drawing.Size(121, 22)
        Me.KontextMenü_Kopieren.Text = "Kopieren"
        '
        'PnlKatalogFilter
        '
        Me.PnlKatalogFilter.Controls.Add(Me.BtnUebernehmen)
        Me.PnlKatalogFilter.Controls.Add(Me.ChkAlleWaehlen)
        Me.PnlKatalogFilter.Controls.Add(Me.LblAnzahlAuswahl)
        Me.PnlKatalogFilter.Controls.Add(Me.LblAnzahlTreffer)
        Me.PnlKatalogFilter.Controls.Add(Me.PbPfeil)
        Me.PnlKatalogFilter.Controls.Add(Me.GrpSpalten)
        Me.PnlKatalogFilter.Controls.Add(Me.GrpKataloge)
        Me.PnlKatalogFilter.Controls.Add(Me.BtnSuche)
        Me.PnlKatalogFilter.Controls.Add(Me.BtnKiSucheFeedbackThumbsDown)
        Me.PnlKatalogFilter.Controls.Add(Me.BtnKiSucheFeedbackThumbsUp)
        Me.PnlKatalogFilter.Controls.Add(Me.BtnKiSucheFeedbackText)
        Me.PnlKatalogFilter.Controls.Add(Me.ChkKISuche)
        Me.PnlKatalogFilter.Controls.Add(Me.CboSucheMethode)
        Me.PnlKatalogFilter.Controls.Add(Me.LblSucheMethode)
        Me.PnlKatalogFilter.Controls.Add(Me.TxtSucheText)
        Me.PnlKatalogFilter.Controls.Add(Me.LblSucheBegriff)
        Me.PnlKatalogFilter.Controls.Add(Me.CboSucheKatalog)
        Me.PnlKatalogFilter.Controls.Add(Me.LblSucheKatalog)
        Me.PnlKatalogFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlKatalogFilter.Location = New System.Drawing.Point(0, 0)
        Me.PnlKatalogFilter.Name = "PnlKatalogFilter"
        Me.PnlKatalogFilter.Size = New System.Drawing.Size(1067, 202)
        Me.PnlKatalogFilter.TabIndex = 3
        '
        'BtnUebernehmen
        '
        Me.BtnUebernehmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnUebernehmen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnUebernehmen.Location = New System.Drawing.Point(187, 130)
        Me.BtnUebernehmen.Name = "BtnUebernehmen"
        Me.BtnUebernehmen.Size = New System.Drawing.Size(317, 37)
        Me.BtnUebernehmen.TabIndex = 40
        Me.BtnUebernehmen.Text = "Auswahl übernehmen und einfügen"
        Me.BtnUebernehmen.UseVisualStyleBackColor = True
        '
        'ChkAlleWaehlen
        '
        Me.ChkAlleWaehlen.AutoSize = True
        Me.ChkAlleWaehlen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAlleWaehlen.Location = New System.Drawing.Point(40, 174)
        Me.ChkAlleWaehlen.Name = "ChkAlleWaehlen"
        Me.ChkAlleWaehlen.Size = New System.Drawing.Size(95, 20)
        Me.ChkAlleWaehlen.TabIndex = 30
        Me.ChkAlleWaehlen.Text = "Alle wählen"
        Me.ChkAlleWaehlen.UseVisualStyleBackColor = True
        '
        'LblAnzahlAuswahl
        '
        Me.LblAnzahlAuswahl.AutoSize = True
        Me.LblAnzahlAuswahl.Location = New System.Drawing.Point(37, 151)
        Me.LblAnzahlAuswahl.Name = "LblAnzahlAuswahl"
        Me.LblAnzahlAuswahl.Size = New System.Drawing.Size(16, 16)
        Me.LblAnzahlAuswahl.TabIndex = 17
        Me.LblAnzahlAuswahl.Text = "#"
        '
        'LblAnzahlTreffer
        '
        Me.LblAnzahlTreffer.AutoSize = True
        Me.LblAnzahlTreffer.Location = New System.Drawing.Point(37, 121)
        Me.LblAnzahlTreffer.Name = "LblAnzahlTreffer"
        Me.LblAnzahlTreffer.Size = New System.Drawing.Size(16, 16)
        Me.LblAnzahlTreffer.TabIndex = 16
        Me.LblAnzahlTreffer.Text = "#"
        '
        'PbPfeil
        '
        Me.PbPfeil.BackgroundImage = CType(resources.GetObject("PbPfeil.BackgroundImage"), System.Drawing.Image)
        Me.PbPfeil.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PbPfeil.Location = New System.Drawing.Point(31, 143)
        Me.PbPfeil.Name = "PbPfeil"
        Me.PbPfeil.Size = New System.Drawing.Size(150, 51)
        Me.PbPfeil.TabIndex = 57
        Me.PbPfeil.TabStop = False
        '
        'GrpSpalten
        '
        Me.GrpSpalten.Controls.Add(Me.ChkSpalteSchutzmassnahmen)
        Me.GrpSpalten.Controls.Add(Me.ChkSpalteGefaehrdung)
        Me.GrpSpalten.Controls.Add(Me.ChkSpalteTeilbereich)
        Me.GrpSpalten.Controls.Add(Me.ChkSpalteArbeitsumgebung)
        Me.GrpSpalten.Controls.Add(Me.ChkSpalteArbeitsbereich)
        Me.GrpSpalten.Controls.Add(Me.ChkSpalteKatalogbezeichnung)
        Me.GrpSpalten.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpSpalten.Location = New System.Drawing.Point(933, 12)
        Me.GrpSpalten.Name = "GrpSpalten"
        Me.GrpSpalten.Size = New System.Drawing.Size(212, 167)
        Me.GrpSpalten.TabIndex = 30
        Me.GrpSpalten.TabStop = False
        Me.GrpSpalten.Text = "durchsuchte Spalten"
        '
        'ChkSpalteSchutzmassnahmen
        '
        Me.ChkSpalteSchutzmassnahmen.AutoSize = True
        Me.ChkSpalteSchutzmassnahmen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteSchutzmassnahmen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteSchutzmassnahmen.Location = New System.Drawing.Point(6, 137)
        Me.ChkSpalteSchutzmassnahmen.Name = "ChkSpalteSchutzmassnahmen"
        Me.ChkSpalteSchutzmassnahmen.Size = New System.Drawing.Size(145, 20)
        Me.ChkSpalteSchutzmassnahmen.TabIndex = 6
        Me.ChkSpalteSchutzmassnahmen.Text = "Schutzmaßnahmen"
        Me.ChkSpalteSchutzmassnahmen.UseVisualStyleBackColor = True
        '
        'ChkSpalteGefaehrdung
        '
        Me.ChkSpalteGefaehrdung.AutoSize = True
        Me.ChkSpalteGefaehrdung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteGefaehrdung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteGefaehrdung.Location = New System.Drawing.Point(6, 113)
        Me.ChkSpalteGefaehrdung.Name = "ChkSpalteGefaehrdung"
        Me.ChkSpalteGefaehrdung.Size = New System.Drawing.Size(100, 20)
        Me.ChkSpalteGefaehrdung.TabIndex = 5
        Me.ChkSpalteGefaehrdung.Text = "Gefährdung"
        Me.ChkSpalteGefaehrdung.UseVisualStyleBackColor = True
        '
        'ChkSpalteTeilbereich
        '
        Me.ChkSpalteTeilbereich.AutoSize = True
        Me.ChkSpalteTeilbereich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteTeilbereich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteTeilbereich.Location = New System.Drawing.Point(6, 89)
        Me.ChkSpalteTeilbereich.Name = "ChkSpalteTeilbereich"
        Me.ChkSpalteTeilbereich.Size = New System.Drawing.Size(92, 20)
        Me.ChkSpalteTeilbereich.TabIndex = 4
        Me.ChkSpalteTeilbereich.Text = "Teilbereich"
        Me.ChkSpalteTeilbereich.UseVisualStyleBackColor = True
        '
        'ChkSpalteArbeitsumgebung
        '
        Me.ChkSpalteArbeitsumgebung.AutoSize = True
        Me.ChkSpalteArbeitsumgebung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteArbeitsumgebung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteArbeitsumgebung.Location = New System.Drawing.Point(6, 67)
        Me.ChkSpalteArbeitsumgebung.Name = "ChkSpalteArbeitsumgebung"
        Me.ChkSpalteArbeitsumgebung.Size = New System.Drawing.Size(135, 20)
        Me.ChkSpalteArbeitsumgebung.TabIndex = 3
        Me.ChkSpalteArbeitsumgebung.Text = "Arbeitsumgebung"
        Me.ChkSpalteArbeitsumgebung.UseVisualStyleBackColor = True
        '
        'ChkSpalteArbeitsbereich
        '
        Me.ChkSpalteArbeitsbereich.AutoSize = True
        Me.ChkSpalteArbeitsbereich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteArbeitsbereich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteArbeitsbereich.Location = New System.Drawing.Point(6, 45)
        Me.ChkSpalteArbeitsbereich.Name = "ChkSpalteArbeitsbereich"
        Me.ChkSpalteArbeitsbereich.Size = New System.Drawing.Size(115, 20)
        Me.ChkSpalteArbeitsbereich.TabIndex = 2
        Me.ChkSpalteArbeitsbereich.Text = "Arbeitsbereich"
        Me.ChkSpalteArbeitsbereich.UseVisualStyleBackColor = True
        '
        'ChkSpalteKatalogbezeichnung
        '
        Me.ChkSpalteKatalogbezeichnung.AutoSize = True
        Me.ChkSpalteKatalogbezeichnung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteKatalogbezeichnung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteKatalogbezeichnung.Location = New System.Drawing.Point(6, 23)
        Me.ChkSpalteKatalogbezeichnung.Name = "ChkSpalteKatalogbezeichnung"
        Me.ChkSpalteKatalogbezeichnung.Size = New System.Drawing.Size(152, 20)
        Me.ChkSpalteKatalogbezeichnung.TabIndex = 1
        Me.ChkSpalteKatalogbezeichnung.Text = "Katalogbezeichnung"
        Me.ChkSpalteKatalogbezeichnung.UseVisualStyleBackColor = True
        '
        'GrpKataloge
        '
        Me.GrpKataloge.Controls.Add(Me.ChkKatalogeAllgemein)
        Me.GrpKataloge.Controls.Add(Me.ChkKatalogeThema)
        Me.GrpKataloge.Controls.Add(Me.ChkKatalogeBranche)
        Me.GrpKataloge.Controls.Add(Me.ChkKatalogeBasis)
        Me.GrpKataloge.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpKataloge.Location = New System.Drawing.Point(682, 12)
        Me.GrpKataloge.Name = "GrpKataloge"
        Me.GrpKataloge.Size = New System.Drawing.Size(232, 120)
        Me.GrpKataloge.TabIndex = 20
        Me.GrpKataloge.TabStop = False
        Me.GrpKataloge.Text = "durchsuchte Katalogarten"
        '
        'ChkKatalogeAllgemein
        '
        Me.ChkKatalogeAllgemein.AutoSize = True
        Me.ChkKatalogeAllgemein.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkKatalogeAllgemein.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkKatalogeAllgemein.Location = New System.Drawing.Point(6, 89)
        Me.ChkKatalogeAllgemein.Name = "ChkKatalogeAllgemein"
        Me.ChkKatalogeAllgemein.Size = New System.Drawing.Size(150, 20)
        Me.ChkKatalogeAllgemein.TabIndex = 4
        Me.ChkKatalogeAllgemein.Text = "Allgemeiner Katalog"
        Me.ChkKatalogeAllgemein.UseVisualStyleBackColor = True
        '
        'ChkKatalogeThema
        '
        Me.ChkKatalogeThema.AutoSize = True
        Me.ChkKatalogeThema.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkKatalogeThema.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkKatalogeThema.Location = New System.Drawing.Point(6, 67)
        Me.ChkKatalogeThema.Name = "ChkKatalogeThema"
        Me.ChkKatalogeThema.Size = New System.Drawing.Size(130, 20)
        Me.ChkKatalogeThema.TabIndex = 3
        Me.ChkKatalogeThema.Text = "Themenkataloge"
        Me.ChkKatalogeThema.UseVisualStyleBackColor = True
        '
        'ChkKatalogeBranche
        '
        Me.ChkKatalogeBranche.AutoSize = True
        Me.ChkKatalogeBranche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkKatalogeBranche.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkKatalogeBranche.Location = New System.Drawing.Point(6, 45)
        Me.ChkKatalogeBranche.Name = "ChkKatalogeBranche"
        Me.ChkKatalogeBranche.Size = New System.Drawing.Size(139, 20)
        Me.ChkKatalogeBranche.TabIndex = 2
        Me.ChkKatalogeBranche.Text = "Branchenkataloge"
        Me.ChkKatalogeBranche.UseVisualStyleBackColor = True
        '
        'ChkKatalogeBasis
        '
        Me.ChkKatalogeBasis.AutoSize = True
        Me.ChkKatalogeBasis.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkKatalogeBasis.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkKatalogeBasis.Location = New System.Drawing.Point(6, 23)
        Me.ChkKatalogeBasis.Name = "ChkKatalogeBasis"
        Me.ChkKatalogeBasis.Size = New System.Drawing.Size(112, 20)
        Me.ChkKatalogeBasis.TabIndex = 1
        Me.ChkKatalogeBasis.Text = "Basiskataloge"
        Me.ChkKatalogeBasis.UseVisualStyleBackColor = True
        '
        'BtnSuche
        '
        Me.BtnSuche.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSuche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSuche.Location = New System.Drawing.Point(520, 10)
        Me.BtnSuche.Name = "BtnSuche"
        Me.BtnSuche.Size = New System.Drawing.Size(135, 27)
        Me.BtnSuche.TabIndex = 2
        Me.BtnSuche.Text = "Suchen"
        Me.BtnSuche.UseVisualStyleBackColor = True
        '
        'BtnKiSucheFeedbackThumbsDown
        '
        Me.BtnKiSucheFeedbackThumbsDown.FlatAppearance.BorderSize = 0
        Me.BtnKiSucheFeedbackThumbsDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKiSucheFeedbackThumbsDown.Image = CType(resources.GetObject("BtnKiSucheFeedbackThumbsDown.Image"), System.Drawing.Image)
        Me.BtnKiSucheFeedbackThumbsDown.Location = New System.Drawing.Point(631, 117)
        Me.BtnKiSucheFeedbackThumbsDown.Name = "BtnKiSucheFeedbackThumbsDown"
        Me.BtnKiSucheFeedbackThumbsDown.Size = New System.Drawing.Size(24, 24)
        Me.BtnKiSucheFeedbackThumbsDown.TabIndex = 10
        Me.TTip.SetToolTip(Me.BtnKiSucheFeedbackThumbsDown, "KI Feedback: ""Daumen runter"" senden")
        Me.BtnKiSucheFeedbackThumbsDown.UseVisualStyleBackColor = True
        Me.BtnKiSucheFeedbackThumbsDown.Visible = False
        '
        'BtnKiSucheFeedbackThumbsUp
        '
        Me.BtnKiSucheFeedbackThumbsUp.FlatAppearance.BorderSize = 0
        Me.BtnKiSucheFeedbackThumbsUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKiSucheFeedbackThumbsUp.Image = CType(resources.GetObject("BtnKiSucheFeedbackThumbsUp.Image"), System.Drawing.Image)
        Me.BtnKiSucheFeedbackThumbsUp.Location = New System.Drawing.Point(631, 85)
        Me.BtnKiSucheFeedbackThumbsUp.Name = "BtnKiSucheFeedbackThumbsUp"
        Me.BtnKiSucheFeedbackThumbsUp.Size = New System.Drawing.Size(24, 24)
        Me.BtnKiSucheFeedbackThumbsUp.TabIndex = 9
        Me.TTip.SetToolTip(Me.BtnKiSucheFeedbackThumbsUp, "KI Feedback: ""Daumen hoch"" senden")
        Me.BtnKiSucheFeedbackThumbsUp.UseVisualStyleBackColor = True
        Me.BtnKiSucheFeedbackThumbsUp.Visible = False
        '
        'BtnKiSucheFeedbackText
        '
        Me.BtnKiSucheFeedbackText.FlatAppearance.BorderSize = 0
        Me.BtnKiSucheFeedbackText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKiSucheFeedbackText.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Underline)
        Me.BtnKiSucheFeedbackText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.BtnKiSucheFeedbackText.Location = New System.Drawing.Point(520, 86)
        Me.BtnKiSucheFeedbackText.Name = "BtnKiSucheFeedbackText"
        Me.BtnKiSucheFeedbackText.Size = New System.Drawing.Size(101, 23)
        Me.BtnKiSucheFeedbackText.TabIndex = 8
        Me.BtnKiSucheFeedbackText.Text = "KI Feedback"
        Me.TTip.SetToolTip(Me.BtnKiSucheFeedbackText, "KI Feedback: Text eingeben")
        Me.BtnKiSucheFeedbackText.UseVisualStyleBackColor = True
        '
        'ChkKISuche
        '
        Me.ChkKISuche.AutoSize = True
        Me.ChkKISuche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkKISuche.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ChkKISuche.ForeColor = System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.ChkKISuche.Location = New System.Drawing.Point(520, 52)
        Me.ChkKISuche.Name = "ChkKISuche"
        Me.ChkKISuche.Size = New System.Drawing.Size(87, 20)
        Me.ChkKISuche.TabIndex = 7
        Me.ChkKISuche.Text = "KI-Suche"
        Me.TTip.SetToolTip(Me.ChkKISuche, "Sendet den Suchbegriff an eine KI")
        Me.ChkKISuche.UseVisualStyleBackColor = True
        Me.ChkKISuche.Visible = False
        '
        'CboSucheMethode
        '
        Me.CboSucheMethode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboSucheMethode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSucheMethode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboSucheMethode.FormattingEnabled = True
        Me.CboSucheMethode.Items.AddRange(New Object() {"nur ganzes Wort", "am Wortanfang", "am Wortende", "beliebiges Auftreten"})
        Me.CboSucheMethode.Location = New System.Drawing.Point(187, 82)
        Me.CboSucheMethode.Name = "CboSucheMethode"
        Me.CboSucheMethode.Size = New System.Drawing.Size(317, 24)
        Me.CboSucheMethode.TabIndex = 6
        '
        'LblSucheMethode
        '
        Me.LblSucheMethode.AutoSize = True
        Me.LblSucheMethode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblSucheMethode.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblSucheMethode.Location = New System.Drawing.Point(72, 86)
        Me.LblSucheMethode.Name = "LblSucheMethode"
        Me.LblSucheMethode.Size = New System.Drawing.Size(109, 16)
        Me.LblSucheMethode.TabIndex = 5
        Me.LblSucheMethode.Text = "Suchmethode:"
        '
        'TxtSucheText
        '
        Me.TxtSucheText.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSucheText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSucheText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSucheText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtSucheText.Location = New System.Drawing.Point(187, 50)
        Me.TxtSucheText.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtSucheText.MaxLength = 32767
        Me.TxtSucheText.Multiline = False
        Me.TxtSucheText.Name = "TxtSucheText"
        Me.TxtSucheText.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtSucheText.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtSucheText.ReadOnly = False
        Me.TxtSucheText.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtSucheText.Size = New System.Drawing.Size(317, 24)
        Me.TxtSucheText.TabIndex = 4
        '
        'LblSucheBegriff
        '
        Me.LblSucheBegriff.AutoSize = True
        Me.LblSucheBegriff.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblSucheBegriff.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblSucheBegriff.Location = New System.Drawing.Point(72, 54)
        Me.LblSucheBegriff.Name = "LblSucheBegriff"
        Me.LblSucheBegriff.Size = New System.Drawing.Size(94, 16)
        Me.LblSucheBegriff.TabIndex = 3
        Me.LblSucheBegriff.Text = "Suchbegriff:"
        '
        'CboSucheKatalog
        '
        Me.CboSucheKatalog.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(124)
        Me.CboSucheKatalog.AllowColMove = False
        Me.CboSucheKatalog.AllowColSelect = True
        Me.CboSucheKatalog.AllowSort = False
        Me.CboSucheKatalog.AutoCompletion = True
        Me.CboSucheKatalog.AutoSelect = True
        Me.CboSucheKatalog.AutoSize = False
        Me.CboSucheKatalog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CboSucheKatalog.Caption = ""
        Me.CboSucheKatalog.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CboSucheKatalog.ColumnHeaders = False
        Me.CboSucheKatalog.ColumnWidth = 100
        Me.CboSucheKatalog.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.CboSucheKatalog.ContentHeight = 20
        Me.CboSucheKatalog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboSucheKatalog.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.CboSucheKatalog.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.CboSucheKatalog.FetchRowStyles = True
        Me.CboSucheKatalog.FlatStyle = C1.Win.C1List.FlatModeEnum.Flat
        Me.CboSucheKatalog.Images.Add(CType(resources.GetObject("CboSucheKatalog.Images"), System.Drawing.Image))
        Me.CboSucheKatalog.LimitToList = True
        Me.CboSucheKatalog.Location = New System.Drawing.Point(187, 12)
        Me.CboSucheKatalog.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.CboSucheKatalog.MatchEntryTimeout = CType(2000, Long)
        Me.CboSucheKatalog.MaxDropDownItems = CType(15, Short)
        Me.CboSucheKatalog.MaxLength = 32767
        Me.CboSucheKatalog.MouseCursor = System.Windows.Forms.Cursors.Hand
        Me.CboSucheKatalog.Name = "CboSucheKatalog"
        Me.CboSucheKatalog.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.CboSucheKatalog.Size = New System.Drawing.Size(317, 24)
        Me.CboSucheKatalog.TabIndex = 2
        Me.CboSucheKatalog.Text = "C1Combo1"
        Me.CboSucheKatalog.VisualStyle = C1.Win.C1List.VisualStyle.System
        Me.CboSucheKatalog.PropBag = resources.GetString("CboSucheKatalog.PropBag")
        '
        'LblSucheKatalog
        '
        Me.LblSucheKatalog.AutoSize = True
        Me.LblSucheKatalog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblSucheKatalog.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblSucheKatalog.Location = New System.Drawing.Point(72, 15)
        Me.LblSucheKatalog.Name = "LblSucheKatalog"
        Me.LblSucheKatalog.Size = New System.Drawing.Size(65, 16)
        Me.LblSucheKatalog.TabIndex = 1
        Me.LblSucheKatalog.Text = "Katalog:"
        '
        'PnlUeberschrift
        '
        Me.PnlUeberschrift.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.PnlUeberschrift.Controls.Add(Me.LblUeberschrift)
        Me.PnlUeberschrift.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlUeberschrift.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlUeberschrift.Location = New System.Drawing.Point(0, 0)
        Me.PnlUeberschrift.MausradGesperrt = False
        Me.PnlUeberschrift.Name = "PnlUeberschrift"
        Me.PnlUeberschrift.Size = New System.Drawing.Size(1067, 38)
        Me.PnlUeberschrift.TabIndex = 0
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUeberschrift.ForeColor = System.Drawing.Color.Black
        Me.LblUeberschrift.Location = New System.Drawing.Point(12, 9)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.Size = New System.Drawing.Size(472, 19)
        Me.LblUeberschrift.TabIndex = 0
        Me.LblUeberschrift.Text = "Mustertexte aus ALLEVAN-Katalogen zur Gefährdungsbeurteilung"
        '
        'KatalogSucheFormular
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(1067, 485)
        Me.Controls.Add(Me.ScBasis)
        Me.Controls.Add(Me.PnlUeberschrift)
        Me.MinimizeBox = False
        Me.Name = "KatalogSucheFormular"
        Me.Text = "Mustertexte"
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScBasis.ResumeLayout(False)
        Me.PnlInfo.ResumeLayout(False)
        Me.AllevanPanel1.ResumeLayout(False)
        Me.PnlBasis.ResumeLayout(False)
        CType(Me.DgvKatalogDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KontextMenü.ResumeLayout(False)
        Me.PnlKatalogFilter.ResumeLayout(False)
        Me.PnlKatalogFilter.PerformLayout()
        CType(Me.PbPfeil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpSpalten.ResumeLayout(False)
        Me.GrpSpalten.PerformLayout()
        Me.GrpKataloge.ResumeLayout(False)
        Me.GrpKataloge.PerformLayout()
        CType(Me.CboSucheKatalog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlUeberschrift.ResumeLayout(False)
        Me.PnlUeberschrift.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ScBasis As AllevanC1SplitContainer
    Friend WithEvents PnlInfo As AllevanC1SplitterPanel
    Friend WithEvents AllevanPanel1 As AllevanPanel
    Friend WithEvents PnlBasis As AllevanC1SplitterPanel
    Friend WithEvents RtfInfo As RichTextBox
    Friend WithEvents PnlUeberschrift As AllevanPanel
    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents DgvKatalogDaten As DataGridView
    Friend WithEvents colAuswahl As DataGridViewCheckBoxColumn
    Friend WithEvents ColKatalogTypTEXT As DataGridViewTextBoxColumn
    Friend WithEvents ColKatalogBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColArbeitsbereich As DataGridViewTextBoxColumn
    Friend WithEvents ColArbeitsumgebung As DataGridViewTextBoxColumn
    Friend WithEvents ColTeilbereich As DataGridViewTextBoxColumn
    Friend WithEvents ColGefaehrdung As DataGridViewTextBoxColumn
    Friend WithEvents ColSchutzmassnahmen As DataGridViewTextBoxColumn
    Friend WithEvents ColInfotexte As DataGridViewTextBoxColumn
    Friend WithEvents ColUUID As DataGridViewTextBoxColumn
    Friend WithEvents ColZeileId As DataGridViewTextBoxColumn
    Friend WithEvents TTip As ToolTip
    Friend WithEvents KontextMenü As ContextMenuStrip
    Friend WithEvents KontextMenü_Kopieren As ToolStripMenuItem
    Friend WithEvents PnlKatalogFilter As Panel
    Friend WithEvents ChkKISuche As AllevanCheckBox
    Friend WithEvents CboSucheKatalog As AllevanComboBoxC1
    Friend WithEvents GrpSpalten As GroupBox
    Friend WithEvents ChkSpalteSchutzmassnahmen As AllevanCheckBox
    Friend WithEvents ChkSpalteGefaehrdung As AllevanCheckBox
    Friend WithEvents ChkSpalteTeilbereich As AllevanCheckBox
    Friend WithEvents ChkSpalteArbeitsumgebung As AllevanCheckBox
    Friend WithEvents ChkSpalteArbeitsbereich As AllevanCheckBox
    Friend WithEvents ChkSpalteKatalogbezeichnung As AllevanCheckBox
    Friend WithEvents GrpKataloge As GroupBox
    Friend WithEvents ChkKatalogeAllgemein As AllevanCheckBox
    Friend WithEvents ChkKatalogeThema As AllevanCheckBox
    Friend WithEvents ChkKatalogeBranche As AllevanCheckBox
    Friend WithEvents ChkKatalogeBasis As AllevanCheckBox
    Friend WithEvents LblSucheKatalog As Label
    Friend WithEvents ChkAlleWaehlen As AllevanCheckBox
    Friend WithEvents BtnUebernehmen As AllevanButton
    Friend WithEvents LblAnzahlAuswahl As Label
    Friend WithEvents LblAnzahlTreffer As Label
    Friend WithEvents PbPfeil As PictureBox
    Friend WithEvents BtnSuche As AllevanButton
    Friend WithEvents CboSucheMethode As AllevanComboBox
    Friend WithEvents LblSucheMethode As Label
    Friend WithEvents TxtSucheText As AllevanTextbox
    Friend WithEvents LblSucheBegriff As Label
    Friend WithEvents BtnKiSucheFeedbackThumbsDown As Button
    Friend WithEvents BtnKiSucheFeedbackThumbsUp As Button
    Friend WithEvents BtnKiSucheFeedbackText As Button
End Class
