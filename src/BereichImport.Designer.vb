<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichImport
    Inherits Basiselement

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(BereichImport))
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle
        Dim PathInfo1 As PathInfo = New PathInfo
        C1CommandLink3 = New C1.Win.C1Command.C1CommandLink
        ScBasis = New AllevanC1SplitContainer
        PnlBaum = New AllevanC1SplitterPanel
        LblHinweisBaum = New Label
        TvBaum = New TreeView
        PnlImportAnzeigeUndAuswahl = New AllevanC1SplitterPanel
        TabCollectionImportOptionen = New TabControl
        TabImportOEs = New TabPage
        PnlImportOEs = New AllevanPanel(components)
        LblImport_OEunternehmen = New Label
        LblImport_OEstruktur = New Label
        LblImport_OEeinzeln = New Label
        BtnImport_OEeinzeln = New AllevanButton
        BtnImport_OEstruktur = New AllevanButton
        TvBaumImportquelle = New TreeView
        BtnImport_OEunternehmen = New AllevanButton
        LblImport_OEs = New Label
        TabImportBUs = New TabPage
        PnlImportBUs = New AllevanPanel(components)
        GrpOptionenBUs = New GroupBox
        ChkOptionPersonalAbgleichen = New CheckBox
        BtnImport_BUs = New AllevanButton
        BtnAlleAuswaehlen_BUs = New AllevanButton
        DgvDatensatzAuswahl = New AllevanDataGridView
        ColAuswahl = New DataGridViewCheckBoxColumn
        ColBezeichnung = New DataGridViewTextBoxColumn
        ColZeileId = New DataGridViewTextBoxColumn
        ColZuordnung = New DataGridViewTextBoxColumn
        ColSortierung = New DataGridViewTextBoxColumn
        LblImport_BUs = New Label
        PnlImportMenu = New AllevanPanel(components)
        LblUeberschrift = New Label
        ImportDateiAuswahl = New AllevanDateiAuswahl
        LblImportAnleitung = New Label
        LblBeurteilungen = New Label
        MsMenueImport = New MenuStrip
        MiImportieren = New ToolStripMenuItem
        MiImportieren_OEs = New ToolStripMenuItem
        MiImportieren_BUs = New ToolStripMenuItem
        CType(ScBasis, ComponentModel.ISupportInitialize).BeginInit()
        ScBasis.SuspendLayout()
        PnlBaum.SuspendLayout()
        PnlImportAnzeigeUndAuswahl.SuspendLayout()
        TabCollectionImportOptionen.SuspendLayout()
        TabImportOEs.SuspendLayout()
        PnlImportOEs.SuspendLayout()
        TabImportBUs.SuspendLayout()
        PnlImportBUs.SuspendLayout()
        GrpOptionenBUs.SuspendLayout()
        CType(DgvDatensatzAuswahl, ComponentModel.ISupportInitialize).BeginInit()
        PnlImportMenu.SuspendLayout()
        MsMenueImport.SuspendLayout()
        SuspendLayout()
        '
        'ScBasis
        '
        ScBasis.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        ScBasis.CollapsedToolTip = "{0} einblenden"
        ScBasis.CollapsingAreaColor = SystemColors.Window
        ScBasis.CollapsingCueColor = SystemColors.MenuText
        ScBasis.CollapsingToolTip = "{0} ausblenden"
        ScBasis.Dock = DockStyle.Fill
        ScBasis.EnlargeCollapsingHandle = True
        ScBasis.FixedLineColor = SystemColors.ControlText
        ScBasis.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        ScBasis.HeaderHeight = 0
        ScBasis.Location = New Point(0, 0)
        ScBasis.Name = "ScBasis"
        ScBasis.Panels.Add(PnlBaum)
        ScBasis.Panels.Add(PnlImportAnzeigeUndAuswahl)
        ScBasis.Size = New Size(1264, 655)
        ScBasis.SplitterColor = SystemColors.ScrollBar
        ScBasis.SplitterWidth = 3
        ScBasis.TabIndex = 0
        ScBasis.UpdateNestedContainers = False
        ScBasis.UseParentVisualStyle = False
        '
        'PnlBaum
        '
        PnlBaum.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlBaum.Controls.Add(LblHinweisBaum)
        PnlBaum.Controls.Add(TvBaum)
        PnlBaum.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        PnlBaum.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlBaum.Height = 655
        PnlBaum.Location = New Point(0, 0)
        PnlBaum.MinHeight = 43
        PnlBaum.MinWidth = 161
        PnlBaum.Name = "PnlBaum"
        PnlBaum.Size = New Size(260, 655)
        PnlBaum.SizeRatio = 20.651R
        PnlBaum.TabIndex = 10
        PnlBaum.Text = "Baum"
        PnlBaum.Width = 260
        '
        'LblHinweisBaum
        '
        LblHinweisBaum.BackColor = SystemColors.Window
        LblHinweisBaum.Font = New Font("Arial", 10.0!, FontStyle.Italic)
        LblHinweisBaum.Location = New Point(3, 32)
        LblHinweisBaum.Name = "LblHinweisBaum"
        LblHinweisBaum.Size = New Size(244, 352)
        LblHinweisBaum.TabIndex = 202
        LblHinweisBaum.Text = "Es ist keine" & vbCrLf & "Organisationsstruktur" & vbCrLf & "vorhanden."
        '
        'TvBaum
        '
        TvBaum.BorderStyle = BorderStyle.FixedSingle
        TvBaum.Dock = DockStyle.Fill
        TvBaum.Location = New Point(0, 0)
        TvBaum.Name = "TvBaum"
        TvBaum.Size = New Size(260, 655)
        TvBaum.TabIndex = 20
        '
        'PnlImportAnzeigeUndAuswahl
        '
        PnlImportAnzeigeUndAuswahl.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlImportAnzeigeUndAuswahl.Controls.Add(TabCollectionImportOptionen)
        PnlImportAnzeigeUndAuswahl.Controls.Add(PnlImportMenu)
        PnlImportAnzeigeUndAuswahl.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlImportAnzeigeUndAuswahl.Height = 655
        PnlImportAnzeigeUndAuswahl.Location = New Point(263, 0)
        PnlImportAnzeigeUndAuswahl.MinHeight = 43
        PnlImportAnzeigeUndAuswahl.MinWidth = 43
        PnlImportAnzeigeUndAuswahl.Name = "PnlImportAnzeigeUndAuswahl"
        PnlImportAnzeigeUndAuswahl.Size = New Size(1001, 655)
        PnlImportAnzeigeUndAuswahl.SizeRatio = 80.0R
        PnlImportAnzeigeUndAuswahl.TabIndex = 30
        PnlImportAnzeigeUndAuswahl.Text = "Beurteilungen, Hilfe, Filter"
        PnlImportAnzeigeUndAuswahl.Width = 1001
        '
        'TabCollectionImportOptionen
        '
        TabCollectionImportOptionen.Controls.Add(TabImportOEs)
        TabCollectionImportOptionen.Controls.Add(TabImportBUs)
        TabCollectionImportOptionen.Dock = DockStyle.Fill
        TabCollectionImportOptionen.Location = New Point(0, 150)
        TabCollectionImportOptionen.Name = "TabCollectionImportOptionen"
        TabCollectionImportOptionen.SelectedIndex = 0
        TabCollectionImportOptionen.Size = New Size(1001, 505)
        TabCollectionImportOptionen.TabIndex = 2
        '
        'TabImportOEs
        '
        TabImportOEs.Controls.Add(PnlImportOEs)
        TabImportOEs.Location = New Point(4, 25)
        TabImportOEs.Name = "TabImportOEs"
        TabImportOEs.Padding = New Padding(3)
        TabImportOEs.Size = New Size(993, 476)
        TabImportOEs.TabIndex = 1
        TabImportOEs.Text = "Organisationseinheiten importieren"
        TabImportOEs.UseVisualStyleBackColor = True
        '
        'PnlImportOEs
        '
        PnlImportOEs.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        PnlImportOEs.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        PnlImportOEs.Controls.Add(LblImport_OEunternehmen)
        PnlImportOEs.Controls.Add(LblImport_OEstruktur)
        PnlImportOEs.Controls.Add(LblImport_OEeinzeln)
        PnlImportOEs.Controls.Add(BtnImport_OEeinzeln)
        PnlImportOEs.Controls.Add(BtnImport_OEstruktur)
        PnlImportOEs.Controls.Add(TvBaumImportquelle)
        PnlImportOEs.Controls.Add(BtnImport_OEunternehmen)
        PnlImportOEs.Controls.Add(LblImport_OEs)
        PnlImportOEs.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlImportOEs.Location = New Point(3, 3)
        PnlImportOEs.MausradGesperrt = False
        PnlImportOEs.Name = "PnlImportOEs"
        PnlImportOEs.Size = New Size(987, 470)
        PnlImportOEs.TabIndex = 2
        '
        'LblImport_OEunternehmen
        '
        LblImport_OEunternehmen.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LblImport_OEunternehmen.AutoSize = True
        LblImport_OEunternehmen.ForeColor = Color.Red
        LblImport_OEunternehmen.Location = New Point(541, 303)
        LblImport_OEunternehmen.Name = "LblImport_OEunternehmen"
        LblImport_OEunternehmen.Size = New Size(178, 16)
        LblImport_OEunternehmen.TabIndex = 8
        LblImport_OEunternehmen.Text = "LblImport_OEunternehmen"
        '
        'LblImport_OEstruktur
        '
        LblImport_OEstruktur.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LblImport_OEstruktur.AutoSize = True
        LblImport_OEstruktur.ForeColor = Color.Red
        LblImport_OEstruktur.Location = New Point(541, 209)
        LblImport_OEstruktur.Name = "LblImport_OEstruktur"
        LblImport_OEstruktur.Size = New Size(142, 16)
        LblImport_OEstruktur.TabIndex = 7
        LblImport_OEstruktur.Text = "LblImport_OEstruktur"
        '
        'LblImport_OEeinzeln
        '
        LblImport_OEeinzeln.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LblImport_OEeinzeln.AutoSize = True
        LblImport_OEeinzeln.ForeColor = Color.Red
        LblImport_OEeinzeln.Location = New Point(541, 127)
        LblImport_OEeinzeln.Name = "LblImport_OEeinzeln"
        LblImport_OEeinzeln.Size = New Size(138, 16)
        LblImport_OEeinzeln.TabIndex = 6
        LblImport_OEeinzeln.Text = "LblImport_OEeinzeln"
        '
        'BtnImport_OEeinzeln
        '
        BtnImport_OEeinzeln.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnImport_OEeinzeln.Cursor = Cursors.Hand
        BtnImport_OEeinzeln.Location = New Point(535, 97)
        BtnImport_OEeinzeln.Name = "BtnImport_OEeinzeln"
        BtnImport_OEeinzeln.Size = New Size(282, 27)
        BtnImport_OEeinzeln.TabIndex = 3
        BtnImport_OEeinzeln.Text = "Einzelne OE importieren"
        BtnImport_OEeinzeln.UseVisualStyleBackColor = True
        '
        'BtnImport_OEstruktur
        '
        BtnImport_OEstruktur.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnImport_OEstruktur.Cursor = Cursors.Hand
        BtnImport_OEstruktur.Location = New Point(535, 179)
        BtnImport_OEstruktur.Name = "BtnImport_OEstruktur"
        BtnImport_OEstruktur.Size = New Size(282, 27)
        BtnImport_OEstruktur.TabIndex = 4
        BtnImport_OEstruktur.Text = "OE mit Untergeordneten importieren"
        BtnImport_OEstruktur.UseVisualStyleBackColor = True
        '
        'TvBaumImportquelle
        '
        TvBaumImportquelle.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        TvBaumImportquelle.BackColor = SystemColors.Window
        TvBaumImportquelle.BorderStyle = BorderStyle.FixedSingle
        TvBaumImportquelle.Location = New Point(18, 97)
        TvBaumImportquelle.Name = "TvBaumImportquelle"
        TvBaumImportquelle.Size = New Size(488, 351)
        TvBaumImportquelle.TabIndex = 2
        '
        'BtnImport_OEunternehmen
        '
        BtnImport_OEunternehmen.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnImport_OEunternehmen.Cursor = Cursors.Hand
        BtnImport_OEunternehmen.Location = New Point(535, 256)
        BtnImport_OEunternehmen.Name = "BtnImport_OEunternehmen"
        BtnImport_OEunternehmen.Size = New Size(282, 44)
        BtnImport_OEunternehmen.TabIndex = 5
        BtnImport_OEunternehmen.Text = "Gewählte OE " & vbCrLf & "als neues Unternehmen importieren"
        BtnImport_OEunternehmen.UseVisualStyleBackColor = True
        '
        'LblImport_OEs
        '
        LblImport_OEs.AutoSize = True
        LblImport_OEs.Location = New Point(15, 15)
        LblImport_OEs.Name = "LblImport_OEs"
        LblImport_OEs.Size = New Size(966, 64)
        LblImport_OEs.TabIndex = 1
        LblImport_OEs.Text = resources.GetString("LblImport_OEs.Text")
        '
        'TabImportBUs
        '
        TabImportBUs.Controls.Add(PnlImportBUs)
        TabImportBUs.Location = New Point(4, 25)
        TabImportBUs.Name = "TabImportBUs"
        TabImportBUs.Padding = New Padding(3)
        TabImportBUs.Size = New Size(993, 476)
        TabImportBUs.TabIndex = 0
        TabImportBUs.Text = "Beurteilungen importieren"
        TabImportBUs.UseVisualStyleBackColor = True
        '
        'PnlImportBUs
        '
        PnlImportBUs.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        PnlImportBUs.Controls.Add(GrpOptionenBUs)
        PnlImportBUs.Controls.Add(BtnImport_BUs)
        PnlImportBUs.Controls.Add(BtnAlleAuswaehlen_BUs)
        PnlImportBUs.Controls.Add(DgvDatensatzAuswahl)
        PnlImportBUs.Controls.Add(LblImport_BUs)
        PnlImportBUs.Dock = DockStyle.Fill
        PnlImportBUs.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlImportBUs.Location = New Point(3, 3)
        PnlImportBUs.MausradGesperrt = False
        PnlImportBUs.Name = "PnlImportBUs"
        PnlImportBUs.Size = New Size(987, 470)
        PnlImportBUs.TabIndex = 1
        '
        'GrpOptionenBUs
        '
        GrpOptionenBUs.Controls.Add(ChkOptionPersonalAbgleichen)
        GrpOptionenBUs.Location = New Point(486, 376)
        GrpOptionenBUs.Name = "GrpOptionenBUs"
        GrpOptionenBUs.Size = New Size(364, 64)
        GrpOptionenBUs.TabIndex = 12
        GrpOptionenBUs.TabStop = False
        GrpOptionenBUs.Text = "Optionen"
        GrpOptionenBUs.Visible = False
        '
        'ChkOptionPersonalAbgleichen
        '
        ChkOptionPersonalAbgleichen.AutoSize = True
        ChkOptionPersonalAbgleichen.Checked = True
        ChkOptionPersonalAbgleichen.CheckState = CheckState.Checked
        ChkOptionPersonalAbgleichen.Location = New Point(6, 22)
        ChkOptionPersonalAbgleichen.Name = "ChkOptionPersonalAbgleichen"
        ChkOptionPersonalAbgleichen.Size = New Size(356, 20)
        ChkOptionPersonalAbgleichen.TabIndex = 10
        ChkOptionPersonalAbgleichen.Text = "Zugeordnete Personen mit vorhandenen abgleichen"
        ChkOptionPersonalAbgleichen.UseVisualStyleBackColor = True
        ChkOptionPersonalAbgleichen.Visible = False
        '
        'BtnImport_BUs
        '
        BtnImport_BUs.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnImport_BUs.Cursor = Cursors.Hand
        BtnImport_BUs.Location = New Point(14, 413)
        BtnImport_BUs.Name = "BtnImport_BUs"
        BtnImport_BUs.Size = New Size(452, 27)
        BtnImport_BUs.TabIndex = 4
        BtnImport_BUs.Text = "Nur Beurteilungen importieren"
        BtnImport_BUs.UseVisualStyleBackColor = True
        '
        'BtnAlleAuswaehlen_BUs
        '
        BtnAlleAuswaehlen_BUs.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnAlleAuswaehlen_BUs.Cursor = Cursors.Hand
        BtnAlleAuswaehlen_BUs.Location = New Point(14, 376)
        BtnAlleAuswaehlen_BUs.Name = "BtnAlleAuswaehlen_BUs"
        BtnAlleAuswaehlen_BUs.Size = New Size(226, 27)
        BtnAlleAuswaehlen_BUs.TabIndex = 3
        BtnAlleAuswaehlen_BUs.Text = "Alle Beurteilungen abwählen"
        BtnAlleAuswaehlen_BUs.UseVisualStyleBackColor = True
        '
        'DgvDatensatzAuswahl
        '
        DgvDatensatzAuswahl.AllowMultiRowDrag = False
        DgvDatensatzAuswahl.AllowUserToAddRows = False
        DgvDatensatzAuswahl.AllowUserToDeleteRows = False
        DgvDatensatzAuswahl.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        DgvDatensatzAuswahl.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DgvDatensatzAuswahl.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        DgvDatensatzAuswahl.BackgroundColor = SystemColors.Window
        DgvDatensatzAuswahl.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        DgvDatensatzAuswahl.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DgvDatensatzAuswahl.Columns.AddRange(New DataGridViewColumn() {ColAuswahl, ColBezeichnung, ColZeileId, ColZuordnung, ColSortierung})
        DataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle1.BackColor = SystemColors.Window
        DataGridViewCellStyle1.Font = New Font("Arial", 10.0!)
        DataGridViewCellStyle1.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        DataGridViewCellStyle1.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = DataGridViewTriState.True
        DgvDatensatzAuswahl.DefaultCellStyle = DataGridViewCellStyle1
        DgvDatensatzAuswahl.Location = New Point(14, 60)
        DgvDatensatzAuswahl.MultiSelect = False
        DgvDatensatzAuswahl.Name = "DgvDatensatzAuswahl"
        DgvDatensatzAuswahl.RowHeadersVisible = False
        DgvDatensatzAuswahl.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DgvDatensatzAuswahl.Size = New Size(836, 310)
        DgvDatensatzAuswahl.StandardTab = True
        DgvDatensatzAuswahl.TabIndex = 2
        '
        'ColAuswahl
        '
        ColAuswahl.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        ColAuswahl.HeaderText = "Auswahl"
        ColAuswahl.MinimumWidth = 70
        ColAuswahl.Name = "ColAuswahl"
        ColAuswahl.Resizable = DataGridViewTriState.[False]
        ColAuswahl.Width = 70
        '
        'ColBezeichnung
        '
        ColBezeichnung.DataPropertyName = "Bezeichnung"
        ColBezeichnung.HeaderText = "Bezeichnung"
        ColBezeichnung.Name = "ColBezeichnung"
        ColBezeichnung.ReadOnly = True
        ColBezeichnung.SortMode = DataGridViewColumnSortMode.NotSortable
        '
        'ColZeileId
        '
        ColZeileId.DataPropertyName = "ZeileId"
        ColZeileId.HeaderText = "ZeileId"
        ColZeileId.Name = "ColZeileId"
        ColZeileId.ReadOnly = True
        ColZeileId.SortMode = DataGridViewColumnSortMode.NotSortable
        ColZeileId.Visible = False
        '
        'ColZuordnung
        '
        ColZuordnung.DataPropertyName = "Brotkrumen"
        ColZuordnung.HeaderText = "Organisationseinheit"
        ColZuordnung.Name = "ColZuordnung"
        ColZuordnung.ReadOnly = True
        ColZuordnung.SortMode = DataGridViewColumnSortMode.NotSortable
        '
        'ColSortierung
        '
        ColSortierung.DataPropertyName = "Sortierreihenfolge"
        ColSortierung.HeaderText = "Sortierung"
        ColSortierung.Name = "ColSortierung"
        ColSortierung.ReadOnly = True
        ColSortierung.SortMode = DataGridViewColumnSortMode.NotSortable
        ColSortierung.Visible = False
        '
        'LblImport_BUs
        '
        LblImport_BUs.AutoSize = True
        LblImport_BUs.Location = New Point(15, 15)
        LblImport_BUs.Name = "LblImport_BUs"
        LblImport_BUs.Size = New Size(916, 48)
        LblImport_BUs.TabIndex = 1
        LblImport_BUs.Text = resources.GetString("LblImport_BUs.Text")
        '
        'PnlImportMenu
        '
        PnlImportMenu.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        PnlImportMenu.Controls.Add(LblUeberschrift)
        PnlImportMenu.Controls.Add(ImportDateiAuswahl)
        PnlImportMenu.Controls.Add(LblImportAnleitung)
        PnlImportMenu.Dock = DockStyle.Top
        PnlImportMenu.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlImportMenu.Location = New Point(0, 0)
        PnlImportMenu.MausradGesperrt = False
        PnlImportMenu.Name = "PnlImportMenu"
        PnlImportMenu.Size = New Size(1001, 150)
        PnlImportMenu.TabIndex = 0
        '
        'LblUeberschrift
        '
        LblUeberschrift.AutoSize = True
        LblUeberschrift.Font = New Font("Arial", 10.0!, FontStyle.Bold)
        LblUeberschrift.Location = New Point(15, 11)
        LblUeberschrift.Name = "LblUeberschrift"
        LblUeberschrift.Size = New Size(53, 16)
        LblUeberschrift.TabIndex = 2
        LblUeberschrift.Text = "Import"
        '
        'ImportDateiAuswahl
        '
        ImportDateiAuswahl.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        ImportDateiAuswahl.DateiFilter = "Dokumente (*.pdf;*.doc;*.docx;*.xls;*.xlsx;*.ppt;*.txt;*.rtf)|*.pdf;*.doc;*.docx;*.xls;*.xlsx;*.ppt;*.txt;*.rtf|Alle Dateien (*.*)|*.*"
        ImportDateiAuswahl.DateiPfad = ""
        PathInfo1.FullPath = ""
        PathInfo1.IsVirtualDirectory = False
        PathInfo1.IsVirtualFile = True
        ImportDateiAuswahl.DateiPfadInfo = PathInfo1
        ImportDateiAuswahl.DirektePfadeEingabeErlauben = True
        ImportDateiAuswahl.Font = New Font("Arial", 10.0!)
        ImportDateiAuswahl.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        ImportDateiAuswahl.LeerenPfadErlauben = False
        ImportDateiAuswahl.Location = New Point(18, 108)
        ImportDateiAuswahl.Margin = New Padding(0)
        ImportDateiAuswahl.Name = "ImportDateiAuswahl"
        ImportDateiAuswahl.Size = New Size(597, 25)
        ImportDateiAuswahl.TabIndex = 1
        '
        'LblImportAnleitung
        '
        LblImportAnleitung.AutoSize = True
        LblImportAnleitung.Location = New Point(15, 42)
        LblImportAnleitung.Name = "LblImportAnleitung"
        LblImportAnleitung.Size = New Size(656, 48)
        LblImportAnleitung.TabIndex = 0
        LblImportAnleitung.Text = resources.GetString("LblImportAnleitung.Text")
        '
        'LblBeurteilungen
        '
        LblBeurteilungen.AutoSize = True
        LblBeurteilungen.Location = New Point(15, 13)
        LblBeurteilungen.Name = "LblBeurteilungen"
        LblBeurteilungen.Size = New Size(613, 32)
        LblBeurteilungen.TabIndex = 3
        LblBeurteilungen.Text = "Hier werden die in der Datei enthaltenen Beurteilungen angezeigt." & vbCrLf & "Wählen Sie, welc" &
    "he Beurteilungen in die gewählte Organisationseinheit importiert werden sollen:" & vbCrLf
        '
        'MsMenueImport
        '
        MsMenueImport.BackColor = SystemColors.MenuBar
        MsMenueImport.Font = New Font("Arial", 10.0!)
        MsMenueImport.Items.AddRange(New ToolStripItem() {MiImportieren})
        MsMenueImport.Location = New Point(0, 0)
        MsMenueImport.Name = "MsMenueImport"
        MsMenueImport.Size = New Size(1264, 24)
        MsMenueImport.TabIndex = 0
        MsMenueImport.Text = "MenuStrip1"
        MsMenueImport.Visible = False
        '
        'MiImportieren
        '
        MiImportieren.DropDownItems.AddRange(New ToolStripItem() {MiImportieren_OEs, MiImportieren_BUs})
        MiImportieren.Name = "MiImportieren"
        MiImportieren.Size = New Size(92, 20)
        MiImportieren.Text = "&Exportieren"
        '
        'MiImportieren_OEs
        '
        MiImportieren_OEs.Name = "MiImportieren_OEs"
        MiImportieren_OEs.Size = New Size(222, 22)
        MiImportieren_OEs.Text = "&Organisationseinheiten"
        '
        'MiImportieren_BUs
        '
        MiImportieren_BUs.Name = "MiImportieren_BUs"
        MiImportieren_BUs.Size = New Size(222, 22)
        MiImportieren_BUs.Text = "&Beurteilungen"
        '
        'BereichImport
        '
        AutoScaleDimensions = New SizeF(96.0!, 96.0!)
        Controls.Add(ScBasis)
        Controls.Add(MsMenueImport)
        DoubleBuffered = True
        Name = "BereichImport"
        Size = New Size(1264, 655)
        CType(ScBasis, ComponentModel.ISupportInitialize).EndInit()
        ScBasis.ResumeLayout(False)
        PnlBaum.ResumeLayout(False)
        PnlImportAnzeigeUndAuswahl.ResumeLayout(False)
        TabCollectionImportOptionen.ResumeLayout(False)
        TabImportOEs.ResumeLayout(False)
        PnlImportOEs.ResumeLayout(False)
        PnlImportOEs.PerformLayout()
        TabImportBUs.ResumeLayout(False)
        PnlImportBUs.ResumeLayout(False)
        PnlImportBUs.PerformLayout()
        GrpOptionenBUs.ResumeLayout(False)
        GrpOptionenBUs.PerformLayout()
        CType(DgvDatensatzAuswahl, ComponentModel.ISupportInitialize).EndInit()
        PnlImportMenu.ResumeLayout(False)
        PnlImportMenu.PerformLayout()
        MsMenueImport.ResumeLayout(False)
        MsMenueImport.PerformLayout()
        ResumeLayout(False)
        PerformLayout()

    End Sub
    Friend WithEvents ScBasis As AllevanC1SplitContainer
    Friend WithEvents PnlBaum As AllevanC1SplitterPanel
    Friend WithEvents PnlImportAnzeigeUndAuswahl As AllevanC1SplitterPanel
    Friend WithEvents TvBaum As TreeView
    Friend WithEvents MsMenueImport As MenuStrip
    Friend WithEvents MiImportieren As ToolStripMenuItem
    Friend WithEvents MiImportieren_OEs As ToolStripMenuItem
    Friend WithEvents MiImportieren_BUs As ToolStripMenuItem
    Private WithEvents C1CommandLink3 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents LblHinweisBaum As Label
    Friend WithEvents PnlImportBUs As AllevanPanel
    Friend WithEvents PnlImportMenu As AllevanPanel
    Friend WithEvents LblImportAnleitung As Label
    Friend WithEvents BtnImport_BUs As AllevanButton
    Friend WithEvents DgvDatensatzAuswahl As AllevanDataGridView
    Friend WithEvents LblBeurteilungen As Label
    Friend WithEvents BtnAlleAuswaehlen_BUs As AllevanButton
    Friend WithEvents PnlImportOEs As AllevanPanel
    Friend WithEvents BtnImport_OEstruktur As AllevanButton
    Friend WithEvents LblImport_OEs As Label
    Friend WithEvents ImportDateiAuswahl As AllevanDateiAuswahl
    Friend WithEvents BtnImport_OEunternehmen As AllevanButton
    Friend WithEvents LblImport_BUs As Label
    Private WithEvents ColAuswahl As DataGridViewCheckBoxColumn
    Private WithEvents ColBezeichnung As DataGridViewTextBoxColumn
    Private WithEvents ColZeileId As DataGridViewTextBoxColumn
    Private WithEvents ColZuordnung As DataGridViewTextBoxColumn
    Private WithEvents ColSortierung As DataGridViewTextBoxColumn
    Friend WithEvents TabCollectionImportOptionen As TabControl
    Friend WithEvents TabImportOEs As TabPage
    Friend WithEvents BtnImport_OEeinzeln As AllevanButton
    Friend WithEvents TvBaumImportquelle As TreeView
    Friend WithEvents TabImportBUs As TabPage
    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents LblImport_OEunternehmen As Label
    Friend WithEvents LblImport_OEstruktur As Label
    Friend WithEvents LblImport_OEeinzeln As Label
    Friend WithEvents ChkOptionPersonalAbgleichen As CheckBox
    Friend WithEvents GrpOptionenBUs As GroupBox
End Class
