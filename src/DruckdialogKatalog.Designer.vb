<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DruckdialogKatalog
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BtnDrucken = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnDateiausgabe = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnVorschau = New GefBU_ALLEVAN.AllevanButton()
        Me.DgvDatensatzAuswahl = New GefBU_ALLEVAN.AllevanDataGridView()
        Me.LblBeurteilungen = New System.Windows.Forms.Label()
        Me.BtnDesign = New GefBU_ALLEVAN.AllevanButton()
        Me.ChkFilterAnwenden = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.GrpFilter = New System.Windows.Forms.GroupBox()
        Me.BtnAlleAuswaehlen = New GefBU_ALLEVAN.AllevanButton()
        Me.ColAuswahl = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColBezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColZeileId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColZuordnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColVersionsstand = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSortierung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DgvDatensatzAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFilter.SuspendLayout()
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
        Me.BtnDrucken.Location = New System.Drawing.Point(422, 407)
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
        Me.BtnDateiausgabe.Location = New System.Drawing.Point(262, 407)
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
        Me.BtnVorschau.Location = New System.Drawing.Point(102, 407)
        Me.BtnVorschau.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnVorschau.Name = "BtnVorschau"
        Me.BtnVorschau.Size = New System.Drawing.Size(152, 27)
        Me.BtnVorschau.TabIndex = 5
        Me.BtnVorschau.Text = "Vorschau"
        Me.BtnVorschau.UseVisualStyleBackColor = False
        '
        'DgvDatensatzAuswahl
        '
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
        Me.DgvDatensatzAuswahl.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColAuswahl, Me.ColBezeichnung, Me.ColZeileId, Me.ColZuordnung, Me.ColVersionsstand, Me.ColSortierung})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 10.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvDatensatzAuswahl.DefaultCellStyle = DataGridViewCellStyle1
        Me.DgvDatensatzAuswahl.Location = New System.Drawing.Point(14, 44)
        Me.DgvDatensatzAuswahl.MultiSelect = False
        Me.DgvDatensatzAuswahl.Name = "DgvDatensatzAuswahl"
        Me.DgvDatensatzAuswahl.RowHeadersVisible = False
        Me.DgvDatensatzAuswahl.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvDatensatzAuswahl.Size = New System.Drawing.Size(560, 261)
        Me.DgvDatensatzAuswahl.StandardTab = True
        Me.DgvDatensatzAuswahl.TabIndex = 1
        '
        'LblBeurteilungen
        '
        Me.LblBeurteilungen.AutoSize = True
        Me.LblBeurteilungen.Location = New System.Drawing.Point(12, 9)
        Me.LblBeurteilungen.Name = "LblBeurteilungen"
        Me.LblBeurteilungen.Size = New System.Drawing.Size(289, 32)
        Me.LblBeurteilungen.TabIndex = 0
        Me.LblBeurteilungen.Text = "Hier werden die Katalogversionen angezeigt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wählen Sie, welc" & _
    "he Sie ausgeben möchten:"
        '
        'BtnDesign
        '
        Me.BtnDesign.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDesign.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDesign.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDesign.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDesign.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDesign.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDesign.Location = New System.Drawing.Point(14, 407)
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
        Me.ChkFilterAnwenden.Size = New System.Drawing.Size(415, 20)
        Me.ChkFilterAnwenden.TabIndex = 0
        Me.ChkFilterAnwenden.Text = "Eingestellten Filter auf die ausgewählten Versionen anwenden"
        Me.ChkFilterAnwenden.UseVisualStyleBackColor = True
        '
        'GrpFilter
        '
        Me.GrpFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpFilter.Controls.Add(Me.ChkFilterAnwenden)
        Me.GrpFilter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpFilter.Location = New System.Drawing.Point(16, 344)
        Me.GrpFilter.Name = "GrpFilter"
        Me.GrpFilter.Size = New System.Drawing.Size(558, 54)
        Me.GrpFilter.TabIndex = 4
        Me.GrpFilter.TabStop = False
        Me.GrpFilter.Text = "Filteroptionen"
        '
        'BtnAlleAuswaehlen
        '
        Me.BtnAlleAuswaehlen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAlleAuswaehlen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAlleAuswaehlen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAlleAuswaehlen.Location = New System.Drawing.Point(14, 311)
        Me.BtnAlleAuswaehlen.Name = "BtnAlleAuswaehlen"
        Me.BtnAlleAuswaehlen.Size = New System.Drawing.Size(230, 27)
        Me.BtnAlleAuswaehlen.TabIndex = 2
        Me.BtnAlleAuswaehlen.Text = "Alle abwählen"
        Me.BtnAlleAuswaehlen.UseVisualStyleBackColor = True
        '
        'ColAuswahl
        '
        Me.ColAuswahl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColAuswahl.FillWeight = 10.0!
        Me.ColAuswahl.HeaderText = "Auswahl"
        Me.ColAuswahl.MinimumWidth = 70
        Me.ColAuswahl.Name = "ColAuswahl"
        Me.ColAuswahl.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColAuswahl.Width = 70
        '
        'ColBezeichnung
        '
        Me.ColBezeichnung.DataPropertyName = "Bezeichnung"
        Me.ColBezeichnung.FillWeight = 30.0!
        Me.ColBezeichnung.HeaderText = "Bezeichnung"
        Me.ColBezeichnung.Name = "ColBezeichnung"
        Me.ColBezeichnung.ReadOnly = True
        Me.ColBezeichnung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColZeileId
        '
        Me.ColZeileId.DataPropertyName = "ZeileId"
        Me.ColZeileId.FillWeight = 10.0!
        Me.ColZeileId.HeaderText = "ZeileId"
        Me.ColZeileId.Name = "ColZeileId"
        Me.ColZeileId.ReadOnly = True
        Me.ColZeileId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColZeileId.Visible = False
        '
        'ColZuordnung
        '
        Me.ColZuordnung.DataPropertyName = "Brotkrumen"
        Me.ColZuordnung.FillWeight = 40.0!
        Me.ColZuordnung.HeaderText = "Katalog"
        Me.ColZuordnung.Name = "ColZuordnung"
        Me.ColZuordnung.ReadOnly = True
        Me.ColZuordnung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColVersionsstand
        '
        Me.ColVersionsstand.DataPropertyName = "Versionsstand"
        Me.ColVersionsstand.FillWeight = 20.0!
        Me.ColVersionsstand.HeaderText = "Versionsstand"
        Me.ColVersionsstand.Name = "ColVersionsstand"
        Me.ColVersionsstand.ReadOnly = True
        Me.ColVersionsstand.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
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
        'DruckdialogKatalog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(584, 462)
        Me.Controls.Add(Me.BtnAlleAuswaehlen)
        Me.Controls.Add(Me.GrpFilter)
        Me.Controls.Add(Me.BtnDrucken)
        Me.Controls.Add(Me.BtnDateiausgabe)
        Me.Controls.Add(Me.BtnVorschau)
        Me.Controls.Add(Me.BtnDesign)
        Me.Controls.Add(Me.DgvDatensatzAuswahl)
        Me.Controls.Add(Me.LblBeurteilungen)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 500)
        Me.Name = "DruckdialogKatalog"
        Me.Text = "Katalogversionen drucken"
        CType(Me.DgvDatensatzAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFilter.ResumeLayout(False)
        Me.GrpFilter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnDrucken As AllevanButton
    Friend WithEvents BtnDateiausgabe As AllevanButton
    Friend WithEvents BtnVorschau As AllevanButton
    Friend WithEvents DgvDatensatzAuswahl As AllevanDataGridView
    Friend WithEvents LblBeurteilungen As Label
    Friend WithEvents BtnDesign As AllevanButton
    Friend WithEvents ChkFilterAnwenden As AllevanCheckBox
    Friend WithEvents GrpFilter As GroupBox
    Friend WithEvents BtnAlleAuswaehlen As AllevanButton
    Friend WithEvents ColAuswahl As DataGridViewCheckBoxColumn
    Friend WithEvents ColBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColZeileId As DataGridViewTextBoxColumn
    Friend WithEvents ColZuordnung As DataGridViewTextBoxColumn
    Friend WithEvents ColVersionsstand As DataGridViewTextBoxColumn
    Friend WithEvents ColSortierung As DataGridViewTextBoxColumn
End Class
