<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichKataloge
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
        Me.ScKatalogeUndInfoUndFilter = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlFilter = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.Filter = New GefBU_ALLEVAN.BereichKatalogeFilter()
        Me.PnlKatalogeUndInfo = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.ScKatalogeUndInfo = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlInfoKataloge = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.RtfInfo = New System.Windows.Forms.RichTextBox()
        Me.PnlKataloge = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.KatalogVersionStammdaten1 = New GefBU_ALLEVAN.KatalogVersionBasisdaten()
        Me.KatalogInhalteZeilen1 = New GefBU_ALLEVAN.KatalogInhalte()
        Me.KatalogListe1 = New GefBU_ALLEVAN.KatalogListe()
        Me.Steuerungsmenu = New GefBU_ALLEVAN.BereichKatalogeSteuerungsmenu()
        Me.MsMenueKataloge = New System.Windows.Forms.MenuStrip()
        Me.MiUebersicht = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Aktualisieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiUebersicht_Import = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Import_Katalogdatei = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiUebersicht_Export = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Export_Pruefen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Export_KommentareAusgeben = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Export_AlleAktive = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Export_Auswahl = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalog = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalog_BasisdatenBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalog_Neu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_BasisBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_InhalteAnzeigen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Inhalt = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Inhalt_NeuKatalog = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Inhalt_NeuLeer = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Inhalt_Bearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Inhalt_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Inhalt_Einfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Inhalt_Loeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Inhalt_VerschiebenHoch = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Inhalt_VerschiebenRunter = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKatalogVersion_Neu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDrucken = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.ScKatalogeUndInfoUndFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScKatalogeUndInfoUndFilter.SuspendLayout()
        Me.PnlFilter.SuspendLayout()
        Me.PnlKatalogeUndInfo.SuspendLayout()
        CType(Me.ScKatalogeUndInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScKatalogeUndInfo.SuspendLayout()
        Me.PnlInfoKataloge.SuspendLayout()
        Me.AllevanPanel1.SuspendLayout()
        Me.PnlKataloge.SuspendLayout()
        Me.MsMenueKataloge.SuspendLayout()
        Me.SuspendLayout()
        '
        'ScKatalogeUndInfoUndFilter
        '
        Me.ScKatalogeUndInfoUndFilter.BackColor = System.Drawing.SystemColors.Window
        Me.ScKatalogeUndInfoUndFilter.CollapsedToolTip = "{0} einblenden"
        Me.ScKatalogeUndInfoUndFilter.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.ScKatalogeUndInfoUndFilter.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.ScKatalogeUndInfoUndFilter.CollapsingToolTip = "{0} ausblenden"
        Me.ScKatalogeUndInfoUndFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScKatalogeUndInfoUndFilter.EnlargeCollapsingHandle = True
        Me.ScKatalogeUndInfoUndFilter.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.ScKatalogeUndInfoUndFilter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScKatalogeUndInfoUndFilter.LineBelowHeader = False
        Me.ScKatalogeUndInfoUndFilter.Location = New System.Drawing.Point(0, 0)
        Me.ScKatalogeUndInfoUndFilter.Name = "ScKatalogeUndInfoUndFilter"
        Me.ScKatalogeUndInfoUndFilter.Panels.Add(Me.PnlFilter)
        Me.ScKatalogeUndInfoUndFilter.Panels.Add(Me.PnlKatalogeUndInfo)
        Me.ScKatalogeUndInfoUndFilter.Size = New System.Drawing.Size(1264, 549)
        Me.ScKatalogeUndInfoUndFilter.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScKatalogeUndInfoUndFilter.SplitterWidth = 2
        Me.ScKatalogeUndInfoUndFilter.TabIndex = 102
        Me.ScKatalogeUndInfoUndFilter.UseParentVisualStyle = False
        '
        'PnlFilter
        '
        Me.PnlFilter.AutoScroll = True
        Me.PnlFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlFilter.Collapsible = True
        Me.PnlFilter.Controls.Add(Me.Filter)
        Me.PnlFilter.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Right
        Me.PnlFilter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlFilter.Height = 549
        Me.PnlFilter.Location = New System.Drawing.Point(1046, 21)
        Me.PnlFilter.MinHeight = 100
        Me.PnlFilter.MinWidth = 219
        Me.PnlFilter.Name = "PnlFilter"
        Me.PnlFilter.Size = New System.Drawing.Size(218, 528)
        Me.PnlFilter.SizeRatio = 18.146
        Me.PnlFilter.TabIndex = 1
        Me.PnlFilter.Text = "Filter"
        Me.PnlFilter.Width = 229
        '
        'Filter
        '
        Me.Filter.AutoScroll = True
        Me.Filter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Filter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Filter.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Filter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Filter.IstGefiltert = False
        Me.Filter.Location = New System.Drawing.Point(0, 0)
        Me.Filter.Margin = New System.Windows.Forms.Padding(0)
        Me.Filter.Name = "Filter"
        Me.Filter.Size = New System.Drawing.Size(218, 528)
        Me.Filter.TabIndex = 0
        '
        'PnlKatalogeUndInfo
        '
        Me.PnlKatalogeUndInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlKatalogeUndInfo.Controls.Add(Me.ScKatalogeUndInfo)
        Me.PnlKatalogeUndInfo.Controls.Add(Me.MsMenueKataloge)
        Me.PnlKatalogeUndInfo.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        Me.PnlKatalogeUndInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlKatalogeUndInfo.Height = 549
        Me.PnlKatalogeUndInfo.Location = New System.Drawing.Point(0, 0)
        Me.PnlKatalogeUndInfo.Name = "PnlKatalogeUndInfo"
        Me.PnlKatalogeUndInfo.Size = New System.Drawing.Size(1033, 549)
        Me.PnlKatalogeUndInfo.TabIndex = 0
        Me.PnlKatalogeUndInfo.Width = 1033
        '
        'ScKatalogeUndInfo
        '
        Me.ScKatalogeUndInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ScKatalogeUndInfo.CollapsedToolTip = "{0} einblenden"
        Me.ScKatalogeUndInfo.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.ScKatalogeUndInfo.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.ScKatalogeUndInfo.CollapsingToolTip = "{0} ausblenden"
        Me.ScKatalogeUndInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScKatalogeUndInfo.EnlargeCollapsingHandle = True
        Me.ScKatalogeUndInfo.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.ScKatalogeUndInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScKatalogeUndInfo.LineBelowHeader = False
        Me.ScKatalogeUndInfo.Location = New System.Drawing.Point(0, 24)
        Me.ScKatalogeUndInfo.Name = "ScKatalogeUndInfo"
        Me.ScKatalogeUndInfo.Panels.Add(Me.PnlInfoKataloge)
        Me.ScKatalogeUndInfo.Panels.Add(Me.PnlKataloge)
        Me.ScKatalogeUndInfo.Size = New System.Drawing.Size(1033, 525)
        Me.ScKatalogeUndInfo.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScKatalogeUndInfo.SplitterWidth = 2
        Me.ScKatalogeUndInfo.TabIndex = 105
        Me.ScKatalogeUndInfo.UseParentVisualStyle = False
        '
        'PnlInfoKataloge
        '
        Me.PnlInfoKataloge.Collapsible = True
        Me.PnlInfoKataloge.Controls.Add(Me.AllevanPanel1)
        Me.PnlInfoKataloge.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Bottom
        Me.PnlInfoKataloge.Height = 107
        Me.PnlInfoKataloge.Location = New System.Drawing.Point(0, 450)
        Me.PnlInfoKataloge.Name = "PnlInfoKataloge"
        Me.PnlInfoKataloge.Size = New System.Drawing.Size(1033, 75)
        Me.PnlInfoKataloge.SizeRatio = 20.459
        Me.PnlInfoKataloge.TabIndex = 1
        Me.PnlInfoKataloge.Text = "Info"
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.AutoScroll = True
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.Controls.Add(Me.RtfInfo)
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Padding = New System.Windows.Forms.Padding(6)
        Me.AllevanPanel1.Size = New System.Drawing.Size(855, 229)
        Me.AllevanPanel1.TabIndex = 105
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
        Me.RtfInfo.Size = New System.Drawing.Size(843, 217)
        Me.RtfInfo.TabIndex = 1
        Me.RtfInfo.Text = "[BereichKataloge]"
        '
        'PnlKataloge
        '
        Me.PnlKataloge.Controls.Add(Me.KatalogVersionStammdaten1)
        Me.PnlKataloge.Controls.Add(Me.KatalogInhalteZeilen1)
        Me.PnlKataloge.Controls.Add(Me.KatalogListe1)
        Me.PnlKataloge.Controls.Add(Me.Steuerungsmenu)
        Me.PnlKataloge.Height = 416
        Me.PnlKataloge.Location = New System.Drawing.Point(0, 21)
        Me.PnlKataloge.Name = "PnlKataloge"
        Me.PnlKataloge.Size = New System.Drawing.Size(1033, 395)
        Me.PnlKataloge.TabIndex = 0
        Me.PnlKataloge.Text = "Kataloge und Katalogversionen"
        '
        'KatalogVersionStammdaten1
        '
        Me.KatalogVersionStammdaten1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.KatalogVersionStammdaten1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KatalogVersionStammdaten1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KatalogVersionStammdaten1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.KatalogVersionStammdaten1.HandleEvents = True
        Me.KatalogVersionStammdaten1.Location = New System.Drawing.Point(0, 50)
        Me.KatalogVersionStammdaten1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.KatalogVersionStammdaten1.Name = "KatalogVersionStammdaten1"
        Me.KatalogVersionStammdaten1.Size = New System.Drawing.Size(1033, 345)
        Me.KatalogVersionStammdaten1.TabIndex = 106
        Me.KatalogVersionStammdaten1.Visible = False
        '
        'KatalogInhalteZeilen1
        '
        Me.KatalogInhalteZeilen1.AlleZeilenAngezeigt = True
        Me.KatalogInhalteZeilen1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.KatalogInhalteZeilen1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KatalogInhalteZeilen1.DoppeltGepuffert = True
        Me.KatalogInhalteZeilen1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KatalogInhalteZeilen1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.KatalogInhalteZeilen1.Location = New System.Drawing.Point(0, 50)
        Me.KatalogInhalteZeilen1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.KatalogInhalteZeilen1.Name = "KatalogInhalteZeilen1"
        Me.KatalogInhalteZeilen1.Size = New System.Drawing.Size(1033, 345)
        Me.KatalogInhalteZeilen1.TabIndex = 105
        Me.KatalogInhalteZeilen1.Zoomfaktor = 1.0!
        Me.KatalogInhalteZeilen1.ZoomfaktorProzent = 100.0!
        '
        'KatalogListe1
        '
        Me.KatalogListe1.AngezeigteKatalogversionen = Nothing
        Me.KatalogListe1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.KatalogListe1.DatenGeaendert = False
        Me.KatalogListe1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KatalogListe1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KatalogListe1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.KatalogListe1.HandleEvents = False
        Me.KatalogListe1.KatalogIdGewaehlt = 0
        Me.KatalogListe1.KatalogVersionIdGewaehlt = 0
        Me.KatalogListe1.Location = New System.Drawing.Point(0, 50)
        Me.KatalogListe1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.KatalogListe1.Name = "KatalogListe1"
        Me.KatalogListe1.Size = New System.Drawing.Size(1033, 345)
        Me.KatalogListe1.TabIndex = 0
        '
        'Steuerungsmenu
        '
        Me.Steuerungsmenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Steuerungsmenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.Steuerungsmenu.FilterAktiv = False
        Me.Steuerungsmenu.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Steuerungsmenu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Steuerungsmenu.Location = New System.Drawing.Point(0, 0)
        Me.Steuerungsmenu.Margin = New System.Windows.Forms.Padding(0)
        Me.Steuerungsmenu.Name = "Steuerungsmenu"
        Me.Steuerungsmenu.Size = New System.Drawing.Size(1033, 50)
        Me.Steuerungsmenu.TabIndex = 104
        '
        'MsMenueKataloge
        '
        Me.MsMenueKataloge.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MsMenueKataloge.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.MsMenueKataloge.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUebersicht, Me.MiKatalog, Me.MiKatalogVersion, Me.MiDrucken})
        Me.MsMenueKataloge.Location = New System.Drawing.Point(0, 0)
        Me.MsMenueKataloge.Name = "MsMenueKataloge"
        Me.MsMenueKataloge.Size = New System.Drawing.Size(1033, 24)
        Me.MsMenueKataloge.TabIndex = 103
        Me.MsMenueKataloge.Text = "MenuStrip1"
        '
        'MiUebersicht
        '
        Me.MiUebersicht.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUebersicht_Aktualisieren, Me.ToolStripSeparator3, Me.MiUebersicht_Import, Me.ToolStripSeparator4, Me.MiUebersicht_Export})
        Me.MiUebersicht.Name = "MiUebersicht"
        Me.MiUebersicht.Size = New System.Drawing.Size(80, 20)
        Me.MiUebersicht.Text = "&Übersicht"
        '
        'MiUebersicht_Aktualisieren
        '
        Me.MiUebersicht_Aktualisieren.Name = "MiUebersicht_Aktualisieren"
        Me.MiUebersicht_Aktualisieren.Size = New System.Drawing.Size(264, 22)
        Me.MiUebersicht_Aktualisieren.Text = "Liste &anzeigen && aktualisieren"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(261, 6)
        '
        'MiUebersicht_Import
        '
        Me.MiUebersicht_Import.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUebersicht_Import_Katalogdatei})
        Me.MiUebersicht_Import.Name = "MiUebersicht_Import"
        Me.MiUebersicht_Import.Size = New System.Drawing.Size(264, 22)
        Me.MiUebersicht_Import.Text = "&Import"
        '
        'MiUebersicht_Import_Katalogdatei
        '
        Me.MiUebersicht_Import_Katalogdatei.Name = "MiUebersicht_Import_Katalogdatei"
        Me.MiUebersicht_Import_Katalogdatei.Size = New System.Drawing.Size(230, 22)
        Me.MiUebersicht_Import_Katalogdatei.Text = "&Katalogdatei importieren"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(261, 6)
        '
        'MiUebersicht_Export
        '
        Me.MiUebersicht_Export.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUebersicht_Export_Pruefen, Me.MiUebersicht_Export_KommentareAusgeben, Me.MiUebersicht_Export_AlleAktive, Me.MiUebersicht_Export_Auswahl})
        Me.MiUebersicht_Export.Name = "MiUebersicht_Export"
        Me.MiUebersicht_Export.Size = New System.Drawing.Size(264, 22)
        Me.MiUebersicht_Export.Text = "&Export"
        '
        'MiUebersicht_Export_Pruefen
        '
        Me.MiUebersicht_Export_Pruefen.Name = "MiUebersicht_Export_Pruefen"
        Me.MiUebersicht_Export_Pruefen.Size = New System.Drawing.Size(337, 22)
        Me.MiUebersicht_Export_Pruefen.Text = "Export-Daten &prüfen"
        '
        'MiUebersicht_Export_KommentareAusgeben
        '
        Me.MiUebersicht_Export_KommentareAusgeben.Name = "MiUebersicht_Export_KommentareAusgeben"
        Me.MiUebersicht_Export_KommentareAusgeben.Size = New System.Drawing.Size(337, 22)
        Me.MiUebersicht_Export_KommentareAusgeben.Text = "Versions-Kommentare ausgeben"
        '
        'MiUebersicht_Export_AlleAktive
        '
        Me.MiUebersicht_Export_AlleAktive.Name = "MiUebersicht_Export_AlleAktive"
        Me.MiUebersicht_Export_AlleAktive.Size = New System.Drawing.Size(291, 22)
        Me.MiUebersicht_Export_AlleAktive.Text = "Alle akti&ven Kataloge exportieren"
        '
        'MiUebersicht_Export_Auswahl
        '
        Me.MiUebersicht_Export_Auswahl.Name = "MiUebersicht_Export_Auswahl"
        Me.MiUebersicht_Export_Auswahl.Size = New System.Drawing.Size(337, 22)
        Me.MiUebersicht_Export_Auswahl.Text = "Aus&gewählten Katalog exportieren"
        '
        'MiKatalog
        '
        Me.MiKatalog.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiKatalog_BasisdatenBearbeiten, Me.MiKatalog_Neu})
        Me.MiKatalog.Name = "MiKatalog"
        Me.MiKatalog.Size = New System.Drawing.Size(68, 20)
        Me.MiKatalog.Text = "&Katalog"
        '
        'MiKatalog_BasisdatenBearbeiten
        '
        Me.MiKatalog_BasisdatenBearbeiten.Name = "MiKatalog_BasisdatenBearbeiten"
        Me.MiKatalog_BasisdatenBearbeiten.Size = New System.Drawing.Size(156, 22)
        Me.MiKatalog_BasisdatenBearbeiten.Text = "&Bearbeiten"
        '
        'MiKatalog_Neu
        '
        Me.MiKatalog_Neu.Name = "MiKatalog_Neu"
        Me.MiKatalog_Neu.Size = New System.Drawing.Size(156, 22)
        Me.MiKatalog_Neu.Text = "&Neu anlegen"
        '
        'MiKatalogVersion
        '
        Me.MiKatalogVersion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiKatalogVersion_BasisBearbeiten, Me.MiKatalogVersion_InhalteAnzeigen, Me.MiKatalogVersion_Inhalt, Me.MiKatalogVersion_Kopieren, Me.MiKatalogVersion_Neu})
        Me.MiKatalogVersion.Name = "MiKatalogVersion"
        Me.MiKatalogVersion.Size = New System.Drawing.Size(114, 20)
        Me.MiKatalogVersion.Text = "Katalog&version"
        '
        'MiKatalogVersion_BasisBearbeiten
        '
        Me.MiKatalogVersion_BasisBearbeiten.Name = "MiKatalogVersion_BasisBearbeiten"
        Me.MiKatalogVersion_BasisBearbeiten.Size = New System.Drawing.Size(179, 22)
        Me.MiKatalogVersion_BasisBearbeiten.Text = "&Bearbeiten"
        '
        'MiKatalogVersion_InhalteAnzeigen
        '
        Me.MiKatalogVersion_InhalteAnzeigen.Name = "MiKatalogVersion_InhalteAnzeigen"
        Me.MiKatalogVersion_InhalteAnzeigen.Size = New System.Drawing.Size(179, 22)
        Me.MiKatalogVersion_InhalteAnzeigen.Text = "Inhalte &anzeigen"
        '
        'MiKatalogVersion_Inhalt
        '
        Me.MiKatalogVersion_Inhalt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiKatalogVersion_Inhalt_NeuKatalog, Me.MiKatalogVersion_Inhalt_NeuLeer, Me.MiKatalogVersion_Inhalt_Bearbeiten, Me.MiKatalogVersion_Inhalt_Kopieren, Me.MiKatalogVersion_Inhalt_Einfuegen, Me.MiKatalogVersion_Inhalt_Loeschen, Me.MiKatalogVersion_Inhalt_VerschiebenHoch, Me.MiKatalogVersion_Inhalt_VerschiebenRunter})
        Me.MiKatalogVersion_Inhalt.Name = "MiKatalogVersion_Inhalt"
        Me.MiKatalogVersion_Inhalt.Size = New System.Drawing.Size(179, 22)
        Me.MiKatalogVersion_Inhalt.Text = "&Inhalt"
        '
        'MiKatalogVersion_Inhalt_NeuKatalog
        '
        Me.MiKatalogVersion_Inhalt_NeuKatalog.Name = "MiKatalogVersion_Inhalt_NeuKatalog"
        Me.MiKatalogVersion_Inhalt_NeuKatalog.Size = New System.Drawing.Size(244, 22)
        Me.MiKatalogVersion_Inhalt_NeuKatalog.Text = "Zeile aus Katalog einfügen"
        '
        'MiKatalogVersion_Inhalt_NeuLeer
        '
        Me.MiKatalogVersion_Inhalt_NeuLeer.Name = "MiKatalogVersion_Inhalt_NeuLeer"
        Me.MiKatalogVersion_Inhalt_NeuLeer.Size = New System.Drawing.Size(244, 22)
        Me.MiKatalogVersion_Inhalt_NeuLeer.Text = "Leere Zeile einfügen"
        '
        'MiKatalogVersion_Inhalt_Bearbeiten
        '
        Me.MiKatalogVersion_Inhalt_Bearbeiten.Name = "MiKatalogVersion_Inhalt_Bearbeiten"
        Me.MiKatalogVersion_Inhalt_Bearbeiten.Size = New System.Drawing.Size(244, 22)
        Me.MiKatalogVersion_Inhalt_Bearbeiten.Text = "Bearbeiten"
        '
        'MiKatalogVersion_Inhalt_Kopieren
        '
        Me.MiKatalogVersion_Inhalt_Kopieren.Name = "MiKatalogVersion_Inhalt_Kopieren"
        Me.MiKatalogVersion_Inhalt_Kopieren.Size = New System.Drawing.Size(244, 22)
        Me.MiKatalogVersion_Inhalt_Kopieren.Text = "Zeile kopieren"
        '
        'MiKatalogVersion_Inhalt_Einfuegen
        '
        Me.MiKatalogVersion_Inhalt_Einfuegen.Name = "MiKatalogVersion_Inhalt_Einfuegen"
        Me.MiKatalogVersion_Inhalt_Einfuegen.Size = New System.Drawing.Size(244, 22)
        Me.MiKatalogVersion_Inhalt_Einfuegen.Text = "Kopierte Zeile einfügen"
        '
        'MiKatalogVersion_Inhalt_Loeschen
        '
        Me.MiKatalogVersion_Inhalt_Loeschen.Name = "MiKatalogVersion_Inhalt_Loeschen"
        Me.MiKatalogVersion_Inhalt_Loeschen.Size = New System.Drawing.Size(244, 22)
        Me.MiKatalogVersion_Inhalt_Loeschen.Text = "Zeile löschen"
        '
        'MiKatalogVersion_Inhalt_VerschiebenHoch
        '
        Me.MiKatalogVersion_Inhalt_VerschiebenHoch.Name = "MiKatalogVersion_Inhalt_VerschiebenHoch"
        Me.MiKatalogVersion_Inhalt_VerschiebenHoch.Size = New System.Drawing.Size(244, 22)
        Me.MiKatalogVersion_Inhalt_VerschiebenHoch.Text = "Nach oben schieben"
        '
        'MiKatalogVersion_Inhalt_VerschiebenRunter
        '
        Me.MiKatalogVersion_Inhalt_VerschiebenRunter.Name = "MiKatalogVersion_Inhalt_VerschiebenRunter"
        Me.MiKatalogVersion_Inhalt_VerschiebenRunter.Size = New System.Drawing.Size(244, 22)
        Me.MiKatalogVersion_Inhalt_VerschiebenRunter.Text = "Nach unten schieben"
        '
        'MiKatalogVersion_Kopieren
        '
        Me.MiKatalogVersion_Kopieren.Name = "MiKatalogVersion_Kopieren"
        Me.MiKatalogVersion_Kopieren.Size = New System.Drawing.Size(179, 22)
        Me.MiKatalogVersion_Kopieren.Text = "&Kopieren"
        '
        'MiKatalogVersion_Neu
        '
        Me.MiKatalogVersion_Neu.Name = "MiKatalogVersion_Neu"
        Me.MiKatalogVersion_Neu.Size = New System.Drawing.Size(179, 22)
        Me.MiKatalogVersion_Neu.Text = "&Neu anlegen"
        '
        'MiDrucken
        '
        Me.MiDrucken.Name = "MiDrucken"
        Me.MiDrucken.Size = New System.Drawing.Size(73, 20)
        Me.MiDrucken.Text = "&Drucken"
        '
        'BereichKataloge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.ScKatalogeUndInfoUndFilter)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "BereichKataloge"
        Me.Size = New System.Drawing.Size(1264, 549)
        CType(Me.ScKatalogeUndInfoUndFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScKatalogeUndInfoUndFilter.ResumeLayout(False)
        Me.PnlFilter.ResumeLayout(False)
        Me.PnlKatalogeUndInfo.ResumeLayout(False)
        Me.PnlKatalogeUndInfo.PerformLayout()
        CType(Me.ScKatalogeUndInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScKatalogeUndInfo.ResumeLayout(False)
        Me.PnlInfoKataloge.ResumeLayout(False)
        Me.AllevanPanel1.ResumeLayout(False)
        Me.PnlKataloge.ResumeLayout(False)
        Me.MsMenueKataloge.ResumeLayout(False)
        Me.MsMenueKataloge.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ScKatalogeUndInfoUndFilter As AllevanC1SplitContainer
    Friend WithEvents PnlKatalogeUndInfo As AllevanC1SplitterPanel
    Friend WithEvents PnlFilter As AllevanC1SplitterPanel
    Friend WithEvents AllevanPanel1 As AllevanPanel
    Friend WithEvents RtfInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents KatalogListe1 As GefBU_ALLEVAN.KatalogListe
    Friend WithEvents MsMenueKataloge As System.Windows.Forms.MenuStrip
    Friend WithEvents MiUebersicht As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiUebersicht_Aktualisieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MiUebersicht_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiUebersicht_Import_Katalogdatei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MiUebersicht_Export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiUebersicht_Export_AlleAktive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiUebersicht_Export_Auswahl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalog_Neu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalog_BasisdatenBearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiDrucken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Neu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_BasisBearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Kopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Inhalt_NeuKatalog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Inhalt_NeuLeer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Inhalt_Bearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Inhalt_Kopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Inhalt_Einfuegen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Inhalt_Loeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Inhalt_VerschiebenHoch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Inhalt_VerschiebenRunter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Steuerungsmenu As BereichKatalogeSteuerungsmenu
    Friend WithEvents ScKatalogeUndInfo As AllevanC1SplitContainer
    Friend WithEvents PnlKataloge As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents PnlInfoKataloge As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Filter As BereichKatalogeFilter
    Friend WithEvents KatalogInhalteZeilen1 As KatalogInhalte
    Friend WithEvents KatalogVersionStammdaten1 As KatalogVersionBasisdaten
    Friend WithEvents MiUebersicht_Export_Pruefen As ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_Inhalt As ToolStripMenuItem
    Friend WithEvents MiKatalogVersion_InhalteAnzeigen As ToolStripMenuItem
    Friend WithEvents MiUebersicht_Export_KommentareAusgeben As ToolStripMenuItem
End Class
