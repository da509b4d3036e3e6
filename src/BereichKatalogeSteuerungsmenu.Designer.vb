<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichKatalogeSteuerungsmenu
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
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnFilter = New System.Windows.Forms.Button()
        Me.BtnZoom = New System.Windows.Forms.Button()
        Me.BtnAnsicht = New System.Windows.Forms.Button()
        Me.pnlLinie = New System.Windows.Forms.Panel()
        Me.BtnInhalte = New System.Windows.Forms.Button()
        Me.BtnDeckblatt = New System.Windows.Forms.Button()
        Me.BtnSchliessen = New System.Windows.Forms.Button()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.AutoScrollMinSize = New System.Drawing.Size(648, 48)
        Me.PnlBasis.BackColor = System.Drawing.Color.Transparent
        Me.PnlBasis.Controls.Add(Me.BtnSchliessen)
        Me.PnlBasis.Controls.Add(Me.BtnFilter)
        Me.PnlBasis.Controls.Add(Me.BtnZoom)
        Me.PnlBasis.Controls.Add(Me.BtnAnsicht)
        Me.PnlBasis.Controls.Add(Me.pnlLinie)
        Me.PnlBasis.Controls.Add(Me.BtnInhalte)
        Me.PnlBasis.Controls.Add(Me.BtnDeckblatt)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MinimumSize = New System.Drawing.Size(0, 50)
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(650, 50)
        Me.PnlBasis.TabIndex = 62
        '
        'BtnFilter
        '
        Me.BtnFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFilter.FlatAppearance.BorderSize = 0
        Me.BtnFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFilter.Image = My.Resources.Resources.Filter_20x20
        Me.BtnFilter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFilter.Location = New System.Drawing.Point(539, 11)
        Me.BtnFilter.Name = "BtnFilter"
        Me.BtnFilter.Size = New System.Drawing.Size(108, 28)
        Me.BtnFilter.TabIndex = 6
        Me.BtnFilter.Text = "Filter      "
        Me.BtnFilter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnFilter.UseVisualStyleBackColor = True
        '
        'BtnZoom
        '
        Me.BtnZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnZoom.FlatAppearance.BorderSize = 0
        Me.BtnZoom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnZoom.Image = My.Resources.Resources.Inhalte_Zoom_20x20
        Me.BtnZoom.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZoom.Location = New System.Drawing.Point(444, 11)
        Me.BtnZoom.Name = "BtnZoom"
        Me.BtnZoom.Size = New System.Drawing.Size(82, 28)
        Me.BtnZoom.TabIndex = 5
        Me.BtnZoom.Text = "Zoom"
        Me.BtnZoom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnZoom.UseVisualStyleBackColor = True
        '
        'BtnAnsicht
        '
        Me.BtnAnsicht.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAnsicht.FlatAppearance.BorderSize = 0
        Me.BtnAnsicht.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAnsicht.Image = My.Resources.Resources.Inhalte_Ansicht_20x20
        Me.BtnAnsicht.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAnsicht.Location = New System.Drawing.Point(341, 11)
        Me.BtnAnsicht.Name = "BtnAnsicht"
        Me.BtnAnsicht.Size = New System.Drawing.Size(88, 28)
        Me.BtnAnsicht.TabIndex = 4
        Me.BtnAnsicht.Text = "Ansicht"
        Me.BtnAnsicht.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAnsicht.UseVisualStyleBackColor = True
        '
        'pnlLinie
        '
        Me.pnlLinie.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLinie.BackColor = System.Drawing.Color.Black
        Me.pnlLinie.Location = New System.Drawing.Point(0, 39)
        Me.pnlLinie.Name = "pnlLinie"
        Me.pnlLinie.Size = New System.Drawing.Size(650, 1)
        Me.pnlLinie.TabIndex = 7
        '
        'BtnInhalte
        '
        Me.BtnInhalte.FlatAppearance.BorderSize = 0
        Me.BtnInhalte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnInhalte.Image = My.Resources.Resources.Inhalte_Inhalt_20x20
        Me.BtnInhalte.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnInhalte.Location = New System.Drawing.Point(242, 12)
        Me.BtnInhalte.Name = "BtnInhalte"
        Me.BtnInhalte.Size = New System.Drawing.Size(80, 28)
        Me.BtnInhalte.TabIndex = 3
        Me.BtnInhalte.Text = "Inhalt"
        Me.BtnInhalte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnInhalte.UseVisualStyleBackColor = True
        '
        'BtnDeckblatt
        '
        Me.BtnDeckblatt.FlatAppearance.BorderSize = 0
        Me.BtnDeckblatt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDeckblatt.Image = My.Resources.Resources.Inhalte_Kopfzeile_20x20
        Me.BtnDeckblatt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDeckblatt.Location = New System.Drawing.Point(124, 12)
        Me.BtnDeckblatt.Name = "BtnKopfzeile"
        Me.BtnDeckblatt.Size = New System.Drawing.Size(105, 28)
        Me.BtnDeckblatt.TabIndex = 2
        Me.BtnDeckblatt.Text = "Kopfzeile"
        Me.BtnDeckblatt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnDeckblatt.UseVisualStyleBackColor = True
        '
        'BtnSchliessen
        '
        Me.BtnSchliessen.BackgroundImage = My.Resources.Resources.Reiter_105
        Me.BtnSchliessen.FlatAppearance.BorderSize = 0
        Me.BtnSchliessen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSchliessen.Image = My.Resources.Resources.Inhalte_Uebersicht_20x20
        Me.BtnSchliessen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSchliessen.Location = New System.Drawing.Point(3, 12)
        Me.BtnSchliessen.Name = "BtnSchliessen"
        Me.BtnSchliessen.Size = New System.Drawing.Size(105, 28)
        Me.BtnSchliessen.TabIndex = 1
        Me.BtnSchliessen.Text = "Übersicht"
        Me.BtnSchliessen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSchliessen.UseVisualStyleBackColor = True
        '
        'BereichBeurteilungenSteuerungsmenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BereichBeurteilungenSteuerungsmenu"
        Me.Size = New System.Drawing.Size(650, 50)
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnFilter As Windows.Forms.Button
    Friend WithEvents BtnSchliessen As Windows.Forms.Button
    Friend WithEvents BtnZoom As Windows.Forms.Button
    Friend WithEvents BtnDeckblatt As Windows.Forms.Button
    Friend WithEvents BtnInhalte As Windows.Forms.Button
    Public WithEvents BtnAnsicht As Windows.Forms.Button
    Friend WithEvents pnlLinie As Windows.Forms.Panel
End Class
