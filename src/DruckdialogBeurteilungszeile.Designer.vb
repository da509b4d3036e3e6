<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DruckdialogBeurteilungszeile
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
        Me.BtnDrucken = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnDateiausgabe = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnVorschau = New GefBU_ALLEVAN.AllevanButton()
        Me.LblBeurteilungen = New System.Windows.Forms.Label()
        Me.BtnDesign = New GefBU_ALLEVAN.AllevanButton()
        Me.GrpBestandteile = New System.Windows.Forms.GroupBox()
        Me.ChkAnlagenZusatzinfos = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnlagenDokumente = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkAnlagenBilder = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkBeurteilungen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.LblBestandteile = New System.Windows.Forms.Label()
        Me.GrpBestandteile.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnDrucken
        '
        Me.BtnDrucken.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDrucken.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDrucken.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDrucken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDrucken.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDrucken.Location = New System.Drawing.Point(418, 234)
        Me.BtnDrucken.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnDrucken.Name = "BtnDrucken"
        Me.BtnDrucken.Size = New System.Drawing.Size(152, 27)
        Me.BtnDrucken.TabIndex = 4
        Me.BtnDrucken.Text = "Drucken..."
        Me.BtnDrucken.UseVisualStyleBackColor = False
        '
        'BtnDateiausgabe
        '
        Me.BtnDateiausgabe.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDateiausgabe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDateiausgabe.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDateiausgabe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDateiausgabe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDateiausgabe.Location = New System.Drawing.Point(258, 234)
        Me.BtnDateiausgabe.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnDateiausgabe.Name = "BtnDateiausgabe"
        Me.BtnDateiausgabe.Size = New System.Drawing.Size(152, 27)
        Me.BtnDateiausgabe.TabIndex = 3
        Me.BtnDateiausgabe.Text = "Als Datei speichern..."
        Me.BtnDateiausgabe.UseVisualStyleBackColor = False
        '
        'BtnVorschau
        '
        Me.BtnVorschau.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnVorschau.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnVorschau.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnVorschau.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnVorschau.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnVorschau.Location = New System.Drawing.Point(98, 234)
        Me.BtnVorschau.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnVorschau.Name = "BtnVorschau"
        Me.BtnVorschau.Size = New System.Drawing.Size(152, 27)
        Me.BtnVorschau.TabIndex = 2
        Me.BtnVorschau.Text = "Vorschau"
        Me.BtnVorschau.UseVisualStyleBackColor = False
        '
        'LblBeurteilungen
        '
        Me.LblBeurteilungen.AutoSize = True
        Me.LblBeurteilungen.Location = New System.Drawing.Point(12, 22)
        Me.LblBeurteilungen.Name = "LblBeurteilungen"
        Me.LblBeurteilungen.Size = New System.Drawing.Size(441, 16)
        Me.LblBeurteilungen.TabIndex = 0
        Me.LblBeurteilungen.Text = "Wählen Sie hier, wie Sie diese Gefährdungszeile ausgeben möchten:"
        '
        'BtnDesign
        '
        Me.BtnDesign.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDesign.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDesign.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnDesign.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDesign.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDesign.Location = New System.Drawing.Point(10, 234)
        Me.BtnDesign.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnDesign.Name = "BtnDesign"
        Me.BtnDesign.Size = New System.Drawing.Size(65, 27)
        Me.BtnDesign.TabIndex = 5
        Me.BtnDesign.Text = "design"
        Me.BtnDesign.UseVisualStyleBackColor = False
        Me.BtnDesign.Visible = False
        '
        'GrpBestandteile
        '
        Me.GrpBestandteile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpBestandteile.Controls.Add(Me.ChkAnlagenZusatzinfos)
        Me.GrpBestandteile.Controls.Add(Me.ChkAnlagenDokumente)
        Me.GrpBestandteile.Controls.Add(Me.ChkAnlagenBilder)
        Me.GrpBestandteile.Controls.Add(Me.ChkBeurteilungen)
        Me.GrpBestandteile.Controls.Add(Me.LblBestandteile)
        Me.GrpBestandteile.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpBestandteile.Location = New System.Drawing.Point(12, 54)
        Me.GrpBestandteile.Name = "GrpBestandteile"
        Me.GrpBestandteile.Size = New System.Drawing.Size(560, 167)
        Me.GrpBestandteile.TabIndex = 1
        Me.GrpBestandteile.TabStop = False
        Me.GrpBestandteile.Text = "Auszugebende Elemente"
        '
        'ChkAnlagenZusatzinfos
        '
        Me.ChkAnlagenZusatzinfos.AutoSize = True
        Me.ChkAnlagenZusatzinfos.Checked = True
        Me.ChkAnlagenZusatzinfos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAnlagenZusatzinfos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAnlagenZusatzinfos.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkAnlagenZusatzinfos.Location = New System.Drawing.Point(9, 134)
        Me.ChkAnlagenZusatzinfos.Name = "ChkAnlagenZusatzinfos"
        Me.ChkAnlagenZusatzinfos.Size = New System.Drawing.Size(211, 20)
        Me.ChkAnlagenZusatzinfos.TabIndex = 4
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
        Me.ChkAnlagenDokumente.Location = New System.Drawing.Point(9, 108)
        Me.ChkAnlagenDokumente.Name = "ChkAnlagenDokumente"
        Me.ChkAnlagenDokumente.Size = New System.Drawing.Size(188, 20)
        Me.ChkAnlagenDokumente.TabIndex = 3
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
        Me.ChkAnlagenBilder.Location = New System.Drawing.Point(9, 82)
        Me.ChkAnlagenBilder.Name = "ChkAnlagenBilder"
        Me.ChkAnlagenBilder.Size = New System.Drawing.Size(120, 20)
        Me.ChkAnlagenBilder.TabIndex = 2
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
        Me.ChkBeurteilungen.Location = New System.Drawing.Point(9, 56)
        Me.ChkBeurteilungen.Name = "ChkBeurteilungen"
        Me.ChkBeurteilungen.Size = New System.Drawing.Size(96, 20)
        Me.ChkBeurteilungen.TabIndex = 1
        Me.ChkBeurteilungen.Text = "Beurteilung"
        Me.ChkBeurteilungen.UseVisualStyleBackColor = True
        '
        'LblBestandteile
        '
        Me.LblBestandteile.AutoSize = True
        Me.LblBestandteile.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblBestandteile.Location = New System.Drawing.Point(6, 28)
        Me.LblBestandteile.Name = "LblBestandteile"
        Me.LblBestandteile.Size = New System.Drawing.Size(484, 16)
        Me.LblBestandteile.TabIndex = 0
        Me.LblBestandteile.Text = "Wählen Sie hier, welche Teile der Gefährdungszeile Sie ausgeben möchten:"
        '
        'DruckdialogBeurteilungszeile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(584, 282)
        Me.Controls.Add(Me.GrpBestandteile)
        Me.Controls.Add(Me.BtnDrucken)
        Me.Controls.Add(Me.BtnDateiausgabe)
        Me.Controls.Add(Me.BtnVorschau)
        Me.Controls.Add(Me.BtnDesign)
        Me.Controls.Add(Me.LblBeurteilungen)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 320)
        Me.Name = "DruckdialogBeurteilungszeile"
        Me.Text = "Beurteilungszeile drucken"
        Me.GrpBestandteile.ResumeLayout(False)
        Me.GrpBestandteile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnDrucken As AllevanButton
    Friend WithEvents BtnDateiausgabe As AllevanButton
    Friend WithEvents BtnVorschau As AllevanButton
    Friend WithEvents LblBeurteilungen As Label
    Friend WithEvents BtnDesign As AllevanButton
    Friend WithEvents GrpBestandteile As GroupBox
    Friend WithEvents ChkAnlagenBilder As AllevanCheckBox
    Friend WithEvents ChkBeurteilungen As AllevanCheckBox
    Friend WithEvents LblBestandteile As Label
    Friend WithEvents ChkAnlagenZusatzinfos As AllevanCheckBox
    Friend WithEvents ChkAnlagenDokumente As AllevanCheckBox
End Class
