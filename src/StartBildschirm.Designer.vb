<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Startbildschirm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Startbildschirm))
        Me.MainLayoutPanel = New System.Windows.Forms.Panel()
        Me.PnlWeiss = New System.Windows.Forms.Panel()
        Me.PnlRahmen = New System.Windows.Forms.Panel()
        Me.PnlTeilerWaagerecht = New System.Windows.Forms.TableLayoutPanel()
        Me.PnlGrafiken = New System.Windows.Forms.Panel()
        Me.PicLogoALLEVAN = New System.Windows.Forms.PictureBox()
        Me.PicLogoGefBU = New System.Windows.Forms.PictureBox()
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.LblVorgang = New System.Windows.Forms.Label()
        Me.MainLayoutPanel.SuspendLayout()
        Me.PnlWeiss.SuspendLayout()
        Me.PnlRahmen.SuspendLayout()
        Me.PnlTeilerWaagerecht.SuspendLayout()
        Me.PnlGrafiken.SuspendLayout()
        CType(Me.PicLogoALLEVAN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogoGefBU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.Controls.Add(Me.PnlWeiss)
        Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.MainLayoutPanel.Name = "MainLayoutPanel"
        Me.MainLayoutPanel.Padding = New System.Windows.Forms.Padding(25)
        Me.MainLayoutPanel.Size = New System.Drawing.Size(514, 318)
        Me.MainLayoutPanel.TabIndex = 4
        '
        'PnlWeiss
        '
        Me.PnlWeiss.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PnlWeiss.BackColor = System.Drawing.Color.White
        Me.PnlWeiss.Controls.Add(Me.PnlRahmen)
        Me.PnlWeiss.Location = New System.Drawing.Point(-1, -1)
        Me.PnlWeiss.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlWeiss.Name = "PnlWeiss"
        Me.PnlWeiss.Padding = New System.Windows.Forms.Padding(10)
        Me.PnlWeiss.Size = New System.Drawing.Size(516, 320)
        Me.PnlWeiss.TabIndex = 0
        '
        'PnlRahmen
        '
        Me.PnlRahmen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlRahmen.Controls.Add(Me.PnlTeilerWaagerecht)
        Me.PnlRahmen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlRahmen.Location = New System.Drawing.Point(10, 10)
        Me.PnlRahmen.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlRahmen.Name = "PnlRahmen"
        Me.PnlRahmen.Size = New System.Drawing.Size(496, 300)
        Me.PnlRahmen.TabIndex = 0
        '
        'PnlTeilerWaagerecht
        '
        Me.PnlTeilerWaagerecht.ColumnCount = 1
        Me.PnlTeilerWaagerecht.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PnlTeilerWaagerecht.Controls.Add(Me.PnlGrafiken, 0, 0)
        Me.PnlTeilerWaagerecht.Controls.Add(Me.LblVersion, 0, 1)
        Me.PnlTeilerWaagerecht.Controls.Add(Me.LblVorgang, 0, 2)
        Me.PnlTeilerWaagerecht.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlTeilerWaagerecht.Location = New System.Drawing.Point(0, 0)
        Me.PnlTeilerWaagerecht.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlTeilerWaagerecht.Name = "PnlTeilerWaagerecht"
        Me.PnlTeilerWaagerecht.RowCount = 3
        Me.PnlTeilerWaagerecht.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 86.54971!))
        Me.PnlTeilerWaagerecht.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.45029!))
        Me.PnlTeilerWaagerecht.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.PnlTeilerWaagerecht.Size = New System.Drawing.Size(494, 298)
        Me.PnlTeilerWaagerecht.TabIndex = 0
        '
        'PnlGrafiken
        '
        Me.PnlGrafiken.Controls.Add(Me.PicLogoALLEVAN)
        Me.PnlGrafiken.Controls.Add(Me.PicLogoGefBU)
        Me.PnlGrafiken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlGrafiken.Location = New System.Drawing.Point(0, 0)
        Me.PnlGrafiken.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlGrafiken.Name = "PnlGrafiken"
        Me.PnlGrafiken.Size = New System.Drawing.Size(494, 171)
        Me.PnlGrafiken.TabIndex = 1
        '
        'PicLogoALLEVAN
        '
        Me.PicLogoALLEVAN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicLogoALLEVAN.Image = CType(resources.GetObject("PicLogoALLEVAN.Image"), System.Drawing.Image)
        Me.PicLogoALLEVAN.Location = New System.Drawing.Point(370, 11)
        Me.PicLogoALLEVAN.Name = "PicLogoALLEVAN"
        Me.PicLogoALLEVAN.Size = New System.Drawing.Size(113, 37)
        Me.PicLogoALLEVAN.TabIndex = 4
        Me.PicLogoALLEVAN.TabStop = False
        '
        'PicLogoGefBU
        '
        Me.PicLogoGefBU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PicLogoGefBU.Image = CType(resources.GetObject("PicLogoGefBU.Image"), System.Drawing.Image)
        Me.PicLogoGefBU.Location = New System.Drawing.Point(147, 66)
        Me.PicLogoGefBU.Margin = New System.Windows.Forms.Padding(0)
        Me.PicLogoGefBU.Name = "PicLogoGefBU"
        Me.PicLogoGefBU.Size = New System.Drawing.Size(202, 35)
        Me.PicLogoGefBU.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicLogoGefBU.TabIndex = 3
        Me.PicLogoGefBU.TabStop = False
        '
        'LblVersion
        '
        Me.LblVersion.AutoSize = True
        Me.LblVersion.Location = New System.Drawing.Point(5, 171)
        Me.LblVersion.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(143, 16)
        Me.LblVersion.TabIndex = 1
        Me.LblVersion.Text = "Version {0}.{1}.{2}.{3}"
        '
        'LblVorgang
        '
        Me.LblVorgang.AutoSize = True
        Me.LblVorgang.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.LblVorgang.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblVorgang.Location = New System.Drawing.Point(0, 197)
        Me.LblVorgang.Margin = New System.Windows.Forms.Padding(0)
        Me.LblVorgang.Name = "LblVorgang"
        Me.LblVorgang.Size = New System.Drawing.Size(494, 101)
        Me.LblVorgang.TabIndex = 0
        Me.LblVorgang.Text = "Das Programm wird geladen..."
        Me.LblVorgang.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Startbildschirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(514, 318)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Startbildschirm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.PnlWeiss.ResumeLayout(False)
        Me.PnlRahmen.ResumeLayout(False)
        Me.PnlTeilerWaagerecht.ResumeLayout(False)
        Me.PnlTeilerWaagerecht.PerformLayout()
        Me.PnlGrafiken.ResumeLayout(False)
        CType(Me.PicLogoALLEVAN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogoGefBU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainLayoutPanel As Panel
    Friend WithEvents PnlWeiss As Panel
    Friend WithEvents PnlRahmen As Panel
    Friend WithEvents PnlTeilerWaagerecht As TableLayoutPanel
    Friend WithEvents LblVersion As Label
    Friend WithEvents LblVorgang As Label
    Friend WithEvents PnlGrafiken As Panel
    Friend WithEvents PicLogoGefBU As PictureBox
    Friend WithEvents PicLogoALLEVAN As PictureBox
End Class
