<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichAdministrationBenutzerBrancheRolle
    Inherits Basiselement

    'Basiselement überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GrpRolleGenerell = New System.Windows.Forms.GroupBox()
        Me.CboRolleGenerell = New GefBU_ALLEVAN.AllevanComboBox()
        Me.BtnRolleGenerellUebernehmen = New GefBU_ALLEVAN.AllevanButton()
        Me.LblBezeichnung = New System.Windows.Forms.Label()
        Me.DgvBenutzerBrancheRolle = New System.Windows.Forms.DataGridView()
        Me.ColBranche = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRolle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton()
        Me.PnlBasis.SuspendLayout()
        Me.GrpRolleGenerell.SuspendLayout()
        CType(Me.DgvBenutzerBrancheRolle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.Label1)
        Me.PnlBasis.Controls.Add(Me.GrpRolleGenerell)
        Me.PnlBasis.Controls.Add(Me.LblBezeichnung)
        Me.PnlBasis.Controls.Add(Me.DgvBenutzerBrancheRolle)
        Me.PnlBasis.Controls.Add(Me.BtnOK)
        Me.PnlBasis.Controls.Add(Me.BtnCancel)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(701, 403)
        Me.PnlBasis.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.Label1.Location = New System.Drawing.Point(9, 241)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(657, 16)
        Me.Label1.TabIndex = 908
        Me.Label1.Text = "* 'Keine Branche' entspricht allen Katalogen des Katalogtyps ""Basiskatalog"" oder " &
    """Allgemeiner Katalog"""
        '
        'GrpRolleGenerell
        '
        Me.GrpRolleGenerell.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpRolleGenerell.Controls.Add(Me.CboRolleGenerell)
        Me.GrpRolleGenerell.Controls.Add(Me.BtnRolleGenerellUebernehmen)
        Me.GrpRolleGenerell.Location = New System.Drawing.Point(7, 275)
        Me.GrpRolleGenerell.Name = "GrpRolleGenerell"
        Me.GrpRolleGenerell.Size = New System.Drawing.Size(678, 71)
        Me.GrpRolleGenerell.TabIndex = 907
        Me.GrpRolleGenerell.TabStop = False
        Me.GrpRolleGenerell.Text = "Rolle für alle Branchen setzen"
        '
        'CboRolleGenerell
        '
        Me.CboRolleGenerell.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboRolleGenerell.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboRolleGenerell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboRolleGenerell.FormattingEnabled = True
        Me.CboRolleGenerell.Location = New System.Drawing.Point(6, 22)
        Me.CboRolleGenerell.Name = "CboRolleGenerell"
        Me.CboRolleGenerell.Size = New System.Drawing.Size(498, 24)
        Me.CboRolleGenerell.TabIndex = 905
        '
        'BtnRolleGenerellUebernehmen
        '
        Me.BtnRolleGenerellUebernehmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnRolleGenerellUebernehmen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRolleGenerellUebernehmen.Location = New System.Drawing.Point(510, 22)
        Me.BtnRolleGenerellUebernehmen.Name = "BtnRolleGenerellUebernehmen"
        Me.BtnRolleGenerellUebernehmen.Size = New System.Drawing.Size(162, 27)
        Me.BtnRolleGenerellUebernehmen.TabIndex = 906
        Me.BtnRolleGenerellUebernehmen.Text = "Rolle übernehmen"
        Me.BtnRolleGenerellUebernehmen.UseVisualStyleBackColor = True
        '
        'LblBezeichnung
        '
        Me.LblBezeichnung.AutoSize = True
        Me.LblBezeichnung.Location = New System.Drawing.Point(4, 11)
        Me.LblBezeichnung.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblBezeichnung.Name = "LblBezeichnung"
        Me.LblBezeichnung.Size = New System.Drawing.Size(270, 16)
        Me.LblBezeichnung.TabIndex = 1
        Me.LblBezeichnung.Text = "Berechtigung des Benutzers in Branchen:"
        '
        'DgvBenutzerBrancheRolle
        '
        Me.DgvBenutzerBrancheRolle.AllowUserToAddRows = False
        Me.DgvBenutzerBrancheRolle.AllowUserToDeleteRows = False
        Me.DgvBenutzerBrancheRolle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvBenutzerBrancheRolle.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvBenutzerBrancheRolle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvBenutzerBrancheRolle.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColBranche, Me.ColRolle})
        Me.DgvBenutzerBrancheRolle.EnableHeadersVisualStyles = False
        Me.DgvBenutzerBrancheRolle.Location = New System.Drawing.Point(7, 40)
        Me.DgvBenutzerBrancheRolle.MultiSelect = False
        Me.DgvBenutzerBrancheRolle.Name = "DgvBenutzerBrancheRolle"
        Me.DgvBenutzerBrancheRolle.RowHeadersVisible = False
        Me.DgvBenutzerBrancheRolle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DgvBenutzerBrancheRolle.Size = New System.Drawing.Size(678, 194)
        Me.DgvBenutzerBrancheRolle.TabIndex = 904
        '
        'ColBranche
        '
        Me.ColBranche.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColBranche.FillWeight = 50.0!
        Me.ColBranche.HeaderText = "Branche"
        Me.ColBranche.MinimumWidth = 200
        Me.ColBranche.Name = "ColBranche"
        Me.ColBranche.ReadOnly = True
        Me.ColBranche.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'ColRolle
        '
        Me.ColRolle.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColRolle.FillWeight = 50.0!
        Me.ColRolle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ColRolle.HeaderText = "Rolle"
        Me.ColRolle.MinimumWidth = 200
        Me.ColRolle.Name = "ColRolle"
        Me.ColRolle.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColRolle.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.Location = New System.Drawing.Point(562, 361)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(123, 27)
        Me.BtnOK.TabIndex = 903
        Me.BtnOK.Text = "Speichern"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.Location = New System.Drawing.Point(429, 361)
        Me.BtnCancel.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 27)
        Me.BtnCancel.TabIndex = 902
        Me.BtnCancel.Text = "Abbrechen"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BereichAdministrationBenutzerBrancheRolle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Name = "BereichAdministrationBenutzerBrancheRolle"
        Me.Size = New System.Drawing.Size(701, 403)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.GrpRolleGenerell.ResumeLayout(False)
        CType(Me.DgvBenutzerBrancheRolle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents LblBezeichnung As Label
    Friend WithEvents DgvBenutzerBrancheRolle As DataGridView
    Friend WithEvents GrpRolleGenerell As GroupBox
    Friend WithEvents CboRolleGenerell As AllevanComboBox
    Friend WithEvents BtnRolleGenerellUebernehmen As AllevanButton
    Friend WithEvents ColBranche As DataGridViewTextBoxColumn
    Friend WithEvents ColRolle As DataGridViewComboBoxColumn
    Friend WithEvents Label1 As Label
End Class
