<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichExport
    Inherits Basiselement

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BereichExport))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.C1CommandLink3 = New C1.Win.C1Command.C1CommandLink()
        Me.MsMenueExport = New System.Windows.Forms.MenuStrip()
        Me.MiExportieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiExportieren_OEs = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiExportieren_BUs = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiOrganisationsstruktur_Trenner01 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiOrganisationsstruktur_Trenner02 = New System.Windows.Forms.ToolStripSeparator()
        Me.ScBasis = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlBaum = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.LblHinweisBaum = New System.Windows.Forms.Label()
        Me.TvBaum = New System.Windows.Forms.TreeView()
        Me.PnlExportAnzeigeUndAuswahl = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.ScExportUndInfo = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlExport = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.TabExporte = New System.Windows.Forms.TabControl()
        Me.TabExport_OEs = New System.Windows.Forms.TabPage()
        Me.PnlExportOEAuswahl = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblExportOEAuswahl = New System.Windows.Forms.Label()
        Me.TabExport_BUs = New System.Windows.Forms.TabPage()
        Me.PnlExportBUAuswahl = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnAlleAuswaehlen_BUs = New GefBU_ALLEVAN.AllevanButton()
        Me.DgvDatensatzAuswahl_BUs = New GefBU_ALLEVAN.AllevanDataGridView()
        Me.ColAuswahl = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColBezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColZeileId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColZuordnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSortierung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LblBeurteilungen = New System.Windows.Forms.Label()
        Me.PnlExportOptionen = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnExport = New GefBU_ALLEVAN.AllevanButton()
        Me.GrpOptionenBUs = New System.Windows.Forms.GroupBox()
        Me.ChkOptionBeurteilungenSperren = New System.Windows.Forms.CheckBox()
        Me.ChkOptionBilderDateien = New System.Windows.Forms.CheckBox()
        Me.ChkOptionBilderVerweise = New System.Windows.Forms.CheckBox()
        Me.ChkOptionTermine = New System.Windows.Forms.CheckBox()
        Me.ChkOptionNamen = New System.Windows.Forms.CheckBox()
        Me.PnlExportMenu = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.LblExportAnleitung = New System.Windows.Forms.Label()
        Me.lblDatenschutz = New System.Windows.Forms.Label()
        Me.MsMenueExport.SuspendLayout()
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScBasis.SuspendLayout()
        Me.PnlBaum.SuspendLayout()
        Me.PnlExportAnzeigeUndAuswahl.SuspendLayout()
        CType(Me.ScExportUndInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScExportUndInfo.SuspendLayout()
        Me.PnlExport.SuspendLayout()
        Me.TabExporte.SuspendLayout()
        Me.TabExport_OEs.SuspendLayout()
        Me.PnlExportOEAuswahl.SuspendLayout()
        Me.TabExport_BUs.SuspendLayout()
        Me.PnlExportBUAuswahl.SuspendLayout()
        CType(Me.DgvDatensatzAuswahl_BUs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlExportOptionen.SuspendLayout()
        Me.GrpOptionenBUs.SuspendLayout()
        Me.PnlExportMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1CommandLink3
        '
        '
        'MsMenueExport
        '
        Me.MsMenueExport.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MsMenueExport.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.MsMenueExport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiExportieren})
        Me.MsMenueExport.Location = New System.Drawing.Point(0, 0)
        Me.MsMenueExport.Name = "MsMenueExport"
        Me.MsMenueExport.Size = New System.Drawing.Size(1264, 24)
        Me.MsMenueExport.TabIndex = 0
        Me.MsMenueExport.Text = "MenuStrip1"
        Me.MsMenueExport.Visible = False
        '
        'MiExportieren
        '
        Me.MiExportieren.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiExportieren_OEs, Me.MiExportieren_BUs, Me.MiOrganisationsstruktur_Trenner01, Me.MiOrganisationsstruktur_Trenner02})
        Me.MiExportieren.Name = "MiExportieren"
        Me.MiExportieren.Size = New System.Drawing.Size(92, 20)
        Me.MiExportieren.Text = "&Exportieren"
        '
        'MiExportieren_OEs
        '
        Me.MiExportieren_OEs.Name = "MiExportieren_OEs"
        Me.MiExportieren_OEs.Size = New System.Drawing.Size(222, 22)
        Me.MiExportieren_OEs.Text = "&Organisationseinheiten"
        '
        'MiExportieren_BUs
        '
        Me.MiExportieren_BUs.Name = "MiExportieren_BUs"
        Me.MiExportieren_BUs.Size = New System.Drawing.Size(222, 22)
        Me.MiExportieren_BUs.Text = "&Beurteilungen"
        '
        'MiOrganisationsstruktur_Trenner01
        '
        Me.MiOrganisationsstruktur_Trenner01.Name = "MiOrganisationsstruktur_Trenner01"
        Me.MiOrganisationsstruktur_Trenner01.Size = New System.Drawing.Size(219, 6)
        '
        'MiOrganisationsstruktur_Trenner02
        '
        Me.MiOrganisationsstruktur_Trenner02.Name = "MiOrganisationsstruktur_Trenner02"
        Me.MiOrganisationsstruktur_Trenner02.Size = New System.Drawing.Size(219, 6)
        '
        'ScBasis
        '
        Me.ScBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ScBasis.CollapsedToolTip = "{0} einblenden"
        Me.ScBasis.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.ScBasis.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.ScBasis.CollapsingToolTip = "{0} ausblenden"
        Me.ScBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScBasis.EnlargeCollapsingHandle = True
        Me.ScBasis.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.ScBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScBasis.HeaderHeight = 0
        Me.ScBasis.Location = New System.Drawing.Point(0, 0)
        Me.ScBasis.Name = "ScBasis"
        Me.ScBasis.Panels.Add(Me.PnlBaum)
        Me.ScBasis.Panels.Add(Me.PnlExportAnzeigeUndAuswahl)
        Me.ScBasis.Size = New System.Drawing.Size(1264, 655)
        Me.ScBasis.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScBasis.SplitterWidth = 3
        Me.ScBasis.TabIndex = 0
        Me.ScBasis.UpdateNestedContainers = False
        Me.ScBasis.UseParentVisualStyle = False
        '
        'PnlBaum
        '
        Me.PnlBaum.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBaum.Controls.Add(Me.LblHinweisBaum)
        Me.PnlBaum.Controls.Add(Me.TvBaum)
        Me.PnlBaum.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        Me.PnlBaum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBaum.Height = 655
        Me.PnlBaum.Location = New System.Drawing.Point(0, 0)
        Me.PnlBaum.MinHeight = 43
        Me.PnlBaum.MinWidth = 161
        Me.PnlBaum.Name = "PnlBaum"
        Me.PnlBaum.Size = New System.Drawing.Size(260, 655)
        Me.PnlBaum.SizeRatio = 20.651R
        Me.PnlBaum.TabIndex = 10
        Me.PnlBaum.Text = "Baum"
        Me.PnlBaum.Width = 260
        '
        'LblHinweisBaum
        '
        Me.LblHinweisBaum.BackColor = System.Drawing.SystemColors.Window
        Me.LblHinweisBaum.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.LblHinweisBaum.Location = New System.Drawing.Point(3, 32)
        Me.LblHinweisBaum.Name = "LblHinweisBaum"
        Me.LblHinweisBaum.Size = New System.Drawing.Size(244, 352)
        Me.LblHinweisBaum.TabIndex = 202
        Me.LblHinweisBaum.Text = "Es ist keine" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Organisationsstruktur" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "vorhanden."
        '
        'TvBaum
        '
        Me.TvBaum.AllowDrop = True
        Me.TvBaum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TvBaum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvBaum.Location = New System.Drawing.Point(0, 0)
        Me.TvBaum.Name = "TvBaum"
        Me.TvBaum.Size = New System.Drawing.Size(260, 655)
        Me.TvBaum.TabIndex = 20
        '
        'PnlExportAnzeigeUndAuswahl
        '
        Me.PnlExportAnzeigeUndAuswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlExportAnzeigeUndAuswahl.Controls.Add(Me.ScExportUndInfo)
        Me.PnlExportAnzeigeUndAuswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlExportAnzeigeUndAuswahl.Height = 655
        Me.PnlExportAnzeigeUndAuswahl.Location = New System.Drawing.Point(263, 0)
        Me.PnlExportAnzeigeUndAuswahl.MinHeight = 43
        Me.PnlExportAnzeigeUndAuswahl.MinWidth = 43
        Me.PnlExportAnzeigeUndAuswahl.Name = "PnlExportAnzeigeUndAuswahl"
        Me.PnlExportAnzeigeUndAuswahl.Size = New System.Drawing.Size(1001, 655)
        Me.PnlExportAnzeigeUndAuswahl.SizeRatio = 80.0R
        Me.PnlExportAnzeigeUndAuswahl.TabIndex = 30
        Me.PnlExportAnzeigeUndAuswahl.Text = "Beurteilungen, Hilfe, Filter"
        Me.PnlExportAnzeigeUndAuswahl.Width = 1001
        '
        'ScExportUndInfo
        '
        Me.ScExportUndInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ScExportUndInfo.CollapsedToolTip = "{0} einblenden"
        Me.ScExportUndInfo.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.ScExportUndInfo.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.ScExportUndInfo.CollapsingToolTip = "{0} ausblenden"
        Me.ScExportUndInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScExportUndInfo.EnlargeCollapsingHandle = True
        Me.ScExportUndInfo.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.ScExportUndInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScExportUndInfo.Location = New System.Drawing.Point(0, 0)
        Me.ScExportUndInfo.Name = "ScExportUndInfo"
        Me.ScExportUndInfo.Panels.Add(Me.PnlExport)
        Me.ScExportUndInfo.Size = New System.Drawing.Size(1001, 655)
        Me.ScExportUndInfo.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScExportUndInfo.SplitterWidth = 3
        Me.ScExportUndInfo.TabIndex = 61
        Me.ScExportUndInfo.UpdateNestedContainers = False
        Me.ScExportUndInfo.UseParentVisualStyle = False
        '
        'PnlExport
        '
        Me.PnlExport.AutoScroll = True
        Me.PnlExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlExport.Collapsible = True
        Me.PnlExport.Controls.Add(Me.TabExporte)
        Me.PnlExport.Controls.Add(Me.PnlExportOptionen)
        Me.PnlExport.Controls.Add(Me.PnlExportMenu)
        Me.PnlExport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlExport.Height = 655
        Me.PnlExport.Location = New System.Drawing.Point(0, 0)
        Me.PnlExport.Name = "PnlExport"
        Me.PnlExport.Size = New System.Drawing.Size(1001, 655)
        Me.PnlExport.SizeRatio = 25.0R
        Me.PnlExport.TabIndex = 251
        '
        'TabExporte
        '
        Me.TabExporte.Controls.Add(Me.TabExport_OEs)
        Me.TabExporte.Controls.Add(Me.TabExport_BUs)
        Me.TabExporte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabExporte.Location = New System.Drawing.Point(0, 130)
        Me.TabExporte.Name = "TabExporte"
        Me.TabExporte.SelectedIndex = 0
        Me.TabExporte.Size = New System.Drawing.Size(1001, 345)
        Me.TabExporte.TabIndex = 6
        '
        'TabExport_OEs
        '
        Me.TabExport_OEs.Controls.Add(Me.PnlExportOEAuswahl)
        Me.TabExport_OEs.Location = New System.Drawing.Point(4, 25)
        Me.TabExport_OEs.Name = "TabExport_OEs"
        Me.TabExport_OEs.Padding = New System.Windows.Forms.Padding(3)
        Me.TabExport_OEs.Size = New System.Drawing.Size(993, 316)
        Me.TabExport_OEs.TabIndex = 0
        Me.TabExport_OEs.Text = "Organisationseinheiten exportieren"
        Me.TabExport_OEs.UseVisualStyleBackColor = True
        '
        'PnlExportOEAuswahl
        '
        Me.PnlExportOEAuswahl.AutoScroll = True
        Me.PnlExportOEAuswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlExportOEAuswahl.Controls.Add(Me.LblExportOEAuswahl)
        Me.PnlExportOEAuswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlExportOEAuswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlExportOEAuswahl.Location = New System.Drawing.Point(3, 3)
        Me.PnlExportOEAuswahl.MausradGesperrt = False
        Me.PnlExportOEAuswahl.Name = "PnlExportOEAuswahl"
        Me.PnlExportOEAuswahl.Size = New System.Drawing.Size(987, 310)
        Me.PnlExportOEAuswahl.TabIndex = 3
        '
        'LblExportOEAuswahl
        '
        Me.LblExportOEAuswahl.AutoSize = True
        Me.LblExportOEAuswahl.Location = New System.Drawing.Point(12, 15)
        Me.LblExportOEAuswahl.Name = "LblExportOEAuswahl"
        Me.LblExportOEAuswahl.Size = New System.Drawing.Size(483, 64)
        Me.LblExportOEAuswahl.TabIndex = 3
        Me.LblExportOEAuswahl.Text = resources.GetString("LblExportOEAuswahl.Text")
        '
        'TabExport_BUs
        '
        Me.TabExport_BUs.Controls.Add(Me.PnlExportBUAuswahl)
        Me.TabExport_BUs.Location = New System.Drawing.Point(4, 25)
        Me.TabExport_BUs.Name = "TabExport_BUs"
        Me.TabExport_BUs.Padding = New System.Windows.Forms.Padding(3)
        Me.TabExport_BUs.Size = New System.Drawing.Size(993, 316)
        Me.TabExport_BUs.TabIndex = 1
        Me.TabExport_BUs.Text = "Beurteilungen exportieren"
        Me.TabExport_BUs.UseVisualStyleBackColor = True
        '
        'PnlExportBUAuswahl
        '
        Me.PnlExportBUAuswahl.AutoScroll = True
        Me.PnlExportBUAuswahl.AutoScrollMinSize = New System.Drawing.Size(987, 214)
        Me.PnlExportBUAuswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlExportBUAuswahl.Controls.Add(Me.BtnAlleAuswaehlen_BUs)
        Me.PnlExportBUAuswahl.Controls.Add(Me.DgvDatensatzAuswahl_BUs)
        Me.PnlExportBUAuswahl.Controls.Add(Me.LblBeurteilungen)
        Me.PnlExportBUAuswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlExportBUAuswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlExportBUAuswahl.Location = New System.Drawing.Point(3, 3)
        Me.PnlExportBUAuswahl.MausradGesperrt = False
        Me.PnlExportBUAuswahl.Name = "PnlExportBUAuswahl"
        Me.PnlExportBUAuswahl.Size = New System.Drawing.Size(987, 310)
        Me.PnlExportBUAuswahl.TabIndex = 1
        '
        'BtnAlleAuswaehlen_BUs
        '
        Me.BtnAlleAuswaehlen_BUs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAlleAuswaehlen_BUs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAlleAuswaehlen_BUs.Location = New System.Drawing.Point(14, 269)
        Me.BtnAlleAuswaehlen_BUs.Name = "BtnAlleAuswaehlen_BUs"
        Me.BtnAlleAuswaehlen_BUs.Size = New System.Drawing.Size(235, 27)
        Me.BtnAlleAuswaehlen_BUs.TabIndex = 5
        Me.BtnAlleAuswaehlen_BUs.Text = "Alle Beurteilungen auswählen"
        Me.BtnAlleAuswaehlen_BUs.UseVisualStyleBackColor = True
        '
        'DgvDatensatzAuswahl_BUs
        '
        Me.DgvDatensatzAuswahl_BUs.AllowMultiRowDrag = False
        Me.DgvDatensatzAuswahl_BUs.AllowUserToAddRows = False
        Me.DgvDatensatzAuswahl_BUs.AllowUserToDeleteRows = False
        Me.DgvDatensatzAuswahl_BUs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvDatensatzAuswahl_BUs.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DgvDatensatzAuswahl_BUs.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DgvDatensatzAuswahl_BUs.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvDatensatzAuswahl_BUs.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DgvDatensatzAuswahl_BUs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvDatensatzAuswahl_BUs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColAuswahl, Me.ColBezeichnung, Me.ColZeileId, Me.ColZuordnung, Me.ColSortierung})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 10.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvDatensatzAuswahl_BUs.DefaultCellStyle = DataGridViewCellStyle3
        Me.DgvDatensatzAuswahl_BUs.Location = New System.Drawing.Point(14, 47)
        Me.DgvDatensatzAuswahl_BUs.MinimumSize = New System.Drawing.Size(836, 109)
        Me.DgvDatensatzAuswahl_BUs.MultiSelect = False
        Me.DgvDatensatzAuswahl_BUs.Name = "DgvDatensatzAuswahl_BUs"
        Me.DgvDatensatzAuswahl_BUs.RowHeadersVisible = False
        Me.DgvDatensatzAuswahl_BUs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvDatensatzAuswahl_BUs.Size = New System.Drawing.Size(887, 216)
        Me.DgvDatensatzAuswahl_BUs.StandardTab = True
        Me.DgvDatensatzAuswahl_BUs.TabIndex = 4
        '
        'ColAuswahl
        '
        Me.ColAuswahl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColAuswahl.HeaderText = "Auswahl"
        Me.ColAuswahl.MinimumWidth = 70
        Me.ColAuswahl.Name = "ColAuswahl"
        Me.ColAuswahl.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColAuswahl.Width = 70
        '
        'ColBezeichnung
        '
        Me.ColBezeichnung.DataPropertyName = "Bezeichnung"
        Me.ColBezeichnung.HeaderText = "Bezeichnung"
        Me.ColBezeichnung.Name = "ColBezeichnung"
        Me.ColBezeichnung.ReadOnly = True
        Me.ColBezeichnung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColZeileId
        '
        Me.ColZeileId.DataPropertyName = "ZeileId"
        Me.ColZeileId.HeaderText = "ZeileId"
        Me.ColZeileId.Name = "ColZeileId"
        Me.ColZeileId.ReadOnly = True
        Me.ColZeileId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColZeileId.Visible = False
        '
        'ColZuordnung
        '
        Me.ColZuordnung.DataPropertyName = "Brotkrumen"
        Me.ColZuordnung.HeaderText = "Organisationseinheit"
        Me.ColZuordnung.Name = "ColZuordnung"
        Me.ColZuordnung.ReadOnly = True
        Me.ColZuordnung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColSortierung
        '
        Me.ColSortierung.DataPropertyName = "Sortierreihenfolge"
        Me.ColSortierung.HeaderText = "Sortierung"
        Me.ColSortierung.Name = "ColSortierung"
        Me.ColSortierung.ReadOnly = True
        Me.ColSortierung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColSortierung.Visible = False
        '
        'LblBeurteilungen
        '
        Me.LblBeurteilungen.AutoSize = True
        Me.LblBeurteilungen.Location = New System.Drawing.Point(15, 12)
        Me.LblBeurteilungen.Name = "LblBeurteilungen"
        Me.LblBeurteilungen.Size = New System.Drawing.Size(698, 32)
        Me.LblBeurteilungen.TabIndex = 3
        Me.LblBeurteilungen.Text = "Hier werden die Beurteilungen der gewählten Organisationseinheit (sowie der ihr un" &
    "tergeordneten) angezeigt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wählen Sie, welche Beurteilungen Sie expo" &
    "rtieren möchten:"
        '
        'PnlExportOptionen
        '
        Me.PnlExportOptionen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlExportOptionen.Controls.Add(Me.lblDatenschutz)
        Me.PnlExportOptionen.Controls.Add(Me.BtnExport)
        Me.PnlExportOptionen.Controls.Add(Me.GrpOptionenBUs)
        Me.PnlExportOptionen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlExportOptionen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlExportOptionen.Location = New System.Drawing.Point(0, 475)
        Me.PnlExportOptionen.MausradGesperrt = False
        Me.PnlExportOptionen.Name = "PnlExportOptionen"
        Me.PnlExportOptionen.Size = New System.Drawing.Size(1001, 180)
        Me.PnlExportOptionen.TabIndex = 4
        '
        'BtnExport
        '
        Me.BtnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnExport.Location = New System.Drawing.Point(18, 21)
        Me.BtnExport.Name = "BtnExport"
        Me.BtnExport.Size = New System.Drawing.Size(400, 27)
        Me.BtnExport.TabIndex = 2
        Me.BtnExport.Text = "Nur Beurteilungen exportieren"
        Me.BtnExport.UseVisualStyleBackColor = True
        '
        'GrpOptionenBUs
        '
        Me.GrpOptionenBUs.Controls.Add(Me.ChkOptionBeurteilungenSperren)
        Me.GrpOptionenBUs.Controls.Add(Me.ChkOptionBilderDateien)
        Me.GrpOptionenBUs.Controls.Add(Me.ChkOptionBilderVerweise)
        Me.GrpOptionenBUs.Controls.Add(Me.ChkOptionTermine)
        Me.GrpOptionenBUs.Controls.Add(Me.ChkOptionNamen)
        Me.GrpOptionenBUs.Location = New System.Drawing.Point(427, 6)
        Me.GrpOptionenBUs.Name = "GrpOptionenBUs"
        Me.GrpOptionenBUs.Size = New System.Drawing.Size(481, 171)
        Me.GrpOptionenBUs.TabIndex = 6
        Me.GrpOptionenBUs.TabStop = False
        Me.GrpOptionenBUs.Text = "Optionen"
        '
        'ChkOptionBeurteilungenSperren
        '
        Me.ChkOptionBeurteilungenSperren.AutoSize = True
        Me.ChkOptionBeurteilungenSperren.Location = New System.Drawing.Point(13, 145)
        Me.ChkOptionBeurteilungenSperren.Name = "ChkOptionBeurteilungenSperren"
        Me.ChkOptionBeurteilungenSperren.Size = New System.Drawing.Size(449, 20)
        Me.ChkOptionBeurteilungenSperren.TabIndex = 9
        Me.ChkOptionBeurteilungenSperren.Text = "Gewählte Beurteilungen, falls möglich, auf aktuellen Nutzer sperren"
        Me.ChkOptionBeurteilungenSperren.UseVisualStyleBackColor = True
        '
        'ChkOptionBilderDateien
        '
        Me.ChkOptionBilderDateien.AutoSize = True
        Me.ChkOptionBilderDateien.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChkOptionBilderDateien.Location = New System.Drawing.Point(13, 100)
        Me.ChkOptionBilderDateien.Name = "ChkOptionBilderDateien"
        Me.ChkOptionBilderDateien.Size = New System.Drawing.Size(442, 36)
        Me.ChkOptionBilderDateien.TabIndex = 8
        Me.ChkOptionBilderDateien.Text = "Bilder und Dokumente: Dateien mit in Export geben" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Achtung: Kann lange dauern," &
    " resultierende Datei evtl. sehr groß)"
        Me.ChkOptionBilderDateien.UseVisualStyleBackColor = True
        '
        'ChkOptionBilderVerweise
        '
        Me.ChkOptionBilderVerweise.AutoSize = True
        Me.ChkOptionBilderVerweise.Location = New System.Drawing.Point(13, 74)
        Me.ChkOptionBilderVerweise.Name = "ChkOptionBilderVerweise"
        Me.ChkOptionBilderVerweise.Size = New System.Drawing.Size(306, 20)
        Me.ChkOptionBilderVerweise.TabIndex = 7
        Me.ChkOptionBilderVerweise.Text = "Bilder und Dokumente: Verweise exportieren"
        Me.ChkOptionBilderVerweise.UseVisualStyleBackColor = True
        '
        'ChkOptionTermine
        '
        Me.ChkOptionTermine.AutoSize = True
        Me.ChkOptionTermine.Location = New System.Drawing.Point(13, 22)
        Me.ChkOptionTermine.Name = "ChkOptionTermine"
        Me.ChkOptionTermine.Size = New System.Drawing.Size(463, 20)
        Me.ChkOptionTermine.TabIndex = 6
        Me.ChkOptionTermine.Text = "Termine sowie Details zu Maßnahmen und Wirksamkeiten exportieren"
        Me.ChkOptionTermine.UseVisualStyleBackColor = True
        '
        'ChkOptionNamen
        '
        Me.ChkOptionNamen.AutoSize = True
        Me.ChkOptionNamen.Location = New System.Drawing.Point(13, 48)
        Me.ChkOptionNamen.Name = "ChkOptionNamen"
        Me.ChkOptionNamen.Size = New System.Drawing.Size(391, 20)
        Me.ChkOptionNamen.TabIndex = 5
        Me.ChkOptionNamen.Text = "Namen und andere personenbezogene Daten exportieren"
        Me.ChkOptionNamen.UseVisualStyleBackColor = True
        '
        'PnlExportMenu
        '
        Me.PnlExportMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlExportMenu.Controls.Add(Me.LblUeberschrift)
        Me.PnlExportMenu.Controls.Add(Me.LblExportAnleitung)
        Me.PnlExportMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlExportMenu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlExportMenu.Location = New System.Drawing.Point(0, 0)
        Me.PnlExportMenu.MausradGesperrt = False
        Me.PnlExportMenu.Name = "PnlExportMenu"
        Me.PnlExportMenu.Size = New System.Drawing.Size(1001, 130)
        Me.PnlExportMenu.TabIndex = 0
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblUeberschrift.Location = New System.Drawing.Point(15, 14)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.Size = New System.Drawing.Size(54, 16)
        Me.LblUeberschrift.TabIndex = 3
        Me.LblUeberschrift.Text = "Export"
        '
        'LblExportAnleitung
        '
        Me.LblExportAnleitung.AutoSize = True
        Me.LblExportAnleitung.Location = New System.Drawing.Point(15, 48)
        Me.LblExportAnleitung.Name = "LblExportAnleitung"
        Me.LblExportAnleitung.Size = New System.Drawing.Size(595, 64)
        Me.LblExportAnleitung.TabIndex = 0
        Me.LblExportAnleitung.Text = resources.GetString("LblExportAnleitung.Text")
        '
        'lblDatenschutz
        '
        Me.lblDatenschutz.Location = New System.Drawing.Point(18, 106)
        Me.lblDatenschutz.Name = "lblDatenschutz"
        Me.lblDatenschutz.Size = New System.Drawing.Size(400, 65)
        Me.lblDatenschutz.TabIndex = 7
        Me.lblDatenschutz.Text = "Bitte bedenken Sie beim Export Ihrer Daten auch den Datenschutz. Setzen Sie nur di" &
    "e Optionen, die für den Zweck des Exports nötig sind."
        '
        'BereichExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.ScBasis)
        Me.Controls.Add(Me.MsMenueExport)
        Me.DoubleBuffered = True
        Me.Name = "BereichExport"
        Me.Size = New System.Drawing.Size(1264, 655)
        Me.MsMenueExport.ResumeLayout(False)
        Me.MsMenueExport.PerformLayout()
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScBasis.ResumeLayout(False)
        Me.PnlBaum.ResumeLayout(False)
        Me.PnlExportAnzeigeUndAuswahl.ResumeLayout(False)
        CType(Me.ScExportUndInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScExportUndInfo.ResumeLayout(False)
        Me.PnlExport.ResumeLayout(False)
        Me.TabExporte.ResumeLayout(False)
        Me.TabExport_OEs.ResumeLayout(False)
        Me.PnlExportOEAuswahl.ResumeLayout(False)
        Me.PnlExportOEAuswahl.PerformLayout()
        Me.TabExport_BUs.ResumeLayout(False)
        Me.PnlExportBUAuswahl.ResumeLayout(False)
        Me.PnlExportBUAuswahl.PerformLayout()
        CType(Me.DgvDatensatzAuswahl_BUs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlExportOptionen.ResumeLayout(False)
        Me.GrpOptionenBUs.ResumeLayout(False)
        Me.GrpOptionenBUs.PerformLayout()
        Me.PnlExportMenu.ResumeLayout(False)
        Me.PnlExportMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ScBasis As AllevanC1SplitContainer
    Friend WithEvents PnlBaum As AllevanC1SplitterPanel
    Friend WithEvents PnlExportAnzeigeUndAuswahl As AllevanC1SplitterPanel
    Friend WithEvents TvBaum As TreeView
    Friend WithEvents MsMenueExport As MenuStrip
    Friend WithEvents MiExportieren As ToolStripMenuItem
    Friend WithEvents MiExportieren_OEs As ToolStripMenuItem
    Friend WithEvents MiExportieren_BUs As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_Trenner01 As ToolStripSeparator
    Friend WithEvents MiOrganisationsstruktur_Trenner02 As ToolStripSeparator
    Private WithEvents C1CommandLink3 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents ScExportUndInfo As AllevanC1SplitContainer
    Friend WithEvents PnlExport As AllevanC1SplitterPanel
    Friend WithEvents LblHinweisBaum As Label
    Friend WithEvents PnlExportBUAuswahl As AllevanPanel
    Friend WithEvents PnlExportMenu As AllevanPanel
    Friend WithEvents LblExportAnleitung As Label
    Friend WithEvents BtnExport As AllevanButton
    Friend WithEvents DgvDatensatzAuswahl_BUs As AllevanDataGridView
    Friend WithEvents ColAuswahl As DataGridViewCheckBoxColumn
    Friend WithEvents ColBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColZeileId As DataGridViewTextBoxColumn
    Friend WithEvents ColZuordnung As DataGridViewTextBoxColumn
    Friend WithEvents ColSortierung As DataGridViewTextBoxColumn
    Friend WithEvents LblBeurteilungen As Label
    Friend WithEvents BtnAlleAuswaehlen_BUs As AllevanButton
    Friend WithEvents TabExporte As TabControl
    Friend WithEvents TabExport_OEs As TabPage
    Friend WithEvents TabExport_BUs As TabPage
    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents PnlExportOEAuswahl As AllevanPanel
    Friend WithEvents LblExportOEAuswahl As Label
    Friend WithEvents GrpOptionenBUs As GroupBox
    Friend WithEvents ChkOptionNamen As CheckBox
    Friend WithEvents PnlExportOptionen As AllevanPanel
    Friend WithEvents ChkOptionTermine As CheckBox
    Friend WithEvents ChkOptionBilderVerweise As CheckBox
    Friend WithEvents ChkOptionBilderDateien As CheckBox
    Friend WithEvents ChkOptionBeurteilungenSperren As CheckBox
    Friend WithEvents lblDatenschutz As Label
End Class
