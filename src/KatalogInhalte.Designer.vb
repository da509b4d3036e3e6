Partial Class KatalogInhalte : Inherits Basiselement

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        PnlScrollbarYsbar = New AllevanPanel(components)
        PnlScrollbarY = New AllevanPanel(components)
        PnlScrollbarYspacer = New AllevanPanel(components)
        ColsContainer = New C1.Win.C1SplitContainer.C1SplitContainer()
        col00_ZeilenAktion = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl00_ZeilenAktion = New TableLayoutPanel()
        ZeilenSchnellfilter1 = New KatalogZeilenSchnellfilter()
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
        col05_Massnahme = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl05_Massnahme = New TableLayoutPanel()
        Massnahme = New Label()
        col06_Zusatzinfo = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl06_Zusatzinfo = New TableLayoutPanel()
        Zusatzinfo = New Label()
        col07_Kommentar = New C1.Win.C1SplitContainer.C1SplitterPanel()
        pnl07_Kommentar = New TableLayoutPanel()
        Kommentar = New Label()
        PnlScrollbarX = New AllevanPanel(components)
        BtnLeerInfo = New AllevanButton()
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
        col05_Massnahme.SuspendLayout()
        pnl05_Massnahme.SuspendLayout()
        col06_Zusatzinfo.SuspendLayout()
        pnl06_Zusatzinfo.SuspendLayout()
        col07_Kommentar.SuspendLayout()
        pnl07_Kommentar.SuspendLayout()
        PnlScrollbarX.SuspendLayout()
        SuspendLayout()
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
        ColsContainer.Panels.Add(col05_Massnahme)
        ColsContainer.Panels.Add(col06_Zusatzinfo)
        ColsContainer.Panels.Add(col07_Kommentar)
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
        col00_ZeilenAktion.SizeRatio = 0R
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
        pnl00_ZeilenAktion.Margin = New Padding(0)
        pnl00_ZeilenAktion.Name = "pnl00_ZeilenAktion"
        pnl00_ZeilenAktion.RowCount = 1
        pnl00_ZeilenAktion.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl00_ZeilenAktion.Size = New Size(61, 87)
        pnl00_ZeilenAktion.TabIndex = 14
        ' 
        ' ZeilenSchnellfilter1
        ' 
        ZeilenSchnellfilter1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ZeilenSchnellfilter1.Location = New Point(0, 0)
        ZeilenSchnellfilter1.Margin = New Padding(0)
        ZeilenSchnellfilter1.Name = "ZeilenSchnellfilter1"
        ZeilenSchnellfilter1.SelectedIndex = 0
        ZeilenSchnellfilter1.SelectedValue = -1
        ZeilenSchnellfilter1.Size = New Size(61, 62)
        ZeilenSchnellfilter1.TabIndex = 14
        ' 
        ' col01_Arbeitsbereich
        ' 
        col01_Arbeitsbereich.Controls.Add(pnl01_Arbeitsbereich)
        col01_Arbeitsbereich.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col01_Arbeitsbereich.Height = 87
        col01_Arbeitsbereich.Location = New Point(63, 1)
        col01_Arbeitsbereich.MinWidth = 140
        col01_Arbeitsbereich.Name = "col01_Arbeitsbereich"
        col01_Arbeitsbereich.Size = New Size(169, 87)
        col01_Arbeitsbereich.SizeRatio = 10R
        col01_Arbeitsbereich.TabIndex = 1
        col01_Arbeitsbereich.Text = "Col01_Arbeitsbereich"
        col01_Arbeitsbereich.Width = 169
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
        pnl01_Arbeitsbereich.Size = New Size(169, 87)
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
        col02_Arbeitsumgebung.Location = New Point(234, 1)
        col02_Arbeitsumgebung.MinWidth = 140
        col02_Arbeitsumgebung.Name = "col02_Arbeitsumgebung"
        col02_Arbeitsumgebung.Size = New Size(152, 87)
        col02_Arbeitsumgebung.SizeRatio = 10R
        col02_Arbeitsumgebung.TabIndex = 2
        col02_Arbeitsumgebung.Text = "Col02_Arbeitsumgebung"
        col02_Arbeitsumgebung.Width = 152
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
        pnl02_Arbeitsumgebung.Size = New Size(152, 87)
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
        col03_Teilbereich.Location = New Point(388, 1)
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
        col04_Gefaehrdung.Location = New Point(530, 1)
        col04_Gefaehrdung.MinWidth = 200
        col04_Gefaehrdung.Name = "col04_Gefaehrdung"
        col04_Gefaehrdung.Size = New Size(230, 87)
        col04_Gefaehrdung.SizeRatio = 18.568R
        col04_Gefaehrdung.TabIndex = 4
        col04_Gefaehrdung.Text = "Col04_Gefaehrdung"
        col04_Gefaehrdung.Width = 230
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
        pnl04_Gefaehrdung.Size = New Size(230, 87)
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
        ' col05_Massnahme
        ' 
        col05_Massnahme.Controls.Add(pnl05_Massnahme)
        col05_Massnahme.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col05_Massnahme.Height = 87
        col05_Massnahme.Location = New Point(762, 1)
        col05_Massnahme.MinWidth = 220
        col05_Massnahme.Name = "col05_Massnahme"
        col05_Massnahme.Size = New Size(231, 87)
        col05_Massnahme.SizeRatio = 22.962R
        col05_Massnahme.TabIndex = 7
        col05_Massnahme.Text = "Col05_Massnahme"
        col05_Massnahme.Width = 231
        ' 
        ' pnl05_Massnahme
        ' 
        pnl05_Massnahme.ColumnCount = 1
        pnl05_Massnahme.ColumnStyles.Add(New ColumnStyle())
        pnl05_Massnahme.Controls.Add(Massnahme, 0, 0)
        pnl05_Massnahme.Dock = DockStyle.Fill
        pnl05_Massnahme.Location = New Point(0, 0)
        pnl05_Massnahme.Margin = New Padding(0)
        pnl05_Massnahme.Name = "pnl05_Massnahme"
        pnl05_Massnahme.RowCount = 1
        pnl05_Massnahme.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl05_Massnahme.Size = New Size(231, 87)
        pnl05_Massnahme.TabIndex = 15
        ' 
        ' Massnahme
        ' 
        Massnahme.Dock = DockStyle.Fill
        Massnahme.Location = New Point(0, 0)
        Massnahme.Margin = New Padding(0)
        Massnahme.Name = "Massnahme"
        Massnahme.Size = New Size(231, 90)
        Massnahme.TabIndex = 1
        Massnahme.Text = "Schutzmaßnahmen"
        Massnahme.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col06_Zusatzinfo
        ' 
        col06_Zusatzinfo.Controls.Add(pnl06_Zusatzinfo)
        col06_Zusatzinfo.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        col06_Zusatzinfo.Height = 87
        col06_Zusatzinfo.Location = New Point(995, 1)
        col06_Zusatzinfo.MinWidth = 100
        col06_Zusatzinfo.Name = "col06_Zusatzinfo"
        col06_Zusatzinfo.Size = New Size(300, 87)
        col06_Zusatzinfo.SizeRatio = 38.81R
        col06_Zusatzinfo.TabIndex = 9
        col06_Zusatzinfo.Text = "Col06_Zusatzinfo"
        col06_Zusatzinfo.Width = 300
        ' 
        ' pnl06_Zusatzinfo
        ' 
        pnl06_Zusatzinfo.ColumnCount = 1
        pnl06_Zusatzinfo.ColumnStyles.Add(New ColumnStyle())
        pnl06_Zusatzinfo.Controls.Add(Zusatzinfo, 0, 0)
        pnl06_Zusatzinfo.Dock = DockStyle.Fill
        pnl06_Zusatzinfo.Location = New Point(0, 0)
        pnl06_Zusatzinfo.Margin = New Padding(0)
        pnl06_Zusatzinfo.Name = "pnl06_Zusatzinfo"
        pnl06_Zusatzinfo.RowCount = 1
        pnl06_Zusatzinfo.RowStyles.Add(New RowStyle(SizeType.Absolute, 90F))
        pnl06_Zusatzinfo.Size = New Size(300, 87)
        pnl06_Zusatzinfo.TabIndex = 15
        ' 
        ' Zusatzinfo
        ' 
        Zusatzinfo.Dock = DockStyle.Fill
        Zusatzinfo.Location = New Point(0, 0)
        Zusatzinfo.Margin = New Padding(0)
        Zusatzinfo.Name = "Zusatzinfo"
        Zusatzinfo.Size = New Size(300, 90)
        Zusatzinfo.TabIndex = 1
        Zusatzinfo.Text = "Zusatzinformationen"
        Zusatzinfo.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' col07_Kommentar
        ' 
        col07_Kommentar.Controls.Add(pnl07_Kommentar)
        col07_Kommentar.Height = 87
        col07_Kommentar.Location = New Point(1297, 1)
        col07_Kommentar.MinWidth = 50
        col07_Kommentar.Name = "col07_Kommentar"
        col07_Kommentar.Size = New Size(473, 87)
        col07_Kommentar.SizeRatio = 0R
        col07_Kommentar.TabIndex = 11
        col07_Kommentar.Text = "Col07_Kommentar"
        ' 
        ' pnl07_Kommentar
        ' 
        pnl07_Kommentar.ColumnCount = 1
        pnl07_Kommentar.ColumnStyles.Add(New ColumnStyle())
        pnl07_Kommentar.Controls.Add(Kommentar, 0, 0)
        pnl07_Kommentar.Dock = DockStyle.Fill
        pnl07_Kommentar.Location = New Point(0, 0)
        pnl07_Kommentar.Margin = New Padding(0)
        pnl07_Kommentar.Name = "pnl07_Kommentar"
        pnl07_Kommentar.RowCount = 1
        pnl07_Kommentar.RowStyles.Add(New RowStyle(SizeType.Absolute, 89F))
        pnl07_Kommentar.Size = New Size(473, 87)
        pnl07_Kommentar.TabIndex = 15
        ' 
        ' Kommentar
        ' 
        Kommentar.Dock = DockStyle.Fill
        Kommentar.Location = New Point(0, 0)
        Kommentar.Margin = New Padding(0)
        Kommentar.Name = "Kommentar"
        Kommentar.Size = New Size(473, 89)
        Kommentar.TabIndex = 2
        Kommentar.Text = "Redaktioneller Kommentar"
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
        ' KatalogInhalte
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        Controls.Add(BtnLeerInfo)
        Controls.Add(PnlScrollbarX)
        Controls.Add(PnlScrollbarY)
        DoubleBuffered = True
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Name = "KatalogInhalte"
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
        col05_Massnahme.ResumeLayout(False)
        pnl05_Massnahme.ResumeLayout(False)
        col06_Zusatzinfo.ResumeLayout(False)
        pnl06_Zusatzinfo.ResumeLayout(False)
        col07_Kommentar.ResumeLayout(False)
        pnl07_Kommentar.ResumeLayout(False)
        PnlScrollbarX.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

End Class
