<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichExtras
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
        Me.MsMenueExtras = New System.Windows.Forms.MenuStrip()
        Me.MiImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiDatensicherung = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiAktualisierungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiEinstellungenAllgemein = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiEinstellungenBenutzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiEinstellungenDatenbank = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiAdministrationAnmeldungAbmeldung = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiAdministrationProgrammVerwaltung = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiAdministrationBenutzerVerwaltung = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScBasis = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlInfo = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.RtfInfo = New System.Windows.Forms.RichTextBox()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.BereichImport = New GefBU_ALLEVAN.BereichImport()
        Me.BereichExport = New GefBU_ALLEVAN.BereichExport()
        Me.BereichDatensicherung = New GefBU_ALLEVAN.BereichDatensicherung()
        Me.BereichAktualisierungen = New GefBU_ALLEVAN.BereichAktualisierungen()
        Me.BereichEinstellungenAllgemein = New GefBU_ALLEVAN.BereichEinstellungenAllgemein()
        Me.BereichEinstellungenBenutzer = New GefBU_ALLEVAN.BereichEinstellungenBenutzer()
        Me.BereichEinstellungenDatenbank = New GefBU_ALLEVAN.BereichEinstellungenDatenbank()
        Me.BereichAdministrationAnmeldungAbmeldung = New GefBU_ALLEVAN.BereichAdministrationAnmeldungAbmeldung()
        Me.BereichAdministrationProgrammVerwaltung = New GefBU_ALLEVAN.BereichAdministrationProgrammVerwaltung()
        Me.BereichAdministrationBenutzerVerwaltung = New GefBU_ALLEVAN.BereichAdministrationBenutzerVerwaltung()
        Me.MsMenueExtras.SuspendLayout()
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScBasis.SuspendLayout()
        Me.PnlInfo.SuspendLayout()
        Me.AllevanPanel1.SuspendLayout()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'MsMenueExtras
        '
        Me.MsMenueExtras.AutoSize = False
        Me.MsMenueExtras.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MsMenueExtras.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.MsMenueExtras.GripMargin = New System.Windows.Forms.Padding(2)
        Me.MsMenueExtras.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiImport, Me.MiExport, Me.MiDatensicherung, Me.MiAktualisierungen, Me.MiEinstellungenAllgemein, Me.MiEinstellungenBenutzer, Me.MiEinstellungenDatenbank, Me.MiAdministrationAnmeldungAbmeldung, Me.MiAdministrationProgrammVerwaltung, Me.MiAdministrationBenutzerVerwaltung})
        Me.MsMenueExtras.Location = New System.Drawing.Point(0, 0)
        Me.MsMenueExtras.Name = "MsMenueExtras"
        Me.MsMenueExtras.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.MsMenueExtras.Size = New System.Drawing.Size(1264, 28)
        Me.MsMenueExtras.TabIndex = 1
        '
        'MiImport
        '
        Me.MiImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiImport.Name = "MiImport"
        Me.MiImport.Text = "&Import"
        '
        'MiExport
        '
        Me.MiExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiExport.Name = "MiExport"
        Me.MiExport.Text = "&Export"
        '
        'MiDatensicherung
        '
        Me.MiDatensicherung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiDatensicherung.Name = "MiDatensicherung"
        Me.MiDatensicherung.Text = "&Datensicherung"
        '
        'MiAktualisierungen
        '
        Me.MiAktualisierungen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiAktualisierungen.Name = "MiAktualisierungen"
        Me.MiAktualisierungen.Text = "&Aktualisierungen"
        '
        'MiEinstellungenAllgemein
        '
        Me.MiEinstellungenAllgemein.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiEinstellungenAllgemein.Name = "MiEinstellungenAllgemein"
        Me.MiEinstellungenAllgemein.Text = "Einstellungen All&gemein"
        '
        'MiEinstellungenBenutzer
        '
        Me.MiEinstellungenBenutzer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiEinstellungenBenutzer.Name = "MiEinstellungenBenutzer"
        Me.MiEinstellungenBenutzer.Text = "Einstellungen &Benutzer"
        '
        'MiEinstellungenDatenbank
        '
        Me.MiEinstellungenDatenbank.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiEinstellungenDatenbank.Name = "MiEinstellungenDatenbank"
        Me.MiEinstellungenDatenbank.Text = "Einstellungen Da&tenbank"
        '
        'MiAdministrationAnmeldungAbmeldung
        '
        Me.MiAdministrationAnmeldungAbmeldung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiAdministrationAnmeldungAbmeldung.Name = "MiAdministrationAnmeldungAbmeldung"
        Me.MiAdministrationAnmeldungAbmeldung.Text = "Ad&ministration"
        '
        'MiAdministrationProgrammVerwaltung
        '
        Me.MiAdministrationProgrammVerwaltung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiAdministrationProgrammVerwaltung.Name = "MiAdministrationProgrammVerwaltung"
        Me.MiAdministrationProgrammVerwaltung.Text = "&Programmverwaltung"
        '
        'MiAdministrationBenutzerVerwaltung
        '
        Me.MiAdministrationBenutzerVerwaltung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiAdministrationBenutzerVerwaltung.Name = "MiAdministrationBenutzerVerwaltung"
        Me.MiAdministrationBenutzerVerwaltung.Text = "Benutzer&verwaltung"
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
        Me.ScBasis.Location = New System.Drawing.Point(0, 0)
        Me.ScBasis.Name = "ScBasis"
        Me.ScBasis.Panels.Add(Me.PnlInfo)
        Me.ScBasis.Panels.Add(Me.PnlBasis)
        Me.ScBasis.Size = New System.Drawing.Size(1264, 655)
        Me.ScBasis.SplitterColor = System.Drawing.SystemColors.ScrollBar
        Me.ScBasis.SplitterWidth = 2
        Me.ScBasis.TabIndex = 103
        Me.ScBasis.UseParentVisualStyle = False
        '
        'PnlInfo
        '
        Me.PnlInfo.AutoScroll = True
        Me.PnlInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInfo.Collapsible = True
        Me.PnlInfo.Controls.Add(Me.AllevanPanel1)
        Me.PnlInfo.Dock = C1.Win.C1SplitContainer.PanelDockStyle.Bottom
        Me.PnlInfo.Height = 130
        Me.PnlInfo.MinHeight = 100
        Me.PnlInfo.Name = "PnlInfo"
        Me.PnlInfo.SizeRatio = 20.0R
        Me.PnlInfo.TabIndex = 1
        Me.PnlInfo.Text = "Info"
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.AutoScroll = True
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.Controls.Add(Me.RtfInfo)
        Me.AllevanPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllevanPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Padding = New System.Windows.Forms.Padding(6)
        Me.AllevanPanel1.TabIndex = 105
        '
        'RtfInfo
        '
        Me.RtfInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.RtfInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RtfInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RtfInfo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfInfo.Name = "RtfInfo"
        Me.RtfInfo.ReadOnly = True
        Me.RtfInfo.TabIndex = 1
        Me.RtfInfo.Text = "[BereichExtras]"
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BereichImport)
        Me.PnlBasis.Controls.Add(Me.BereichExport)
        Me.PnlBasis.Controls.Add(Me.BereichDatensicherung)
        Me.PnlBasis.Controls.Add(Me.BereichAktualisierungen)
        Me.PnlBasis.Controls.Add(Me.BereichEinstellungenAllgemein)
        Me.PnlBasis.Controls.Add(Me.BereichEinstellungenBenutzer)
        Me.PnlBasis.Controls.Add(Me.BereichEinstellungenDatenbank)
        Me.PnlBasis.Controls.Add(Me.BereichAdministrationAnmeldungAbmeldung)
        Me.PnlBasis.Controls.Add(Me.BereichAdministrationProgrammVerwaltung)
        Me.PnlBasis.Controls.Add(Me.BereichAdministrationBenutzerVerwaltung)
        Me.PnlBasis.Controls.Add(Me.MsMenueExtras)
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.TabIndex = 0
        '
        'BereichImport
        '
        Me.BereichImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichImport.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichImport.Name = "BereichImport"
        Me.BereichImport.TabIndex = 2
        '
        'BereichExport
        '
        Me.BereichExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichExport.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichExport.Name = "BereichExport"
        Me.BereichExport.TabIndex = 3
        Me.BereichExport.Visible = False
        '
        'BereichDatensicherung
        '
        Me.BereichDatensicherung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichDatensicherung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichDatensicherung.Name = "BereichDatensicherung"
        Me.BereichDatensicherung.TabIndex = 4
        Me.BereichDatensicherung.Visible = False
        '
        'BereichAktualisierungen
        '
        Me.BereichAktualisierungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichAktualisierungen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichAktualisierungen.Name = "BereichAktualisierungen"
        Me.BereichAktualisierungen.TabIndex = 5
        Me.BereichAktualisierungen.Visible = False
        '
        'BereichEinstellungenAllgemein
        '
        Me.BereichEinstellungenAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichEinstellungenAllgemein.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichEinstellungenAllgemein.Name = "BereichEinstellungenAllgemein"
        Me.BereichEinstellungenAllgemein.TabIndex = 6
        Me.BereichEinstellungenAllgemein.Visible = False
        '
        'BereichEinstellungenBenutzer
        '
        Me.BereichEinstellungenBenutzer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichEinstellungenBenutzer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichEinstellungenBenutzer.Name = "BereichEinstellungenBenutzer"
        Me.BereichEinstellungenBenutzer.TabIndex = 7
        Me.BereichEinstellungenBenutzer.Visible = False
        '
        'BereichEinstellungenDatenbank
        '
        Me.BereichEinstellungenDatenbank.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichEinstellungenDatenbank.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichEinstellungenDatenbank.Name = "BereichEinstellungenDatenbank"
        Me.BereichEinstellungenDatenbank.TabIndex = 8
        Me.BereichEinstellungenDatenbank.Visible = False
        '
        'BereichAdministrationAnmeldungAbmeldung
        '
        Me.BereichAdministrationAnmeldungAbmeldung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichAdministrationAnmeldungAbmeldung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichAdministrationAnmeldungAbmeldung.Name = "BereichAdministrationAnmeldungAbmeldung"
        Me.BereichAdministrationAnmeldungAbmeldung.TabIndex = 9
        Me.BereichAdministrationAnmeldungAbmeldung.Visible = False
        '
        'BereichAdministrationProgrammVerwaltung
        '
        Me.BereichAdministrationProgrammVerwaltung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichAdministrationProgrammVerwaltung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichAdministrationProgrammVerwaltung.Name = "BereichAdministrationProgrammVerwaltung"
        Me.BereichAdministrationProgrammVerwaltung.TabIndex = 10
        Me.BereichAdministrationProgrammVerwaltung.Visible = False
        '
        'BereichAdministrationBenutzerVerwaltung
        '
        Me.BereichAdministrationBenutzerVerwaltung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichAdministrationBenutzerVerwaltung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichAdministrationBenutzerVerwaltung.Name = "BereichAdministrationBenutzerVerwaltung"
        Me.BereichAdministrationBenutzerVerwaltung.TabIndex = 11
        Me.BereichAdministrationBenutzerVerwaltung.Visible = False
        '
        'BereichExtras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.ScBasis)
        Me.DoubleBuffered = True
        Me.Name = "BereichExtras"
        Me.Size = New System.Drawing.Size(1264, 655)
        Me.MsMenueExtras.ResumeLayout(False)
        Me.MsMenueExtras.PerformLayout()
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScBasis.ResumeLayout(False)
        Me.PnlInfo.ResumeLayout(False)
        Me.AllevanPanel1.ResumeLayout(False)
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MsMenueExtras As MenuStrip
    Friend WithEvents MiImport As ToolStripMenuItem
    Friend WithEvents MiExport As ToolStripMenuItem
    Friend WithEvents MiDatensicherung As ToolStripMenuItem
    Friend WithEvents MiAktualisierungen As ToolStripMenuItem
    Friend WithEvents MiEinstellungenAllgemein As ToolStripMenuItem
    Friend WithEvents MiEinstellungenBenutzer As ToolStripMenuItem
    Friend WithEvents MiEinstellungenDatenbank As ToolStripMenuItem
    Friend WithEvents MiAdministrationAnmeldungAbmeldung As ToolStripMenuItem
    Friend WithEvents MiAdministrationProgrammVerwaltung As ToolStripMenuItem
    Friend WithEvents MiAdministrationBenutzerVerwaltung As ToolStripMenuItem
    Friend WithEvents ScBasis As AllevanC1SplitContainer
    Friend WithEvents PnlInfo As AllevanC1SplitterPanel
    Friend WithEvents PnlBasis As AllevanC1SplitterPanel
    Friend WithEvents AllevanPanel1 As AllevanPanel
    Friend WithEvents RtfInfo As RichTextBox
    Friend WithEvents BereichImport As BereichImport
    Friend WithEvents BereichExport As BereichExport
    Friend WithEvents BereichDatensicherung As BereichDatensicherung
    Friend WithEvents BereichAktualisierungen As BereichAktualisierungen
    Friend WithEvents BereichEinstellungenAllgemein As BereichEinstellungenAllgemein
    Friend WithEvents BereichEinstellungenBenutzer As BereichEinstellungenBenutzer
    Friend WithEvents BereichEinstellungenDatenbank As BereichEinstellungenDatenbank
    Friend WithEvents BereichAdministrationAnmeldungAbmeldung As BereichAdministrationAnmeldungAbmeldung
    Friend WithEvents BereichAdministrationProgrammVerwaltung As BereichAdministrationProgrammVerwaltung
    Friend WithEvents BereichAdministrationBenutzerVerwaltung As BereichAdministrationBenutzerVerwaltung
End Class
