<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Hauptfenster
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
        Me.BereichUnternehmen1 = New GefBU_ALLEVAN.BereichUnternehmen()
        Me.BereichStartIntro1 = New GefBU_ALLEVAN.BereichStartIntro()
        Me.BereichBeurteilungen1 = New GefBU_ALLEVAN.BereichBeurteilungen()
        Me.BereichHilfe1 = New GefBU_ALLEVAN.BereichHilfe()
        Me.MsHauptmenue = New System.Windows.Forms.MenuStrip()
        Me.MiUnternehmen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiBeurteilungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiKataloge = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDashboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiExtras = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenbankInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiWizard = New System.Windows.Forms.ToolStripMenuItem()
        Me.BereichExtras1 = New GefBU_ALLEVAN.BereichExtras()
        Me.MsHauptmenueOverlay = New System.Windows.Forms.Panel()
        Me.BereichKataloge1 = New GefBU_ALLEVAN.BereichKataloge()
        Me.BereichDashboard1 = New GefBU_ALLEVAN.BereichDashboard()
        Me.MsHauptmenue.SuspendLayout()
        Me.SuspendLayout()
        '
        'BereichUnternehmen1
        '
        Me.BereichUnternehmen1.AktiverUnterbereich = "BereichUnternehmenListe1"
        Me.BereichUnternehmen1.BackColor = System.Drawing.SystemColors.Window
        Me.BereichUnternehmen1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichUnternehmen1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichUnternehmen1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BereichUnternehmen1.Location = New System.Drawing.Point(0, 68)
        Me.BereichUnternehmen1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BereichUnternehmen1.Name = "BereichUnternehmen1"
        Me.BereichUnternehmen1.Size = New System.Drawing.Size(1264, 494)
        Me.BereichUnternehmen1.TabIndex = 2
        '
        'BereichStartIntro1
        '
        Me.BereichStartIntro1.BackColor = System.Drawing.SystemColors.Window
        Me.BereichStartIntro1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichStartIntro1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichStartIntro1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BereichStartIntro1.Location = New System.Drawing.Point(0, 68)
        Me.BereichStartIntro1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BereichStartIntro1.Name = "BereichStartIntro1"
        Me.BereichStartIntro1.Size = New System.Drawing.Size(1264, 494)
        Me.BereichStartIntro1.TabIndex = 1
        '
        'BereichBeurteilungen1
        '
        Me.BereichBeurteilungen1.AktiverUnterbereich = "BeurteilungListe"
        Me.BereichBeurteilungen1.AutoScroll = True
        Me.BereichBeurteilungen1.BackColor = System.Drawing.SystemColors.Window
        Me.BereichBeurteilungen1.BearbeitungsModus = GefBU_ALLEVAN.Globales.Bearbeitungsmodus.Keiner
        Me.BereichBeurteilungen1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichBeurteilungen1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichBeurteilungen1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BereichBeurteilungen1.IstGeladen = False
        Me.BereichBeurteilungen1.Location = New System.Drawing.Point(0, 68)
        Me.BereichBeurteilungen1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BereichBeurteilungen1.MusterAuswahlAnzeigen = False
        Me.BereichBeurteilungen1.Name = "BereichBeurteilungen1"
        Me.BereichBeurteilungen1.Size = New System.Drawing.Size(1264, 494)
        Me.BereichBeurteilungen1.TabIndex = 3
        '
        'BereichHilfe1
        '
        Me.BereichHilfe1.AutoScroll = True
        Me.BereichHilfe1.BackColor = System.Drawing.SystemColors.Window
        Me.BereichHilfe1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichHilfe1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichHilfe1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BereichHilfe1.Location = New System.Drawing.Point(0, 68)
        Me.BereichHilfe1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BereichHilfe1.Name = "BereichHilfe1"
        Me.BereichHilfe1.Size = New System.Drawing.Size(1264, 494)
        Me.BereichHilfe1.TabIndex = 7
        '
        'MsHauptmenue
        '
        Me.MsHauptmenue.AutoSize = False
        Me.MsHauptmenue.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.MsHauptmenue.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.MsHauptmenue.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUnternehmen, Me.MiBeurteilungen, Me.MiKataloge, Me.MiDashboard, Me.MiExtras, Me.MiHilfe, Me.MiWizard})
        Me.MsHauptmenue.Location = New System.Drawing.Point(0, 38)
        Me.MsHauptmenue.Name = "MsHauptmenue"
        Me.MsHauptmenue.Padding = New System.Windows.Forms.Padding(0)
        Me.MsHauptmenue.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MsHauptmenue.Size = New System.Drawing.Size(1264, 30)
        Me.MsHauptmenue.TabIndex = 0
        Me.MsHauptmenue.TabStop = True
        Me.MsHauptmenue.Text = "Hauptmenü"
        '
        'MiUnternehmen
        '
        Me.MiUnternehmen.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MiUnternehmen.Image = My.Resources.Resources.icon_top_navi_unternehmen_22px
        Me.MiUnternehmen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiUnternehmen.Name = "MiUnternehmen"
        Me.MiUnternehmen.Size = New System.Drawing.Size(130, 30)
        Me.MiUnternehmen.Text = "&Unternehmen"
        '
        'MiBeurteilungen
        '
        Me.MiBeurteilungen.Enabled = False
        Me.MiBeurteilungen.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MiBeurteilungen.Image = My.Resources.Resources.icon_top_navi_beurteilungen_22px
        Me.MiBeurteilungen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiBeurteilungen.Name = "MiBeurteilungen"
        Me.MiBeurteilungen.Size = New System.Drawing.Size(137, 30)
        Me.MiBeurteilungen.Text = "&Beurteilungen"
        '
        'MiKataloge
        '
        Me.MiKataloge.Enabled = False
        Me.MiKataloge.ForeColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MiKataloge.Image = My.Resources.Resources.icon_top_navi_kataloge_22px
        Me.MiKataloge.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiKataloge.Name = "MiKataloge"
        Me.MiKataloge.Size = New System.Drawing.Size(105, 30)
        Me.MiKataloge.Text = "&Kataloge"
        '
        'MiDashboard
        '
        Me.MiDashboard.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MiDashboard.Image = My.Resources.Resources.icon_top_navi_dashboard_22px
        Me.MiDashboard.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiDashboard.Name = "MiDashboard"
        Me.MiDashboard.Size = New System.Drawing.Size(120, 30)
        Me.MiDashboard.Text = "&Dashboard"
        '
        'MiExtras
        '
        Me.MiExtras.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MiExtras.Image = My.Resources.Resources.icon_top_navi_extras_22px
        Me.MiExtras.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiExtras.Name = "MiExtras"
        Me.MiExtras.Size = New System.Drawing.Size(86, 30)
        Me.MiExtras.Text = "E&xtras"
        '
        'MiHilfe
        '
        Me.MiHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatenbankInfoToolStripMenuItem})
        Me.MiHilfe.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MiHilfe.Image = My.Resources.Resources.icon_top_navi_hilfe_22px
        Me.MiHilfe.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiHilfe.Name = "MiHilfe"
        Me.MiHilfe.Size = New System.Drawing.Size(73, 30)
        Me.MiHilfe.Text = "&Hilfe"
        '
        'DatenbankInfoToolStripMenuItem
        '
        Me.DatenbankInfoToolStripMenuItem.Name = "DatenbankInfoToolStripMenuItem"
        Me.DatenbankInfoToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.DatenbankInfoToolStripMenuItem.Text = "Datenbank-Info"
        '
        'MiWizard
        '
        Me.MiWizard.Image = My.Resources.Resources.icon_top_navi_assistent_22px
        Me.MiWizard.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MiWizard.Name = "MiWizard"
        Me.MiWizard.Size = New System.Drawing.Size(190, 30)
        Me.MiWizard.Text = "Assistenten anzeigen"
        '
        'BereichExtras1
        '
        Me.BereichExtras1.BackColor = System.Drawing.SystemColors.Window
        Me.BereichExtras1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichExtras1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichExtras1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BereichExtras1.Location = New System.Drawing.Point(0, 68)
        Me.BereichExtras1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BereichExtras1.Name = "BereichExtras1"
        Me.BereichExtras1.Size = New System.Drawing.Size(1264, 494)
        Me.BereichExtras1.TabIndex = 6
        '
        'MsHauptmenueOverlay
        '
        Me.MsHauptmenueOverlay.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.MsHauptmenueOverlay.Dock = System.Windows.Forms.DockStyle.Top
        Me.MsHauptmenueOverlay.Location = New System.Drawing.Point(0, 0)
        Me.MsHauptmenueOverlay.Name = "MsHauptmenueOverlay"
        Me.MsHauptmenueOverlay.Size = New System.Drawing.Size(1264, 38)
        Me.MsHauptmenueOverlay.TabIndex = 3
        '
        'BereichKataloge1
        '
        Me.BereichKataloge1.BackColor = System.Drawing.SystemColors.Window
        Me.BereichKataloge1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichKataloge1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichKataloge1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BereichKataloge1.Location = New System.Drawing.Point(0, 68)
        Me.BereichKataloge1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BereichKataloge1.Name = "BereichKataloge1"
        Me.BereichKataloge1.Size = New System.Drawing.Size(1264, 494)
        Me.BereichKataloge1.TabIndex = 4
        '
        'BereichDashboard1
        '
        Me.BereichDashboard1.BackColor = System.Drawing.SystemColors.Window
        Me.BereichDashboard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichDashboard1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichDashboard1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BereichDashboard1.Location = New System.Drawing.Point(0, 68)
        Me.BereichDashboard1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BereichDashboard1.Name = "BereichDashboard1"
        Me.BereichDashboard1.Size = New System.Drawing.Size(1264, 494)
        Me.BereichDashboard1.TabIndex = 5
        '
        'Hauptfenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 562)
        Me.Controls.Add(Me.BereichStartIntro1)
        Me.Controls.Add(Me.BereichUnternehmen1)
        Me.Controls.Add(Me.BereichBeurteilungen1)
        Me.Controls.Add(Me.BereichKataloge1)
        Me.Controls.Add(Me.BereichDashboard1)
        Me.Controls.Add(Me.BereichExtras1)
        Me.Controls.Add(Me.BereichHilfe1)
        Me.Controls.Add(Me.MsHauptmenue)
        Me.Controls.Add(Me.MsHauptmenueOverlay)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MsHauptmenue
        Me.MinimumSize = New System.Drawing.Size(1280, 600)
        Me.Name = "Hauptfenster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MsHauptmenue.ResumeLayout(False)
        Me.MsHauptmenue.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BereichUnternehmen1 As GefBU_ALLEVAN.BereichUnternehmen
    Friend WithEvents BereichBeurteilungen1 As GefBU_ALLEVAN.BereichBeurteilungen
    Protected Friend WithEvents MsHauptmenue As System.Windows.Forms.MenuStrip
    Friend WithEvents MiUnternehmen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiBeurteilungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiExtras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BereichStartIntro1 As BereichStartIntro
    Friend WithEvents BereichHilfe1 As BereichHilfe
    Friend WithEvents DatenbankInfoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MsHauptmenueOverlay As Panel
    Friend WithEvents MiKataloge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BereichKataloge1 As BereichKataloge
    Friend WithEvents BereichExtras1 As BereichExtras
    Friend WithEvents MiWizard As ToolStripMenuItem
    Friend WithEvents MiDashboard As ToolStripMenuItem
    Friend WithEvents BereichDashboard1 As BereichDashboard
End Class
