<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ALLEVANDashboardElement
    Inherits Basiselement

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.AllevanStandard1 = New Themes.ALLEVANStandard()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PnlLinie = New AllevanPanel(Me.components)
        Me.LblLinie = New System.Windows.Forms.Label()
        Me.pnlHinweise = New AllevanPanel(Me.components)
        Me.lblLink = New System.Windows.Forms.LinkLabel()
        Me.lblHinweise = New GrowLabel()
        Me.pnlMassnahme = New AllevanPanel(Me.components)
        Me.pbMassnahme = New System.Windows.Forms.PictureBox()
        Me.rtfMassnahme = New AllevanRichTextGrowLabel()
        Me.pnlGefährdung = New AllevanPanel(Me.components)
        Me.pbGefährdung = New System.Windows.Forms.PictureBox()
        Me.rtfGefaehrdung = New AllevanRichTextGrowLabel()
        Me.PnlTitel = New AllevanPanel(Me.components)
        Me.LzsLesezeichen = New AllevanLesezeichenSymbol()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.lblUnternehmen = New GrowLabel()
        Me.PnlLinie.SuspendLayout()
        Me.pnlHinweise.SuspendLayout()
        Me.pnlMassnahme.SuspendLayout()
        CType(Me.pbMassnahme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGefährdung.SuspendLayout()
        CType(Me.pbGefährdung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTitel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlLinie
        '
        Me.PnlLinie.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlLinie.Controls.Add(Me.LblLinie)
        Me.PnlLinie.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlLinie.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlLinie.Location = New System.Drawing.Point(0, 92)
        Me.PnlLinie.MausradGesperrt = False
        Me.PnlLinie.Name = "PnlLinie"
        Me.PnlLinie.Size = New System.Drawing.Size(288, 15)
        Me.PnlLinie.TabIndex = 30
        '
        'LblLinie
        '
        Me.LblLinie.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblLinie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblLinie.Location = New System.Drawing.Point(5, 6)
        Me.LblLinie.Name = "LblLinie"
        Me.LblLinie.Size = New System.Drawing.Size(278, 2)
        Me.LblLinie.TabIndex = 6
        '
        'pnlHinweise
        '
        Me.pnlHinweise.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlHinweise.Controls.Add(Me.lblLink)
        Me.pnlHinweise.Controls.Add(Me.lblHinweise)
        Me.pnlHinweise.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHinweise.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnlHinweise.Location = New System.Drawing.Point(0, 73)
        Me.pnlHinweise.MausradGesperrt = False
        Me.pnlHinweise.Name = "pnlHinweise"
        Me.pnlHinweise.Size = New System.Drawing.Size(288, 19)
        Me.pnlHinweise.TabIndex = 34
        '
        'lblLink
        '
        Me.lblLink.AutoEllipsis = True
        Me.lblLink.AutoSize = True
        Me.lblLink.Location = New System.Drawing.Point(3, 1)
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(128, 16)
        Me.lblLink.TabIndex = 25
        Me.lblLink.TabStop = True
        Me.lblLink.Text = "offene Wirksamkeit"
        '
        'lblHinweise
        '
        Me.lblHinweise.AutoEllipsis = True
        Me.lblHinweise.AutoSize = True
        Me.lblHinweise.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHinweise.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHinweise.Location = New System.Drawing.Point(137, 1)
        Me.lblHinweise.Name = "lblHinweise"
        Me.lblHinweise.Size = New System.Drawing.Size(63, 16)
        Me.lblHinweise.TabIndex = 28
        Me.lblHinweise.Text = "Hinweise"
        '
        'pnlMassnahme
        '
        Me.pnlMassnahme.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlMassnahme.Controls.Add(Me.pbMassnahme)
        Me.pnlMassnahme.Controls.Add(Me.rtfMassnahme)
        Me.pnlMassnahme.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMassnahme.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnlMassnahme.Location = New System.Drawing.Point(0, 49)
        Me.pnlMassnahme.MausradGesperrt = False
        Me.pnlMassnahme.Name = "pnlMassnahme"
        Me.pnlMassnahme.Size = New System.Drawing.Size(288, 24)
        Me.pnlMassnahme.TabIndex = 33
        '
        'pbMassnahme
        '
        Me.pbMassnahme.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.dashboard_m
        Me.pbMassnahme.Location = New System.Drawing.Point(3, 5)
        Me.pbMassnahme.Name = "pbMassnahme"
        Me.pbMassnahme.Size = New System.Drawing.Size(18, 15)
        Me.pbMassnahme.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbMassnahme.TabIndex = 31
        Me.pbMassnahme.TabStop = False
        Me.pbMassnahme.Visible = False
        '
        'rtfMassnahme
        '
        Me.rtfMassnahme.AcceptsTab = True
        Me.rtfMassnahme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfMassnahme.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.rtfMassnahme.InnererRahmen = New System.Windows.Forms.Padding(3)
        Me.rtfMassnahme.Location = New System.Drawing.Point(23, 4)
        Me.rtfMassnahme.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.rtfMassnahme.Name = "rtfMassnahme"
        Me.rtfMassnahme.ReadOnly = True
        Me.rtfMassnahme.Size = New System.Drawing.Size(262, 10)
        Me.rtfMassnahme.TabIndex = 29
        '
        'pnlGefährdung
        '
        Me.pnlGefährdung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlGefährdung.Controls.Add(Me.pbGefährdung)
        Me.pnlGefährdung.Controls.Add(Me.rtfGefaehrdung)
        Me.pnlGefährdung.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGefährdung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnlGefährdung.Location = New System.Drawing.Point(0, 25)
        Me.pnlGefährdung.MausradGesperrt = False
        Me.pnlGefährdung.Name = "pnlGefährdung"
        Me.pnlGefährdung.Size = New System.Drawing.Size(288, 24)
        Me.pnlGefährdung.TabIndex = 32
        '
        'pbGefährdung
        '
        Me.pbGefährdung.Location = New System.Drawing.Point(3, 5)
        Me.pbGefährdung.Name = "pbGefährdung"
        Me.pbGefährdung.Size = New System.Drawing.Size(18, 15)
        Me.pbGefährdung.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbGefährdung.TabIndex = 30
        Me.pbGefährdung.TabStop = False
        '
        'rtfGefaehrdung
        '
        Me.rtfGefaehrdung.AcceptsTab = True
        Me.rtfGefaehrdung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfGefaehrdung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.rtfGefaehrdung.InnererRahmen = New System.Windows.Forms.Padding(3)
        Me.rtfGefaehrdung.Location = New System.Drawing.Point(23, 5)
        Me.rtfGefaehrdung.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.rtfGefaehrdung.Name = "rtfGefaehrdung"
        Me.rtfGefaehrdung.ReadOnly = True
        Me.rtfGefaehrdung.Size = New System.Drawing.Size(262, 10)
        Me.rtfGefaehrdung.TabIndex = 29
        '
        'PnlTitel
        '
        Me.PnlTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlTitel.Controls.Add(Me.LzsLesezeichen)
        Me.PnlTitel.Controls.Add(Me.lblDatum)
        Me.PnlTitel.Controls.Add(Me.lblUnternehmen)
        Me.PnlTitel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTitel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlTitel.Location = New System.Drawing.Point(0, 0)
        Me.PnlTitel.MausradGesperrt = False
        Me.PnlTitel.Name = "PnlTitel"
        Me.PnlTitel.Size = New System.Drawing.Size(288, 25)
        Me.PnlTitel.TabIndex = 29
        '
        'LzsLesezeichen
        '
        Me.LzsLesezeichen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LzsLesezeichen.Bezeichnung = Nothing
        Me.LzsLesezeichen.Farbe = System.Drawing.Color.Blue
        Me.LzsLesezeichen.FarbePunkt = System.Drawing.Color.Gold
        Me.LzsLesezeichen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LzsLesezeichen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LzsLesezeichen.Location = New System.Drawing.Point(6, 1)
        Me.LzsLesezeichen.Margin = New System.Windows.Forms.Padding(0)
        Me.LzsLesezeichen.MitNull = False
        Me.LzsLesezeichen.MitPunkt = True
        Me.LzsLesezeichen.Name = "LzsLesezeichen"
        Me.LzsLesezeichen.Size = New System.Drawing.Size(10, 25)
        Me.LzsLesezeichen.TabIndex = 25
        Me.LzsLesezeichen.Visible = False
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(26, 4)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(80, 16)
        Me.lblDatum.TabIndex = 22
        Me.lblDatum.Text = "14.08.2022"
        '
        'lblUnternehmen
        '
        Me.lblUnternehmen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUnternehmen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblUnternehmen.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.lblUnternehmen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnternehmen.Location = New System.Drawing.Point(117, 4)
        Me.lblUnternehmen.Name = "lblUnternehmen"
        Me.lblUnternehmen.Size = New System.Drawing.Size(168, 16)
        Me.lblUnternehmen.TabIndex = 23
        Me.lblUnternehmen.Text = "Unternehmen"
        '
        'ALLEVANDashboardElement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlLinie)
        Me.Controls.Add(Me.pnlHinweise)
        Me.Controls.Add(Me.pnlMassnahme)
        Me.Controls.Add(Me.pnlGefährdung)
        Me.Controls.Add(Me.PnlTitel)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MinimumSize = New System.Drawing.Size(280, 0)
        Me.Name = "ALLEVANDashboardElement"
        Me.Size = New System.Drawing.Size(288, 129)
        Me.PnlLinie.ResumeLayout(False)
        Me.pnlHinweise.ResumeLayout(False)
        Me.pnlHinweise.PerformLayout()
        Me.pnlMassnahme.ResumeLayout(False)
        CType(Me.pbMassnahme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGefährdung.ResumeLayout(False)
        CType(Me.pbGefährdung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTitel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblDatum As Label
    Friend WithEvents lblUnternehmen As GrowLabel
    Friend WithEvents lblLink As LinkLabel
    Friend WithEvents PnlTitel As AllevanPanel
    Friend WithEvents PnlLinie As AllevanPanel
    Friend WithEvents LblLinie As Label
    Friend WithEvents AllevanStandard1 As Themes.ALLEVANStandard
    Friend WithEvents rtfGefaehrdung As AllevanRichTextGrowLabel
    Friend WithEvents rtfMassnahme As AllevanRichTextGrowLabel
    Friend WithEvents pbGefährdung As PictureBox
    Friend WithEvents pbMassnahme As PictureBox
    Friend WithEvents lblHinweise As GrowLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents LzsLesezeichen As AllevanLesezeichenSymbol
    Friend WithEvents pnlGefährdung As AllevanPanel
    Friend WithEvents pnlMassnahme As AllevanPanel
    Friend WithEvents pnlHinweise As AllevanPanel
End Class
