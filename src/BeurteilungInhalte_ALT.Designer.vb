<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BeurteilungInhalte_ALT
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
        Me.TlpKopf = New AllevanTableLayoutPanel(Me.components)
        Me.PnlVerborgeneZeilen = New AllevanPanel(Me.components)
        Me.RbnZeilenauswahlWahl = New AllevanRadioButton()
        Me.RbnZeilenauswahlAlle = New AllevanRadioButton()
        Me.Lbl_Header_Zeilenauswahl = New System.Windows.Forms.Label()
        Me.PnlInhalt = New AllevanPanel(Me.components)
        Me.PnlInhaltScrollbarXauto = New AllevanPanel(Me.components)
        Me.TlpInhalt = New AllevanTableLayoutPanel(Me.components)
        Me.ZeilenAktion = New GefBU_ALLEVAN.BeurteilungAktionControl()
        Me.PnlInhaltScrollbarYsbar = New AllevanPanel(Me.components)
        Me.PnlKopf = New AllevanPanel(Me.components)
        Me.PnlKopfScrollbarXversteckt = New AllevanPanel(Me.components)
        Me.PnlKopfScrollbarYplatzhalter = New AllevanPanel(Me.components)
        Me.BtnLeerInfo = New AllevanButton()
        Me.TlpKopf.SuspendLayout()
        Me.PnlVerborgeneZeilen.SuspendLayout()
        Me.PnlInhalt.SuspendLayout()
        Me.PnlInhaltScrollbarXauto.SuspendLayout()
        Me.TlpInhalt.SuspendLayout()
        Me.PnlKopf.SuspendLayout()
        Me.PnlKopfScrollbarXversteckt.SuspendLayout()
        Me.SuspendLayout()
        '
        'TlpKopf
        '
        Me.TlpKopf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TlpKopf.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TlpKopf.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TlpKopf.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TlpKopf.ColumnCount = 2
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TlpKopf.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TlpKopf.Controls.Add(Me.PnlVerborgeneZeilen, 0, 0)
        Me.TlpKopf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TlpKopf.Location = New System.Drawing.Point(0, 0)
        Me.TlpKopf.Margin = New System.Windows.Forms.Padding(0)
        Me.TlpKopf.Name = "TlpKopf"
        Me.TlpKopf.RowCount = 1
        Me.TlpKopf.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TlpKopf.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 88.0!))
        Me.TlpKopf.Size = New System.Drawing.Size(1771, 89)
        Me.TlpKopf.TabIndex = 2
        '
        'PnlVerborgeneZeilen
        '
        Me.PnlVerborgeneZeilen.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PnlVerborgeneZeilen.Controls.Add(Me.RbnZeilenauswahlWahl)
        Me.PnlVerborgeneZeilen.Controls.Add(Me.RbnZeilenauswahlAlle)
        Me.PnlVerborgeneZeilen.Controls.Add(Me.Lbl_Header_Zeilenauswahl)
        Me.PnlVerborgeneZeilen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlVerborgeneZeilen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlVerborgeneZeilen.Location = New System.Drawing.Point(1, 1)
        Me.PnlVerborgeneZeilen.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlVerborgeneZeilen.MausradGesperrt = False
        Me.PnlVerborgeneZeilen.Name = "PnlVerborgeneZeilen"
        Me.PnlVerborgeneZeilen.Size = New System.Drawing.Size(61, 87)
        Me.PnlVerborgeneZeilen.TabIndex = 10
        '
        'RbnZeilenauswahlWahl
        '
        Me.RbnZeilenauswahlWahl.AutoSize = True
        Me.RbnZeilenauswahlWahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.RbnZeilenauswahlWahl.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbnZeilenauswahlWahl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnZeilenauswahlWahl.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.RbnZeilenauswahlWahl.Location = New System.Drawing.Point(0, 57)
        Me.RbnZeilenauswahlWahl.Name = "RbnZeilenauswahlWahl"
        Me.RbnZeilenauswahlWahl.Padding = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.RbnZeilenauswahlWahl.Size = New System.Drawing.Size(61, 21)
        Me.RbnZeilenauswahlWahl.TabIndex = 13
        Me.RbnZeilenauswahlWahl.TabStop = True
        Me.RbnZeilenauswahlWahl.Text = "Wahl"
        Me.RbnZeilenauswahlWahl.UseVisualStyleBackColor = False
        '
        'RbnZeilenauswahlAlle
        '
        Me.RbnZeilenauswahlAlle.AutoSize = True
        Me.RbnZeilenauswahlAlle.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.RbnZeilenauswahlAlle.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbnZeilenauswahlAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnZeilenauswahlAlle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbnZeilenauswahlAlle.Location = New System.Drawing.Point(0, 34)
        Me.RbnZeilenauswahlAlle.Name = "RbnZeilenauswahlAlle"
        Me.RbnZeilenauswahlAlle.Padding = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.RbnZeilenauswahlAlle.Size = New System.Drawing.Size(61, 23)
        Me.RbnZeilenauswahlAlle.TabIndex = 12
        Me.RbnZeilenauswahlAlle.TabStop = True
        Me.RbnZeilenauswahlAlle.Text = "Alle"
        Me.RbnZeilenauswahlAlle.UseVisualStyleBackColor = False
        '
        'Lbl_Header_Zeilenauswahl
        '
        Me.Lbl_Header_Zeilenauswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Lbl_Header_Zeilenauswahl.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Lbl_Header_Zeilenauswahl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Lbl_Header_Zeilenauswahl.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Header_Zeilenauswahl.Location = New System.Drawing.Point(0, 0)
        Me.Lbl_Header_Zeilenauswahl.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl_Header_Zeilenauswahl.Name = "Lbl_Header_Zeilenauswahl"
        Me.Lbl_Header_Zeilenauswahl.Size = New System.Drawing.Size(61, 34)
        Me.Lbl_Header_Zeilenauswahl.TabIndex = 11
        Me.Lbl_Header_Zeilenauswahl.Text = "Zeilen:"
        Me.Lbl_Header_Zeilenauswahl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'PnlInhalt
        '
        Me.PnlInhalt.AutoScroll = True
        Me.PnlInhalt.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInhalt.Controls.Add(Me.BtnLeerInfo)
        Me.PnlInhalt.Controls.Add(Me.PnlInhaltScrollbarXauto)
        Me.PnlInhalt.Controls.Add(Me.PnlInhaltScrollbarYsbar)
        Me.PnlInhalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlInhalt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInhalt.Location = New System.Drawing.Point(0, 87)
        Me.PnlInhalt.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlInhalt.MausradGesperrt = False
        Me.PnlInhalt.Name = "PnlInhalt"
        Me.PnlInhalt.Size = New System.Drawing.Size(1788, 528)
        Me.PnlInhalt.TabIndex = 23
        '
        'PnlInhaltScrollbarXauto
        '
        Me.PnlInhaltScrollbarXauto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlInhaltScrollbarXauto.AutoScroll = True
        Me.PnlInhaltScrollbarXauto.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInhaltScrollbarXauto.Controls.Add(Me.TlpInhalt)
        Me.PnlInhaltScrollbarXauto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInhaltScrollbarXauto.Location = New System.Drawing.Point(0, 0)
        Me.PnlInhaltScrollbarXauto.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlInhaltScrollbarXauto.MausradGesperrt = False
        Me.PnlInhaltScrollbarXauto.Name = "PnlInhaltScrollbarXauto"
        Me.PnlInhaltScrollbarXauto.Size = New System.Drawing.Size(1771, 528)
        Me.PnlInhaltScrollbarXauto.TabIndex = 14
        '
        'TlpInhalt
        '
        Me.TlpInhalt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TlpInhalt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TlpInhalt.BackColor = System.Drawing.Color.White
        Me.TlpInhalt.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TlpInhalt.ColumnCount = 2
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TlpInhalt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TlpInhalt.Controls.Add(Me.ZeilenAktion, 0, 0)
        Me.TlpInhalt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TlpInhalt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TlpInhalt.Location = New System.Drawing.Point(0, 0)
        Me.TlpInhalt.Margin = New System.Windows.Forms.Padding(0)
        Me.TlpInhalt.Name = "TlpInhalt"
        Me.TlpInhalt.RowCount = 1
        Me.TlpInhalt.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TlpInhalt.Size = New System.Drawing.Size(1771, 528)
        Me.TlpInhalt.TabIndex = 13
        '
        'ZeilenAktion
        '
        Me.ZeilenAktion.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ZeilenAktion.AusblendenEinblendenIstAusgeblendet = True
        Me.ZeilenAktion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZeilenAktion.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ZeilenAktion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ZeilenAktion.Location = New System.Drawing.Point(1, 1)
        Me.ZeilenAktion.Margin = New System.Windows.Forms.Padding(0)
        Me.ZeilenAktion.Name = "ZeilenAktion"
        Me.ZeilenAktion.Size = New System.Drawing.Size(61, 526)
        Me.ZeilenAktion.TabIndex = 100
        '
        'PnlInhaltScrollbarYsbar
        '
        Me.PnlInhaltScrollbarYsbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlInhaltScrollbarYsbar.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInhaltScrollbarYsbar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInhaltScrollbarYsbar.Location = New System.Drawing.Point(1771, 0)
        Me.PnlInhaltScrollbarYsbar.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlInhaltScrollbarYsbar.MausradGesperrt = False
        Me.PnlInhaltScrollbarYsbar.Name = "PnlInhaltScrollbarYsbar"
        Me.PnlInhaltScrollbarYsbar.Size = New System.Drawing.Size(17, 528)
        Me.PnlInhaltScrollbarYsbar.TabIndex = 15
        '
        'PnlKopf
        '
        Me.PnlKopf.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PnlKopf.Controls.Add(Me.PnlKopfScrollbarXversteckt)
        Me.PnlKopf.Controls.Add(Me.PnlKopfScrollbarYplatzhalter)
        Me.PnlKopf.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlKopf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlKopf.Location = New System.Drawing.Point(0, 0)
        Me.PnlKopf.MausradGesperrt = True
        Me.PnlKopf.Name = "PnlKopf"
        Me.PnlKopf.Size = New System.Drawing.Size(1788, 87)
        Me.PnlKopf.TabIndex = 1
        '
        'PnlKopfScrollbarXversteckt
        '
        Me.PnlKopfScrollbarXversteckt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlKopfScrollbarXversteckt.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PnlKopfScrollbarXversteckt.Controls.Add(Me.TlpKopf)
        Me.PnlKopfScrollbarXversteckt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlKopfScrollbarXversteckt.Location = New System.Drawing.Point(0, 0)
        Me.PnlKopfScrollbarXversteckt.MausradGesperrt = True
        Me.PnlKopfScrollbarXversteckt.Name = "PnlKopfScrollbarXversteckt"
        Me.PnlKopfScrollbarXversteckt.Size = New System.Drawing.Size(1771, 120)
        Me.PnlKopfScrollbarXversteckt.TabIndex = 3
        '
        'PnlKopfScrollbarYplatzhalter
        '
        Me.PnlKopfScrollbarYplatzhalter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlKopfScrollbarYplatzhalter.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlKopfScrollbarYplatzhalter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlKopfScrollbarYplatzhalter.Location = New System.Drawing.Point(1771, 0)
        Me.PnlKopfScrollbarYplatzhalter.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlKopfScrollbarYplatzhalter.MausradGesperrt = False
        Me.PnlKopfScrollbarYplatzhalter.Name = "PnlKopfScrollbarYplatzhalter"
        Me.PnlKopfScrollbarYplatzhalter.Size = New System.Drawing.Size(17, 120)
        Me.PnlKopfScrollbarYplatzhalter.TabIndex = 16
        '
        'BtnLeerInfo
        '
        Me.BtnLeerInfo.BackgroundImage = My.Resources.gluehbirne_weißblau
        Me.BtnLeerInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnLeerInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLeerInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLeerInfo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BtnLeerInfo.Location = New System.Drawing.Point(8, 11)
        Me.BtnLeerInfo.Name = "BtnLeerInfo"
        Me.BtnLeerInfo.Padding = New System.Windows.Forms.Padding(57, 0, 3, 0)
        Me.BtnLeerInfo.Size = New System.Drawing.Size(600, 100)
        Me.BtnLeerInfo.TabIndex = 16
        Me.BtnLeerInfo.Text = "Es sind noch keine Inhalte erfasst."
        Me.BtnLeerInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLeerInfo.UseVisualStyleBackColor = True
        '
        'BeurteilungInhalte_ALT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlInhalt)
        Me.Controls.Add(Me.PnlKopf)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "BeurteilungInhalteZeilen"
        Me.Size = New System.Drawing.Size(1788, 615)
        Me.TlpKopf.ResumeLayout(False)
        Me.PnlVerborgeneZeilen.ResumeLayout(False)
        Me.PnlVerborgeneZeilen.PerformLayout()
        Me.PnlInhalt.ResumeLayout(False)
        Me.PnlInhaltScrollbarXauto.ResumeLayout(False)
        Me.TlpInhalt.ResumeLayout(False)
        Me.PnlKopf.ResumeLayout(False)
        Me.PnlKopfScrollbarXversteckt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TlpKopf As AllevanTableLayoutPanel
    Public WithEvents PnlVerborgeneZeilen As AllevanPanel
    Friend WithEvents PnlInhalt As AllevanPanel
    Friend WithEvents PnlKopf As AllevanPanel
    Friend WithEvents Lbl_Header_Zeilenauswahl As Label
    Friend WithEvents PnlInhaltScrollbarYsbar As AllevanPanel
    Friend WithEvents PnlKopfScrollbarXversteckt As AllevanPanel
    Friend WithEvents PnlInhaltScrollbarXauto As AllevanPanel
    Friend WithEvents PnlKopfScrollbarYplatzhalter As AllevanPanel
    Friend WithEvents BtnLeerInfo As AllevanButton
    Friend WithEvents RbnZeilenauswahlWahl As AllevanRadioButton
    Friend WithEvents RbnZeilenauswahlAlle As AllevanRadioButton
    Friend WithEvents TlpInhalt As AllevanTableLayoutPanel
    Friend WithEvents ZeilenAktion As BeurteilungAktionControl
End Class
