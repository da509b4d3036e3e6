<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichBeurteilungenSteuerungsmenu
    Inherits GefBU_ALLEVAN.Basiselement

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
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.pnlLinie = New System.Windows.Forms.Panel()
        Me.BtnFilter = New System.Windows.Forms.Button()
        Me.BtnZoom = New System.Windows.Forms.Button()
        Me.BtnAnsicht = New System.Windows.Forms.Button()
        Me.BtnDokumente = New System.Windows.Forms.Button()
        Me.BtnInhalte = New System.Windows.Forms.Button()
        Me.BtnKopfzeile = New System.Windows.Forms.Button()
        Me.BtnSchliessen = New System.Windows.Forms.Button()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.AutoScrollMinSize = New System.Drawing.Size(648, 48)
        Me.PnlBasis.BackColor = System.Drawing.Color.Transparent
        Me.PnlBasis.Controls.Add(Me.pnlLinie)
        Me.PnlBasis.Controls.Add(Me.BtnFilter)
        Me.PnlBasis.Controls.Add(Me.BtnZoom)
        Me.PnlBasis.Controls.Add(Me.BtnAnsicht)
        Me.PnlBasis.Controls.Add(Me.BtnDokumente)
        Me.PnlBasis.Controls.Add(Me.BtnInhalte)
        Me.PnlBasis.Controls.Add(Me.BtnKopfzeile)
        Me.PnlBasis.Controls.Add(Me.BtnSchliessen)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.MinimumSize = New System.Drawing.Size(0, 50)
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(800, 50)
        Me.PnlBasis.TabIndex = 62
        '
        'pnlLinie
        '
        Me.pnlLinie.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLinie.BackColor = System.Drawing.Color.Black
        Me.pnlLinie.Location = New System.Drawing.Point(0, 39)
        Me.pnlLinie.Name = "pnlLinie"
        Me.pnlLinie.Size = New System.Drawing.Size(800, 1)
        Me.pnlLinie.TabIndex = 7
        '
        'BtnFilter
        '
        Me.BtnFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFilter.FlatAppearance.BorderSize = 0
        Me.BtnFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFilter.Image = My.Resources.Resources.Filter_20x20
        Me.BtnFilter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFilter.Location = New System.Drawing.Point(689, 12)
        Me.BtnFilter.Name = "BtnFilter"
        Me.BtnFilter.Size = New System.Drawing.Size(108, 28)
        Me.BtnFilter.TabIndex = 7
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
        Me.BtnZoom.Location = New System.Drawing.Point(594, 12)
        Me.BtnZoom.Name = "BtnZoom"
        Me.BtnZoom.Size = New System.Drawing.Size(82, 28)
        Me.BtnZoom.TabIndex = 6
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
        Me.BtnAnsicht.Location = New System.Drawing.Point(491, 12)
        Me.BtnAnsicht.Name = "BtnAnsicht"
        Me.BtnAnsicht.Size = New System.Drawing.Size(88, 28)
        Me.BtnAnsicht.TabIndex = 5
        Me.BtnAnsicht.Text = "Ansicht"
        Me.BtnAnsicht.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAnsicht.UseVisualStyleBackColor = True
        '
        'BtnDokumente
        '
        Me.BtnDokumente.FlatAppearance.BorderSize = 0
        Me.BtnDokumente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDokumente.Image = My.Resources.Resources.icon_dokument
        Me.BtnDokumente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDokumente.Location = New System.Drawing.Point(360, 12)
        Me.BtnDokumente.Name = "BtnDokumente"
        Me.BtnDokumente.Size = New System.Drawing.Size(120, 28)
        Me.BtnDokumente.TabIndex = 4
        Me.BtnDokumente.Text = "Dokumente"
        Me.BtnDokumente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnDokumente.UseVisualStyleBackColor = False
        '
        'BtnInhalte
        '
        Me.BtnInhalte.FlatAppearance.BorderSize = 0
        Me.BtnInhalte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnInhalte.Image = My.Resources.Resources.Inhalte_Inhalt_20x20
        Me.BtnInhalte.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnInhalte.Location = New System.Drawing.Point(234, 12)
        Me.BtnInhalte.Name = "BtnInhalte"
        Me.BtnInhalte.Size = New System.Drawing.Size(80, 28)
        Me.BtnInhalte.TabIndex = 3
        Me.BtnInhalte.Text = "Inhalt"
        Me.BtnInhalte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnInhalte.UseVisualStyleBackColor = True
        '
        'BtnKopfzeile
        '
        Me.BtnKopfzeile.FlatAppearance.BorderSize = 0
        Me.BtnKopfzeile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKopfzeile.Image = My.Resources.Resources.Inhalte_Kopfzeile_20x20
        Me.BtnKopfzeile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnKopfzeile.Location = New System.Drawing.Point(117, 12)
        Me.BtnKopfzeile.Name = "BtnKopfzeile"
        Me.BtnKopfzeile.Size = New System.Drawing.Size(105, 28)
        Me.BtnKopfzeile.TabIndex = 2
        Me.BtnKopfzeile.Text = "Kopfzeile"
        Me.BtnKopfzeile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnKopfzeile.UseVisualStyleBackColor = True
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
        Me.Size = New System.Drawing.Size(800, 50)
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnFilter As Button
    Friend WithEvents BtnSchliessen As Button
    Friend WithEvents BtnZoom As Button
    Friend WithEvents BtnKopfzeile As Button
    Friend WithEvents BtnInhalte As Button
    Public WithEvents BtnAnsicht As Button
    Friend WithEvents pnlLinie As Panel
    Friend WithEvents BtnDokumente As Button
End Class
