<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichDashboard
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
        Me.ScBasis = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlInfo = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.RtfInfo = New System.Windows.Forms.RichTextBox()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.BereichDashboardDashboard1 = New GefBU_ALLEVAN.BereichDashboardDashboard()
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
        Me.MsMenueUnternehmen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiUnternehmensliste})
        Me.MsMenueUnternehmen.Location = New System.Drawing.Point(0, 0)
        Me.MsMenueUnternehmen.Name = "MsMenueUnternehmen"
        Me.MsMenueUnternehmen.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.MsMenueUnternehmen.Size = New System.Drawing.Size(1264, 24)
        Me.MsMenueUnternehmen.TabIndex = 1
        Me.MsMenueUnternehmen.Text = "MenuStrip1"
        Me.MsMenueUnternehmen.Visible = False
        '
        'MiUnternehmensliste
        '
        Me.MiUnternehmensliste.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiUnternehmensliste.Name = "MiUnternehmensliste"
        Me.MiUnternehmensliste.Size = New System.Drawing.Size(137, 20)
        Me.MiUnternehmensliste.Text = "Unternehmens&liste"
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
        Me.ScBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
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
        Me.PnlInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInfo.Height = 162
        Me.PnlInfo.Location = New System.Drawing.Point(0, 525)
        Me.PnlInfo.MinHeight = 100
        Me.PnlInfo.Name = "PnlInfo"
        Me.PnlInfo.Size = New System.Drawing.Size(1264, 130)
        Me.PnlInfo.SizeRatio = 24.876R
        Me.PnlInfo.TabIndex = 1
        Me.PnlInfo.Text = "Info"
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AllevanPanel1.AutoScroll = True
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.Controls.Add(Me.RtfInfo)
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Padding = New System.Windows.Forms.Padding(6)
        Me.AllevanPanel1.Size = New System.Drawing.Size(1263, 124)
        Me.AllevanPanel1.TabIndex = 105
        '
        'RtfInfo
        '
        Me.RtfInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.RtfInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RtfInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RtfInfo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RtfInfo.Location = New System.Drawing.Point(6, 6)
        Me.RtfInfo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RtfInfo.Name = "RtfInfo"
        Me.RtfInfo.ReadOnly = True
        Me.RtfInfo.Size = New System.Drawing.Size(1251, 112)
        Me.RtfInfo.TabIndex = 1
        Me.RtfInfo.Text = "[BereichDashboard]"
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BereichDashboardDashboard1)
        Me.PnlBasis.Controls.Add(Me.MsMenueUnternehmen)
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Height = 491
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(1264, 491)
        Me.PnlBasis.TabIndex = 0
        '
        'BereichDashboardDashboard1
        '
        Me.BereichDashboardDashboard1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BereichDashboardDashboard1.DatenGeaendert = False
        Me.BereichDashboardDashboard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichDashboardDashboard1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichDashboardDashboard1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BereichDashboardDashboard1.Location = New System.Drawing.Point(0, 0)
        Me.BereichDashboardDashboard1.Margin = New System.Windows.Forms.Padding(4)
        Me.BereichDashboardDashboard1.Name = "BereichDashboardDashboard1"
        Me.BereichDashboardDashboard1.Padding = New System.Windows.Forms.Padding(20)
        Me.BereichDashboardDashboard1.Size = New System.Drawing.Size(1264, 491)
        Me.BereichDashboardDashboard1.TabIndex = 2
        '
        'BereichDashboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.ScBasis)
        Me.DoubleBuffered = True
        Me.Name = "BereichDashboard"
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
    Friend WithEvents ScBasis As AllevanC1SplitContainer
    Friend WithEvents PnlInfo As AllevanC1SplitterPanel
    Friend WithEvents PnlBasis As AllevanC1SplitterPanel
    Friend WithEvents AllevanPanel1 As AllevanPanel
    Friend WithEvents RtfInfo As RichTextBox
    Friend WithEvents BereichDashboardDashboard1 As BereichDashboardDashboard
End Class
