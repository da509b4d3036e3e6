Partial Public Class BeurteilungInhalte
    Inherits Basiselement

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        BtnLeerInfo = New AllevanButton()
        PnlScrollbarYsbar = New AllevanPanel(components)
        PnlScrollbarY = New AllevanPanel(components)
        PnlScrollbarYspacer = New AllevanPanel(components)
        ColsContainer = New C1.Win.C1SplitContainer.C1SplitContainer()
        col00_ZeilenAktion = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl00_ZeilenAktion = New TableLayoutPanel()
        col01_Arbeitsbereich = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl01_Arbeitsbereich = New TableLayoutPanel()
        Arbeitsbereich = New Label()
        col02_Arbeitsumgebung = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl02_Arbeitsumgebung = New TableLayoutPanel()
        Arbeitsumgebung = New Label()
        col03_Teilbereich = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl03_Teilbereich = New TableLayoutPanel()
        Teilbereich = New Label()
        col04_Gefaehrdung = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl04_Gefaehrdung = New TableLayoutPanel()
        Gefaehrdung = New Label()
        col05_Anhaenge = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl05_Anhaenge = New TableLayoutPanel()
        Anhaenge = New PictureBox()
        col06_Risiko = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl06_Risiko = New TableLayoutPanel()
        Risiko = New Label()
        col07_Massnahme = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl07_Massnahme = New TableLayoutPanel()
        Massnahme = New Label()
        col08_MassnahmeWerWannWie = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl08_MassnahmeWerWannWie = New TableLayoutPanel()
        MassnahmeWerWannWie = New Label()
        col09_WirksamkeitWerWannWie = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl09_WirksamkeitWerWannWie = New TableLayoutPanel()
        WirksamkeitWerWannWie = New Label()
        col10_Kommentar = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl10_Kommentar = New TableLayoutPanel()
        Kommentar = New Label()
        PnlScrollbarX = New AllevanPanel(components)
        ZeilenSchnellfilter1 = New BeurteilungZeilenSchnellfilter()
        PnlScrollbarY.SuspendLayout()
        CType(ColsContainer, ComponentModel.ISupportInitialize).BeginInit()
        ColsContainer.SuspendLayout()
        col00_ZeilenAktion.SuspendLayout()
        pnl00_ZeilenAktion.SuspendLayout()
        col01_Arbeitsbereich.SuspendLayout()
        pnl01_Arbeitsbereich.SuspendLayout()
        col02_Arbeitsumgebung.SuspendLayout()
        pnl02_Arbeitsumgebung.SuspendLayout()
        col03_Teilbereich.SuspendLayout()
        pnl03_Teilbereich.SuspendLayout()
        col04_Gefaehrdung.SuspendLayout()
        pnl04_Gefaehrdung.SuspendLayout()
        col05_Anhaenge.SuspendLayout()
        pnl05_Anhaenge.SuspendLayout()
        CType(Anhaenge, ComponentModel.ISupportInitialize).BeginInit()
        col06_Risiko.SuspendLayout()
        pnl06_Risiko.SuspendLayout()
        col07_Massnahme.SuspendLayout()
        pnl07_Massnahme.SuspendLayout()
        col08_MassnahmeWerWannWie.SuspendLayout()
        pnl08_MassnahmeWerWannWie.SuspendLayout()
        col09_WirksamkeitWerWannWie.SuspendLayout()
        pnl09_WirksamkeitWerWannWie.SuspendLayout()
        col10_Kommentar.SuspendLayout()
        pnl10_Kommentar.SuspendLayout()
        PnlScrollbarX.SuspendLayout()
        SuspendLayout()
        ' 
        ' BtnLeerInfo
        ' 
        BtnLeerInfo.BackgroundImage = My.Resources.Resources.gluehbirne_weißblau
        BtnLeerInfo.BackgroundImageLayout = ImageLayout.None
        BtnLeerInfo.Cursor = Cursors.Hand
        BtnLeerInfo.FlatStyle = FlatStyle.Flat
        BtnLeerInfo.Font = New Font("Arial", 10F)
        BtnLeerInfo.Location = New Point(17, 105)
        BtnLeerInfo.Name = "BtnLeerInfo"
        BtnLeerInfo.Padding = New Padding(57, 0, 3, 0)
        BtnLeerInfo.Size = New Size(600, 100)
        BtnLeerInfo.TabIndex = 16
        BtnLeerInfo.Text = "Es sind noch keine Inhalte erfasst."
        BtnLeerInfo.TextAlign = ContentAlignment.MiddleLeft
        BtnLeerInfo.UseVisualStyleBackColor = True
        BtnLeerInfo.Visible = False
        ' 
        ' PnlScrollbarYsbar
        ' 
        PnlScrollbarYsbar.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlScrollbarYsbar.Dock = DockStyle.Fill
        PnlScrollbarYsbar.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlScrollbarYsbar.Location = New Point(0, 89)
        PnlScrollbarYsbar.Margin = New Padding(0)
        PnlScrollbarYsbar.MausradGesperrt = False
        PnlScrollbarYsbar.Name = "PnlScrollbarYsbar"
        PnlScrollbarYsbar.Size = New Size(17, 526)
        PnlScrollbarYsbar.TabIndex = 15
        ' 
        ' PnlScrollbarY
        ' 
        PnlScrollbarY.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlScrollbarY.Controls.Add(PnlScrollbarYsbar)
        PnlScrollbarY.Controls.Add(PnlScrollbarYspacer)
        PnlScrollbarY.Dock = DockStyle.Right
        PnlScrollbarY.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlScrollbarY.Location = New Point(1771, 0)
        PnlScrollbarY.Margin = New Padding(0)
        PnlScrollbarY.MausradGesperrt = False
        PnlScrollbarY.Name = "PnlScrollbarY"
        PnlScrollbarY.Size = New Size(17, 615)
        PnlScrollbarY.TabIndex = 17
        ' 
        ' PnlScrollbarYspacer
        ' 
        PnlScrollbarYspacer.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlScrollbarYspacer.Dock = DockStyle.Top
        PnlScrollbarYspacer.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlScrollbarYspacer.Location = New Point(0, 0)
        PnlScrollbarYspacer.Margin = New Padding(0)
        PnlScrollbarYspacer.MausradGesperrt = False
        PnlScrollbarYspacer.Name = "PnlScrollbarYspacer"
        PnlScrollbarYspacer.Size = New Size(17, 89)
        PnlScrollbarYspacer.TabIndex = 16
        ' 
        ' ColsContainer
        ' 
        ColsContainer.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ColsContainer.BackColor = Color.FromArgb(CByte(240), CByte(240), CByte(240))
        ColsContainer.BorderColor = Color.Gray
        ColsContainer.BorderWidth = 1
        ColsContainer.CollapsingCueColor = Color.FromArgb(CByte(133), CByte(133), CByte(150))
        ColsContainer.FixedLineColor = Color.Gray
        ColsContainer.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        ColsContainer.HeaderHeight = 0
        ColsContainer.Location = New Point(0, 0)
        ColsContainer.Margin = New Padding(0)
        ColsContainer.Name = "ColsContainer"
        ColsContainer.Panels.Add(col00_ZeilenAktion)
        ColsContainer.Panels.Add(col01_Arbeitsbereich)
        ColsContainer.Panels.Add(col02_Arbeitsumgebung)
        ColsContainer.Panels.Add(col03_Teilbereich)
        ColsContainer.Panels.Add(col04_Gefaehrdung)
        ColsContainer.Panels.Add(col05_Anhaenge)
        ColsContainer.Panels.Add(col06_Risiko)
        ColsContainer.Panels.Add(col07_Massnahme)
        ColsContainer.Panels.Add(col08_MassnahmeWerWannWie)
        ColsContainer.Panels.Add(col09_WirksamkeitWerWannWie)
        ColsContainer.Panels.Add(col10_Kommentar)
        ColsContainer.Size = New Size(1771, 89)
        ColsContainer.SplitterColor = Color.Gray
        ColsContainer.SplitterWidth = 2
        ColsContainer.TabIndex = 18
        ColsContainer.UseParentVisualStyle = False
        ' 
        ' col00_ZeilenAktion
        ' 
        col00_ZeilenAktion.Controls.Add(pnl00_ZeilenAktion)
        col00_ZeilenAktion.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col00_ZeilenAktion.Height = 87
        col00_ZeilenAktion.KeepRelativeSize = False
        col00_ZeilenAktion.Location = New Point(1, 1)
        col00_ZeilenAktion.MinWidth = 61
        col00_ZeilenAktion.Name = "col00_ZeilenAktion"
        col00_ZeilenAktion.Resizable = False
        col00_ZeilenAktion.Size = New Size(61, 87)
        col00_ZeilenAktion.SizeRatio = 0.0R
        col00_ZeilenAktion.TabIndex = 0
        col00_ZeilenAktion.Text = "Col00_ZeilenAktion"
        col00_ZeilenAktion.Width = 61
        ' 
        ' pnl00_ZeilenAktion
        ' 
        pnl00_ZeilenAktion.ColumnCount = 1
        pnl00_ZeilenAktion.ColumnStyles.Add(New ColumnStyle())
        pnl00_ZeilenAktion.Controls.Add(ZeilenSchnellfilter1, 0, 0)
        pnl00_ZeilenAktion.Dock = DockStyle.Fill
        pnl00_ZeilenAktion.Location = New Point(0, 0)
        pnl00_ZeilenAktion.Name = "pnl00_ZeilenAktion"
        pnl00_ZeilenAktion.RowCount = 1
        pnl00_ZeilenAktion.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl00_ZeilenAktion.Size = New Size(61, 87)
        pnl00_ZeilenAktion.TabIndex = 14
        ' 
        ' col01_Arbeitsbereich
        ' 
        col01_Arbeitsbereich.Controls.Add(pnl01_Arbeitsbereich)
        col01_Arbeitsbereich.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col01_Arbeitsbereich.Height = 87
        col01_Arbeitsbereich.Location = New Point(63, 1)
        col01_Arbeitsbereich.MinWidth = 140
        col01_Arbeitsbereich.Name = "col01_Arbeitsbereich"
        col01_Arbeitsbereich.Size = New Size(164, 87)
        col01_Arbeitsbereich.SizeRatio = 10R
        col01_Arbeitsbereich.TabIndex = 1
        col01_Arbeitsbereich.Text = "Col01_Arbeitsbereich"
        col01_Arbeitsbereich.Width = 164
        ' 
        ' pnl01_Arbeitsbereich
        ' 
        pnl01_Arbeitsbereich.ColumnCount = 1
        pnl01_Arbeitsbereich.ColumnStyles.Add(New ColumnStyle())
        pnl01_Arbeitsbereich.Controls.Add(Arbeitsbereich, 0, 0)
        pnl01_Arbeitsbereich.Dock = DockStyle.Fill
        pnl01_Arbeitsbereich.Location = New Point(0, 0)
        pnl01_Arbeitsbereich.Margin = New Padding(0)
        pnl01_Arbeitsbereich.Name = "pnl01_Arbeitsbereich"
        pnl01_Arbeitsbereich.RowCount = 1
        pnl01_Arbeitsbereich.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl01_Arbeitsbereich.Size = New Size(164, 87)
        pnl01_Arbeitsbereich.TabIndex = 15
        ' 
        ' Arbeitsbereich
        ' 
        Arbeitsbereich.Dock = DockStyle.Fill
        Arbeitsbereich.Location = New Point(0, 0)
        Arbeitsbereich.Margin = New Padding(0)
        Arbeitsbereich.Name = "Arbeitsbereich"
        Arbeitsbereich.Size = New Size(171, 90)
        Arbeitsbereich.TabIndex = 1
        Arbeitsbereich.Text = "Arbeitsbereich / Anwendungsbereich"
        Arbeitsbereich.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col02_Arbeitsumgebung
        ' 
        col02_Arbeitsumgebung.Controls.Add(pnl02_Arbeitsumgebung)
        col02_Arbeitsumgebung.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col02_Arbeitsumgebung.Height = 87
        col02_Arbeitsumgebung.Location = New Point(229, 1)
        col02_Arbeitsumgebung.MinWidth = 140
        col02_Arbeitsumgebung.Name = "col02_Arbeitsumgebung"
        col02_Arbeitsumgebung.Size = New Size(147, 87)
        col02_Arbeitsumgebung.SizeRatio = 10R
        col02_Arbeitsumgebung.TabIndex = 2
        col02_Arbeitsumgebung.Text = "Col02_Arbeitsumgebung"
        col02_Arbeitsumgebung.Width = 147
        ' 
        ' pnl02_Arbeitsumgebung
        ' 
        pnl02_Arbeitsumgebung.ColumnCount = 1
        pnl02_Arbeitsumgebung.ColumnStyles.Add(New ColumnStyle())
        pnl02_Arbeitsumgebung.Controls.Add(Arbeitsumgebung, 0, 0)
        pnl02_Arbeitsumgebung.Dock = DockStyle.Fill
        pnl02_Arbeitsumgebung.Location = New Point(0, 0)
        pnl02_Arbeitsumgebung.Margin = New Padding(0)
        pnl02_Arbeitsumgebung.Name = "pnl02_Arbeitsumgebung"
        pnl02_Arbeitsumgebung.RowCount = 1
        pnl02_Arbeitsumgebung.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl02_Arbeitsumgebung.Size = New Size(147, 87)
        pnl02_Arbeitsumgebung.TabIndex = 15
        ' 
        ' Arbeitsumgebung
        ' 
        Arbeitsumgebung.Dock = DockStyle.Fill
        Arbeitsumgebung.Location = New Point(0, 0)
        Arbeitsumgebung.Margin = New Padding(0)
        Arbeitsumgebung.Name = "Arbeitsumgebung"
        Arbeitsumgebung.Size = New Size(153, 90)
        Arbeitsumgebung.TabIndex = 1
        Arbeitsumgebung.Text = "Arbeitsumgebung /" & vbCrLf & "-mittel / -bedingung"
        Arbeitsumgebung.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col03_Teilbereich
        ' 
        col03_Teilbereich.Controls.Add(pnl03_Teilbereich)
        col03_Teilbereich.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col03_Teilbereich.Height = 87
        col03_Teilbereich.Location = New Point(378, 1)
        col03_Teilbereich.MinWidth = 140
        col03_Teilbereich.Name = "col03_Teilbereich"
        col03_Teilbereich.Size = New Size(140, 87)
        col03_Teilbereich.SizeRatio = 10R
        col03_Teilbereich.TabIndex = 3
        col03_Teilbereich.Text = "Col03_Teilbereich"
        col03_Teilbereich.Width = 140
        ' 
        ' pnl03_Teilbereich
        ' 
        pnl03_Teilbereich.BackColor = Color.FromArgb(CByte(240), CByte(240), CByte(240))
        pnl03_Teilbereich.ColumnCount = 1
        pnl03_Teilbereich.ColumnStyles.Add(New ColumnStyle())
        pnl03_Teilbereich.Controls.Add(Teilbereich, 0, 0)
        pnl03_Teilbereich.Dock = DockStyle.Fill
        pnl03_Teilbereich.Location = New Point(0, 0)
        pnl03_Teilbereich.Margin = New Padding(0)
        pnl03_Teilbereich.Name = "pnl03_Teilbereich"
        pnl03_Teilbereich.RowCount = 1
        pnl03_Teilbereich.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl03_Teilbereich.Size = New Size(140, 87)
        pnl03_Teilbereich.TabIndex = 15
        ' 
        ' Teilbereich
        ' 
        Teilbereich.Dock = DockStyle.Fill
        Teilbereich.Location = New Point(0, 0)
        Teilbereich.Margin = New Padding(0)
        Teilbereich.Name = "Teilbereich"
        Teilbereich.Size = New Size(140, 90)
        Teilbereich.TabIndex = 1
        Teilbereich.Text = "Teilbereich / Betrachtungs-" & vbCrLf & "gegenstand / Tätigkeit"
        Teilbereich.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col04_Gefaehrdung
        ' 
        col04_Gefaehrdung.Controls.Add(pnl04_Gefaehrdung)
        col04_Gefaehrdung.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col04_Gefaehrdung.Height = 87
        col04_Gefaehrdung.Location = New Point(520, 1)
        col04_Gefaehrdung.MinWidth = 200
        col04_Gefaehrdung.Name = "col04_Gefaehrdung"
        col04_Gefaehrdung.Size = New Size(226, 87)
        col04_Gefaehrdung.SizeRatio = 18.568R
        col04_Gefaehrdung.TabIndex = 4
        col04_Gefaehrdung.Text = "Col04_Gefaehrdung"
        col04_Gefaehrdung.Width = 226
        ' 
        ' pnl04_Gefaehrdung
        ' 
        pnl04_Gefaehrdung.ColumnCount = 1
        pnl04_Gefaehrdung.ColumnStyles.Add(New ColumnStyle())
        pnl04_Gefaehrdung.Controls.Add(Gefaehrdung, 0, 0)
        pnl04_Gefaehrdung.Dock = DockStyle.Fill
        pnl04_Gefaehrdung.Location = New Point(0, 0)
        pnl04_Gefaehrdung.Margin = New Padding(0)
        pnl04_Gefaehrdung.Name = "pnl04_Gefaehrdung"
        pnl04_Gefaehrdung.RowCount = 1
        pnl04_Gefaehrdung.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl04_Gefaehrdung.Size = New Size(226, 87)
        pnl04_Gefaehrdung.TabIndex = 15
        ' 
        ' Gefaehrdung
        ' 
        Gefaehrdung.Dock = DockStyle.Fill
        Gefaehrdung.Location = New Point(0, 0)
        Gefaehrdung.Margin = New Padding(0)
        Gefaehrdung.Name = "Gefaehrdung"
        Gefaehrdung.Size = New Size(230, 90)
        Gefaehrdung.TabIndex = 1
        Gefaehrdung.Text = "Gefährdung / Belastung"
        Gefaehrdung.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col05_Anhaenge
        ' 
        col05_Anhaenge.Controls.Add(pnl05_Anhaenge)
        col05_Anhaenge.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col05_Anhaenge.Height = 87
        col05_Anhaenge.KeepRelativeSize = False
        col05_Anhaenge.Location = New Point(748, 1)
        col05_Anhaenge.Name = "col05_Anhaenge"
        col05_Anhaenge.Resizable = False
        col05_Anhaenge.Size = New Size(40, 87)
        col05_Anhaenge.SizeRatio = 0.0R
        col05_Anhaenge.TabIndex = 5
        col05_Anhaenge.Text = "Col05_Anhaenge"
        col05_Anhaenge.Width = 40
        ' 
        ' pnl05_Anhaenge
        ' 
        pnl05_Anhaenge.ColumnCount = 1
        pnl05_Anhaenge.ColumnStyles.Add(New ColumnStyle())
        pnl05_Anhaenge.Controls.Add(Anhaenge, 0, 0)
        pnl05_Anhaenge.Dock = DockStyle.Fill
        pnl05_Anhaenge.Location = New Point(0, 0)
        pnl05_Anhaenge.Margin = New Padding(0)
        pnl05_Anhaenge.Name = "pnl05_Anhaenge"
        pnl05_Anhaenge.RowCount = 1
        pnl05_Anhaenge.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl05_Anhaenge.Size = New Size(40, 87)
        pnl05_Anhaenge.TabIndex = 15
        ' 
        ' Anhaenge
        ' 
        Anhaenge.Dock = DockStyle.Fill
        Anhaenge.Image = My.Resources.Resources.icon_anhang
        Anhaenge.Location = New Point(0, 0)
        Anhaenge.Margin = New Padding(0)
        Anhaenge.Name = "Anhaenge"
        Anhaenge.Size = New Size(40, 90)
        Anhaenge.SizeMode = PictureBoxSizeMode.CenterImage
        Anhaenge.TabIndex = 0
        Anhaenge.TabStop = False
        ' 
        ' col06_Risiko
        ' 
        col06_Risiko.Controls.Add(pnl06_Risiko)
        col06_Risiko.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col06_Risiko.Height = 87
        col06_Risiko.KeepRelativeSize = False
        col06_Risiko.Location = New Point(789, 1)
        col06_Risiko.MinWidth = 70
        col06_Risiko.Name = "col06_Risiko"
        col06_Risiko.Resizable = False
        col06_Risiko.Size = New Size(70, 87)
        col06_Risiko.SizeRatio = 0.0R
        col06_Risiko.TabIndex = 6
        col06_Risiko.Text = "Col06_Risiko"
        col06_Risiko.Width = 70
        ' 
        ' pnl06_Risiko
        ' 
        pnl06_Risiko.ColumnCount = 1
        pnl06_Risiko.ColumnStyles.Add(New ColumnStyle())
        pnl06_Risiko.Controls.Add(Risiko, 0, 0)
        pnl06_Risiko.Dock = DockStyle.Fill
        pnl06_Risiko.Location = New Point(0, 0)
        pnl06_Risiko.Margin = New Padding(0)
        pnl06_Risiko.Name = "pnl06_Risiko"
        pnl06_Risiko.RowCount = 1
        pnl06_Risiko.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl06_Risiko.Size = New Size(70, 87)
        pnl06_Risiko.TabIndex = 15
        ' 
        ' Risiko
        ' 
        Risiko.Dock = DockStyle.Fill
        Risiko.Location = New Point(0, 0)
        Risiko.Margin = New Padding(0)
        Risiko.Name = "Risiko"
        Risiko.Size = New Size(70, 90)
        Risiko.TabIndex = 0
        Risiko.Text = "Risiko"
        Risiko.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col07_Massnahme
        ' 
        col07_Massnahme.Controls.Add(pnl07_Massnahme)
        col07_Massnahme.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col07_Massnahme.Height = 87
        col07_Massnahme.Location = New Point(860, 1)
        col07_Massnahme.MinWidth = 220
        col07_Massnahme.Name = "col07_Massnahme"
        col07_Massnahme.Size = New Size(220, 87)
        col07_Massnahme.SizeRatio = 23R
        col07_Massnahme.TabIndex = 7
        col07_Massnahme.Text = "Col07_Massnahme"
        col07_Massnahme.Width = 220
        ' 
        ' pnl07_Massnahme
        ' 
        pnl07_Massnahme.ColumnCount = 1
        pnl07_Massnahme.ColumnStyles.Add(New ColumnStyle())
        pnl07_Massnahme.Controls.Add(Massnahme, 0, 0)
        pnl07_Massnahme.Dock = DockStyle.Fill
        pnl07_Massnahme.Location = New Point(0, 0)
        pnl07_Massnahme.Margin = New Padding(0)
        pnl07_Massnahme.Name = "pnl07_Massnahme"
        pnl07_Massnahme.RowCount = 1
        pnl07_Massnahme.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl07_Massnahme.Size = New Size(220, 87)
        pnl07_Massnahme.TabIndex = 15
        ' 
        ' Massnahme
        ' 
        Massnahme.Dock = DockStyle.Fill
        Massnahme.Location = New Point(0, 0)
        Massnahme.Margin = New Padding(0)
        Massnahme.Name = "Massnahme"
        Massnahme.Size = New Size(220, 90)
        Massnahme.TabIndex = 1
        Massnahme.Text = "Schutzmaßnahmen"
        Massnahme.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col08_MassnahmeWerWannWie
        ' 
        col08_MassnahmeWerWannWie.Controls.Add(pnl08_MassnahmeWerWannWie)
        col08_MassnahmeWerWannWie.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col08_MassnahmeWerWannWie.Height = 87
        col08_MassnahmeWerWannWie.Location = New Point(1082, 1)
        col08_MassnahmeWerWannWie.MinWidth = 100
        col08_MassnahmeWerWannWie.Name = "col08_MassnahmeWerWannWie"
        col08_MassnahmeWerWannWie.Size = New Size(130, 87)
        col08_MassnahmeWerWannWie.SizeRatio = 18.95R
        col08_MassnahmeWerWannWie.TabIndex = 8
        col08_MassnahmeWerWannWie.Text = "Col08_MassnahmeWerWannWie"
        col08_MassnahmeWerWannWie.Width = 130
        ' 
        ' pnl08_MassnahmeWerWannWie
        ' 
        pnl08_MassnahmeWerWannWie.ColumnCount = 1
        pnl08_MassnahmeWerWannWie.ColumnStyles.Add(New ColumnStyle())
        pnl08_MassnahmeWerWannWie.Controls.Add(MassnahmeWerWannWie, 0, 0)
        pnl08_MassnahmeWerWannWie.Dock = DockStyle.Fill
        pnl08_MassnahmeWerWannWie.Location = New Point(0, 0)
        pnl08_MassnahmeWerWannWie.Margin = New Padding(0)
        pnl08_MassnahmeWerWannWie.Name = "pnl08_MassnahmeWerWannWie"
        pnl08_MassnahmeWerWannWie.RowCount = 1
        pnl08_MassnahmeWerWannWie.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl08_MassnahmeWerWannWie.Size = New Size(130, 87)
        pnl08_MassnahmeWerWannWie.TabIndex = 15
        ' 
        ' MassnahmeWerWannWie
        ' 
        MassnahmeWerWannWie.Dock = DockStyle.Fill
        MassnahmeWerWannWie.Location = New Point(0, 0)
        MassnahmeWerWannWie.Margin = New Padding(0)
        MassnahmeWerWannWie.Name = "MassnahmeWerWannWie"
        MassnahmeWerWannWie.Size = New Size(131, 90)
        MassnahmeWerWannWie.TabIndex = 1
        MassnahmeWerWannWie.Text = "Durchführung der Maßnahmen"
        MassnahmeWerWannWie.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col09_WirksamkeitWerWannWie
        ' 
        col09_WirksamkeitWerWannWie.Controls.Add(pnl09_WirksamkeitWerWannWie)
        col09_WirksamkeitWerWannWie.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col09_WirksamkeitWerWannWie.Height = 87
        col09_WirksamkeitWerWannWie.Location = New Point(1214, 1)
        col09_WirksamkeitWerWannWie.MinWidth = 100
        col09_WirksamkeitWerWannWie.Name = "col09_WirksamkeitWerWannWie"
        col09_WirksamkeitWerWannWie.Size = New Size(133, 87)
        col09_WirksamkeitWerWannWie.SizeRatio = 24R
        col09_WirksamkeitWerWannWie.TabIndex = 9
        col09_WirksamkeitWerWannWie.Text = "Col09_WirksamkeitWerWannWie"
        col09_WirksamkeitWerWannWie.Width = 133
        ' 
        ' pnl09_WirksamkeitWerWannWie
        ' 
        pnl09_WirksamkeitWerWannWie.ColumnCount = 1
        pnl09_WirksamkeitWerWannWie.ColumnStyles.Add(New ColumnStyle())
        pnl09_WirksamkeitWerWannWie.Controls.Add(WirksamkeitWerWannWie, 0, 0)
        pnl09_WirksamkeitWerWannWie.Dock = DockStyle.Fill
        pnl09_WirksamkeitWerWannWie.Location = New Point(0, 0)
        pnl09_WirksamkeitWerWannWie.Margin = New Padding(0)
        pnl09_WirksamkeitWerWannWie.Name = "pnl09_WirksamkeitWerWannWie"
        pnl09_WirksamkeitWerWannWie.RowCount = 1
        pnl09_WirksamkeitWerWannWie.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl09_WirksamkeitWerWannWie.Size = New Size(133, 87)
        pnl09_WirksamkeitWerWannWie.TabIndex = 15
        ' 
        ' WirksamkeitWerWannWie
        ' 
        WirksamkeitWerWannWie.Dock = DockStyle.Fill
        WirksamkeitWerWannWie.Location = New Point(0, 0)
        WirksamkeitWerWannWie.Margin = New Padding(0)
        WirksamkeitWerWannWie.Name = "WirksamkeitWerWannWie"
        WirksamkeitWerWannWie.Size = New Size(134, 90)
        WirksamkeitWerWannWie.TabIndex = 1
        WirksamkeitWerWannWie.Text = "Wirksamkeitskontrolle"
        WirksamkeitWerWannWie.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col10_Kommentar
        ' 
        col10_Kommentar.Controls.Add(pnl10_Kommentar)
        col10_Kommentar.Height = 87
        col10_Kommentar.Location = New Point(1349, 1)
        col10_Kommentar.MinWidth = 50
        col10_Kommentar.Name = "col10_Kommentar"
        col10_Kommentar.Size = New Size(421, 87)
        col10_Kommentar.SizeRatio = 0.0R
        col10_Kommentar.TabIndex = 11
        col10_Kommentar.Text = "Col11_Kommentar"
        col10_Kommentar.Width = 421
        ' 
        ' pnl10_Kommentar
        ' 
        pnl10_Kommentar.ColumnCount = 1
        pnl10_Kommentar.ColumnStyles.Add(New ColumnStyle())
        pnl10_Kommentar.Controls.Add(Kommentar, 0, 0)
        pnl10_Kommentar.Dock = DockStyle.Fill
        pnl10_Kommentar.Location = New Point(0, 0)
        pnl10_Kommentar.Margin = New Padding(0)
        pnl10_Kommentar.Name = "pnl10_Kommentar"
        pnl10_Kommentar.RowCount = 1
        pnl10_Kommentar.RowStyles.Add(New RowStyle(SizeType.Absolute, 89F))
        pnl10_Kommentar.Size = New Size(421, 87)
        pnl10_Kommentar.TabIndex = 15
        ' 
        ' Kommentar
        ' 
        Kommentar.Dock = DockStyle.Fill
        Kommentar.Location = New Point(0, 0)
        Kommentar.Margin = New Padding(0)
        Kommentar.Name = "Kommentar"
        Kommentar.Size = New Size(424, 89)
        Kommentar.TabIndex = 2
        Kommentar.Text = "Kommentar"
        Kommentar.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' PnlScrollbarX
        ' 
        PnlScrollbarX.AutoScroll = True
        PnlScrollbarX.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        PnlScrollbarX.Controls.Add(ColsContainer)
        PnlScrollbarX.Dock = DockStyle.Fill
        PnlScrollbarX.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlScrollbarX.Location = New Point(0, 0)
        PnlScrollbarX.Margin = New Padding(0)
        PnlScrollbarX.MausradGesperrt = False
        PnlScrollbarX.Name = "PnlScrollbarX"
        PnlScrollbarX.Size = New Size(1771, 615)
        PnlScrollbarX.TabIndex = 19
        ' 
        ' ZeilenSchnellfilter1
        ' 
        ZeilenSchnellfilter1.AnzeigenAlle = False
        ZeilenSchnellfilter1.AnzeigenWahl = True
        ZeilenSchnellfilter1.Dock = DockStyle.Fill
        ZeilenSchnellfilter1.Location = New Point(0, 0)
        ZeilenSchnellfilter1.Margin = New Padding(0)
        ZeilenSchnellfilter1.Name = "ZeilenSchnellfilter1"
        ZeilenSchnellfilter1.Size = New Size(61, 90)
        ZeilenSchnellfilter1.TabIndex = 0
        ' 
        ' BeurteilungInhalte
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        Controls.Add(BtnLeerInfo)
        Controls.Add(PnlScrollbarX)
        Controls.Add(PnlScrollbarY)
        DoubleBuffered = True
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Name = "BeurteilungInhalte"
        Size = New Size(1788, 615)
        PnlScrollbarY.ResumeLayout(False)
        CType(ColsContainer, ComponentModel.ISupportInitialize).EndInit()
        ColsContainer.ResumeLayout(False)
        col00_ZeilenAktion.ResumeLayout(False)
        pnl00_ZeilenAktion.ResumeLayout(False)
        col01_Arbeitsbereich.ResumeLayout(False)
        pnl01_Arbeitsbereich.ResumeLayout(False)
        col02_Arbeitsumgebung.ResumeLayout(False)
        pnl02_Arbeitsumgebung.ResumeLayout(False)
        col03_Teilbereich.ResumeLayout(False)
        pnl03_Teilbereich.ResumeLayout(False)
        col04_Gefaehrdung.ResumeLayout(False)
        pnl04_Gefaehrdung.ResumeLayout(False)
        col05_Anhaenge.ResumeLayout(False)
        pnl05_Anhaenge.ResumeLayout(False)
        CType(Anhaenge, ComponentModel.ISupportInitialize).EndInit()
        col06_Risiko.ResumeLayout(False)
        pnl06_Risiko.ResumeLayout(False)
        col07_Massnahme.ResumeLayout(False)
        pnl07_Massnahme.ResumeLayout(False)
        col08_MassnahmeWerWannWie.ResumeLayout(False)
        pnl08_MassnahmeWerWannWie.ResumeLayout(False)
        col09_WirksamkeitWerWannWie.ResumeLayout(False)
        pnl09_WirksamkeitWerWannWie.ResumeLayout(False)
        col10_Kommentar.ResumeLayout(False)
        pnl10_Kommentar.ResumeLayout(False)
        PnlScrollbarX.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

End Class
