<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichHilfe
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
        Me.MsMenueHilfe = New System.Windows.Forms.MenuStrip()
        Me.MiHilfeAllgemein = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiHilfeDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScBasis = New GefBU_ALLEVAN.AllevanC1SplitContainer()
        Me.PnlInfo = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.RtfInfo = New System.Windows.Forms.RichTextBox()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanC1SplitterPanel()
        Me.BereichHilfeAllgemein1 = New GefBU_ALLEVAN.BereichHilfeAllgemein()
        Me.BereichHilfeDebug1 = New GefBU_ALLEVAN.BereichHilfeDebug()
        Me.MsMenueHilfe.SuspendLayout()
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScBasis.SuspendLayout()
        Me.PnlInfo.SuspendLayout()
        Me.AllevanPanel1.SuspendLayout()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'MsMenueHilfe
        '
        Me.MsMenueHilfe.AutoSize = False
        Me.MsMenueHilfe.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MsMenueHilfe.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.MsMenueHilfe.GripMargin = New System.Windows.Forms.Padding(2)
        Me.MsMenueHilfe.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiHilfeAllgemein, Me.MiHilfeDebug})
        Me.MsMenueHilfe.Location = New System.Drawing.Point(0, 0)
        Me.MsMenueHilfe.Name = "MsMenueHilfe"
        Me.MsMenueHilfe.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.MsMenueHilfe.Size = New System.Drawing.Size(1264, 28)
        Me.MsMenueHilfe.TabIndex = 1
        '
        'MiHilfeAllgemein
        '
        Me.MiHilfeAllgemein.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiHilfeAllgemein.Name = "MiHilfeAllgemein"
        Me.MiHilfeAllgemein.Text = "&Hilfe und Support"
        '
        'MiHilfeDebug
        '
        Me.MiHilfeDebug.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MiHilfeDebug.Name = "MiHilfeDebug"
        Me.MiHilfeDebug.Text = "&Entwicklung"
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
        Me.RtfInfo.Text = "[BereichHilfe]"
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BereichHilfeAllgemein1)
        Me.PnlBasis.Controls.Add(Me.BereichHilfeDebug1)
        Me.PnlBasis.Controls.Add(Me.MsMenueHilfe)
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.TabIndex = 0
        '
        'BereichHilfeAllgemein1
        '
        Me.BereichHilfeAllgemein1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichHilfeAllgemein1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichHilfeAllgemein1.Name = "BereichHilfeAllgemein1"
        Me.BereichHilfeAllgemein1.TabIndex = 2
        '
        'BereichHilfeDebug1
        '
        Me.BereichHilfeDebug1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BereichHilfeDebug1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichHilfeDebug1.Name = "BereichHilfeDebug1"
        Me.BereichHilfeDebug1.TabIndex = 3
        Me.BereichHilfeDebug1.Visible = False
        '
        'BereichHilfe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.ScBasis)
        Me.DoubleBuffered = True
        Me.Name = "BereichHilfe"
        Me.Size = New System.Drawing.Size(1264, 655)
        Me.MsMenueHilfe.ResumeLayout(False)
        Me.MsMenueHilfe.PerformLayout()
        CType(Me.ScBasis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScBasis.ResumeLayout(False)
        Me.PnlInfo.ResumeLayout(False)
        Me.AllevanPanel1.ResumeLayout(False)
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MsMenueHilfe As MenuStrip
    Friend WithEvents MiHilfeAllgemein As ToolStripMenuItem
    Friend WithEvents MiHilfeDebug As ToolStripMenuItem
    Friend WithEvents ScBasis As AllevanC1SplitContainer
    Friend WithEvents PnlInfo As AllevanC1SplitterPanel
    Friend WithEvents PnlBasis As AllevanC1SplitterPanel
    Friend WithEvents AllevanPanel1 As AllevanPanel
    Friend WithEvents RtfInfo As RichTextBox
    Friend WithEvents BereichHilfeAllgemein1 As BereichHilfeAllgemein
    Friend WithEvents BereichHilfeDebug1 As BereichHilfeDebug
End Class
