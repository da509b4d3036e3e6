<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichUnternehmenMusterListe
    Inherits Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PnlBasis = New AllevanPanel(Me.components)
        Me.MsMenueKataloge = New System.Windows.Forms.MenuStrip()
        Me.MiUebersicht = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Aktualisieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiUebersicht_Import = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Import_Musterdatei = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiUebersicht_Export = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Export_Pruefen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Export_KommentareAusgeben = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Export_AlleAktiven = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Export_AlleAngezeigten = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiUebersicht_Export_Auswahl = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiMuster = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiMuster_Oeffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiMuster_Neu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiMuster_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnMuKopieren = New AllevanButton()
        Me.BtnMuNeu = New AllevanButton()
        Me.BtnMuOeffnen = New AllevanButton()
        Me.LblUnternehmenslisteLeer = New System.Windows.Forms.Label()
        Me.DgvUnternehmen = New System.Windows.Forms.DataGridView()
        Me.Col_MU_Id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_MU_Branche = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_MU_Bezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_MU_Stand = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_MU_AktivStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_MU_GesperrtDurchBenutzerId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChkFilterAktiv = New AllevanCheckBox()
        Me.DtpFilterBearbeitetDatum = New AllevanDatePicker()
        Me.LblFilterBearbeitetDatum = New System.Windows.Forms.Label()
        Me.CboFilterBranche = New AllevanComboBox()
        Me.LblFilterBranche = New System.Windows.Forms.Label()
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.PnlBasis.SuspendLayout()
        Me.MsMenueKataloge.SuspendLayout()
        CType(Me.DgvUnternehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.AutoScrollMinSize = New System.Drawing.Size(663, 240)
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.MsMenueKataloge)
        Me.PnlBasis.Controls.Add(Me.BtnMuKopieren)
        Me.PnlBasis.Controls.Add(Me.BtnMuNeu)
        Me.PnlBasis.Controls.Add(Me.BtnMuOeffnen)
        Me.PnlBasis.Controls.Add(Me.LblUnternehmenslisteLeer)
        Me.PnlBasis.Controls.Add(Me.DgvUnternehmen)
        Me.PnlBasis.Controls.Add(Me.ChkFilterAktiv)
        Me.PnlBasis.Controls.Add(Me.DtpFilterBearbeitetDatum)
        Me.PnlBasis.Controls.Add(Me.LblFilterBearbeitetDatum)
        Me.PnlBasis.Controls.Add(Me.CboFilterBranche)
        Me.PnlBasis.Controls.Add(Me.LblFilterBranche)
        Me.PnlBasis.Controls.Add(Me.LblUeberschrift)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(1098, 309)
        Me.PnlBasis.TabIndex = 8
        '
        'MsMenueKataloge
        '
        Me.MsMenueKataloge.AutoSize = False
        Me.MsMenueKataloge.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MsMenueKataloge.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.MsMenueKataloge.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUebersicht, Me.MiMuster})
        Me.MsMenueKataloge.Location = New System.Drawing.Point(0, 0)
        Me.MsMenueKataloge.Name = "MsMenueKataloge"
        Me.MsMenueKataloge.Size = New System.Drawing.Size(1098, 30)
        Me.MsMenueKataloge.TabIndex = 104
        Me.MsMenueKataloge.Text = "MenuStrip1"
        '
        'MiUebersicht
        '
        Me.MiUebersicht.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUebersicht_Aktualisieren, Me.ToolStripSeparator3, Me.MiUebersicht_Import, Me.ToolStripSeparator4, Me.MiUebersicht_Export})
        Me.MiUebersicht.Image = My.Resources.Resources.icon_sub_navi_uebersicht_22px
        Me.MiUebersicht.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiUebersicht.Name = "MiUebersicht"
        Me.MiUebersicht.Size = New System.Drawing.Size(102, 26)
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
        Me.MiUebersicht_Import.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUebersicht_Import_Musterdatei})
        Me.MiUebersicht_Import.Name = "MiUebersicht_Import"
        Me.MiUebersicht_Import.Size = New System.Drawing.Size(264, 22)
        Me.MiUebersicht_Import.Text = "&Import"
        '
        'MiUebersicht_Import_Musterdatei
        '
        Me.MiUebersicht_Import_Musterdatei.Name = "MiUebersicht_Import_Musterdatei"
        Me.MiUebersicht_Import_Musterdatei.Size = New System.Drawing.Size(225, 22)
        Me.MiUebersicht_Import_Musterdatei.Text = "&Musterdatei importieren"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(261, 6)
        '
        'MiUebersicht_Export
        '
        Me.MiUebersicht_Export.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUebersicht_Export_Pruefen, Me.MiUebersicht_Export_KommentareAusgeben, Me.MiUebersicht_Export_AlleAktiven, Me.MiUebersicht_Export_AlleAngezeigten, Me.MiUebersicht_Export_Auswahl})
        Me.MiUebersicht_Export.Name = "MiUebersicht_Export"
        Me.MiUebersicht_Export.Size = New System.Drawing.Size(264, 22)
        Me.MiUebersicht_Export.Text = "&Export"
        '
        'MiUebersicht_Export_Pruefen
        '
        Me.MiUebersicht_Export_Pruefen.Name = "MiUebersicht_Export_Pruefen"
        Me.MiUebersicht_Export_Pruefen.Size = New System.Drawing.Size(351, 22)
        Me.MiUebersicht_Export_Pruefen.Text = "Export-Daten &prüfen"
        '
        'MiUebersicht_Export_KommentareAusgeben
        '
        Me.MiUebersicht_Export_KommentareAusgeben.Name = "MiUebersicht_Export_KommentareAusgeben"
        Me.MiUebersicht_Export_KommentareAusgeben.Size = New System.Drawing.Size(351, 22)
        Me.MiUebersicht_Export_KommentareAusgeben.Text = "Muster-&Kommentare ausgeben"
        '
        'MiUebersicht_Export_AlleAktiven
        '
        Me.MiUebersicht_Export_AlleAktiven.Name = "MiUebersicht_Export_AlleAktiven"
        Me.MiUebersicht_Export_AlleAktiven.Size = New System.Drawing.Size(351, 22)
        Me.MiUebersicht_Export_AlleAktiven.Text = "Alle akti&ven Muster exportieren"
        '
        'MiUebersicht_Export_AlleAngezeigten
        '
        Me.MiUebersicht_Export_AlleAngezeigten.Name = "MiUebersicht_Export_AlleAngezeigten"
        Me.MiUebersicht_Export_AlleAngezeigten.Size = New System.Drawing.Size(351, 22)
        Me.MiUebersicht_Export_AlleAngezeigten.Text = "Alle ange&zeigten aktiven Muster exportieren"
        '
        'MiUebersicht_Export_Auswahl
        '
        Me.MiUebersicht_Export_Auswahl.Name = "MiUebersicht_Export_Auswahl"
        Me.MiUebersicht_Export_Auswahl.Size = New System.Drawing.Size(302, 22)
        Me.MiUebersicht_Export_Auswahl.Text = "Aus&gewähltes Muster exportieren"
        '
        'MiMuster
        '
        Me.MiMuster.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiMuster_Oeffnen, Me.MiMuster_Neu, Me.MiMuster_Kopieren})
        Me.MiMuster.Image = My.Resources.Resources.icon_sub_navi_muster_22px
        Me.MiMuster.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiMuster.Name = "MiMuster"
        Me.MiMuster.Size = New System.Drawing.Size(81, 26)
        Me.MiMuster.Text = "&Muster"
        '
        'MiMuster_Oeffnen
        '
        Me.MiMuster_Oeffnen.Name = "MiMuster_Oeffnen"
        Me.MiMuster_Oeffnen.Size = New System.Drawing.Size(218, 22)
        Me.MiMuster_Oeffnen.Text = "Ö&ffnen"
        '
        'MiMuster_Neu
        '
        Me.MiMuster_Neu.Name = "MiMuster_Neu"
        Me.MiMuster_Neu.Size = New System.Drawing.Size(218, 22)
        Me.MiMuster_Neu.Text = "&Neues Muster anlegen"
        '
        'MiMuster_Kopieren
        '
        Me.MiMuster_Kopieren.Name = "MiMuster_Kopieren"
        Me.MiMuster_Kopieren.Size = New System.Drawing.Size(218, 22)
        Me.MiMuster_Kopieren.Text = "&Kopieren"
        '
        'BtnMuKopieren
        '
        Me.BtnMuKopieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnMuKopieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMuKopieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMuKopieren.Location = New System.Drawing.Point(310, 273)
        Me.BtnMuKopieren.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnMuKopieren.Name = "BtnMuKopieren"
        Me.BtnMuKopieren.Size = New System.Drawing.Size(131, 27)
        Me.BtnMuKopieren.TabIndex = 74
        Me.BtnMuKopieren.Text = "Kopieren"
        Me.BtnMuKopieren.UseVisualStyleBackColor = True
        '
        'BtnMuNeu
        '
        Me.BtnMuNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnMuNeu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMuNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMuNeu.Location = New System.Drawing.Point(137, 273)
        Me.BtnMuNeu.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnMuNeu.Name = "BtnMuNeu"
        Me.BtnMuNeu.Size = New System.Drawing.Size(159, 27)
        Me.BtnMuNeu.TabIndex = 73
        Me.BtnMuNeu.Text = "Neues Unternehmen"
        Me.BtnMuNeu.UseVisualStyleBackColor = True
        '
        'BtnMuOeffnen
        '
        Me.BtnMuOeffnen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnMuOeffnen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMuOeffnen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMuOeffnen.Location = New System.Drawing.Point(10, 273)
        Me.BtnMuOeffnen.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnMuOeffnen.Name = "BtnMuOeffnen"
        Me.BtnMuOeffnen.Size = New System.Drawing.Size(114, 27)
        Me.BtnMuOeffnen.TabIndex = 72
        Me.BtnMuOeffnen.Text = "Öffnen"
        Me.BtnMuOeffnen.UseVisualStyleBackColor = True
        '
        'LblUnternehmenslisteLeer
        '
        Me.LblUnternehmenslisteLeer.AutoSize = True
        Me.LblUnternehmenslisteLeer.BackColor = System.Drawing.SystemColors.Window
        Me.LblUnternehmenslisteLeer.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.LblUnternehmenslisteLeer.Location = New System.Drawing.Point(11, 163)
        Me.LblUnternehmenslisteLeer.Name = "LblUnternehmenslisteLeer"
        Me.LblUnternehmenslisteLeer.Size = New System.Drawing.Size(446, 16)
        Me.LblUnternehmenslisteLeer.TabIndex = 38
        Me.LblUnternehmenslisteLeer.Text = "In der gewählten Branche sind keine Musterunternehmen vorhanden."
        '
        'DgvUnternehmen
        '
        Me.DgvUnternehmen.AllowUserToAddRows = False
        Me.DgvUnternehmen.AllowUserToDeleteRows = False
        Me.DgvUnternehmen.AllowUserToOrderColumns = True
        Me.DgvUnternehmen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvUnternehmen.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvUnternehmen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvUnternehmen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_MU_Id, Me.Col_MU_Branche, Me.Col_MU_Bezeichnung, Me.Col_MU_Stand, Me.Col_MU_AktivStatus, Me.Col_MU_GesperrtDurchBenutzerId})
        Me.DgvUnternehmen.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DgvUnternehmen.Location = New System.Drawing.Point(10, 114)
        Me.DgvUnternehmen.MultiSelect = False
        Me.DgvUnternehmen.Name = "DgvUnternehmen"
        Me.DgvUnternehmen.ReadOnly = True
        Me.DgvUnternehmen.RowHeadersVisible = False
        Me.DgvUnternehmen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvUnternehmen.Size = New System.Drawing.Size(1076, 150)
        Me.DgvUnternehmen.StandardTab = True
        Me.DgvUnternehmen.TabIndex = 71
        '
        'Col_MU_Id
        '
        Me.Col_MU_Id.HeaderText = "Id"
        Me.Col_MU_Id.Name = "Col_MU_Id"
        Me.Col_MU_Id.ReadOnly = True
        Me.Col_MU_Id.Visible = False
        '
        'Col_MU_Branche
        '
        Me.Col_MU_Branche.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Col_MU_Branche.FillWeight = 10.0!
        Me.Col_MU_Branche.HeaderText = "Branche"
        Me.Col_MU_Branche.MinimumWidth = 100
        Me.Col_MU_Branche.Name = "Col_MU_Branche"
        Me.Col_MU_Branche.ReadOnly = True
        '
        'Col_MU_Bezeichnung
        '
        Me.Col_MU_Bezeichnung.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Col_MU_Bezeichnung.FillWeight = 30.0!
        Me.Col_MU_Bezeichnung.HeaderText = "Bezeichnung"
        Me.Col_MU_Bezeichnung.MinimumWidth = 150
        Me.Col_MU_Bezeichnung.Name = "Col_MU_Bezeichnung"
        Me.Col_MU_Bezeichnung.ReadOnly = True
        '
        'Col_MU_Stand
        '
        Me.Col_MU_Stand.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Col_MU_Stand.FillWeight = 10.0!
        Me.Col_MU_Stand.HeaderText = "Versionsstand"
        Me.Col_MU_Stand.MinimumWidth = 100
        Me.Col_MU_Stand.Name = "Col_MU_Stand"
        Me.Col_MU_Stand.ReadOnly = True
        Me.Col_MU_Stand.Width = 122
        '
        'Col_MU_AktivStatus
        '
        Me.Col_MU_AktivStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Col_MU_AktivStatus.HeaderText = "Aktiv Status"
        Me.Col_MU_AktivStatus.MinimumWidth = 150
        Me.Col_MU_AktivStatus.Name = "Col_MU_AktivStatus"
        Me.Col_MU_AktivStatus.ReadOnly = True
        Me.Col_MU_AktivStatus.Width = 150
        '
        'Col_MU_GesperrtDurchBenutzerId
        '
        Me.Col_MU_GesperrtDurchBenutzerId.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Col_MU_GesperrtDurchBenutzerId.HeaderText = "In Bearbeitung durch"
        Me.Col_MU_GesperrtDurchBenutzerId.MinimumWidth = 200
        Me.Col_MU_GesperrtDurchBenutzerId.Name = "Col_MU_GesperrtDurchBenutzerId"
        Me.Col_MU_GesperrtDurchBenutzerId.ReadOnly = True
        Me.Col_MU_GesperrtDurchBenutzerId.Width = 200
        '
        'ChkFilterAktiv
        '
        Me.ChkFilterAktiv.AutoSize = True
        Me.ChkFilterAktiv.Location = New System.Drawing.Point(889, 83)
        Me.ChkFilterAktiv.Name = "ChkFilterAktiv"
        Me.ChkFilterAktiv.Size = New System.Drawing.Size(151, 20)
        Me.ChkFilterAktiv.TabIndex = 107
        Me.ChkFilterAktiv.Text = "Nur Aktive anzeigen"
        Me.ChkFilterAktiv.UseVisualStyleBackColor = True
        '
        'DtpFilterBearbeitetDatum
        '
        Me.DtpFilterBearbeitetDatum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpFilterBearbeitetDatum.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFilterBearbeitetDatum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DtpFilterBearbeitetDatum.Location = New System.Drawing.Point(603, 79)
        Me.DtpFilterBearbeitetDatum.Margin = New System.Windows.Forms.Padding(0)
        Me.DtpFilterBearbeitetDatum.Name = "DtpFilterBearbeitetDatum"
        Me.DtpFilterBearbeitetDatum.SelectedDate = Nothing
        Me.DtpFilterBearbeitetDatum.Size = New System.Drawing.Size(250, 25)
        Me.DtpFilterBearbeitetDatum.TabIndex = 106
        '
        'LblFilterBearbeitetDatum
        '
        Me.LblFilterBearbeitetDatum.AutoSize = True
        Me.LblFilterBearbeitetDatum.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterBearbeitetDatum.Location = New System.Drawing.Point(489, 83)
        Me.LblFilterBearbeitetDatum.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblFilterBearbeitetDatum.Name = "LblFilterBearbeitetDatum"
        Me.LblFilterBearbeitetDatum.Size = New System.Drawing.Size(112, 16)
        Me.LblFilterBearbeitetDatum.TabIndex = 105
        Me.LblFilterBearbeitetDatum.Text = "Bearbeitet nach:"
        '
        'CboFilterBranche
        '
        Me.CboFilterBranche.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterBranche.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterBranche.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterBranche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterBranche.FormattingEnabled = True
        Me.CboFilterBranche.Location = New System.Drawing.Point(84, 80)
        Me.CboFilterBranche.Margin = New System.Windows.Forms.Padding(6, 2, 2, 2)
        Me.CboFilterBranche.Name = "CboFilterBranche"
        Me.CboFilterBranche.Size = New System.Drawing.Size(357, 24)
        Me.CboFilterBranche.TabIndex = 70
        '
        'LblFilterBranche
        '
        Me.LblFilterBranche.AutoSize = True
        Me.LblFilterBranche.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterBranche.Location = New System.Drawing.Point(9, 83)
        Me.LblFilterBranche.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblFilterBranche.Name = "LblFilterBranche"
        Me.LblFilterBranche.Size = New System.Drawing.Size(65, 16)
        Me.LblFilterBranche.TabIndex = 69
        Me.LblFilterBranche.Text = "Branche:"
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Location = New System.Drawing.Point(11, 45)
        Me.LblUeberschrift.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.Size = New System.Drawing.Size(279, 16)
        Me.LblUeberschrift.TabIndex = 24
        Me.LblUeberschrift.Text = "Musterunternehmen öffnen und bearbeiten"
        Me.LblUeberschrift.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BereichUnternehmenMusterListe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "BereichUnternehmenMusterListe"
        Me.Size = New System.Drawing.Size(1098, 309)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.MsMenueKataloge.ResumeLayout(False)
        Me.MsMenueKataloge.PerformLayout()
        CType(Me.DgvUnternehmen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents LblUnternehmenslisteLeer As Label
    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents CboFilterBranche As AllevanComboBox
    Friend WithEvents LblFilterBranche As Label
    Friend WithEvents DgvUnternehmen As DataGridView
    Friend WithEvents BtnMuKopieren As AllevanButton
    Friend WithEvents BtnMuNeu As AllevanButton
    Friend WithEvents BtnMuOeffnen As AllevanButton
    Friend WithEvents MsMenueKataloge As MenuStrip
    Friend WithEvents MiUebersicht As ToolStripMenuItem
    Friend WithEvents MiUebersicht_Aktualisieren As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents MiUebersicht_Import As ToolStripMenuItem
    Friend WithEvents MiUebersicht_Import_Musterdatei As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents MiUebersicht_Export As ToolStripMenuItem
    Friend WithEvents MiUebersicht_Export_AlleAktiven As ToolStripMenuItem
    Friend WithEvents MiUebersicht_Export_Auswahl As ToolStripMenuItem
    Friend WithEvents MiMuster As ToolStripMenuItem
    Friend WithEvents MiMuster_Neu As ToolStripMenuItem
    Friend WithEvents MiMuster_Oeffnen As ToolStripMenuItem
    Friend WithEvents MiMuster_Kopieren As ToolStripMenuItem
    Friend WithEvents MiUebersicht_Export_Pruefen As ToolStripMenuItem
    Friend WithEvents Col_MU_Id As DataGridViewTextBoxColumn
    Friend WithEvents Col_MU_Branche As DataGridViewTextBoxColumn
    Friend WithEvents Col_MU_Bezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents Col_MU_Stand As DataGridViewTextBoxColumn
    Friend WithEvents Col_MU_AktivStatus As DataGridViewTextBoxColumn
    Friend WithEvents Col_MU_GesperrtDurchBenutzerId As DataGridViewTextBoxColumn
    Friend WithEvents MiUebersicht_Export_KommentareAusgeben As ToolStripMenuItem
    Friend WithEvents DtpFilterBearbeitetDatum As AllevanDatePicker
    Friend WithEvents LblFilterBearbeitetDatum As Label
    Friend WithEvents ChkFilterAktiv As AllevanCheckBox
    Friend WithEvents MiUebersicht_Export_AlleAngezeigten As ToolStripMenuItem
End Class
