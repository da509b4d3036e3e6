<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichUnternehmen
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
        Me.MsMenueUnternehmen = New System.Windows.Forms.MenuStrip()
        Me.MiUnternehmensliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiStammdaten = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiPersonal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScBasis = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlInfo = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.RtfInfo = New System.Windows.Forms.RichTextBox()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.BereichUnternehmenListe1 = New GefBU_ALLEVAN.BereichUnternehmenListe()
        Me.BereichUnternehmenMusterListe1 = New GefBU_ALLEVAN.BereichUnternehmenMusterListe()
        Me.BereichUnternehmenStammdaten1 = New GefBU_ALLEVAN.BereichUnternehmenStammdaten()
        Me.BereichUnternehmenPersonal1 = New GefBU_ALLEVAN.BereichUnternehmenPersonal()
        Me.MsMenueUnternehmen.SuspendLayout()
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScBasis.SuspendLayout()
        Me.PnlInfo.SuspendLayout()
        Me.AllevanPanel1.SuspendLayout()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'MsMenueUnternehmen
        '
        Me.MsMenueUnternehmen.AutoSize = False
        Me.MsMenueUnternehmen.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MsMenueUnternehmen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.MsMenueUnternehmen.GripMargin = New System.Windows.Forms.Padding(2)
        Me.MsMenueUnternehmen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUnternehmensliste, Me.MiStammdaten, Me.MiPersonal})
        Me.MsMenueUnternehmen.Location = New System.Drawing.Point(0, 0)
        Me.MsMenueUnternehmen.Name = "MsMenueUnternehmen"
        Me.MsMenueUnternehmen.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.MsMenueUnternehmen.Size = New System.Drawing.Size(1264, 28)
        Me.MsMenueUnternehmen.TabIndex = 1
        '
        'MiUnternehmensliste
        '
        Me.MiUnternehmensliste.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiUnternehmensliste.Name = "MiUnternehmensliste"
        Me.MiUnternehmensliste.Text = "Unternehmens&liste"
        '
        'MiStammdaten
        '
        Me.MiStammdaten.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiStammdaten.Name = "MiStammdaten"
        Me.MiStammdaten.Text = "&Stammdaten"
        '
        'MiPersonal
        '
        Me.MiPersonal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiPersonal.Name = "MiPersonal"
        Me.MiPersonal.Text = "&Personal"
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
        Me.RtfInfo.Text = "[BereichUnternehmen]"
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BereichUnternehmenListe1)
        Me.PnlBasis.Controls.Add(Me.BereichUnternehmenMusterListe1)
        Me.PnlBasis.Controls.Add(Me.BereichUnternehmenStammdaten1)
        Me.PnlBasis.Controls.Add(Me.BereichUnternehmenPersonal1)
        Me.PnlBasis.Controls.Add(Me.MsMenueUnternehmen)
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.TabIndex = 0
        '
        'BereichUnternehmenListe1
        '
        Me.BereichUnternehmenListe1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichUnternehmenListe1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichUnternehmenListe1.Name = "BereichUnternehmenListe1"
        Me.BereichUnternehmenListe1.TabIndex = 2
        '
        'BereichUnternehmenMusterListe1
        '
        Me.BereichUnternehmenMusterListe1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichUnternehmenMusterListe1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichUnternehmenMusterListe1.Name = "BereichUnternehmenMusterListe1"
        Me.BereichUnternehmenMusterListe1.TabIndex = 3
        Me.BereichUnternehmenMusterListe1.Visible = False
        '
        'BereichUnternehmenStammdaten1
        '
        Me.BereichUnternehmenStammdaten1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichUnternehmenStammdaten1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichUnternehmenStammdaten1.Name = "BereichUnternehmenStammdaten1"
        Me.BereichUnternehmenStammdaten1.TabIndex = 4
        Me.BereichUnternehmenStammdaten1.Visible = False
        '
        'BereichUnternehmenPersonal1
        '
        Me.BereichUnternehmenPersonal1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichUnternehmenPersonal1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichUnternehmenPersonal1.Name = "BereichUnternehmenPersonal1"
        Me.BereichUnternehmenPersonal1.TabIndex = 5
        Me.BereichUnternehmenPersonal1.Visible = False
        '
        'BereichUnternehmen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.ScBasis)
        Me.DoubleBuffered = True
        Me.Name = "BereichUnternehmen"
        Me.Size = New System.Drawing.Size(1264, 655)
        Me.MsMenueUnternehmen.ResumeLayout(False)
        Me.MsMenueUnternehmen.PerformLayout()
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScBasis.ResumeLayout(False)
        Me.PnlInfo.ResumeLayout(False)
        Me.AllevanPanel1.ResumeLayout(False)
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MsMenueUnternehmen As MenuStrip
    Friend WithEvents MiUnternehmensliste As ToolStripMenuItem
    Friend WithEvents MiStammdaten As ToolStripMenuItem
    Friend WithEvents MiPersonal As ToolStripMenuItem
    Friend WithEvents ScBasis As AllevanC1SplitContainer
    Friend WithEvents PnlInfo As AllevanC1SplitterPanel
    Friend WithEvents PnlBasis As AllevanC1SplitterPanel
    Friend WithEvents AllevanPanel1 As AllevanPanel
    Friend WithEvents RtfInfo As RichTextBox
    Friend WithEvents BereichUnternehmenListe1 As BereichUnternehmenListe
    Friend WithEvents BereichUnternehmenMusterListe1 As BereichUnternehmenMusterListe
    Friend WithEvents BereichUnternehmenStammdaten1 As BereichUnternehmenStammdaten
    Friend WithEvents BereichUnternehmenPersonal1 As BereichUnternehmenPersonal
End Class
