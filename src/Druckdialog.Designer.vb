<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Druckdialog
    Inherits GefBU_ALLEVAN.BasisForm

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
        Dim DgvDatensatzAuswahl_DefaultCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Druckdialog))
        Me.BtnDrucken = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnDateiausgabe = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnVorschau = New GefBU_ALLEVAN.AllevanButton()
        Me.GrpBestandteile = New System.Windows.Forms.GroupBox()
        Me.ChkOeStruktur = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkOeDokumente = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnlagenZusatzinfos = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnlagenDokumente = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnlagenBilder = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkBeurteilungen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkDeckblatt = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.LblBestandteile = New System.Windows.Forms.Label()
        Me.DgvDatensatzAuswahl = New GefBU_ALLEVAN.AllevanDataGridView()
        Me.ColAuswahl = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColBezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColZeileId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColZuordnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSortierung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LblBeurteilungen = New System.Windows.Forms.Label()
        Me.BtnDesign = New GefBU_ALLEVAN.AllevanButton()
        Me.ChkFilterAnwenden = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkFilterLeerzeilenUnterdrücken = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.GrpFilter = New System.Windows.Forms.GroupBox()
        Me.BtnAlleAuswaehlen = New GefBU_ALLEVAN.AllevanButton()
        Me.GrpDarstellung = New System.Windows.Forms.GroupBox()
        Me.TxtIndividuelleFusszeile = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblIndividuelleFusszeile = New System.Windows.Forms.Label()
        Me.chkZeilennummernGenerieren = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.GrpBestandteile.SuspendLayout()
        CType(Me.DgvDatensatzAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFilter.SuspendLayout()
        Me.GrpDarstellung.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnDrucken
        '
        Me.BtnDrucken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDrucken.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDrucken.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDrucken.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDrucken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDrucken.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDrucken.Location = New System.Drawing.Point(418, 719)
        Me.BtnDrucken.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnDrucken.Name = "BtnDrucken"
        Me.BtnDrucken.Size = New System.Drawing.Size(152, 27)
        Me.BtnDrucken.TabIndex = 7
        Me.BtnDrucken.Text = "Drucken..."
        Me.BtnDrucken.UseVisualStyleBackColor = False
        '
        'BtnDateiausgabe
        '
        Me.BtnDateiausgabe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDateiausgabe.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDateiausgabe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDateiausgabe.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDateiausgabe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDateiausgabe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDateiausgabe.Location = New System.Drawing.Point(258, 719)
        Me.BtnDateiausgabe.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnDateiausgabe.Name = "BtnDateiausgabe"
        Me.BtnDateiausgabe.Size = New System.Drawing.Size(152, 27)
        Me.BtnDateiausgabe.TabIndex = 6
        Me.BtnDateiausgabe.Text = "Als Datei speichern..."
        Me.BtnDateiausgabe.UseVisualStyleBackColor = False
        '
        'BtnVorschau
        '
        Me.BtnVorschau.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnVorschau.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnVorschau.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnVorschau.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnVorschau.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnVorschau.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnVorschau.Location = New System.Drawing.Point(98, 719)
        Me.BtnVorschau.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnVorschau.Name = "BtnVorschau"
        Me.BtnVorschau.Size = New System.Drawing.Size(152, 27)
        Me.BtnVorschau.TabIndex = 5
        Me.BtnVorschau.Text = "Vorschau"
        Me.BtnVorschau.UseVisualStyleBackColor = False
        '
        'GrpBestandteile
        '
        Me.GrpBestandteile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpBestandteile.Controls.Add(Me.ChkOeStruktur)
        Me.GrpBestandteile.Controls.Add(Me.ChkOeDokumente)
        Me.GrpBestandteile.Controls.Add(Me.ChkAnlagenZusatzinfos)
        Me.GrpBestandteile.Controls.Add(Me.ChkAnlagenDokumente)
        Me.GrpBestandteile.Controls.Add(Me.ChkAnlagenBilder)
        Me.GrpBestandteile.Controls.Add(Me.ChkBeurteilungen)
        Me.GrpBestandteile.Controls.Add(Me.ChkDeckblatt)
        Me.GrpBestandteile.Controls.Add(Me.LblBestandteile)
        Me.GrpBestandteile.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpBestandteile.Location = New System.Drawing.Point(10, 352)
        Me.GrpBestandteile.Name = "GrpBestandteile"
        Me.GrpBestandteile.Size = New System.Drawing.Size(564, 167)
        Me.GrpBestandteile.TabIndex = 3
        Me.GrpBestandteile.TabStop = False
        Me.GrpBestandteile.Text = "Auszugebende Elemente"
        '
        'ChkOeStruktur
        '
        Me.ChkOeStruktur.AutoSize = True
        Me.ChkOeStruktur.Checked = True
        Me.ChkOeStruktur.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOeStruktur.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkOeStruktur.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkOeStruktur.Location = New System.Drawing.Point(16, 78)
        Me.ChkOeStruktur.Name = "ChkOeStruktur"
        Me.ChkOeStruktur.Size = New System.Drawing.Size(160, 20)
        Me.ChkOeStruktur.TabIndex = 2
        Me.ChkOeStruktur.Text = "Organisationsstruktur"
        Me.ChkOeStruktur.UseVisualStyleBackColor = True
        '
        'ChkOeDokumente
        '
        Me.ChkOeDokumente.AutoSize = True
        Me.ChkOeDokumente.Checked = True
        Me.ChkOeDokumente.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOeDokumente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkOeDokumente.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkOeDokumente.Location = New System.Drawing.Point(16, 104)
        Me.ChkOeDokumente.Name = "ChkOeDokumente"
        Me.ChkOeDokumente.Size = New System.Drawing.Size(243, 20)
        Me.ChkOeDokumente.TabIndex = 3
        Me.ChkOeDokumente.Text = "Liste der angehängten Dokumente"
        Me.ChkOeDokumente.UseVisualStyleBackColor = True
        '
        'ChkAnlagenZusatzinfos
        '
        Me.ChkAnlagenZusatzinfos.AutoSize = True
        Me.ChkAnlagenZusatzinfos.Checked = True
        Me.ChkAnlagenZusatzinfos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAnlagenZusatzinfos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnlagenZusatzinfos.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnlagenZusatzinfos.Location = New System.Drawing.Point(338, 101)
        Me.ChkAnlagenZusatzinfos.Name = "ChkAnlagenZusatzinfos"
        Me.ChkAnlagenZusatzinfos.Size = New System.Drawing.Size(211, 20)
        Me.ChkAnlagenZusatzinfos.TabIndex = 7
        Me.ChkAnlagenZusatzinfos.Text = "Anlagen: Zusatzinformationen"
        Me.ChkAnlagenZusatzinfos.UseVisualStyleBackColor = True
        '
        'ChkAnlagenDokumente
        '
        Me.ChkAnlagenDokumente.AutoSize = True
        Me.ChkAnlagenDokumente.Checked = True
        Me.ChkAnlagenDokumente.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAnlagenDokumente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnlagenDokumente.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnlagenDokumente.Location = New System.Drawing.Point(338, 77)
        Me.ChkAnlagenDokumente.Name = "ChkAnlagenDokumente"
        Me.ChkAnlagenDokumente.Size = New System.Drawing.Size(188, 20)
        Me.ChkAnlagenDokumente.TabIndex = 6
        Me.ChkAnlagenDokumente.Text = "Anlagen: Weitere Anlagen"
        Me.ChkAnlagenDokumente.UseVisualStyleBackColor = True
        '
        'ChkAnlagenBilder
        '
        Me.ChkAnlagenBilder.AutoSize = True
        Me.ChkAnlagenBilder.Checked = True
        Me.ChkAnlagenBilder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAnlagenBilder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnlagenBilder.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnlagenBilder.Location = New System.Drawing.Point(338, 52)
        Me.ChkAnlagenBilder.Name = "ChkAnlagenBilder"
        Me.ChkAnlagenBilder.Size = New System.Drawing.Size(120, 20)
        Me.ChkAnlagenBilder.TabIndex = 5
        Me.ChkAnlagenBilder.Text = "Anlagen: Bilder"
        Me.ChkAnlagenBilder.UseVisualStyleBackColor = True
        '
        'ChkBeurteilungen
        '
        Me.ChkBeurteilungen.AutoSize = True
        Me.ChkBeurteilungen.Checked = True
        Me.ChkBeurteilungen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBeurteilungen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkBeurteilungen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkBeurteilungen.Location = New System.Drawing.Point(16, 130)
        Me.ChkBeurteilungen.Name = "ChkBeurteilungen"
        Me.ChkBeurteilungen.Size = New System.Drawing.Size(96, 20)
        Me.ChkBeurteilungen.TabIndex = 4
        Me.ChkBeurteilungen.Text = "Beurteilung"
        Me.ChkBeurteilungen.UseVisualStyleBackColor = True
        '
        'ChkDeckblatt
        '
        Me.ChkDeckblatt.AutoSize = True
        Me.ChkDeckblatt.Checked = True
        Me.ChkDeckblatt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkDeckblatt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkDeckblatt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkDeckblatt.Location = New System.Drawing.Point(16, 52)
        Me.ChkDeckblatt.Name = "ChkDeckblatt"
        Me.ChkDeckblatt.Size = New System.Drawing.Size(83, 20)
        Me.ChkDeckblatt.TabIndex = 1
        Me.ChkDeckblatt.Text = "Deckblatt"
        Me.ChkDeckblatt.UseVisualStyleBackColor = True
        '
        'LblBestandteile
        '
        Me.LblBestandteile.AutoSize = True
        Me.LblBestandteile.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblBestandteile.Location = New System.Drawing.Point(6, 28)
        Me.LblBestandteile.Name = "LblBestandteile"
        Me.LblBestandteile.Size = New System.Drawing.Size(527, 16)
        Me.LblBestandteile.TabIndex = 0
        Me.LblBestandteile.Text = "Wählen Sie hier, welche Teile der Gefährdungsbeurteilung Sie ausgeben möchten:"
        '
        'DgvDatensatzAuswahl
        '
        Me.DgvDatensatzAuswahl.AllowMultiRowDrag = False
        Me.DgvDatensatzAuswahl.AllowUserToAddRows = False
        Me.DgvDatensatzAuswahl.AllowUserToDeleteRows = False
        Me.DgvDatensatzAuswahl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvDatensatzAuswahl.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DgvDatensatzAuswahl.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DgvDatensatzAuswahl.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvDatensatzAuswahl.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DgvDatensatzAuswahl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvDatensatzAuswahl.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColAuswahl, Me.ColBezeichnung, Me.ColZeileId, Me.ColZuordnung, Me.ColSortierung})
        DgvDatensatzAuswahl_DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DgvDatensatzAuswahl_DefaultCellStyle.BackColor = System.Drawing.SystemColors.Window
        DgvDatensatzAuswahl_DefaultCellStyle.Font = New System.Drawing.Font("Arial", 10.0!)
        DgvDatensatzAuswahl_DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        DgvDatensatzAuswahl_DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DgvDatensatzAuswahl_DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DgvDatensatzAuswahl_DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvDatensatzAuswahl.DefaultCellStyle = DgvDatensatzAuswahl_DefaultCellStyle
        Me.DgvDatensatzAuswahl.Location = New System.Drawing.Point(10, 65)
        Me.DgvDatensatzAuswahl.MultiSelect = False
        Me.DgvDatensatzAuswahl.Name = "DgvDatensatzAuswahl"
        Me.DgvDatensatzAuswahl.RowHeadersVisible = False
        Me.DgvDatensatzAuswahl.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvDatensatzAuswahl.Size = New System.Drawing.Size(564, 234)
        Me.DgvDatensatzAuswahl.StandardTab = True
        Me.DgvDatensatzAuswahl.TabIndex = 1
        '
        'ColAuswahl
        '
        Me.ColAuswahl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColAuswahl.HeaderText = "Auswahl"
        Me.ColAuswahl.MinimumWidth = 70
        Me.ColAuswahl.Name = "ColAuswahl"
        Me.ColAuswahl.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColAuswahl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColAuswahl.Width = 70
        '
        'ColBezeichnung
        '
        Me.ColBezeichnung.DataPropertyName = "Bezeichnung"
        Me.ColBezeichnung.HeaderText = "Bezeichnung"
        Me.ColBezeichnung.Name = "ColBezeichnung"
        Me.ColBezeichnung.ReadOnly = True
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
        '
        'ColSortierung
        '
        Me.ColSortierung.DataPropertyName = "Sortierreihenfolge"
        Me.ColSortierung.HeaderText = "Sortierung"
        Me.ColSortierung.Name = "ColSortierung"
        Me.ColSortierung.ReadOnly = True
        Me.ColSortierung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.ColSortierung.Visible = False
        '
        'LblBeurteilungen
        '
        Me.LblBeurteilungen.AutoSize = True
        Me.LblBeurteilungen.Location = New System.Drawing.Point(11, 9)
        Me.LblBeurteilungen.Name = "LblBeurteilungen"
        Me.LblBeurteilungen.Size = New System.Drawing.Size(505, 48)
        Me.LblBeurteilungen.TabIndex = 0
        Me.LblBeurteilungen.Text = resources.GetString("LblBeurteilungen.Text")
        '
        'BtnDesign
        '
        Me.BtnDesign.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDesign.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDesign.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDesign.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDesign.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDesign.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDesign.Location = New System.Drawing.Point(10, 719)
        Me.BtnDesign.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnDesign.Name = "BtnDesign"
        Me.BtnDesign.Size = New System.Drawing.Size(65, 27)
        Me.BtnDesign.TabIndex = 8
        Me.BtnDesign.TabStop = False
        Me.BtnDesign.Text = "design"
        Me.BtnDesign.UseVisualStyleBackColor = False
        Me.BtnDesign.Visible = False
        '
        'ChkFilterAnwenden
        '
        Me.ChkFilterAnwenden.AutoSize = True
        Me.ChkFilterAnwenden.Checked = True
        Me.ChkFilterAnwenden.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkFilterAnwenden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterAnwenden.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkFilterAnwenden.Location = New System.Drawing.Point(16, 22)
        Me.ChkFilterAnwenden.Name = "ChkFilterAnwenden"
        Me.ChkFilterAnwenden.Size = New System.Drawing.Size(440, 20)
        Me.ChkFilterAnwenden.TabIndex = 0
        Me.ChkFilterAnwenden.Text = "Eingestellten Filter auf die ausgewählten Beurteilungen anwenden"
        Me.ChkFilterAnwenden.UseVisualStyleBackColor = True
        '
        'ChkFilterLeerzeilenUnterdrücken
        '
        Me.ChkFilterLeerzeilenUnterdrücken.AutoSize = True
        Me.ChkFilterLeerzeilenUnterdrücken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterLeerzeilenUnterdrücken.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkFilterLeerzeilenUnterdrücken.Location = New System.Drawing.Point(16, 48)
        Me.ChkFilterLeerzeilenUnterdrücken.Name = "ChkFilterLeerzeilenUnterdrücken"
        Me.ChkFilterLeerzeilenUnterdrücken.Size = New System.Drawing.Size(382, 20)
        Me.ChkFilterLeerzeilenUnterdrücken.TabIndex = 1
        Me.ChkFilterLeerzeilenUnterdrücken.Text = "Beurteilungen ohne anzuzeigende Zeilen nicht ausgeben"
        Me.ChkFilterLeerzeilenUnterdrücken.UseVisualStyleBackColor = True
        Me.ChkFilterLeerzeilenUnterdrücken.Visible = False
        '
        'GrpFilter
        '
        Me.GrpFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpFilter.Controls.Add(Me.ChkFilterAnwenden)
        Me.GrpFilter.Controls.Add(Me.ChkFilterLeerzeilenUnterdrücken)
        Me.GrpFilter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpFilter.Location = New System.Drawing.Point(10, 534)
        Me.GrpFilter.Name = "GrpFilter"
        Me.GrpFilter.Size = New System.Drawing.Size(564, 54)
        Me.GrpFilter.TabIndex = 4
        Me.GrpFilter.TabStop = False
        Me.GrpFilter.Text = "Filteroptionen"
        '
        'BtnAlleAuswaehlen
        '
        Me.BtnAlleAuswaehlen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAlleAuswaehlen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAlleAuswaehlen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAlleAuswaehlen.Location = New System.Drawing.Point(10, 305)
        Me.BtnAlleAuswaehlen.Name = "BtnAlleAuswaehlen"
        Me.BtnAlleAuswaehlen.Size = New System.Drawing.Size(230, 27)
        Me.BtnAlleAuswaehlen.TabIndex = 2
        Me.BtnAlleAuswaehlen.Text = "Alle Beurteilungen abwählen"
        Me.BtnAlleAuswaehlen.UseVisualStyleBackColor = True
        '
        'GrpDarstellung
        '
        Me.GrpDarstellung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpDarstellung.Controls.Add(Me.TxtIndividuelleFusszeile)
        Me.GrpDarstellung.Controls.Add(Me.LblIndividuelleFusszeile)
        Me.GrpDarstellung.Controls.Add(Me.chkZeilennummernGenerieren)
        Me.GrpDarstellung.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpDarstellung.Location = New System.Drawing.Point(10, 603)
        Me.GrpDarstellung.Name = "GrpDarstellung"
        Me.GrpDarstellung.Size = New System.Drawing.Size(564, 95)
        Me.GrpDarstellung.TabIndex = 5
        Me.GrpDarstellung.TabStop = False
        Me.GrpDarstellung.Text = "Darstellungsoptionen"
        '
        'TxtIndividuelleFusszeile
        '
        Me.TxtIndividuelleFusszeile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtIndividuelleFusszeile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIndividuelleFusszeile.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtIndividuelleFusszeile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtIndividuelleFusszeile.Location = New System.Drawing.Point(159, 56)
        Me.TxtIndividuelleFusszeile.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtIndividuelleFusszeile.MaxLength = 80
        Me.TxtIndividuelleFusszeile.Multiline = False
        Me.TxtIndividuelleFusszeile.Name = "TxtIndividuelleFusszeile"
        Me.TxtIndividuelleFusszeile.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtIndividuelleFusszeile.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtIndividuelleFusszeile.ReadOnly = False
        Me.TxtIndividuelleFusszeile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtIndividuelleFusszeile.Size = New System.Drawing.Size(390, 24)
        Me.TxtIndividuelleFusszeile.TabIndex = 3
        '
        'LblIndividuelleFusszeile
        '
        Me.LblIndividuelleFusszeile.AutoSize = True
        Me.LblIndividuelleFusszeile.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblIndividuelleFusszeile.Location = New System.Drawing.Point(16, 60)
        Me.LblIndividuelleFusszeile.Name = "LblIndividuelleFusszeile"
        Me.LblIndividuelleFusszeile.Size = New System.Drawing.Size(140, 16)
        Me.LblIndividuelleFusszeile.TabIndex = 1
        Me.LblIndividuelleFusszeile.Text = "Individuelle Fußzeile:"
        '
        'chkZeilennummernGenerieren
        '
        Me.chkZeilennummernGenerieren.AutoSize = True
        Me.chkZeilennummernGenerieren.Checked = True
        Me.chkZeilennummernGenerieren.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkZeilennummernGenerieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkZeilennummernGenerieren.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkZeilennummernGenerieren.Location = New System.Drawing.Point(16, 22)
        Me.chkZeilennummernGenerieren.Name = "chkZeilennummernGenerieren"
        Me.chkZeilennummernGenerieren.Size = New System.Drawing.Size(442, 20)
        Me.chkZeilennummernGenerieren.TabIndex = 0
        Me.chkZeilennummernGenerieren.Text = "Durchlaufende Zeilennummerierung für diesen Ausdruck erzeugen"
        Me.chkZeilennummernGenerieren.UseVisualStyleBackColor = True
        '
        'Druckdialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(584, 761)
        Me.Controls.Add(Me.GrpDarstellung)
        Me.Controls.Add(Me.BtnAlleAuswaehlen)
        Me.Controls.Add(Me.GrpFilter)
        Me.Controls.Add(Me.BtnDrucken)
        Me.Controls.Add(Me.BtnDateiausgabe)
        Me.Controls.Add(Me.BtnVorschau)
        Me.Controls.Add(Me.BtnDesign)
        Me.Controls.Add(Me.GrpBestandteile)
        Me.Controls.Add(Me.DgvDatensatzAuswahl)
        Me.Controls.Add(Me.LblBeurteilungen)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 700)
        Me.Name = "Druckdialog"
        Me.Text = "Gefährdungsbeurteilung drucken"
        Me.GrpBestandteile.ResumeLayout(False)
        Me.GrpBestandteile.PerformLayout()
        CType(Me.DgvDatensatzAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFilter.ResumeLayout(False)
        Me.GrpFilter.PerformLayout()
        Me.GrpDarstellung.ResumeLayout(False)
        Me.GrpDarstellung.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnDrucken As AllevanButton
    Friend WithEvents BtnDateiausgabe As AllevanButton
    Friend WithEvents BtnVorschau As AllevanButton
    Friend WithEvents GrpBestandteile As GroupBox
    Friend WithEvents ChkBeurteilungen As AllevanCheckBox
    Friend WithEvents ChkAnlagenBilder As AllevanCheckBox
    Friend WithEvents ChkDeckblatt As AllevanCheckBox
    Friend WithEvents LblBestandteile As Label
    Friend WithEvents DgvDatensatzAuswahl As AllevanDataGridView
    Friend WithEvents LblBeurteilungen As Label
    Friend WithEvents BtnDesign As AllevanButton
    Friend WithEvents ChkFilterAnwenden As AllevanCheckBox
    Friend WithEvents ChkFilterLeerzeilenUnterdrücken As AllevanCheckBox
    Friend WithEvents GrpFilter As GroupBox
    Friend WithEvents ChkAnlagenZusatzinfos As AllevanCheckBox
    Friend WithEvents ChkAnlagenDokumente As AllevanCheckBox
    Friend WithEvents BtnAlleAuswaehlen As AllevanButton
    Friend WithEvents ColAuswahl As DataGridViewCheckBoxColumn
    Friend WithEvents ColBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColZeileId As DataGridViewTextBoxColumn
    Friend WithEvents ColZuordnung As DataGridViewTextBoxColumn
    Friend WithEvents ColSortierung As DataGridViewTextBoxColumn
    Friend WithEvents ChkOeDokumente As AllevanCheckBox
    Friend WithEvents GrpDarstellung As GroupBox
    Friend WithEvents chkZeilennummernGenerieren As AllevanCheckBox
    Friend WithEvents ChkOeStruktur As AllevanCheckBox
    Friend WithEvents LblIndividuelleFusszeile As Label
    Friend WithEvents TxtIndividuelleFusszeile As AllevanTextbox
End Class
