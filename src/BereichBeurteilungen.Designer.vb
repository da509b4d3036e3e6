Partial Class BereichBeurteilungen
    Inherits GefBU_ALLEVAN.Basiselement

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no components.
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
        Me.ScBasis = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlBaum = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.LblHinweisBaum = New System.Windows.Forms.Label()
        Me.TvBaum = New System.Windows.Forms.TreeView()
        Me.PnlBeurteilungenUndFilterUndInfo = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.ScBeurteilungenUndInfoUndFilter = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlFilter = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.Filter = New GefBU_ALLEVAN.BereichBeurteilungenFilter()
        Me.PnlBeurteilungenUndInfo = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.ScBeurteilungenUndInfo = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlInfoBeurteilungen = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.PnlInfoBeurteilungenInnen = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.RtfInfo = New System.Windows.Forms.RichTextBox()
        Me.PnlBeurteilungen = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.BeurteilungKopfzeile1 = New GefBU_ALLEVAN.BeurteilungKopfzeile()
        Me.BeurteilungInhalteZeilen1 = New GefBU_ALLEVAN.BeurteilungInhalte()
        Me.DokumenteListe = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlDokumenteUntergeordnet = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.PnlDokumenteDirekt = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.BtnDokumenteLeerInfo = New GefBU_ALLEVAN.AllevanButton()
        Me.DgvDokumenteDirekt = New GefBU_ALLEVAN.AllevanDataGridView()
        Me.ColDokumenteDirektId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteDirektBeschreibung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteDirektPfad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteDirektErstelltDurch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteDirektGeaendertAm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvDokumenteUntergeordnet = New GefBU_ALLEVAN.AllevanDataGridView()
        Me.ColDokumenteUntergeordnetId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteUntergeordnetOrgId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteUntergeordnetOrgBezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteUntergeordnetBeschreibung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteUntergeordnetPfad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteUntergeordnetErstelltDurch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDokumenteUntergeordnetGeaendertAm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BeurteilungListe = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlBeurteilungenUntergeordnet = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.PnlBeurteilungenDirektZugeordnet = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.BtnBeurteilungenLeerInfo = New GefBU_ALLEVAN.AllevanButton()
        Me.DgvBeurteilungenDirekt = New GefBU_ALLEVAN.AllevanDataGridView()
        Me.ColBeurteilungenDirektId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenDirektBezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenDirektBearbeitungsstand = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenDirektErstelltDurch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenDirektGeaendertAm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvBeurteilungenUntergeordnet = New GefBU_ALLEVAN.AllevanDataGridView()
        Me.ColBeurteilungenUntergeordnetId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenUntergeordnetOrgId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenUntergeordnetOrgBezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenUntergeordnetBezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenUntergeordnetBearbeitungsstand = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenUntergeordnetErstelltDurch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBeurteilungenUntergeordnetGeaendertAm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Steuerungsmenu = New GefBU_ALLEVAN.BereichBeurteilungenSteuerungsmenu()
        Me.ScMusterauswahl = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlInfoMusterauswahl = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.PnlInfoMusterauswahlInnen = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.RtfInfoMusterauswahl = New System.Windows.Forms.RichTextBox()
        Me.PnlMusterauswahl = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.MusterAuswahl = New GefBU_ALLEVAN.BereichBeurteilungenMusterauswahl()
        Me.C1CommandLink3 = New C1.Win.C1Command.C1CommandLink()
        Me.MsMenueBeurteilungen = New System.Windows.Forms.MenuStrip()
        Me.MiOrganisationsstruktur = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiOrganisationsstruktur_OeNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiOrganisationsstruktur_OeBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiOrganisationsstruktur_Trenner01 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiOrganisationsstruktur_OeKopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiOrganisationsstruktur_OeAusschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiOrganisationsstruktur_OeEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiOrganisationsstruktur_OeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiOrganisationsstruktur_Trenner02 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiOrganisationsstruktur_OeVerschiebenHoch = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiOrganisationsstruktur_OeVerschiebenRunter = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Neu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Trenner01 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiBeurteilung_Oeffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Schliessen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Trenner02 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiBeurteilung_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Einfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Loeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Trenner03 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiBeurteilung_Inhalt = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Inhalt_ZeileNeuKatalog = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Inhalt_ZeileNeuLeer = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Inhalt_ZeileBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Inhalt_ZeileKopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Inhalt_ZeileKopieEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Inhalt_ZeileLöschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Inhalt_ZeileVerschiebenHoch = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Inhalt_ZeileVerschiebenRunter = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilung_Inhalt_ZeileAusblenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDokumente = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDokumente_ListeAnzeigen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDokumente_Trenner01 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiDokumente_Neu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDokumente_Oeffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDokumente_Bearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDokumente_Trenner02 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiDokumente_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDokumente_Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDokumente_Einfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDokumente_Loeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiAnzeige = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiAnzeige_ToggleBaum = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiAnzeige_ToggleInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiAnzeige_ToggleFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDrucken = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmsBaum_OeNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum_OeBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum_Trenner01 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsBaum_OeKopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum_OeAusschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum_Einfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum_Trenner02 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsBaum_BuNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum_DokNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum_Trenner03 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsBaum_OeVerschiebenHoch = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum_OeVerschiebenRunter = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsBaum_Trenner04 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsBaum_OeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenDirekt = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmsDgvBeurteilungenDirekt_Neu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenDirekt_Trenner01 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsDgvBeurteilungenDirekt_Oeffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenDirekt_Trenner02 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsDgvBeurteilungenDirekt_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenDirekt_Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenDirekt_Einfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenDirekt_Loeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenUntergeordnet = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmsDgvBeurteilungenUntergeordnet_Neu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenUntergeordnet_Trenner01 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsDgvBeurteilungenUntergeordnet_Oeffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenUntergeordnet_Trenner02 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsDgvBeurteilungenUntergeordnet_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenUntergeordnet_Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenUntergeordnet_Einfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvBeurteilungenUntergeordnet_Loeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteDirekt = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmsDgvDokumenteDirekt_Neu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteDirekt_Trenner01 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsDgvDokumenteDirekt_Oeffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteDirekt_Bearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteDirekt_Trenner02 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsDgvDokumenteDirekt_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteDirekt_Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteDirekt_Einfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteDirekt_Loeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteUntergeordnet = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmsDgvDokumenteUntergeordnet_Neu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteUntergeordnet_Trenner01 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsDgvDokumenteUntergeordnet_Oeffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteUntergeordnet_Bearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteUntergeordnet_Trenner02 = New System.Windows.Forms.ToolStripSeparator()
        Me.CmsDgvDokumenteUntergeordnet_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteUntergeordnet_Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteUntergeordnet_Einfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmsDgvDokumenteUntergeordnet_Loeschen = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScBasis.SuspendLayout()
        Me.PnlBaum.SuspendLayout()
        Me.PnlBeurteilungenUndFilterUndInfo.SuspendLayout()
        CType(Me.ScBeurteilungenUndInfoUndFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScBeurteilungenUndInfoUndFilter.SuspendLayout()
        Me.PnlFilter.SuspendLayout()
        Me.PnlBeurteilungenUndInfo.SuspendLayout()
        CType(Me.ScBeurteilungenUndInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScBeurteilungenUndInfo.SuspendLayout()
        Me.PnlInfoBeurteilungen.SuspendLayout()
        Me.PnlInfoBeurteilungenInnen.SuspendLayout()
        Me.PnlBeurteilungen.SuspendLayout()
        CType(Me.DokumenteListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DokumenteListe.SuspendLayout()
        Me.PnlDokumenteUntergeordnet.SuspendLayout()
        Me.PnlDokumenteDirekt.SuspendLayout()
        CType(Me.DgvDokumenteDirekt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvDokumenteUntergeordnet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BeurteilungListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BeurteilungListe.SuspendLayout()
        Me.PnlBeurteilungenUntergeordnet.SuspendLayout()
        Me.PnlBeurteilungenDirektZugeordnet.SuspendLayout()
        CType(Me.DgvBeurteilungenDirekt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvBeurteilungenUntergeordnet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScMusterauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScMusterauswahl.SuspendLayout()
        Me.PnlInfoMusterauswahl.SuspendLayout()
        Me.PnlInfoMusterauswahlInnen.SuspendLayout()
        Me.PnlMusterauswahl.SuspendLayout()
        Me.MsMenueBeurteilungen.SuspendLayout()
        Me.CmsBaum.SuspendLayout()
        Me.CmsDgvBeurteilungenDirekt.SuspendLayout()
        Me.CmsDgvBeurteilungenUntergeordnet.SuspendLayout()
        Me.CmsDgvDokumenteDirekt.SuspendLayout()
        Me.CmsDgvDokumenteUntergeordnet.SuspendLayout()
        Me.SuspendLayout()
        '
        'ScBasis
        '
        Me.ScBasis.BackColor = System.Drawing.SystemColors.Window
        Me.ScBasis.CollapsedToolTip = "{0} einblenden"
        Me.ScBasis.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.ScBasis.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.ScBasis.CollapsingToolTip = "{0} ausblenden"
        Me.ScBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScBasis.EnlargeCollapsingHandle = True
        Me.ScBasis.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.ScBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScBasis.LineBelowHeader = False
        Me.ScBasis.Location = New System.Drawing.Point(0, 24)
        Me.ScBasis.Name = "ScBasis"
        Me.ScBasis.Panels.Add(Me.PnlBaum)
        Me.ScBasis.Panels.Add(Me.PnlBeurteilungenUndFilterUndInfo)
        Me.ScBasis.Size = New System.Drawing.Size(1264, 470)
        Me.ScBasis.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScBasis.SplitterWidth = 2
        Me.ScBasis.TabIndex = 0
        Me.ScBasis.UseParentVisualStyle = False
        '
        'PnlBaum
        '
        Me.PnlBaum.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBaum.Collapsible = True
        Me.PnlBaum.Controls.Add(Me.LblHinweisBaum)
        Me.PnlBaum.Controls.Add(Me.TvBaum)
        Me.PnlBaum.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        Me.PnlBaum.Height = 470
        Me.PnlBaum.Location = New System.Drawing.Point(0, 21)
        Me.PnlBaum.MinWidth = 150
        Me.PnlBaum.Name = "PnlBaum"
        Me.PnlBaum.Size = New System.Drawing.Size(258, 449)
        Me.PnlBaum.TabIndex = 0
        Me.PnlBaum.Text = "Organisationsstruktur"
        Me.PnlBaum.Width = 260
        '
        'LblHinweisBaum
        '
        Me.LblHinweisBaum.BackColor = System.Drawing.SystemColors.Window
        Me.LblHinweisBaum.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblHinweisBaum.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LblHinweisBaum.Location = New System.Drawing.Point(3, 30)
        Me.LblHinweisBaum.Name = "LblHinweisBaum"
        Me.LblHinweisBaum.Size = New System.Drawing.Size(252, 100)
        Me.LblHinweisBaum.TabIndex = 1
        Me.LblHinweisBaum.Text = "Legen Sie über das Kontextmenü (rechte Maustaste) oder das Menü [ Organisationsstruktur ] die erste Organisationseinheit an."
        Me.LblHinweisBaum.Visible = False
        '
        'TvBaum
        '
        Me.TvBaum.AllowDrop = True
        Me.TvBaum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TvBaum.ContextMenuStrip = Me.CmsBaum
        Me.TvBaum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvBaum.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TvBaum.HideSelection = False
        Me.TvBaum.Location = New System.Drawing.Point(0, 0)
        Me.TvBaum.Name = "TvBaum"
        Me.TvBaum.Size = New System.Drawing.Size(258, 449)
        Me.TvBaum.TabIndex = 0
        '
        'PnlBeurteilungenUndFilterUndInfo
        '
        Me.PnlBeurteilungenUndFilterUndInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBeurteilungenUndFilterUndInfo.Controls.Add(Me.ScBeurteilungenUndInfoUndFilter)
        Me.PnlBeurteilungenUndFilterUndInfo.Controls.Add(Me.ScMusterauswahl)
        Me.PnlBeurteilungenUndFilterUndInfo.Location = New System.Drawing.Point(262, 0)
        Me.PnlBeurteilungenUndFilterUndInfo.Name = "PnlBeurteilungenUndFilterUndInfo"
        Me.PnlBeurteilungenUndFilterUndInfo.Size = New System.Drawing.Size(1002, 470)
        Me.PnlBeurteilungenUndFilterUndInfo.TabIndex = 1
        '
        'ScBeurteilungenUndInfoUndFilter
        '
        Me.ScBeurteilungenUndInfoUndFilter.BackColor = System.Drawing.SystemColors.Window
        Me.ScBeurteilungenUndInfoUndFilter.CollapsedToolTip = "{0} einblenden"
        Me.ScBeurteilungenUndInfoUndFilter.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.ScBeurteilungenUndInfoUndFilter.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.ScBeurteilungenUndInfoUndFilter.CollapsingToolTip = "{0} ausblenden"
        Me.ScBeurteilungenUndInfoUndFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScBeurteilungenUndInfoUndFilter.EnlargeCollapsingHandle = True
        Me.ScBeurteilungenUndInfoUndFilter.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.ScBeurteilungenUndInfoUndFilter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScBeurteilungenUndInfoUndFilter.LineBelowHeader = False
        Me.ScBeurteilungenUndInfoUndFilter.Location = New System.Drawing.Point(0, 0)
        Me.ScBeurteilungenUndInfoUndFilter.Name = "ScBeurteilungenUndInfoUndFilter"
        Me.ScBeurteilungenUndInfoUndFilter.Panels.Add(Me.PnlFilter)
        Me.ScBeurteilungenUndInfoUndFilter.Panels.Add(Me.PnlBeurteilungenUndInfo)
        Me.ScBeurteilungenUndInfoUndFilter.Size = New System.Drawing.Size(1002, 470)
        Me.ScBeurteilungenUndInfoUndFilter.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScBeurteilungenUndInfoUndFilter.SplitterWidth = 2
        Me.ScBeurteilungenUndInfoUndFilter.TabIndex = 0
        Me.ScBeurteilungenUndInfoUndFilter.UseParentVisualStyle = False
        '
        'PnlFilter
        '
        Me.PnlFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlFilter.Collapsible = True
        Me.PnlFilter.Controls.Add(Me.Filter)
        Me.PnlFilter.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Right
        Me.PnlFilter.Height = 470
        Me.PnlFilter.Location = New System.Drawing.Point(784, 21)
        Me.PnlFilter.MinWidth = 219
        Me.PnlFilter.Name = "PnlFilter"
        Me.PnlFilter.Size = New System.Drawing.Size(218, 449)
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
        Me.Filter.Size = New System.Drawing.Size(218, 449)
        Me.Filter.TabIndex = 0
        '
        'PnlBeurteilungenUndInfo
        '
        Me.PnlBeurteilungenUndInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBeurteilungenUndInfo.Controls.Add(Me.ScBeurteilungenUndInfo)
        Me.PnlBeurteilungenUndInfo.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Left
        Me.PnlBeurteilungenUndInfo.Height = 470
        Me.PnlBeurteilungenUndInfo.Location = New System.Drawing.Point(0, 0)
        Me.PnlBeurteilungenUndInfo.Name = "PnlBeurteilungenUndInfo"
        Me.PnlBeurteilungenUndInfo.Size = New System.Drawing.Size(771, 470)
        Me.PnlBeurteilungenUndInfo.TabIndex = 0
        Me.PnlBeurteilungenUndInfo.Width = 771
        '
        'ScBeurteilungenUndInfo
        '
        Me.ScBeurteilungenUndInfo.BackColor = System.Drawing.SystemColors.Window
        Me.ScBeurteilungenUndInfo.CollapsedToolTip = "{0} einblenden"
        Me.ScBeurteilungenUndInfo.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.ScBeurteilungenUndInfo.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.ScBeurteilungenUndInfo.CollapsingToolTip = "{0} ausblenden"
        Me.ScBeurteilungenUndInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScBeurteilungenUndInfo.EnlargeCollapsingHandle = True
        Me.ScBeurteilungenUndInfo.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.ScBeurteilungenUndInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScBeurteilungenUndInfo.LineBelowHeader = False
        Me.ScBeurteilungenUndInfo.Location = New System.Drawing.Point(0, 0)
        Me.ScBeurteilungenUndInfo.Name = "ScBeurteilungenUndInfo"
        Me.ScBeurteilungenUndInfo.Panels.Add(Me.PnlInfoBeurteilungen)
        Me.ScBeurteilungenUndInfo.Panels.Add(Me.PnlBeurteilungen)
        Me.ScBeurteilungenUndInfo.Size = New System.Drawing.Size(771, 470)
        Me.ScBeurteilungenUndInfo.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScBeurteilungenUndInfo.SplitterWidth = 2
        Me.ScBeurteilungenUndInfo.TabIndex = 0
        Me.ScBeurteilungenUndInfo.UseParentVisualStyle = False
        '
        'PnlInfoBeurteilungen
        '
        Me.PnlInfoBeurteilungen.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInfoBeurteilungen.Collapsible = True
        Me.PnlInfoBeurteilungen.Controls.Add(Me.PnlInfoBeurteilungenInnen)
        Me.PnlInfoBeurteilungen.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Bottom
        Me.PnlInfoBeurteilungen.Height = 107
        Me.PnlInfoBeurteilungen.Location = New System.Drawing.Point(0, 384)
        Me.PnlInfoBeurteilungen.Name = "PnlInfoBeurteilungen"
        Me.PnlInfoBeurteilungen.Size = New System.Drawing.Size(771, 86)
        Me.PnlInfoBeurteilungen.TabIndex = 1
        Me.PnlInfoBeurteilungen.Text = "Info"
        '
        'PnlInfoBeurteilungenInnen
        '
        Me.PnlInfoBeurteilungenInnen.AutoScroll = True
        Me.PnlInfoBeurteilungenInnen.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInfoBeurteilungenInnen.Controls.Add(Me.RtfInfo)
        Me.PnlInfoBeurteilungenInnen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlInfoBeurteilungenInnen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInfoBeurteilungenInnen.Location = New System.Drawing.Point(0, 0)
        Me.PnlInfoBeurteilungenInnen.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlInfoBeurteilungenInnen.MausradGesperrt = False
        Me.PnlInfoBeurteilungenInnen.Name = "PnlInfoBeurteilungenInnen"
        Me.PnlInfoBeurteilungenInnen.Padding = New System.Windows.Forms.Padding(6)
        Me.PnlInfoBeurteilungenInnen.Size = New System.Drawing.Size(771, 86)
        Me.PnlInfoBeurteilungenInnen.TabIndex = 0
        '
        'RtfInfo
        '
        Me.RtfInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.RtfInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RtfInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RtfInfo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RtfInfo.Location = New System.Drawing.Point(6, 6)
        Me.RtfInfo.Name = "RtfInfo"
        Me.RtfInfo.ReadOnly = True
        Me.RtfInfo.Size = New System.Drawing.Size(759, 74)
        Me.RtfInfo.TabIndex = 1
        Me.RtfInfo.Text = ""
        '
        'PnlBeurteilungen
        '
        Me.PnlBeurteilungen.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBeurteilungen.Controls.Add(Me.BeurteilungKopfzeile1)
        Me.PnlBeurteilungen.Controls.Add(Me.BeurteilungInhalteZeilen1)
        Me.PnlBeurteilungen.Controls.Add(Me.DokumenteListe)
        Me.PnlBeurteilungen.Controls.Add(Me.BeurteilungListe)
        Me.PnlBeurteilungen.Controls.Add(Me.Steuerungsmenu)
        Me.PnlBeurteilungen.Height = 382
        Me.PnlBeurteilungen.Location = New System.Drawing.Point(0, 21)
        Me.PnlBeurteilungen.Name = "PnlBeurteilungen"
        Me.PnlBeurteilungen.Size = New System.Drawing.Size(771, 361)
        Me.PnlBeurteilungen.TabIndex = 0
        Me.PnlBeurteilungen.Text = "Beurteilungen"
        '
        'BeurteilungKopfzeile1
        '
        Me.BeurteilungKopfzeile1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BeurteilungKopfzeile1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BeurteilungKopfzeile1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BeurteilungKopfzeile1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BeurteilungKopfzeile1.Location = New System.Drawing.Point(0, 50)
        Me.BeurteilungKopfzeile1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BeurteilungKopfzeile1.Name = "BeurteilungKopfzeile1"
        Me.BeurteilungKopfzeile1.Size = New System.Drawing.Size(771, 311)
        Me.BeurteilungKopfzeile1.TabIndex = 3
        Me.BeurteilungKopfzeile1.Visible = False
        '
        'BeurteilungInhalteZeilen1
        '
        Me.BeurteilungInhalteZeilen1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BeurteilungInhalteZeilen1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BeurteilungInhalteZeilen1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BeurteilungInhalteZeilen1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BeurteilungInhalteZeilen1.Location = New System.Drawing.Point(0, 50)
        Me.BeurteilungInhalteZeilen1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BeurteilungInhalteZeilen1.Name = "BeurteilungInhalteZeilen1"
        Me.BeurteilungInhalteZeilen1.Size = New System.Drawing.Size(771, 311)
        Me.BeurteilungInhalteZeilen1.TabIndex = 2
        Me.BeurteilungInhalteZeilen1.Visible = False
        '
        'DokumenteListe
        '
        Me.DokumenteListe.BackColor = System.Drawing.SystemColors.Window
        Me.DokumenteListe.CollapsedToolTip = "{0} einblenden"
        Me.DokumenteListe.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.DokumenteListe.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.DokumenteListe.CollapsingToolTip = "{0} ausblenden"
        Me.DokumenteListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DokumenteListe.EnlargeCollapsingHandle = True
        Me.DokumenteListe.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.DokumenteListe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DokumenteListe.LineBelowHeader = False
        Me.DokumenteListe.Location = New System.Drawing.Point(0, 50)
        Me.DokumenteListe.Name = "DokumenteListe"
        Me.DokumenteListe.Panels.Add(Me.PnlDokumenteUntergeordnet)
        Me.DokumenteListe.Panels.Add(Me.PnlDokumenteDirekt)
        Me.DokumenteListe.Size = New System.Drawing.Size(771, 311)
        Me.DokumenteListe.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.DokumenteListe.SplitterWidth = 2
        Me.DokumenteListe.TabIndex = 1
        Me.DokumenteListe.UseParentVisualStyle = False
        Me.DokumenteListe.Visible = False
        '
        'PnlDokumenteUntergeordnet
        '
        Me.PnlDokumenteUntergeordnet.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlDokumenteUntergeordnet.Collapsible = True
        Me.PnlDokumenteUntergeordnet.Controls.Add(Me.DgvDokumenteUntergeordnet)
        Me.PnlDokumenteUntergeordnet.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Bottom
        Me.PnlDokumenteUntergeordnet.Height = 151
        Me.PnlDokumenteUntergeordnet.Location = New System.Drawing.Point(0, 181)
        Me.PnlDokumenteUntergeordnet.Name = "PnlDokumenteUntergeordnet"
        Me.PnlDokumenteUntergeordnet.Size = New System.Drawing.Size(771, 130)
        Me.PnlDokumenteUntergeordnet.TabIndex = 1
        Me.PnlDokumenteUntergeordnet.Text = "Dokumente untergeordneter Organisationseinheiten:"
        '
        'PnlDokumenteDirekt
        '
        Me.PnlDokumenteDirekt.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlDokumenteDirekt.Controls.Add(Me.BtnDokumenteLeerInfo)
        Me.PnlDokumenteDirekt.Controls.Add(Me.DgvDokumenteDirekt)
        Me.PnlDokumenteDirekt.Height = 160
        Me.PnlDokumenteDirekt.Location = New System.Drawing.Point(0, 21)
        Me.PnlDokumenteDirekt.Name = "PnlDokumenteDirekt"
        Me.PnlDokumenteDirekt.Size = New System.Drawing.Size(771, 139)
        Me.PnlDokumenteDirekt.TabIndex = 0
        Me.PnlDokumenteDirekt.Text = "Der gewählten Organisationseinheit zugeordnete Dokumente:"
        '
        'BtnDokumenteLeerInfo
        '
        Me.BtnDokumenteLeerInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnDokumenteLeerInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnDokumenteLeerInfo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BtnDokumenteLeerInfo.Location = New System.Drawing.Point(0, 21)
        Me.BtnDokumenteLeerInfo.Name = "BtnDokumenteLeerInfo"
        Me.BtnDokumenteLeerInfo.Size = New System.Drawing.Size(771, 139)
        Me.BtnDokumenteLeerInfo.TabIndex = 1
        Me.BtnDokumenteLeerInfo.Text = "Zu dieser Organisationseinheit sind noch keine Dokumente erfasst." & vbNewLine & vbNewLine & "Klicken Sie HIER um ein erstes Dokument zu erfassen." & vbNewLine & vbNewLine & "Weitere Dokumente können über [ Dokumente > Neues Dokument anlegen ] erfasst werden."
        Me.BtnDokumenteLeerInfo.UseVisualStyleBackColor = False
        Me.BtnDokumenteLeerInfo.Visible = False
        '
        'DgvDokumenteDirekt
        '
        Me.DgvDokumenteDirekt.AllowUserToAddRows = False
        Me.DgvDokumenteDirekt.AllowUserToDeleteRows = False
        Me.DgvDokumenteDirekt.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DgvDokumenteDirekt.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvDokumenteDirekt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvDokumenteDirekt.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColDokumenteDirektId, Me.ColDokumenteDirektBeschreibung, Me.ColDokumenteDirektPfad, Me.ColDokumenteDirektErstelltDurch, Me.ColDokumenteDirektGeaendertAm})
        Me.DgvDokumenteDirekt.ContextMenuStrip = Me.CmsDgvDokumenteDirekt
        Me.DgvDokumenteDirekt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvDokumenteDirekt.Location = New System.Drawing.Point(0, 21)
        Me.DgvDokumenteDirekt.MultiSelect = False
        Me.DgvDokumenteDirekt.Name = "DgvDokumenteDirekt"
        Me.DgvDokumenteDirekt.ReadOnly = True
        Me.DgvDokumenteDirekt.RowHeadersVisible = False
        Me.DgvDokumenteDirekt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvDokumenteDirekt.Size = New System.Drawing.Size(771, 139)
        Me.DgvDokumenteDirekt.TabIndex = 0
        '
        'ColDokumenteDirektId
        '
        Me.ColDokumenteDirektId.HeaderText = "Id"
        Me.ColDokumenteDirektId.Name = "ColDokumenteDirektId"
        Me.ColDokumenteDirektId.ReadOnly = True
        Me.ColDokumenteDirektId.Visible = False
        '
        'ColDokumenteDirektBeschreibung
        '
        Me.ColDokumenteDirektBeschreibung.HeaderText = "Beschreibung"
        Me.ColDokumenteDirektBeschreibung.Name = "ColDokumenteDirektBeschreibung"
        Me.ColDokumenteDirektBeschreibung.ReadOnly = True
        '
        'ColDokumenteDirektPfad
        '
        Me.ColDokumenteDirektPfad.HeaderText = "Pfad"
        Me.ColDokumenteDirektPfad.Name = "ColDokumenteDirektPfad"
        Me.ColDokumenteDirektPfad.ReadOnly = True
        '
        'ColDokumenteDirektErstelltDurch
        '
        Me.ColDokumenteDirektErstelltDurch.HeaderText = "Erstellt durch"
        Me.ColDokumenteDirektErstelltDurch.Name = "ColDokumenteDirektErstelltDurch"
        Me.ColDokumenteDirektErstelltDurch.ReadOnly = True
        '
        'ColDokumenteDirektGeaendertAm
        '
        Me.ColDokumenteDirektGeaendertAm.HeaderText = "Geändert am"
        Me.ColDokumenteDirektGeaendertAm.Name = "ColDokumenteDirektGeaendertAm"
        Me.ColDokumenteDirektGeaendertAm.ReadOnly = True
        '
        'DgvDokumenteUntergeordnet
        '
        Me.DgvDokumenteUntergeordnet.AllowUserToAddRows = False
        Me.DgvDokumenteUntergeordnet.AllowUserToDeleteRows = False
        Me.DgvDokumenteUntergeordnet.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DgvDokumenteUntergeordnet.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvDokumenteUntergeordnet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvDokumenteUntergeordnet.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColDokumenteUntergeordnetId, Me.ColDokumenteUntergeordnetOrgId, Me.ColDokumenteUntergeordnetOrgBezeichnung, Me.ColDokumenteUntergeordnetBeschreibung, Me.ColDokumenteUntergeordnetPfad, Me.ColDokumenteUntergeordnetErstelltDurch, Me.ColDokumenteUntergeordnetGeaendertAm})
        Me.DgvDokumenteUntergeordnet.ContextMenuStrip = Me.CmsDgvDokumenteUntergeordnet
        Me.DgvDokumenteUntergeordnet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvDokumenteUntergeordnet.Location = New System.Drawing.Point(0, 21)
        Me.DgvDokumenteUntergeordnet.MultiSelect = False
        Me.DgvDokumenteUntergeordnet.Name = "DgvDokumenteUntergeordnet"
        Me.DgvDokumenteUntergeordnet.ReadOnly = True
        Me.DgvDokumenteUntergeordnet.RowHeadersVisible = False
        Me.DgvDokumenteUntergeordnet.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvDokumenteUntergeordnet.Size = New System.Drawing.Size(771, 130)
        Me.DgvDokumenteUntergeordnet.TabIndex = 0
        '
        'ColDokumenteUntergeordnetId
        '
        Me.ColDokumenteUntergeordnetId.HeaderText = "Id"
        Me.ColDokumenteUntergeordnetId.Name = "ColDokumenteUntergeordnetId"
        Me.ColDokumenteUntergeordnetId.ReadOnly = True
        Me.ColDokumenteUntergeordnetId.Visible = False
        '
        'ColDokumenteUntergeordnetOrgId
        '
        Me.ColDokumenteUntergeordnetOrgId.HeaderText = "OrgId"
        Me.ColDokumenteUntergeordnetOrgId.Name = "ColDokumenteUntergeordnetOrgId"
        Me.ColDokumenteUntergeordnetOrgId.ReadOnly = True
        Me.ColDokumenteUntergeordnetOrgId.Visible = False
        '
        'ColDokumenteUntergeordnetOrgBezeichnung
        '
        Me.ColDokumenteUntergeordnetOrgBezeichnung.HeaderText = "Organisationseinheit"
        Me.ColDokumenteUntergeordnetOrgBezeichnung.Name = "ColDokumenteUntergeordnetOrgBezeichnung"
        Me.ColDokumenteUntergeordnetOrgBezeichnung.ReadOnly = True
        '
        'ColDokumenteUntergeordnetBeschreibung
        '
        Me.ColDokumenteUntergeordnetBeschreibung.HeaderText = "Beschreibung"
        Me.ColDokumenteUntergeordnetBeschreibung.Name = "ColDokumenteUntergeordnetBeschreibung"
        Me.ColDokumenteUntergeordnetBeschreibung.ReadOnly = True
        '
        'ColDokumenteUntergeordnetPfad
        '
        Me.ColDokumenteUntergeordnetPfad.HeaderText = "Pfad"
        Me.ColDokumenteUntergeordnetPfad.Name = "ColDokumenteUntergeordnetPfad"
        Me.ColDokumenteUntergeordnetPfad.ReadOnly = True
        '
        'ColDokumenteUntergeordnetErstelltDurch
        '
        Me.ColDokumenteUntergeordnetErstelltDurch.HeaderText = "Erstellt durch"
        Me.ColDokumenteUntergeordnetErstelltDurch.Name = "ColDokumenteUntergeordnetErstelltDurch"
        Me.ColDokumenteUntergeordnetErstelltDurch.ReadOnly = True
        '
        'ColDokumenteUntergeordnetGeaendertAm
        '
        Me.ColDokumenteUntergeordnetGeaendertAm.HeaderText = "Geändert am"
        Me.ColDokumenteUntergeordnetGeaendertAm.Name = "ColDokumenteUntergeordnetGeaendertAm"
        Me.ColDokumenteUntergeordnetGeaendertAm.ReadOnly = True
        '
        'BeurteilungListe
        '
        Me.BeurteilungListe.BackColor = System.Drawing.SystemColors.Window
        Me.BeurteilungListe.CollapsedToolTip = "{0} einblenden"
        Me.BeurteilungListe.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.BeurteilungListe.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.BeurteilungListe.CollapsingToolTip = "{0} ausblenden"
        Me.BeurteilungListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BeurteilungListe.EnlargeCollapsingHandle = True
        Me.BeurteilungListe.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.BeurteilungListe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BeurteilungListe.LineBelowHeader = False
        Me.BeurteilungListe.Location = New System.Drawing.Point(0, 50)
        Me.BeurteilungListe.Name = "BeurteilungListe"
        Me.BeurteilungListe.Panels.Add(Me.PnlBeurteilungenUntergeordnet)
        Me.BeurteilungListe.Panels.Add(Me.PnlBeurteilungenDirektZugeordnet)
        Me.BeurteilungListe.Size = New System.Drawing.Size(771, 311)
        Me.BeurteilungListe.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.BeurteilungListe.SplitterWidth = 2
        Me.BeurteilungListe.TabIndex = 0
        Me.BeurteilungListe.UseParentVisualStyle = False
        '
        'PnlBeurteilungenUntergeordnet
        '
        Me.PnlBeurteilungenUntergeordnet.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBeurteilungenUntergeordnet.Collapsible = True
        Me.PnlBeurteilungenUntergeordnet.Controls.Add(Me.DgvBeurteilungenUntergeordnet)
        Me.PnlBeurteilungenUntergeordnet.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Bottom
        Me.PnlBeurteilungenUntergeordnet.Height = 151
        Me.PnlBeurteilungenUntergeordnet.Location = New System.Drawing.Point(0, 181)
        Me.PnlBeurteilungenUntergeordnet.Name = "PnlBeurteilungenUntergeordnet"
        Me.PnlBeurteilungenUntergeordnet.Size = New System.Drawing.Size(771, 130)
        Me.PnlBeurteilungenUntergeordnet.TabIndex = 1
        Me.PnlBeurteilungenUntergeordnet.Text = "Beurteilungen untergeordneter Organisationseinheiten:"
        '
        'PnlBeurteilungenDirektZugeordnet
        '
        Me.PnlBeurteilungenDirektZugeordnet.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBeurteilungenDirektZugeordnet.Controls.Add(Me.BtnBeurteilungenLeerInfo)
        Me.PnlBeurteilungenDirektZugeordnet.Controls.Add(Me.DgvBeurteilungenDirekt)
        Me.PnlBeurteilungenDirektZugeordnet.Height = 160
        Me.PnlBeurteilungenDirektZugeordnet.Location = New System.Drawing.Point(0, 21)
        Me.PnlBeurteilungenDirektZugeordnet.Name = "PnlBeurteilungenDirektZugeordnet"
        Me.PnlBeurteilungenDirektZugeordnet.Size = New System.Drawing.Size(771, 139)
        Me.PnlBeurteilungenDirektZugeordnet.TabIndex = 0
        Me.PnlBeurteilungenDirektZugeordnet.Text = "Der gewählten Organisationseinheit zugeordnete Beurteilungen:"
        '
        'BtnBeurteilungenLeerInfo
        '
        Me.BtnBeurteilungenLeerInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnBeurteilungenLeerInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnBeurteilungenLeerInfo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BtnBeurteilungenLeerInfo.Location = New System.Drawing.Point(0, 21)
        Me.BtnBeurteilungenLeerInfo.Name = "BtnBeurteilungenLeerInfo"
        Me.BtnBeurteilungenLeerInfo.Size = New System.Drawing.Size(771, 139)
        Me.BtnBeurteilungenLeerInfo.TabIndex = 1
        Me.BtnBeurteilungenLeerInfo.Text = ""
        Me.BtnBeurteilungenLeerInfo.UseVisualStyleBackColor = False
        Me.BtnBeurteilungenLeerInfo.Visible = False
        '
        'DgvBeurteilungenDirekt
        '
        Me.DgvBeurteilungenDirekt.AllowUserToAddRows = False
        Me.DgvBeurteilungenDirekt.AllowUserToDeleteRows = False
        Me.DgvBeurteilungenDirekt.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DgvBeurteilungenDirekt.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvBeurteilungenDirekt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvBeurteilungenDirekt.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColBeurteilungenDirektId, Me.ColBeurteilungenDirektBezeichnung, Me.ColBeurteilungenDirektBearbeitungsstand, Me.ColBeurteilungenDirektErstelltDurch, Me.ColBeurteilungenDirektGeaendertAm})
        Me.DgvBeurteilungenDirekt.ContextMenuStrip = Me.CmsDgvBeurteilungenDirekt
        Me.DgvBeurteilungenDirekt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvBeurteilungenDirekt.Location = New System.Drawing.Point(0, 21)
        Me.DgvBeurteilungenDirekt.MultiSelect = False
        Me.DgvBeurteilungenDirekt.Name = "DgvBeurteilungenDirekt"
        Me.DgvBeurteilungenDirekt.ReadOnly = True
        Me.DgvBeurteilungenDirekt.RowHeadersVisible = False
        Me.DgvBeurteilungenDirekt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvBeurteilungenDirekt.Size = New System.Drawing.Size(771, 139)
        Me.DgvBeurteilungenDirekt.TabIndex = 0
        '
        'ColBeurteilungenDirektId
        '
        Me.ColBeurteilungenDirektId.HeaderText = "Id"
        Me.ColBeurteilungenDirektId.Name = "ColBeurteilungenDirektId"
        Me.ColBeurteilungenDirektId.ReadOnly = True
        Me.ColBeurteilungenDirektId.Visible = False
        '
        'ColBeurteilungenDirektBezeichnung
        '
        Me.ColBeurteilungenDirektBezeichnung.HeaderText = "Bezeichnung"
        Me.ColBeurteilungenDirektBezeichnung.Name = "ColBeurteilungenDirektBezeichnung"
        Me.ColBeurteilungenDirektBezeichnung.ReadOnly = True
        '
        'ColBeurteilungenDirektBearbeitungsstand
        '
        Me.ColBeurteilungenDirektBearbeitungsstand.HeaderText = "Bearbeitungsstand"
        Me.ColBeurteilungenDirektBearbeitungsstand.Name = "ColBeurteilungenDirektBearbeitungsstand"
        Me.ColBeurteilungenDirektBearbeitungsstand.ReadOnly = True
        '
        'ColBeurteilungenDirektErstelltDurch
        '
        Me.ColBeurteilungenDirektErstelltDurch.HeaderText = "Erstellt durch"
        Me.ColBeurteilungenDirektErstelltDurch.Name = "ColBeurteilungenDirektErstelltDurch"
        Me.ColBeurteilungenDirektErstelltDurch.ReadOnly = True
        '
        'ColBeurteilungenDirektGeaendertAm
        '
        Me.ColBeurteilungenDirektGeaendertAm.HeaderText = "Geändert am"
        Me.ColBeurteilungenDirektGeaendertAm.Name = "ColBeurteilungenDirektGeaendertAm"
        Me.ColBeurteilungenDirektGeaendertAm.ReadOnly = True
        '
        'DgvBeurteilungenUntergeordnet
        '
        Me.DgvBeurteilungenUntergeordnet.AllowUserToAddRows = False
        Me.DgvBeurteilungenUntergeordnet.AllowUserToDeleteRows = False
        Me.DgvBeurteilungenUntergeordnet.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DgvBeurteilungenUntergeordnet.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvBeurteilungenUntergeordnet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvBeurteilungenUntergeordnet.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColBeurteilungenUntergeordnetId, Me.ColBeurteilungenUntergeordnetOrgId, Me.ColBeurteilungenUntergeordnetOrgBezeichnung, Me.ColBeurteilungenUntergeordnetBezeichnung, Me.ColBeurteilungenUntergeordnetBearbeitungsstand, Me.ColBeurteilungenUntergeordnetErstelltDurch, Me.ColBeurteilungenUntergeordnetGeaendertAm})
        Me.DgvBeurteilungenUntergeordnet.ContextMenuStrip = Me.CmsDgvBeurteilungenUntergeordnet
        Me.DgvBeurteilungenUntergeordnet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvBeurteilungenUntergeordnet.Location = New System.Drawing.Point(0, 21)
        Me.DgvBeurteilungenUntergeordnet.MultiSelect = False
        Me.DgvBeurteilungenUntergeordnet.Name = "DgvBeurteilungenUntergeordnet"
        Me.DgvBeurteilungenUntergeordnet.ReadOnly = True
        Me.DgvBeurteilungenUntergeordnet.RowHeadersVisible = False
        Me.DgvBeurteilungenUntergeordnet.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvBeurteilungenUntergeordnet.Size = New System.Drawing.Size(771, 130)
        Me.DgvBeurteilungenUntergeordnet.TabIndex = 0
        '
        'ColBeurteilungenUntergeordnetId
        '
        Me.ColBeurteilungenUntergeordnetId.HeaderText = "Id"
        Me.ColBeurteilungenUntergeordnetId.Name = "ColBeurteilungenUntergeordnetId"
        Me.ColBeurteilungenUntergeordnetId.ReadOnly = True
        Me.ColBeurteilungenUntergeordnetId.Visible = False
        '
        'ColBeurteilungenUntergeordnetOrgId
        '
        Me.ColBeurteilungenUntergeordnetOrgId.HeaderText = "OrgId"
        Me.ColBeurteilungenUntergeordnetOrgId.Name = "ColBeurteilungenUntergeordnetOrgId"
        Me.ColBeurteilungenUntergeordnetOrgId.ReadOnly = True
        Me.ColBeurteilungenUntergeordnetOrgId.Visible = False
        '
        'ColBeurteilungenUntergeordnetOrgBezeichnung
        '
        Me.ColBeurteilungenUntergeordnetOrgBezeichnung.HeaderText = "Organisationseinheit"
        Me.ColBeurteilungenUntergeordnetOrgBezeichnung.Name = "ColBeurteilungenUntergeordnetOrgBezeichnung"
        Me.ColBeurteilungenUntergeordnetOrgBezeichnung.ReadOnly = True
        '
        'ColBeurteilungenUntergeordnetBezeichnung
        '
        Me.ColBeurteilungenUntergeordnetBezeichnung.HeaderText = "Bezeichnung"
        Me.ColBeurteilungenUntergeordnetBezeichnung.Name = "ColBeurteilungenUntergeordnetBezeichnung"
        Me.ColBeurteilungenUntergeordnetBezeichnung.ReadOnly = True
        '
        'ColBeurteilungenUntergeordnetBearbeitungsstand
        '
        Me.ColBeurteilungenUntergeordnetBearbeitungsstand.HeaderText = "Bearbeitungsstand"
        Me.ColBeurteilungenUntergeordnetBearbeitungsstand.Name = "ColBeurteilungenUntergeordnetBearbeitungsstand"
        Me.ColBeurteilungenUntergeordnetBearbeitungsstand.ReadOnly = True
        '
        'ColBeurteilungenUntergeordnetErstelltDurch
        '
        Me.ColBeurteilungenUntergeordnetErstelltDurch.HeaderText = "Erstellt durch"
        Me.ColBeurteilungenUntergeordnetErstelltDurch.Name = "ColBeurteilungenUntergeordnetErstelltDurch"
        Me.ColBeurteilungenUntergeordnetErstelltDurch.ReadOnly = True
        '
        'ColBeurteilungenUntergeordnetGeaendertAm
        '
        Me.ColBeurteilungenUntergeordnetGeaendertAm.HeaderText = "Geändert am"
        Me.ColBeurteilungenUntergeordnetGeaendertAm.Name = "ColBeurteilungenUntergeordnetGeaendertAm"
        Me.ColBeurteilungenUntergeordnetGeaendertAm.ReadOnly = True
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
        Me.Steuerungsmenu.Size = New System.Drawing.Size(771, 50)
        Me.Steuerungsmenu.TabIndex = 4
        '
        'ScMusterauswahl
        '
        Me.ScMusterauswahl.BackColor = System.Drawing.SystemColors.Window
        Me.ScMusterauswahl.CollapsedToolTip = "{0} einblenden"
        Me.ScMusterauswahl.CollapsingAreaColor = System.Drawing.SystemColors.Window
        Me.ScMusterauswahl.CollapsingCueColor = System.Drawing.SystemColors.MenuText
        Me.ScMusterauswahl.CollapsingToolTip = "{0} ausblenden"
        Me.ScMusterauswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScMusterauswahl.EnlargeCollapsingHandle = True
        Me.ScMusterauswahl.FixedLineColor = System.Drawing.SystemColors.ControlText
        Me.ScMusterauswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScMusterauswahl.LineBelowHeader = False
        Me.ScMusterauswahl.Location = New System.Drawing.Point(0, 0)
        Me.ScMusterauswahl.Name = "ScMusterauswahl"
        Me.ScMusterauswahl.Panels.Add(Me.PnlInfoMusterauswahl)
        Me.ScMusterauswahl.Panels.Add(Me.PnlMusterauswahl)
        Me.ScMusterauswahl.Size = New System.Drawing.Size(1002, 470)
        Me.ScMusterauswahl.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScMusterauswahl.SplitterWidth = 2
        Me.ScMusterauswahl.TabIndex = 1
        Me.ScMusterauswahl.UseParentVisualStyle = False
        Me.ScMusterauswahl.Visible = False
        '
        'PnlInfoMusterauswahl
        '
        Me.PnlInfoMusterauswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInfoMusterauswahl.Collapsible = True
        Me.PnlInfoMusterauswahl.Controls.Add(Me.PnlInfoMusterauswahlInnen)
        Me.PnlInfoMusterauswahl.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Bottom
        Me.PnlInfoMusterauswahl.Height = 107
        Me.PnlInfoMusterauswahl.Location = New System.Drawing.Point(0, 384)
        Me.PnlInfoMusterauswahl.Name = "PnlInfoMusterauswahl"
        Me.PnlInfoMusterauswahl.Size = New System.Drawing.Size(1002, 86)
        Me.PnlInfoMusterauswahl.TabIndex = 1
        Me.PnlInfoMusterauswahl.Text = "Info"
        '
        'PnlInfoMusterauswahlInnen
        '
        Me.PnlInfoMusterauswahlInnen.AutoScroll = True
        Me.PnlInfoMusterauswahlInnen.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInfoMusterauswahlInnen.Controls.Add(Me.RtfInfoMusterauswahl)
        Me.PnlInfoMusterauswahlInnen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlInfoMusterauswahlInnen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInfoMusterauswahlInnen.Location = New System.Drawing.Point(0, 0)
        Me.PnlInfoMusterauswahlInnen.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlInfoMusterauswahlInnen.MausradGesperrt = False
        Me.PnlInfoMusterauswahlInnen.Name = "PnlInfoMusterauswahlInnen"
        Me.PnlInfoMusterauswahlInnen.Padding = New System.Windows.Forms.Padding(6)
        Me.PnlInfoMusterauswahlInnen.Size = New System.Drawing.Size(1002, 86)
        Me.PnlInfoMusterauswahlInnen.TabIndex = 0
        '
        'RtfInfoMusterauswahl
        '
        Me.RtfInfoMusterauswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.RtfInfoMusterauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RtfInfoMusterauswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RtfInfoMusterauswahl.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfInfoMusterauswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RtfInfoMusterauswahl.Location = New System.Drawing.Point(6, 6)
        Me.RtfInfoMusterauswahl.Name = "RtfInfoMusterauswahl"
        Me.RtfInfoMusterauswahl.ReadOnly = True
        Me.RtfInfoMusterauswahl.Size = New System.Drawing.Size(990, 74)
        Me.RtfInfoMusterauswahl.TabIndex = 1
        Me.RtfInfoMusterauswahl.Text = ""
        '
        'PnlMusterauswahl
        '
        Me.PnlMusterauswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlMusterauswahl.Controls.Add(Me.MusterAuswahl)
        Me.PnlMusterauswahl.Height = 382
        Me.PnlMusterauswahl.Location = New System.Drawing.Point(0, 21)
        Me.PnlMusterauswahl.Name = "PnlMusterauswahl"
        Me.PnlMusterauswahl.Size = New System.Drawing.Size(1002, 361)
        Me.PnlMusterauswahl.TabIndex = 0
        Me.PnlMusterauswahl.Text = "Musterauswahl"
        '
        'MusterAuswahl
        '
        Me.MusterAuswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MusterAuswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MusterAuswahl.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.MusterAuswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MusterAuswahl.Location = New System.Drawing.Point(0, 0)
        Me.MusterAuswahl.Margin = New System.Windows.Forms.Padding(0)
        Me.MusterAuswahl.Name = "MusterAuswahl"
        Me.MusterAuswahl.Size = New System.Drawing.Size(1002, 361)
        Me.MusterAuswahl.TabIndex = 0
        '
        'MsMenueBeurteilungen
        '
        Me.MsMenueBeurteilungen.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MsMenueBeurteilungen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.MsMenueBeurteilungen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiOrganisationsstruktur, Me.MiBeurteilung, Me.MiDokumente, Me.MiAnzeige, Me.MiDrucken})
        Me.MsMenueBeurteilungen.Location = New System.Drawing.Point(0, 0)
        Me.MsMenueBeurteilungen.Name = "MsMenueBeurteilungen"
        Me.MsMenueBeurteilungen.Size = New System.Drawing.Size(1264, 24)
        Me.MsMenueBeurteilungen.TabIndex = 1
        Me.MsMenueBeurteilungen.Text = "MenuStrip1"
        '
        'MiOrganisationsstruktur
        '
        Me.MiOrganisationsstruktur.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiOrganisationsstruktur_OeNeu, Me.MiOrganisationsstruktur_OeBearbeiten, Me.MiOrganisationsstruktur_Trenner01, Me.MiOrganisationsstruktur_OeKopieren, Me.MiOrganisationsstruktur_OeAusschneiden, Me.MiOrganisationsstruktur_OeEinfuegen, Me.MiOrganisationsstruktur_OeLoeschen, Me.MiOrganisationsstruktur_Trenner02, Me.MiOrganisationsstruktur_OeVerschiebenHoch, Me.MiOrganisationsstruktur_OeVerschiebenRunter})
        Me.MiOrganisationsstruktur.Name = "MiOrganisationsstruktur"
        Me.MiOrganisationsstruktur.Size = New System.Drawing.Size(150, 20)
        Me.MiOrganisationsstruktur.Text = "&Organisationsstruktur"
        '
        'MiOrganisationsstruktur_OeNeu
        '
        Me.MiOrganisationsstruktur_OeNeu.Name = "MiOrganisationsstruktur_OeNeu"
        Me.MiOrganisationsstruktur_OeNeu.Size = New System.Drawing.Size(240, 22)
        Me.MiOrganisationsstruktur_OeNeu.Text = "&Neue Organisationseinheit anlegen"
        '
        'MiOrganisationsstruktur_OeBearbeiten
        '
        Me.MiOrganisationsstruktur_OeBearbeiten.Name = "MiOrganisationsstruktur_OeBearbeiten"
        Me.MiOrganisationsstruktur_OeBearbeiten.Size = New System.Drawing.Size(240, 22)
        Me.MiOrganisationsstruktur_OeBearbeiten.Text = "&Umbenennen"
        '
        'MiOrganisationsstruktur_Trenner01
        '
        Me.MiOrganisationsstruktur_Trenner01.Name = "MiOrganisationsstruktur_Trenner01"
        Me.MiOrganisationsstruktur_Trenner01.Size = New System.Drawing.Size(237, 6)
        '
        'MiOrganisationsstruktur_OeKopieren
        '
        Me.MiOrganisationsstruktur_OeKopieren.Name = "MiOrganisationsstruktur_OeKopieren"
        Me.MiOrganisationsstruktur_OeKopieren.Size = New System.Drawing.Size(240, 22)
        Me.MiOrganisationsstruktur_OeKopieren.Text = "&Kopieren"
        '
        'MiOrganisationsstruktur_OeAusschneiden
        '
        Me.MiOrganisationsstruktur_OeAusschneiden.Name = "MiOrganisationsstruktur_OeAusschneiden"
        Me.MiOrganisationsstruktur_OeAusschneiden.Size = New System.Drawing.Size(240, 22)
        Me.MiOrganisationsstruktur_OeAusschneiden.Text = "&Ausschneiden"
        '
        'MiOrganisationsstruktur_OeEinfuegen
        '
        Me.MiOrganisationsstruktur_OeEinfuegen.Name = "MiOrganisationsstruktur_OeEinfuegen"
        Me.MiOrganisationsstruktur_OeEinfuegen.Size = New System.Drawing.Size(240, 22)
        Me.MiOrganisationsstruktur_OeEinfuegen.Text = "&Einfügen"
        '
        'MiOrganisationsstruktur_OeLoeschen
        '
        Me.MiOrganisationsstruktur_OeLoeschen.Name = "MiOrganisationsstruktur_OeLoeschen"
        Me.MiOrganisationsstruktur_OeLoeschen.Size = New System.Drawing.Size(240, 22)
        Me.MiOrganisationsstruktur_OeLoeschen.Text = "&Löschen"
        '
        'MiOrganisationsstruktur_Trenner02
        '
        Me.MiOrganisationsstruktur_Trenner02.Name = "MiOrganisationsstruktur_Trenner02"
        Me.MiOrganisationsstruktur_Trenner02.Size = New System.Drawing.Size(237, 6)
        '
        'MiOrganisationsstruktur_OeVerschiebenHoch
        '
        Me.MiOrganisationsstruktur_OeVerschiebenHoch.Name = "MiOrganisationsstruktur_OeVerschiebenHoch"
        Me.MiOrganisationsstruktur_OeVerschiebenHoch.Size = New System.Drawing.Size(240, 22)
        Me.MiOrganisationsstruktur_OeVerschiebenHoch.Text = "Nach &oben verschieben"
        '
        'MiOrganisationsstruktur_OeVerschiebenRunter
        '
        Me.MiOrganisationsstruktur_OeVerschiebenRunter.Name = "MiOrganisationsstruktur_OeVerschiebenRunter"
        Me.MiOrganisationsstruktur_OeVerschiebenRunter.Size = New System.Drawing.Size(240, 22)
        Me.MiOrganisationsstruktur_OeVerschiebenRunter.Text = "Nach u&nten verschieben"
        '
        'MiBeurteilung
        '
        Me.MiBeurteilung.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiBeurteilung_Neu, Me.MiBeurteilung_Trenner01, Me.MiBeurteilung_Oeffnen, Me.MiBeurteilung_Schliessen, Me.MiBeurteilung_Trenner02, Me.MiBeurteilung_Kopieren, Me.MiBeurteilung_Ausschneiden, Me.MiBeurteilung_Einfuegen, Me.MiBeurteilung_Loeschen, Me.MiBeurteilung_Trenner03, Me.MiBeurteilung_Inhalt})
        Me.MiBeurteilung.Name = "MiBeurteilung"
        Me.MiBeurteilung.Size = New System.Drawing.Size(90, 20)
        Me.MiBeurteilung.Text = "&Beurteilung"
        '
        'MiBeurteilung_Neu
        '
        Me.MiBeurteilung_Neu.Name = "MiBeurteilung_Neu"
        Me.MiBeurteilung_Neu.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Neu.Text = "&Neue Beurteilung anlegen"
        '
        'MiBeurteilung_Trenner01
        '
        Me.MiBeurteilung_Trenner01.Name = "MiBeurteilung_Trenner01"
        Me.MiBeurteilung_Trenner01.Size = New System.Drawing.Size(237, 6)
        '
        'MiBeurteilung_Oeffnen
        '
        Me.MiBeurteilung_Oeffnen.Name = "MiBeurteilung_Oeffnen"
        Me.MiBeurteilung_Oeffnen.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Oeffnen.Text = "Ö&ffnen"
        '
        'MiBeurteilung_Schliessen
        '
        Me.MiBeurteilung_Schliessen.Name = "MiBeurteilung_Schliessen"
        Me.MiBeurteilung_Schliessen.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Schliessen.Text = "S&chließen"
        '
        'MiBeurteilung_Trenner02
        '
        Me.MiBeurteilung_Trenner02.Name = "MiBeurteilung_Trenner02"
        Me.MiBeurteilung_Trenner02.Size = New System.Drawing.Size(237, 6)
        '
        'MiBeurteilung_Kopieren
        '
        Me.MiBeurteilung_Kopieren.Name = "MiBeurteilung_Kopieren"
        Me.MiBeurteilung_Kopieren.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Kopieren.Text = "&Kopieren"
        '
        'MiBeurteilung_Ausschneiden
        '
        Me.MiBeurteilung_Ausschneiden.Name = "MiBeurteilung_Ausschneiden"
        Me.MiBeurteilung_Ausschneiden.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Ausschneiden.Text = "&Ausschneiden"
        '
        'MiBeurteilung_Einfuegen
        '
        Me.MiBeurteilung_Einfuegen.Name = "MiBeurteilung_Einfuegen"
        Me.MiBeurteilung_Einfuegen.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Einfuegen.Text = "&Einfügen"
        '
        'MiBeurteilung_Loeschen
        '
        Me.MiBeurteilung_Loeschen.Name = "MiBeurteilung_Loeschen"
        Me.MiBeurteilung_Loeschen.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Loeschen.Text = "&Löschen"
        '
        'MiBeurteilung_Trenner03
        '
        Me.MiBeurteilung_Trenner03.Name = "MiBeurteilung_Trenner03"
        Me.MiBeurteilung_Trenner03.Size = New System.Drawing.Size(237, 6)
        '
        'MiBeurteilung_Inhalt
        '
        Me.MiBeurteilung_Inhalt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiBeurteilung_Inhalt_ZeileNeuKatalog, Me.MiBeurteilung_Inhalt_ZeileNeuLeer, Me.MiBeurteilung_Inhalt_ZeileBearbeiten, Me.MiBeurteilung_Inhalt_ZeileKopieren, Me.MiBeurteilung_Inhalt_ZeileKopieEinfuegen, Me.MiBeurteilung_Inhalt_ZeileLöschen, Me.MiBeurteilung_Inhalt_ZeileVerschiebenHoch, Me.MiBeurteilung_Inhalt_ZeileVerschiebenRunter, Me.MiBeurteilung_Inhalt_ZeileAusblenden})
        Me.MiBeurteilung_Inhalt.Name = "MiBeurteilung_Inhalt"
        Me.MiBeurteilung_Inhalt.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt.Text = "&Inhalt"
        '
        'MiBeurteilung_Inhalt_ZeileNeuKatalog
        '
        Me.MiBeurteilung_Inhalt_ZeileNeuKatalog.Name = "MiBeurteilung_Inhalt_ZeileNeuKatalog"
        Me.MiBeurteilung_Inhalt_ZeileNeuKatalog.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt_ZeileNeuKatalog.Text = "Zeile aus Katalog einfügen"
        '
        'MiBeurteilung_Inhalt_ZeileNeuLeer
        '
        Me.MiBeurteilung_Inhalt_ZeileNeuLeer.Name = "MiBeurteilung_Inhalt_ZeileNeuLeer"
        Me.MiBeurteilung_Inhalt_ZeileNeuLeer.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt_ZeileNeuLeer.Text = "Leere Zeile einfügen"
        '
        'MiBeurteilung_Inhalt_ZeileBearbeiten
        '
        Me.MiBeurteilung_Inhalt_ZeileBearbeiten.Name = "MiBeurteilung_Inhalt_ZeileBearbeiten"
        Me.MiBeurteilung_Inhalt_ZeileBearbeiten.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt_ZeileBearbeiten.Text = "Zeile bearbeiten"
        '
        'MiBeurteilung_Inhalt_ZeileKopieren
        '
        Me.MiBeurteilung_Inhalt_ZeileKopieren.Name = "MiBeurteilung_Inhalt_ZeileKopieren"
        Me.MiBeurteilung_Inhalt_ZeileKopieren.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt_ZeileKopieren.Text = "Zeile kopieren"
        '
        'MiBeurteilung_Inhalt_ZeileKopieEinfuegen
        '
        Me.MiBeurteilung_Inhalt_ZeileKopieEinfuegen.Name = "MiBeurteilung_Inhalt_ZeileKopieEinfuegen"
        Me.MiBeurteilung_Inhalt_ZeileKopieEinfuegen.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt_ZeileKopieEinfuegen.Text = "Kopierte Zeile einfügen"
        '
        'MiBeurteilung_Inhalt_ZeileLöschen
        '
        Me.MiBeurteilung_Inhalt_ZeileLöschen.Name = "MiBeurteilung_Inhalt_ZeileLöschen"
        Me.MiBeurteilung_Inhalt_ZeileLöschen.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt_ZeileLöschen.Text = "Zeile löschen"
        '
        'MiBeurteilung_Inhalt_ZeileVerschiebenHoch
        '
        Me.MiBeurteilung_Inhalt_ZeileVerschiebenHoch.Name = "MiBeurteilung_Inhalt_ZeileVerschiebenHoch"
        Me.MiBeurteilung_Inhalt_ZeileVerschiebenHoch.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt_ZeileVerschiebenHoch.Text = "Nach oben schieben"
        '
        'MiBeurteilung_Inhalt_ZeileVerschiebenRunter
        '
        Me.MiBeurteilung_Inhalt_ZeileVerschiebenRunter.Name = "MiBeurteilung_Inhalt_ZeileVerschiebenRunter"
        Me.MiBeurteilung_Inhalt_ZeileVerschiebenRunter.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt_ZeileVerschiebenRunter.Text = "Nach unten schieben"
        '
        'MiBeurteilung_Inhalt_ZeileAusblenden
        '
        Me.MiBeurteilung_Inhalt_ZeileAusblenden.Name = "MiBeurteilung_Inhalt_ZeileAusblenden"
        Me.MiBeurteilung_Inhalt_ZeileAusblenden.Size = New System.Drawing.Size(240, 22)
        Me.MiBeurteilung_Inhalt_ZeileAusblenden.Text = "Zeile ausblenden"
        '
        'MiDokumente
        '
        Me.MiDokumente.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiDokumente_ListeAnzeigen, Me.MiDokumente_Trenner01, Me.MiDokumente_Neu, Me.MiDokumente_Oeffnen, Me.MiDokumente_Bearbeiten, Me.MiDokumente_Trenner02, Me.MiDokumente_Kopieren, Me.MiDokumente_Ausschneiden, Me.MiDokumente_Einfuegen, Me.MiDokumente_Loeschen})
        Me.MiDokumente.Name = "MiDokumente"
        Me.MiDokumente.Size = New System.Drawing.Size(85, 20)
        Me.MiDokumente.Text = "&Dokumente"
        '
        'MiDokumente_ListeAnzeigen
        '
        Me.MiDokumente_ListeAnzeigen.Name = "MiDokumente_ListeAnzeigen"
        Me.MiDokumente_ListeAnzeigen.Size = New System.Drawing.Size(240, 22)
        Me.MiDokumente_ListeAnzeigen.Text = "&Liste anzeigen"
        '
        'MiDokumente_Trenner01
        '
        Me.MiDokumente_Trenner01.Name = "MiDokumente_Trenner01"
        Me.MiDokumente_Trenner01.Size = New System.Drawing.Size(237, 6)
        '
        'MiDokumente_Neu
        '
        Me.MiDokumente_Neu.Name = "MiDokumente_Neu"
        Me.MiDokumente_Neu.Size = New System.Drawing.Size(240, 22)
        Me.MiDokumente_Neu.Text = "&Neues Dokument anlegen"
        '
        'MiDokumente_Oeffnen
        '
        Me.MiDokumente_Oeffnen.Name = "MiDokumente_Oeffnen"
        Me.MiDokumente_Oeffnen.Size = New System.Drawing.Size(240, 22)
        Me.MiDokumente_Oeffnen.Text = "Ö&ffnen"
        '
        'MiDokumente_Bearbeiten
        '
        Me.MiDokumente_Bearbeiten.Name = "MiDokumente_Bearbeiten"
        Me.MiDokumente_Bearbeiten.Size = New System.Drawing.Size(240, 22)
        Me.MiDokumente_Bearbeiten.Text = "&Bearbeiten"
        '
        'MiDokumente_Trenner02
        '
        Me.MiDokumente_Trenner02.Name = "MiDokumente_Trenner02"
        Me.MiDokumente_Trenner02.Size = New System.Drawing.Size(237, 6)
        '
        'MiDokumente_Kopieren
        '
        Me.MiDokumente_Kopieren.Name = "MiDokumente_Kopieren"
        Me.MiDokumente_Kopieren.Size = New System.Drawing.Size(240, 22)
        Me.MiDokumente_Kopieren.Text = "&Kopieren"
        '
        'MiDokumente_Ausschneiden
        '
        Me.MiDokumente_Ausschneiden.Name = "MiDokumente_Ausschneiden"
        Me.MiDokumente_Ausschneiden.Size = New System.Drawing.Size(240, 22)
        Me.MiDokumente_Ausschneiden.Text = "&Ausschneiden"
        '
        'MiDokumente_Einfuegen
        '
        Me.MiDokumente_Einfuegen.Name = "MiDokumente_Einfuegen"
        Me.MiDokumente_Einfuegen.Size = New System.Drawing.Size(240, 22)
        Me.MiDokumente_Einfuegen.Text = "&Einfügen"
        '
        'MiDokumente_Loeschen
        '
        Me.MiDokumente_Loeschen.Name = "MiDokumente_Loeschen"
        Me.MiDokumente_Loeschen.Size = New System.Drawing.Size(240, 22)
        Me.MiDokumente_Loeschen.Text = "&Löschen"
        '
        'MiAnzeige
        '
        Me.MiAnzeige.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiAnzeige_ToggleBaum, Me.MiAnzeige_ToggleInfo, Me.MiAnzeige_ToggleFilter})
        Me.MiAnzeige.Name = "MiAnzeige"
        Me.MiAnzeige.Size = New System.Drawing.Size(75, 20)
        Me.MiAnzeige.Text = "&Anzeige"
        '
        'MiAnzeige_ToggleBaum
        '
        Me.MiAnzeige_ToggleBaum.Name = "MiAnzeige_ToggleBaum"
        Me.MiAnzeige_ToggleBaum.Size = New System.Drawing.Size(240, 22)
        Me.MiAnzeige_ToggleBaum.Text = "Organisationsstruktur ein-/ausblenden"
        '
        'MiAnzeige_ToggleInfo
        '
        Me.MiAnzeige_ToggleInfo.Name = "MiAnzeige_ToggleInfo"
        Me.MiAnzeige_ToggleInfo.Size = New System.Drawing.Size(240, 22)
        Me.MiAnzeige_ToggleInfo.Text = "Info ein-/ausblenden"
        '
        'MiAnzeige_ToggleFilter
        '
        Me.MiAnzeige_ToggleFilter.Name = "MiAnzeige_ToggleFilter"
        Me.MiAnzeige_ToggleFilter.Size = New System.Drawing.Size(240, 22)
        Me.MiAnzeige_ToggleFilter.Text = "Filter ein-/ausblenden"
        '
        'MiDrucken
        '
        Me.MiDrucken.Name = "MiDrucken"
        Me.MiDrucken.Size = New System.Drawing.Size(73, 20)
        Me.MiDrucken.Text = "D&rucken"
        '
        'CmsBaum
        '
        Me.CmsBaum.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CmsBaum.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmsBaum_OeNeu, Me.CmsBaum_OeBearbeiten, Me.CmsBaum_Trenner01, Me.CmsBaum_OeKopieren, Me.CmsBaum_OeAusschneiden, Me.CmsBaum_Einfuegen, Me.CmsBaum_Trenner02, Me.CmsBaum_BuNeu, Me.CmsBaum_DokNeu, Me.CmsBaum_Trenner03, Me.CmsBaum_OeVerschiebenHoch, Me.CmsBaum_OeVerschiebenRunter, Me.CmsBaum_Trenner04, Me.CmsBaum_OeLoeschen})
        Me.CmsBaum.Name = "CmsBaum"
        Me.CmsBaum.Size = New System.Drawing.Size(260, 312)
        '
        'CmsBaum_OeNeu
        '
        Me.CmsBaum_OeNeu.Name = "CmsBaum_OeNeu"
        Me.CmsBaum_OeNeu.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_OeNeu.Text = "Neue Organisationseinheit anlegen"
        '
        'CmsBaum_OeBearbeiten
        '
        Me.CmsBaum_OeBearbeiten.Name = "CmsBaum_OeBearbeiten"
        Me.CmsBaum_OeBearbeiten.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_OeBearbeiten.Text = "Umbenennen"
        '
        'CmsBaum_Trenner01
        '
        Me.CmsBaum_Trenner01.Name = "CmsBaum_Trenner01"
        Me.CmsBaum_Trenner01.Size = New System.Drawing.Size(256, 6)
        '
        'CmsBaum_OeKopieren
        '
        Me.CmsBaum_OeKopieren.Name = "CmsBaum_OeKopieren"
        Me.CmsBaum_OeKopieren.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_OeKopieren.Text = "Kopieren"
        '
        'CmsBaum_OeAusschneiden
        '
        Me.CmsBaum_OeAusschneiden.Name = "CmsBaum_OeAusschneiden"
        Me.CmsBaum_OeAusschneiden.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_OeAusschneiden.Text = "Ausschneiden"
        '
        'CmsBaum_Einfuegen
        '
        Me.CmsBaum_Einfuegen.Name = "CmsBaum_Einfuegen"
        Me.CmsBaum_Einfuegen.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_Einfuegen.Text = "Einfügen"
        '
        'CmsBaum_Trenner02
        '
        Me.CmsBaum_Trenner02.Name = "CmsBaum_Trenner02"
        Me.CmsBaum_Trenner02.Size = New System.Drawing.Size(256, 6)
        '
        'CmsBaum_BuNeu
        '
        Me.CmsBaum_BuNeu.Name = "CmsBaum_BuNeu"
        Me.CmsBaum_BuNeu.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_BuNeu.Text = "Neue Beurteilung anlegen"
        '
        'CmsBaum_DokNeu
        '
        Me.CmsBaum_DokNeu.Name = "CmsBaum_DokNeu"
        Me.CmsBaum_DokNeu.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_DokNeu.Text = "Neues Dokument anlegen"
        '
        'CmsBaum_Trenner03
        '
        Me.CmsBaum_Trenner03.Name = "CmsBaum_Trenner03"
        Me.CmsBaum_Trenner03.Size = New System.Drawing.Size(256, 6)
        '
        'CmsBaum_OeVerschiebenHoch
        '
        Me.CmsBaum_OeVerschiebenHoch.Name = "CmsBaum_OeVerschiebenHoch"
        Me.CmsBaum_OeVerschiebenHoch.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_OeVerschiebenHoch.Text = "Nach oben verschieben"
        '
        'CmsBaum_OeVerschiebenRunter
        '
        Me.CmsBaum_OeVerschiebenRunter.Name = "CmsBaum_OeVerschiebenRunter"
        Me.CmsBaum_OeVerschiebenRunter.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_OeVerschiebenRunter.Text = "Nach unten verschieben"
        '
        'CmsBaum_Trenner04
        '
        Me.CmsBaum_Trenner04.Name = "CmsBaum_Trenner04"
        Me.CmsBaum_Trenner04.Size = New System.Drawing.Size(256, 6)
        '
        'CmsBaum_OeLoeschen
        '
        Me.CmsBaum_OeLoeschen.Name = "CmsBaum_OeLoeschen"
        Me.CmsBaum_OeLoeschen.Size = New System.Drawing.Size(259, 22)
        Me.CmsBaum_OeLoeschen.Text = "Löschen"
        '
        'CmsDgvBeurteilungenDirekt
        '
        Me.CmsDgvBeurteilungenDirekt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CmsDgvBeurteilungenDirekt.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmsDgvBeurteilungenDirekt_Neu, Me.CmsDgvBeurteilungenDirekt_Trenner01, Me.CmsDgvBeurteilungenDirekt_Oeffnen, Me.CmsDgvBeurteilungenDirekt_Trenner02, Me.CmsDgvBeurteilungenDirekt_Kopieren, Me.CmsDgvBeurteilungenDirekt_Ausschneiden, Me.CmsDgvBeurteilungenDirekt_Einfuegen, Me.CmsDgvBeurteilungenDirekt_Loeschen})
        Me.CmsDgvBeurteilungenDirekt.Name = "CmsDgvBeurteilungenDirekt"
        Me.CmsDgvBeurteilungenDirekt.Size = New System.Drawing.Size(240, 180)
        '
        'CmsDgvBeurteilungenDirekt_Neu
        '
        Me.CmsDgvBeurteilungenDirekt_Neu.Name = "CmsDgvBeurteilungenDirekt_Neu"
        Me.CmsDgvBeurteilungenDirekt_Neu.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenDirekt_Neu.Text = "Neue Beurteilung anlegen"
        '
        'CmsDgvBeurteilungenDirekt_Trenner01
        '
        Me.CmsDgvBeurteilungenDirekt_Trenner01.Name = "CmsDgvBeurteilungenDirekt_Trenner01"
        Me.CmsDgvBeurteilungenDirekt_Trenner01.Size = New System.Drawing.Size(237, 6)
        '
        'CmsDgvBeurteilungenDirekt_Oeffnen
        '
        Me.CmsDgvBeurteilungenDirekt_Oeffnen.Name = "CmsDgvBeurteilungenDirekt_Oeffnen"
        Me.CmsDgvBeurteilungenDirekt_Oeffnen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenDirekt_Oeffnen.Text = "Öffnen"
        '
        'CmsDgvBeurteilungenDirekt_Trenner02
        '
        Me.CmsDgvBeurteilungenDirekt_Trenner02.Name = "CmsDgvBeurteilungenDirekt_Trenner02"
        Me.CmsDgvBeurteilungenDirekt_Trenner02.Size = New System.Drawing.Size(237, 6)
        '
        'CmsDgvBeurteilungenDirekt_Kopieren
        '
        Me.CmsDgvBeurteilungenDirekt_Kopieren.Name = "CmsDgvBeurteilungenDirekt_Kopieren"
        Me.CmsDgvBeurteilungenDirekt_Kopieren.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenDirekt_Kopieren.Text = "Kopieren"
        '
        'CmsDgvBeurteilungenDirekt_Ausschneiden
        '
        Me.CmsDgvBeurteilungenDirekt_Ausschneiden.Name = "CmsDgvBeurteilungenDirekt_Ausschneiden"
        Me.CmsDgvBeurteilungenDirekt_Ausschneiden.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenDirekt_Ausschneiden.Text = "Ausschneiden"
        '
        'CmsDgvBeurteilungenDirekt_Einfuegen
        '
        Me.CmsDgvBeurteilungenDirekt_Einfuegen.Name = "CmsDgvBeurteilungenDirekt_Einfuegen"
        Me.CmsDgvBeurteilungenDirekt_Einfuegen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenDirekt_Einfuegen.Text = "Einfügen"
        '
        'CmsDgvBeurteilungenDirekt_Loeschen
        '
        Me.CmsDgvBeurteilungenDirekt_Loeschen.Name = "CmsDgvBeurteilungenDirekt_Loeschen"
        Me.CmsDgvBeurteilungenDirekt_Loeschen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenDirekt_Loeschen.Text = "Löschen"
        '
        'CmsDgvBeurteilungenUntergeordnet
        '
        Me.CmsDgvBeurteilungenUntergeordnet.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CmsDgvBeurteilungenUntergeordnet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmsDgvBeurteilungenUntergeordnet_Neu, Me.CmsDgvBeurteilungenUntergeordnet_Trenner01, Me.CmsDgvBeurteilungenUntergeordnet_Oeffnen, Me.CmsDgvBeurteilungenUntergeordnet_Trenner02, Me.CmsDgvBeurteilungenUntergeordnet_Kopieren, Me.CmsDgvBeurteilungenUntergeordnet_Ausschneiden, Me.CmsDgvBeurteilungenUntergeordnet_Einfuegen, Me.CmsDgvBeurteilungenUntergeordnet_Loeschen})
        Me.CmsDgvBeurteilungenUntergeordnet.Name = "CmsDgvBeurteilungenUntergeordnet"
        Me.CmsDgvBeurteilungenUntergeordnet.Size = New System.Drawing.Size(240, 180)
        '
        'CmsDgvBeurteilungenUntergeordnet_Neu
        '
        Me.CmsDgvBeurteilungenUntergeordnet_Neu.Name = "CmsDgvBeurteilungenUntergeordnet_Neu"
        Me.CmsDgvBeurteilungenUntergeordnet_Neu.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenUntergeordnet_Neu.Text = "Neue Beurteilung anlegen"
        '
        'CmsDgvBeurteilungenUntergeordnet_Trenner01
        '
        Me.CmsDgvBeurteilungenUntergeordnet_Trenner01.Name = "CmsDgvBeurteilungenUntergeordnet_Trenner01"
        Me.CmsDgvBeurteilungenUntergeordnet_Trenner01.Size = New System.Drawing.Size(237, 6)
        '
        'CmsDgvBeurteilungenUntergeordnet_Oeffnen
        '
        Me.CmsDgvBeurteilungenUntergeordnet_Oeffnen.Name = "CmsDgvBeurteilungenUntergeordnet_Oeffnen"
        Me.CmsDgvBeurteilungenUntergeordnet_Oeffnen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenUntergeordnet_Oeffnen.Text = "Öffnen"
        '
        'CmsDgvBeurteilungenUntergeordnet_Trenner02
        '
        Me.CmsDgvBeurteilungenUntergeordnet_Trenner02.Name = "CmsDgvBeurteilungenUntergeordnet_Trenner02"
        Me.CmsDgvBeurteilungenUntergeordnet_Trenner02.Size = New System.Drawing.Size(237, 6)
        '
        'CmsDgvBeurteilungenUntergeordnet_Kopieren
        '
        Me.CmsDgvBeurteilungenUntergeordnet_Kopieren.Name = "CmsDgvBeurteilungenUntergeordnet_Kopieren"
        Me.CmsDgvBeurteilungenUntergeordnet_Kopieren.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenUntergeordnet_Kopieren.Text = "Kopieren"
        '
        'CmsDgvBeurteilungenUntergeordnet_Ausschneiden
        '
        Me.CmsDgvBeurteilungenUntergeordnet_Ausschneiden.Name = "CmsDgvBeurteilungenUntergeordnet_Ausschneiden"
        Me.CmsDgvBeurteilungenUntergeordnet_Ausschneiden.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenUntergeordnet_Ausschneiden.Text = "Ausschneiden"
        '
        'CmsDgvBeurteilungenUntergeordnet_Einfuegen
        '
        Me.CmsDgvBeurteilungenUntergeordnet_Einfuegen.Name = "CmsDgvBeurteilungenUntergeordnet_Einfuegen"
        Me.CmsDgvBeurteilungenUntergeordnet_Einfuegen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenUntergeordnet_Einfuegen.Text = "Einfügen"
        '
        'CmsDgvBeurteilungenUntergeordnet_Loeschen
        '
        Me.CmsDgvBeurteilungenUntergeordnet_Loeschen.Name = "CmsDgvBeurteilungenUntergeordnet_Loeschen"
        Me.CmsDgvBeurteilungenUntergeordnet_Loeschen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvBeurteilungenUntergeordnet_Loeschen.Text = "Löschen"
        '
        'CmsDgvDokumenteDirekt
        '
        Me.CmsDgvDokumenteDirekt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CmsDgvDokumenteDirekt.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmsDgvDokumenteDirekt_Neu, Me.CmsDgvDokumenteDirekt_Trenner01, Me.CmsDgvDokumenteDirekt_Oeffnen, Me.CmsDgvDokumenteDirekt_Bearbeiten, Me.CmsDgvDokumenteDirekt_Trenner02, Me.CmsDgvDokumenteDirekt_Kopieren, Me.CmsDgvDokumenteDirekt_Ausschneiden, Me.CmsDgvDokumenteDirekt_Einfuegen, Me.CmsDgvDokumenteDirekt_Loeschen})
        Me.CmsDgvDokumenteDirekt.Name = "CmsDgvDokumenteDirekt"
        Me.CmsDgvDokumenteDirekt.Size = New System.Drawing.Size(240, 202)
        '
        'CmsDgvDokumenteDirekt_Neu
        '
        Me.CmsDgvDokumenteDirekt_Neu.Name = "CmsDgvDokumenteDirekt_Neu"
        Me.CmsDgvDokumenteDirekt_Neu.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteDirekt_Neu.Text = "Neues Dokument anlegen"
        '
        'CmsDgvDokumenteDirekt_Trenner01
        '
        Me.CmsDgvDokumenteDirekt_Trenner01.Name = "CmsDgvDokumenteDirekt_Trenner01"
        Me.CmsDgvDokumenteDirekt_Trenner01.Size = New System.Drawing.Size(237, 6)
        '
        'CmsDgvDokumenteDirekt_Oeffnen
        '
        Me.CmsDgvDokumenteDirekt_Oeffnen.Name = "CmsDgvDokumenteDirekt_Oeffnen"
        Me.CmsDgvDokumenteDirekt_Oeffnen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteDirekt_Oeffnen.Text = "Öffnen"
        '
        'CmsDgvDokumenteDirekt_Bearbeiten
        '
        Me.CmsDgvDokumenteDirekt_Bearbeiten.Name = "CmsDgvDokumenteDirekt_Bearbeiten"
        Me.CmsDgvDokumenteDirekt_Bearbeiten.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteDirekt_Bearbeiten.Text = "Bearbeiten"
        '
        'CmsDgvDokumenteDirekt_Trenner02
        '
        Me.CmsDgvDokumenteDirekt_Trenner02.Name = "CmsDgvDokumenteDirekt_Trenner02"
        Me.CmsDgvDokumenteDirekt_Trenner02.Size = New System.Drawing.Size(237, 6)
        '
        'CmsDgvDokumenteDirekt_Kopieren
        '
        Me.CmsDgvDokumenteDirekt_Kopieren.Name = "CmsDgvDokumenteDirekt_Kopieren"
        Me.CmsDgvDokumenteDirekt_Kopieren.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteDirekt_Kopieren.Text = "Kopieren"
        '
        'CmsDgvDokumenteDirekt_Ausschneiden
        '
        Me.CmsDgvDokumenteDirekt_Ausschneiden.Name = "CmsDgvDokumenteDirekt_Ausschneiden"
        Me.CmsDgvDokumenteDirekt_Ausschneiden.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteDirekt_Ausschneiden.Text = "Ausschneiden"
        '
        'CmsDgvDokumenteDirekt_Einfuegen
        '
        Me.CmsDgvDokumenteDirekt_Einfuegen.Name = "CmsDgvDokumenteDirekt_Einfuegen"
        Me.CmsDgvDokumenteDirekt_Einfuegen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteDirekt_Einfuegen.Text = "Einfügen"
        '
        'CmsDgvDokumenteDirekt_Loeschen
        '
        Me.CmsDgvDokumenteDirekt_Loeschen.Name = "CmsDgvDokumenteDirekt_Loeschen"
        Me.CmsDgvDokumenteDirekt_Loeschen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteDirekt_Loeschen.Text = "Löschen"
        '
        'CmsDgvDokumenteUntergeordnet
        '
        Me.CmsDgvDokumenteUntergeordnet.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CmsDgvDokumenteUntergeordnet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmsDgvDokumenteUntergeordnet_Neu, Me.CmsDgvDokumenteUntergeordnet_Trenner01, Me.CmsDgvDokumenteUntergeordnet_Oeffnen, Me.CmsDgvDokumenteUntergeordnet_Bearbeiten, Me.CmsDgvDokumenteUntergeordnet_Trenner02, Me.CmsDgvDokumenteUntergeordnet_Kopieren, Me.CmsDgvDokumenteUntergeordnet_Ausschneiden, Me.CmsDgvDokumenteUntergeordnet_Einfuegen, Me.CmsDgvDokumenteUntergeordnet_Loeschen})
        Me.CmsDgvDokumenteUntergeordnet.Name = "CmsDgvDokumenteUntergeordnet"
        Me.CmsDgvDokumenteUntergeordnet.Size = New System.Drawing.Size(240, 202)
        '
        'CmsDgvDokumenteUntergeordnet_Neu
        '
        Me.CmsDgvDokumenteUntergeordnet_Neu.Name = "CmsDgvDokumenteUntergeordnet_Neu"
        Me.CmsDgvDokumenteUntergeordnet_Neu.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteUntergeordnet_Neu.Text = "Neues Dokument anlegen"
        '
        'CmsDgvDokumenteUntergeordnet_Trenner01
        '
        Me.CmsDgvDokumenteUntergeordnet_Trenner01.Name = "CmsDgvDokumenteUntergeordnet_Trenner01"
        Me.CmsDgvDokumenteUntergeordnet_Trenner01.Size = New System.Drawing.Size(237, 6)
        '
        'CmsDgvDokumenteUntergeordnet_Oeffnen
        '
        Me.CmsDgvDokumenteUntergeordnet_Oeffnen.Name = "CmsDgvDokumenteUntergeordnet_Oeffnen"
        Me.CmsDgvDokumenteUntergeordnet_Oeffnen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteUntergeordnet_Oeffnen.Text = "Öffnen"
        '
        'CmsDgvDokumenteUntergeordnet_Bearbeiten
        '
        Me.CmsDgvDokumenteUntergeordnet_Bearbeiten.Name = "CmsDgvDokumenteUntergeordnet_Bearbeiten"
        Me.CmsDgvDokumenteUntergeordnet_Bearbeiten.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteUntergeordnet_Bearbeiten.Text = "Bearbeiten"
        '
        'CmsDgvDokumenteUntergeordnet_Trenner02
        '
        Me.CmsDgvDokumenteUntergeordnet_Trenner02.Name = "CmsDgvDokumenteUntergeordnet_Trenner02"
        Me.CmsDgvDokumenteUntergeordnet_Trenner02.Size = New System.Drawing.Size(237, 6)
        '
        'CmsDgvDokumenteUntergeordnet_Kopieren
        '
        Me.CmsDgvDokumenteUntergeordnet_Kopieren.Name = "CmsDgvDokumenteUntergeordnet_Kopieren"
        Me.CmsDgvDokumenteUntergeordnet_Kopieren.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteUntergeordnet_Kopieren.Text = "Kopieren"
        '
        'CmsDgvDokumenteUntergeordnet_Ausschneiden
        '
        Me.CmsDgvDokumenteUntergeordnet_Ausschneiden.Name = "CmsDgvDokumenteUntergeordnet_Ausschneiden"
        Me.CmsDgvDokumenteUntergeordnet_Ausschneiden.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteUntergeordnet_Ausschneiden.Text = "Ausschneiden"
        '
        'CmsDgvDokumenteUntergeordnet_Einfuegen
        '
        Me.CmsDgvDokumenteUntergeordnet_Einfuegen.Name = "CmsDgvDokumenteUntergeordnet_Einfuegen"
        Me.CmsDgvDokumenteUntergeordnet_Einfuegen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteUntergeordnet_Einfuegen.Text = "Einfügen"
        '
        'CmsDgvDokumenteUntergeordnet_Loeschen
        '
        Me.CmsDgvDokumenteUntergeordnet_Loeschen.Name = "CmsDgvDokumenteUntergeordnet_Loeschen"
        Me.CmsDgvDokumenteUntergeordnet_Loeschen.Size = New System.Drawing.Size(240, 22)
        Me.CmsDgvDokumenteUntergeordnet_Loeschen.Text = "Löschen"
        '
        'BereichBeurteilungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.ScBasis)
        Me.Controls.Add(Me.MsMenueBeurteilungen)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "BereichBeurteilungen"
        Me.Size = New System.Drawing.Size(1264, 494)
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScBasis.ResumeLayout(False)
        Me.PnlBaum.ResumeLayout(False)
        Me.PnlBeurteilungenUndFilterUndInfo.ResumeLayout(False)
        CType(Me.ScBeurteilungenUndInfoUndFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScBeurteilungenUndInfoUndFilter.ResumeLayout(False)
        Me.PnlFilter.ResumeLayout(False)
        Me.PnlBeurteilungenUndInfo.ResumeLayout(False)
        CType(Me.ScBeurteilungenUndInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScBeurteilungenUndInfo.ResumeLayout(False)
        Me.PnlInfoBeurteilungen.ResumeLayout(False)
        Me.PnlInfoBeurteilungenInnen.ResumeLayout(False)
        Me.PnlBeurteilungen.ResumeLayout(False)
        CType(Me.DokumenteListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DokumenteListe.ResumeLayout(False)
        Me.PnlDokumenteUntergeordnet.ResumeLayout(False)
        Me.PnlDokumenteDirekt.ResumeLayout(False)
        CType(Me.DgvDokumenteDirekt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvDokumenteUntergeordnet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BeurteilungListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BeurteilungListe.ResumeLayout(False)
        Me.PnlBeurteilungenUntergeordnet.ResumeLayout(False)
        Me.PnlBeurteilungenDirektZugeordnet.ResumeLayout(False)
        CType(Me.DgvBeurteilungenDirekt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvBeurteilungenUntergeordnet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScMusterauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScMusterauswahl.ResumeLayout(False)
        Me.PnlInfoMusterauswahl.ResumeLayout(False)
        Me.PnlInfoMusterauswahlInnen.ResumeLayout(False)
        Me.PnlMusterauswahl.ResumeLayout(False)
        Me.MsMenueBeurteilungen.ResumeLayout(False)
        Me.MsMenueBeurteilungen.PerformLayout()
        Me.CmsBaum.ResumeLayout(False)
        Me.CmsDgvBeurteilungenDirekt.ResumeLayout(False)
        Me.CmsDgvBeurteilungenUntergeordnet.ResumeLayout(False)
        Me.CmsDgvDokumenteDirekt.ResumeLayout(False)
        Me.CmsDgvDokumenteUntergeordnet.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ScBasis As AllevanC1SplitContainer
    Friend WithEvents PnlBaum As AllevanC1SplitterPanel
    Friend WithEvents PnlBeurteilungenUndFilterUndInfo As AllevanC1SplitterPanel
    Friend WithEvents ScBeurteilungenUndInfoUndFilter As AllevanC1SplitContainer
    Friend WithEvents PnlBeurteilungenUndInfo As AllevanC1SplitterPanel
    Friend WithEvents PnlFilter As AllevanC1SplitterPanel
    Friend WithEvents TvBaum As TreeView
    Friend WithEvents MsMenueBeurteilungen As MenuStrip
    Friend WithEvents MiAnzeige As ToolStripMenuItem
    Friend WithEvents MiAnzeige_ToggleBaum As ToolStripMenuItem
    Friend WithEvents MiAnzeige_ToggleFilter As ToolStripMenuItem
    Friend WithEvents MiAnzeige_ToggleInfo As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeNeu As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeLoeschen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Neu As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Oeffnen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Kopieren As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeKopieren As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeBearbeiten As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeAusschneiden As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeEinfuegen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Ausschneiden As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Einfuegen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Loeschen As ToolStripMenuItem
    Friend WithEvents CmsBaum As ContextMenuStrip
    Friend WithEvents CmsBaum_OeNeu As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeBearbeiten As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeAusschneiden As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeKopieren As ToolStripMenuItem
    Friend WithEvents CmsBaum_Einfuegen As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeLoeschen As ToolStripMenuItem
    Friend WithEvents CmsBaum_Trenner03 As ToolStripSeparator
    Friend WithEvents CmsBaum_Trenner04 As ToolStripSeparator
    Friend WithEvents CmsBaum_OeVerschiebenHoch As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeVerschiebenRunter As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_Trenner01 As ToolStripSeparator
    Friend WithEvents MiOrganisationsstruktur_Trenner02 As ToolStripSeparator
    Friend WithEvents MiOrganisationsstruktur_OeVerschiebenHoch As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeVerschiebenRunter As ToolStripMenuItem
    Private WithEvents C1CommandLink3 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents ScBeurteilungenUndInfo As AllevanC1SplitContainer
    Friend WithEvents PnlBeurteilungen As AllevanC1SplitterPanel
    Friend WithEvents BeurteilungListe As AllevanC1SplitContainer
    Friend WithEvents PnlBeurteilungenDirektZugeordnet As AllevanC1SplitterPanel
    Friend WithEvents DgvBeurteilungenDirekt As AllevanDataGridView
    Friend WithEvents PnlBeurteilungenUntergeordnet As AllevanC1SplitterPanel
    Friend WithEvents DgvBeurteilungenUntergeordnet As AllevanDataGridView
    Friend WithEvents PnlInfoBeurteilungen As AllevanC1SplitterPanel
    Friend WithEvents MiDrucken As ToolStripMenuItem
    Friend WithEvents LblHinweisBaum As Label
    Friend WithEvents PnlInfoBeurteilungenInnen As AllevanPanel
    Friend WithEvents CmsBaum_BuNeu As ToolStripMenuItem
    Friend WithEvents CmsBaum_Trenner02 As ToolStripSeparator
    Friend WithEvents MusterAuswahl As BereichBeurteilungenMusterauswahl
    Friend WithEvents Filter As BereichBeurteilungenFilter
    Friend WithEvents Steuerungsmenu As BereichBeurteilungenSteuerungsmenu

    Friend WithEvents ScMusterauswahl As AllevanC1SplitContainer
    Friend WithEvents PnlMusterauswahl As AllevanC1SplitterPanel
    Friend WithEvents PnlInfoMusterauswahl As AllevanC1SplitterPanel
    Friend WithEvents PnlInfoMusterauswahlInnen As AllevanPanel
    Friend WithEvents RtfInfoMusterauswahl As RichTextBox
    Friend WithEvents RtfInfo As RichTextBox
    Friend WithEvents CmsDgvBeurteilungenDirekt As ContextMenuStrip
    Friend WithEvents CmsDgvBeurteilungenDirekt_Neu As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Trenner01 As ToolStripSeparator
    Friend WithEvents CmsDgvBeurteilungenDirekt_Oeffnen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Trenner02 As ToolStripSeparator
    Friend WithEvents CmsDgvBeurteilungenDirekt_Kopieren As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Ausschneiden As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Einfuegen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Loeschen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet As ContextMenuStrip
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Neu As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Trenner01 As ToolStripSeparator
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Oeffnen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Trenner02 As ToolStripSeparator
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Kopieren As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Ausschneiden As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Einfuegen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Loeschen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileNeuKatalog As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileNeuLeer As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileBearbeiten As ToolStripMenuItem

    Friend WithEvents MiBeurteilung_Inhalt_ZeileKopieren As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileKopieEinfuegen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileLöschen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileVerschiebenHoch As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileVerschiebenRunter As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileAusblenden As ToolStripMenuItem
    Friend WithEvents BtnBeurteilungenLeerInfo As AllevanButton
    Friend WithEvents BeurteilungInhalteZeilen1 As BeurteilungInhalte
    Friend WithEvents BeurteilungKopfzeile1 As BeurteilungKopfzeile
    Friend WithEvents MiBeurteilung_Schliessen As ToolStripMenuItem

    Friend WithEvents DokumenteListe As AllevanC1SplitContainer
    Friend WithEvents PnlDokumenteDirekt As AllevanC1SplitterPanel
    Friend WithEvents BtnDokumenteLeerInfo As AllevanButton

    Friend WithEvents DgvDokumenteDirekt As AllevanDataGridView
    Friend WithEvents PnlDokumenteUntergeordnet As AllevanC1SplitterPanel
    Friend WithEvents DgvDokumenteUntergeordnet As AllevanDataGridView
    Friend WithEvents MiDokumente As ToolStripMenuItem
    Friend WithEvents MiDokumente_Neu As ToolStripMenuItem
    Friend WithEvents MiDokumente_Oeffnen As ToolStripMenuItem
    Friend WithEvents MiDokumente_Kopieren As ToolStripMenuItem
    Friend WithEvents MiDokumente_Ausschneiden As ToolStripMenuItem
    Friend WithEvents MiDokumente_Einfuegen As ToolStripMenuItem
    Friend WithEvents MiDokumente_Loeschen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Trenner01 As ToolStripSeparator
    Friend WithEvents MiBeurteilung_Trenner02 As ToolStripSeparator
    Friend WithEvents MiBeurteilung_Trenner03 As ToolStripSeparator
    Friend WithEvents MiDokumente_Trenner01 As ToolStripSeparator
    Friend WithEvents MiDokumente_Bearbeiten As ToolStripMenuItem
End Class
