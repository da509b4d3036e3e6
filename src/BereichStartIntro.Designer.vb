<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichStartIntro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BereichStartIntro))
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlInhalt = New System.Windows.Forms.Panel()
        Me.BtnSkip = New GefBU_ALLEVAN.AllevanMoshButton()
        Me.BtnFilm = New GefBU_ALLEVAN.AllevanMoshButton()
        Me.CkbSkip = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.Lbl_H1_Schnelleinstieg = New System.Windows.Forms.Label()
        Me.LblHinweis = New System.Windows.Forms.Label()
        Me.PnlKopf = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.Lbl_H1_Titel = New System.Windows.Forms.Label()
        Me.PbLogo = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblLinkSoGehts = New System.Windows.Forms.LinkLabel()
        Me.PnlBasis.SuspendLayout()
        Me.PnlInhalt.SuspendLayout()
        Me.PnlKopf.SuspendLayout()
        CType(Me.PbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.AutoScrollMinSize = New System.Drawing.Size(823, 482)
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.PnlInhalt)
        Me.PnlBasis.Controls.Add(Me.PnlKopf)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(823, 584)
        Me.PnlBasis.TabIndex = 5
        '
        'PnlInhalt
        '
        Me.PnlInhalt.AutoScroll = True
        Me.PnlInhalt.AutoScrollMinSize = New System.Drawing.Size(823, 288)
        Me.PnlInhalt.Controls.Add(Me.LblLinkSoGehts)
        Me.PnlInhalt.Controls.Add(Me.Label2)
        Me.PnlInhalt.Controls.Add(Me.Label1)
        Me.PnlInhalt.Controls.Add(Me.BtnSkip)
        Me.PnlInhalt.Controls.Add(Me.BtnFilm)
        Me.PnlInhalt.Controls.Add(Me.CkbSkip)
        Me.PnlInhalt.Controls.Add(Me.Lbl_H1_Schnelleinstieg)
        Me.PnlInhalt.Controls.Add(Me.LblHinweis)
        Me.PnlInhalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlInhalt.Location = New System.Drawing.Point(0, 194)
        Me.PnlInhalt.Name = "PnlInhalt"
        Me.PnlInhalt.Size = New System.Drawing.Size(823, 390)
        Me.PnlInhalt.TabIndex = 20
        '
        'BtnSkip
        '
        Me.BtnSkip.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.BtnSkip.BackgroundImage = My.Resources.Resources.software_start_180x180_grau
        Me.BtnSkip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnSkip.BackgroundImageMouseoverImage = My.Resources.Resources.software_start_180x180_weiss
        Me.BtnSkip.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSkip.FlatAppearance.BorderSize = 0
        Me.BtnSkip.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSkip.Location = New System.Drawing.Point(626, 62)
        Me.BtnSkip.Name = "BtnSkip"
        Me.BtnSkip.Size = New System.Drawing.Size(180, 180)
        Me.BtnSkip.TabIndex = 22
        Me.BtnSkip.Text = "Programm starten"
        Me.BtnSkip.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnSkip.UseVisualStyleBackColor = False
        '
        'BtnFilm
        '
        Me.BtnFilm.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.BtnFilm.BackgroundImage = My.Resources.Resources.film_start_180x180_grau
        Me.BtnFilm.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.BtnFilm.BackgroundImageMouseoverImage = My.Resources.Resources.film_start_180x180_weiss
        Me.BtnFilm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnFilm.FlatAppearance.BorderSize = 0
        Me.BtnFilm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFilm.Location = New System.Drawing.Point(421, 62)
        Me.BtnFilm.Name = "BtnFilm"
        Me.BtnFilm.Size = New System.Drawing.Size(180, 180)
        Me.BtnFilm.TabIndex = 21
        Me.BtnFilm.Text = vbCrLf & "Film starten"
        Me.BtnFilm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnFilm.UseVisualStyleBackColor = False
        '
        'CkbSkip
        '
        Me.CkbSkip.AutoSize = True
        Me.CkbSkip.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CkbSkip.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CkbSkip.Location = New System.Drawing.Point(104, 350)
        Me.CkbSkip.Name = "CkbSkip"
        Me.CkbSkip.Size = New System.Drawing.Size(318, 20)
        Me.CkbSkip.TabIndex = 20
        Me.CkbSkip.Text = "Diesen Hinweis beim Start nicht mehr anzeigen"
        Me.CkbSkip.UseVisualStyleBackColor = True
        '
        'Lbl_H1_Schnelleinstieg
        '
        Me.Lbl_H1_Schnelleinstieg.AutoSize = True
        Me.Lbl_H1_Schnelleinstieg.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.Lbl_H1_Schnelleinstieg.Location = New System.Drawing.Point(100, 23)
        Me.Lbl_H1_Schnelleinstieg.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl_H1_Schnelleinstieg.Name = "Lbl_H1_Schnelleinstieg"
        Me.Lbl_H1_Schnelleinstieg.Size = New System.Drawing.Size(138, 22)
        Me.Lbl_H1_Schnelleinstieg.TabIndex = 7
        Me.Lbl_H1_Schnelleinstieg.Text = "Schnelleinstieg"
        Me.Lbl_H1_Schnelleinstieg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHinweis
        '
        Me.LblHinweis.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblHinweis.Location = New System.Drawing.Point(100, 62)
        Me.LblHinweis.Margin = New System.Windows.Forms.Padding(0)
        Me.LblHinweis.Name = "LblHinweis"
        Me.LblHinweis.Size = New System.Drawing.Size(262, 181)
        Me.LblHinweis.TabIndex = 15
        Me.LblHinweis.Text = resources.GetString("LblHinweis.Text")
        '
        'PnlKopf
        '
        Me.PnlKopf.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlKopf.Controls.Add(Me.Lbl_H1_Titel)
        Me.PnlKopf.Controls.Add(Me.PbLogo)
        Me.PnlKopf.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlKopf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlKopf.Location = New System.Drawing.Point(0, 0)
        Me.PnlKopf.Margin = New System.Windows.Forms.Padding(5)
        Me.PnlKopf.MausradGesperrt = False
        Me.PnlKopf.Name = "PnlKopf"
        Me.PnlKopf.Size = New System.Drawing.Size(823, 194)
        Me.PnlKopf.TabIndex = 11
        '
        'Lbl_H1_Titel
        '
        Me.Lbl_H1_Titel.AutoSize = True
        Me.Lbl_H1_Titel.Font = New System.Drawing.Font("Arial", 26.0!)
        Me.Lbl_H1_Titel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.Lbl_H1_Titel.Location = New System.Drawing.Point(97, 138)
        Me.Lbl_H1_Titel.Name = "Lbl_H1_Titel"
        Me.Lbl_H1_Titel.Size = New System.Drawing.Size(680, 40)
        Me.Lbl_H1_Titel.TabIndex = 10
        Me.Lbl_H1_Titel.Text = "Dokumentation der Gefährdungsbeurteilung"
        '
        'PbLogo
        '
        Me.PbLogo.Image = My.Resources.Resources.GEDOKU_logo
        Me.PbLogo.Location = New System.Drawing.Point(104, 43)
        Me.PbLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.PbLogo.Name = "PbLogo"
        Me.PbLogo.Size = New System.Drawing.Size(202, 35)
        Me.PbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PbLogo.TabIndex = 9
        Me.PbLogo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.Label1.Location = New System.Drawing.Point(100, 245)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 22)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Schnelleinstieg"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label2.Location = New System.Drawing.Point(101, 267)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(455, 37)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Die ALLEVAN-Arbeitshilfe ""Gefährdungsbeurteilung - So geht's"" beschreibt die Grundlagen" & _
        " für die Erstellung von Gefährdungsbeurteilungen."
        '
        'LblLinkSoGehts
        '
        Me.LblLinkSoGehts.AutoSize = True
        Me.LblLinkSoGehts.LinkColor = Farbschema.DGUVBlau
        Me.LblLinkSoGehts.Location = New System.Drawing.Point(101, 304)
        Me.LblLinkSoGehts.Name = "LblLinkSoGehts"
        Me.LblLinkSoGehts.Size = New System.Drawing.Size(198, 16)
        Me.LblLinkSoGehts.TabIndex = 25
        Me.LblLinkSoGehts.TabStop = True
        Me.LblLinkSoGehts.Text = "ALLEVAN-Arbeitshilfe öffnen (PDF)"
        '
        'BereichStartIntro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.Name = "BereichStartIntro"
        Me.Size = New System.Drawing.Size(823, 584)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlInhalt.ResumeLayout(False)
        Me.PnlInhalt.PerformLayout()
        Me.PnlKopf.ResumeLayout(False)
        Me.PnlKopf.PerformLayout()
        CType(Me.PbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlBasis As GefBU_ALLEVAN.AllevanPanel
    Friend WithEvents PnlKopf As AllevanPanel
    Friend WithEvents Lbl_H1_Schnelleinstieg As Label
    Friend WithEvents PnlInhalt As Panel
    Friend WithEvents LblHinweis As Label
    Friend WithEvents PbLogo As PictureBox
    Friend WithEvents CkbSkip As AllevanCheckBox
    Friend WithEvents BtnFilm As AllevanMoshButton
    Friend WithEvents BtnSkip As AllevanMoshButton
    Friend WithEvents Lbl_H1_Titel As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LblLinkSoGehts As LinkLabel
End Class
