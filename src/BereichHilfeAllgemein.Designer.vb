<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichHilfeAllgemein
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BereichHilfeAllgemein))
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlImpressum = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblRealisierung1B = New System.Windows.Forms.Label()
        Me.LblHerausgeber1B = New System.Windows.Forms.Label()
        Me.LblRealisierung1 = New System.Windows.Forms.Label()
        Me.LblHerausgeber1 = New System.Windows.Forms.Label()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.Lbl_H1_Bedienung = New System.Windows.Forms.Label()
        Me.Lbl_H1_Inhalte = New System.Windows.Forms.Label()
        Me.Lbl_H1_Technik = New System.Windows.Forms.Label()
        Me.PnlInhalte = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblInhalte1C = New System.Windows.Forms.Label()
        Me.LblInhalte1B = New System.Windows.Forms.LinkLabel()
        Me.LblInhalte1A = New System.Windows.Forms.Label()
        Me.PnlBedienung = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblBedienungKurzinfoText = New System.Windows.Forms.Label()
        Me.LblBedienungSoGehtsLink = New System.Windows.Forms.LinkLabel()
        Me.LblBedienungSoGehtsText = New System.Windows.Forms.Label()
        Me.LblBedienungHandbuchLink = New System.Windows.Forms.LinkLabel()
        Me.LblBedienungHandbuchText = New System.Windows.Forms.Label()
        Me.LblBedienungVideoImportExportLink = New System.Windows.Forms.LinkLabel()
        Me.LblBedienungVideoDruckenLink = New System.Windows.Forms.LinkLabel()
        Me.LblBedienungVideoBeurteilungenLink = New System.Windows.Forms.LinkLabel()
        Me.LblBedienungVideoOrganisationsstrukturLink = New System.Windows.Forms.LinkLabel()
        Me.LblBedienungVideoUnternehmenLink = New System.Windows.Forms.LinkLabel()
        Me.LblBedienungVideoIntroLink = New System.Windows.Forms.LinkLabel()
        Me.LblBedienungVideoIntroText = New System.Windows.Forms.Label()
        Me.PnlTechnik = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblTechnik1C = New System.Windows.Forms.Label()
        Me.LblTechnik1B = New System.Windows.Forms.LinkLabel()
        Me.LblTechnik1A = New System.Windows.Forms.Label()
        Me.PnlSpacer = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlBasis.SuspendLayout()
        Me.PnlImpressum.SuspendLayout()
        Me.AllevanPanel1.SuspendLayout()
        Me.PnlInhalte.SuspendLayout()
        Me.PnlBedienung.SuspendLayout()
        Me.PnlTechnik.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.PnlImpressum)
        Me.PnlBasis.Controls.Add(Me.AllevanPanel1)
        Me.PnlBasis.Controls.Add(Me.PnlSpacer)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(890, 825)
        Me.PnlBasis.TabIndex = 0
        '
        'PnlImpressum
        '
        Me.PnlImpressum.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlImpressum.Controls.Add(Me.LblRealisierung1B)
        Me.PnlImpressum.Controls.Add(Me.LblHerausgeber1B)
        Me.PnlImpressum.Controls.Add(Me.LblRealisierung1)
        Me.PnlImpressum.Controls.Add(Me.LblHerausgeber1)
        Me.PnlImpressum.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlImpressum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlImpressum.Location = New System.Drawing.Point(0, 575)
        Me.PnlImpressum.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlImpressum.MausradGesperrt = False
        Me.PnlImpressum.Name = "PnlImpressum"
        Me.PnlImpressum.Size = New System.Drawing.Size(890, 250)
        Me.PnlImpressum.TabIndex = 13
        '
        'LblRealisierung1B
        '
        Me.LblRealisierung1B.AutoSize = True
        Me.LblRealisierung1B.Location = New System.Drawing.Point(238, 158)
        Me.LblRealisierung1B.Name = "LblRealisierung1B"
        Me.LblRealisierung1B.Size = New System.Drawing.Size(166, 80)
        Me.LblRealisierung1B.TabIndex = 3
        Me.LblRealisierung1B.Text = "Beispiel-Verlag GmbH" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Musterstraße 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "12345 Musterstadt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tel. 0123 4567-0"
        '
        'LblHerausgeber1B
        '
        Me.LblHerausgeber1B.AutoSize = True
        Me.LblHerausgeber1B.Location = New System.Drawing.Point(238, 20)
        Me.LblHerausgeber1B.Name = "LblHerausgeber1B"
        Me.LblHerausgeber1B.Size = New System.Drawing.Size(370, 112)
        Me.LblHerausgeber1B.TabIndex = 2
        Me.LblHerausgeber1B.Text = "Beispiel-Unfallkasse (ALLEVAN)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "gesetzliche Unfallversicherung" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bundesunmittelbare Kör" &
    "perschaft des öffentlichen Rechts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Beispielweg 2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "54321 " &
    "Beispielstadt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tel. 0987 6543-0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LblRealisierung1
        '
        Me.LblRealisierung1.AutoSize = True
        Me.LblRealisierung1.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.LblRealisierung1.Location = New System.Drawing.Point(10, 158)
        Me.LblRealisierung1.Name = "LblRealisierung1"
        Me.LblRealisierung1.Size = New System.Drawing.Size(216, 22)
        Me.LblRealisierung1.TabIndex = 1
        Me.LblRealisierung1.Text = "Technische Realisierung"
        '
        'LblHerausgeber1
        '
        Me.LblHerausgeber1.AutoSize = True
        Me.LblHerausgeber1.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.LblHerausgeber1.Location = New System.Drawing.Point(10, 20)
        Me.LblHerausgeber1.Name = "LblHerausgeber1"
        Me.LblHerausgeber1.Size = New System.Drawing.Size(181, 22)
        Me.LblHerausgeber1.TabIndex = 0
        Me.LblHerausgeber1.Text = "Herausgegeben von"
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.Controls.Add(Me.Lbl_H1_Bedienung)
        Me.AllevanPanel1.Controls.Add(Me.Lbl_H1_Inhalte)
        Me.AllevanPanel1.Controls.Add(Me.Lbl_H1_Technik)
        Me.AllevanPanel1.Controls.Add(Me.PnlInhalte)
        Me.AllevanPanel1.Controls.Add(Me.PnlBedienung)
        Me.AllevanPanel1.Controls.Add(Me.PnlTechnik)
        Me.AllevanPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Size = New System.Drawing.Size(890, 572)
        Me.AllevanPanel1.TabIndex = 5
        '
        'Lbl_H1_Bedienung
        '
        Me.Lbl_H1_Bedienung.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.Lbl_H1_Bedienung.Location = New System.Drawing.Point(10, 20)
        Me.Lbl_H1_Bedienung.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl_H1_Bedienung.Name = "Lbl_H1_Bedienung"
        Me.Lbl_H1_Bedienung.Size = New System.Drawing.Size(222, 37)
        Me.Lbl_H1_Bedienung.TabIndex = 12
        Me.Lbl_H1_Bedienung.Text = "Fragen zur Bedienung"
        '
        'Lbl_H1_Inhalte
        '
        Me.Lbl_H1_Inhalte.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.Lbl_H1_Inhalte.Location = New System.Drawing.Point(10, 381)
        Me.Lbl_H1_Inhalte.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl_H1_Inhalte.Name = "Lbl_H1_Inhalte"
        Me.Lbl_H1_Inhalte.Padding = New System.Windows.Forms.Padding(0, 5, 0, 10)
        Me.Lbl_H1_Inhalte.Size = New System.Drawing.Size(222, 37)
        Me.Lbl_H1_Inhalte.TabIndex = 6
        Me.Lbl_H1_Inhalte.Text = "Fragen zu den Inhalten"
        '
        'Lbl_H1_Technik
        '
        Me.Lbl_H1_Technik.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.Lbl_H1_Technik.Location = New System.Drawing.Point(10, 483)
        Me.Lbl_H1_Technik.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl_H1_Technik.Name = "Lbl_H1_Technik"
        Me.Lbl_H1_Technik.Padding = New System.Windows.Forms.Padding(0, 5, 0, 10)
        Me.Lbl_H1_Technik.Size = New System.Drawing.Size(222, 37)
        Me.Lbl_H1_Technik.TabIndex = 7
        Me.Lbl_H1_Technik.Text = "Fragen zur Technik"
        '
        'PnlInhalte
        '
        Me.PnlInhalte.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlInhalte.Controls.Add(Me.LblInhalte1C)
        Me.PnlInhalte.Controls.Add(Me.LblInhalte1B)
        Me.PnlInhalte.Controls.Add(Me.LblInhalte1A)
        Me.PnlInhalte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlInhalte.Location = New System.Drawing.Point(237, 381)
        Me.PnlInhalte.Margin = New System.Windows.Forms.Padding(5)
        Me.PnlInhalte.MausradGesperrt = False
        Me.PnlInhalte.Name = "PnlInhalte"
        Me.PnlInhalte.Size = New System.Drawing.Size(630, 91)
        Me.PnlInhalte.TabIndex = 14
        '
        'LblInhalte1C
        '
        Me.LblInhalte1C.Location = New System.Drawing.Point(3, 69)
        Me.LblInhalte1C.Margin = New System.Windows.Forms.Padding(0)
        Me.LblInhalte1C.Name = "LblInhalte1C"
        Me.LblInhalte1C.Size = New System.Drawing.Size(574, 17)
        Me.LblInhalte1C.TabIndex = 16
        Me.LblInhalte1C.Text = "Oder telefonisch an den ALLEVAN Kundendialog: 0987 6543-2940"
        '
        'LblInhalte1B
        '
        Me.LblInhalte1B.AutoSize = True
        Me.LblInhalte1B.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblInhalte1B.Location = New System.Drawing.Point(3, 37)
        Me.LblInhalte1B.Name = "LblInhalte1B"
        Me.LblInhalte1B.Size = New System.Drawing.Size(165, 16)
        Me.LblInhalte1B.TabIndex = 15
        Me.LblInhalte1B.TabStop = True
        Me.LblInhalte1B.Text = "support-gedoku@allevan.example"
        '
        'LblInhalte1A
        '
        Me.LblInhalte1A.Location = New System.Drawing.Point(3, 1)
        Me.LblInhalte1A.Margin = New System.Windows.Forms.Padding(0)
        Me.LblInhalte1A.Name = "LblInhalte1A"
        Me.LblInhalte1A.Size = New System.Drawing.Size(577, 37)
        Me.LblInhalte1A.TabIndex = 12
        Me.LblInhalte1A.Text = "Wenn Sie Fragen oder Anregungen zu den Inhalten der Software haben, richten Sie d" &
    "iese bitte per E-Mail an:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'PnlBedienung
        '
        Me.PnlBedienung.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBedienung.Controls.Add(Me.LblBedienungKurzinfoText)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungSoGehtsLink)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungSoGehtsText)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungHandbuchLink)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungHandbuchText)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungVideoImportExportLink)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungVideoDruckenLink)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungVideoBeurteilungenLink)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungVideoOrganisationsstrukturLink)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungVideoUnternehmenLink)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungVideoIntroLink)
        Me.PnlBedienung.Controls.Add(Me.LblBedienungVideoIntroText)
        Me.PnlBedienung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBedienung.Location = New System.Drawing.Point(237, 20)
        Me.PnlBedienung.Margin = New System.Windows.Forms.Padding(5)
        Me.PnlBedienung.MausradGesperrt = False
        Me.PnlBedienung.Name = "PnlBedienung"
        Me.PnlBedienung.Size = New System.Drawing.Size(630, 356)
        Me.PnlBedienung.TabIndex = 13
        '
        'LblBedienungKurzinfoText
        '
        Me.LblBedienungKurzinfoText.Location = New System.Drawing.Point(3, 296)
        Me.LblBedienungKurzinfoText.Margin = New System.Windows.Forms.Padding(0)
        Me.LblBedienungKurzinfoText.Name = "LblBedienungKurzinfoText"
        Me.LblBedienungKurzinfoText.Size = New System.Drawing.Size(614, 53)
        Me.LblBedienungKurzinfoText.TabIndex = 7
        Me.LblBedienungKurzinfoText.Text = resources.GetString("LblBedienungKurzinfoText.Text")
        '
        'LblBedienungSoGehtsLink
        '
        Me.LblBedienungSoGehtsLink.AutoSize = True
        Me.LblBedienungSoGehtsLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblBedienungSoGehtsLink.Location = New System.Drawing.Point(3, 264)
        Me.LblBedienungSoGehtsLink.Name = "LblBedienungSoGehtsLink"
        Me.LblBedienungSoGehtsLink.Size = New System.Drawing.Size(198, 16)
        Me.LblBedienungSoGehtsLink.TabIndex = 6
        Me.LblBedienungSoGehtsLink.TabStop = True
        Me.LblBedienungSoGehtsLink.Text = "ALLEVAN-Arbeitshilfe öffnen (PDF)"
        '
        'LblBedienungSoGehtsText
        '
        Me.LblBedienungSoGehtsText.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblBedienungSoGehtsText.Location = New System.Drawing.Point(3, 227)
        Me.LblBedienungSoGehtsText.Margin = New System.Windows.Forms.Padding(0)
        Me.LblBedienungSoGehtsText.Name = "LblBedienungSoGehtsText"
        Me.LblBedienungSoGehtsText.Size = New System.Drawing.Size(554, 37)
        Me.LblBedienungSoGehtsText.TabIndex = 5
        Me.LblBedienungSoGehtsText.Text = "Die ALLEVAN-Arbeitshilfe ""Gefährdungsbeurteilung - So geht's"" beschreibt die Grundlagen für die Erstellung von Gefährdungsbeurteilungen."
        '
        'LblBedienungHandbuchLink
        '
        Me.LblBedienungHandbuchLink.AutoSize = True
        Me.LblBedienungHandbuchLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblBedienungHandbuchLink.Location = New System.Drawing.Point(3, 191)
        Me.LblBedienungHandbuchLink.Name = "LblBedienungHandbuchLink"
        Me.LblBedienungHandbuchLink.Size = New System.Drawing.Size(150, 16)
        Me.LblBedienungHandbuchLink.TabIndex = 4
        Me.LblBedienungHandbuchLink.TabStop = True
        Me.LblBedienungHandbuchLink.Text = "Handbuch öffnen (pdf)"
        '
        'LblBedienungHandbuchText
        '
        Me.LblBedienungHandbuchText.Location = New System.Drawing.Point(3, 172)
        Me.LblBedienungHandbuchText.Margin = New System.Windows.Forms.Padding(0)
        Me.LblBedienungHandbuchText.Name = "LblBedienungHandbuchText"
        Me.LblBedienungHandbuchText.Size = New System.Drawing.Size(577, 20)
        Me.LblBedienungHandbuchText.TabIndex = 3
        Me.LblBedienungHandbuchText.Text = "Eine ausführliche Erklärung zur Bedienung finden Sie im Handbuch."
        '
        'LblBedienungVideoImportExportLink
        '
        Me.LblBedienungVideoImportExportLink.AutoSize = True
        Me.LblBedienungVideoImportExportLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblBedienungVideoImportExportLink.Location = New System.Drawing.Point(3, 141)
        Me.LblBedienungVideoImportExportLink.Name = "LblBedienungVideoImportExportLink"
        Me.LblBedienungVideoImportExportLink.Size = New System.Drawing.Size(145, 16)
        Me.LblBedienungVideoImportExportLink.TabIndex = 13
        Me.LblBedienungVideoImportExportLink.TabStop = True
        Me.LblBedienungVideoImportExportLink.Text = "Import/Export (öffnen)"
        '
        'LblBedienungVideoDruckenLink
        '
        Me.LblBedienungVideoDruckenLink.AutoSize = True
        Me.LblBedienungVideoDruckenLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblBedienungVideoDruckenLink.Location = New System.Drawing.Point(3, 117)
        Me.LblBedienungVideoDruckenLink.Name = "LblBedienungVideoDruckenLink"
        Me.LblBedienungVideoDruckenLink.Size = New System.Drawing.Size(137, 16)
        Me.LblBedienungVideoDruckenLink.TabIndex = 12
        Me.LblBedienungVideoDruckenLink.TabStop = True
        Me.LblBedienungVideoDruckenLink.Text = "Druckdialog (öffnen)"
        '
        'LblBedienungVideoBeurteilungenLink
        '
        Me.LblBedienungVideoBeurteilungenLink.AutoSize = True
        Me.LblBedienungVideoBeurteilungenLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblBedienungVideoBeurteilungenLink.Location = New System.Drawing.Point(3, 94)
        Me.LblBedienungVideoBeurteilungenLink.Name = "LblBedienungVideoBeurteilungenLink"
        Me.LblBedienungVideoBeurteilungenLink.Size = New System.Drawing.Size(150, 16)
        Me.LblBedienungVideoBeurteilungenLink.TabIndex = 11
        Me.LblBedienungVideoBeurteilungenLink.TabStop = True
        Me.LblBedienungVideoBeurteilungenLink.Text = "Beurteilungen (öffnen)"
        '
        'LblBedienungVideoOrganisationsstrukturLink
        '
        Me.LblBedienungVideoOrganisationsstrukturLink.AutoSize = True
        Me.LblBedienungVideoOrganisationsstrukturLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblBedienungVideoOrganisationsstrukturLink.Location = New System.Drawing.Point(3, 70)
        Me.LblBedienungVideoOrganisationsstrukturLink.Name = "LblBedienungVideoOrganisationsstrukturLink"
        Me.LblBedienungVideoOrganisationsstrukturLink.Size = New System.Drawing.Size(198, 16)
        Me.LblBedienungVideoOrganisationsstrukturLink.TabIndex = 10
        Me.LblBedienungVideoOrganisationsstrukturLink.TabStop = True
        Me.LblBedienungVideoOrganisationsstrukturLink.Text = "Organisationsstruktur (öffnen)"
        '
        'LblBedienungVideoUnternehmenLink
        '
        Me.LblBedienungVideoUnternehmenLink.AutoSize = True
        Me.LblBedienungVideoUnternehmenLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblBedienungVideoUnternehmenLink.Location = New System.Drawing.Point(3, 46)
        Me.LblBedienungVideoUnternehmenLink.Name = "LblBedienungVideoUnternehmenLink"
        Me.LblBedienungVideoUnternehmenLink.Size = New System.Drawing.Size(202, 16)
        Me.LblBedienungVideoUnternehmenLink.TabIndex = 9
        Me.LblBedienungVideoUnternehmenLink.TabStop = True
        Me.LblBedienungVideoUnternehmenLink.Text = "Unternehmen anlegen (öffnen)"
        '
        'LblBedienungVideoIntroLink
        '
        Me.LblBedienungVideoIntroLink.AutoSize = True
        Me.LblBedienungVideoIntroLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblBedienungVideoIntroLink.Location = New System.Drawing.Point(3, 23)
        Me.LblBedienungVideoIntroLink.Name = "LblBedienungVideoIntroLink"
        Me.LblBedienungVideoIntroLink.Size = New System.Drawing.Size(204, 16)
        Me.LblBedienungVideoIntroLink.TabIndex = 2
        Me.LblBedienungVideoIntroLink.TabStop = True
        Me.LblBedienungVideoIntroLink.Text = "Allgemeine Einführung (öffnen)"
        '
        'LblBedienungVideoIntroText
        '
        Me.LblBedienungVideoIntroText.Location = New System.Drawing.Point(3, 1)
        Me.LblBedienungVideoIntroText.Margin = New System.Windows.Forms.Padding(0)
        Me.LblBedienungVideoIntroText.Name = "LblBedienungVideoIntroText"
        Me.LblBedienungVideoIntroText.Size = New System.Drawing.Size(580, 32)
        Me.LblBedienungVideoIntroText.TabIndex = 1
        Me.LblBedienungVideoIntroText.Text = "... dieser Software werden in diesen Filmen erläutert:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'PnlTechnik
        '
        Me.PnlTechnik.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlTechnik.Controls.Add(Me.Label2)
        Me.PnlTechnik.Controls.Add(Me.Label1)
        Me.PnlTechnik.Controls.Add(Me.LblTechnik1C)
        Me.PnlTechnik.Controls.Add(Me.LblTechnik1B)
        Me.PnlTechnik.Controls.Add(Me.LblTechnik1A)
        Me.PnlTechnik.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlTechnik.Location = New System.Drawing.Point(237, 481)
        Me.PnlTechnik.Margin = New System.Windows.Forms.Padding(5)
        Me.PnlTechnik.MausradGesperrt = False
        Me.PnlTechnik.Name = "PnlTechnik"
        Me.PnlTechnik.Size = New System.Drawing.Size(630, 86)
        Me.PnlTechnik.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(69, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 16)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "0123 4567-17"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Telefon:"
        '
        'LblTechnik1C
        '
        Me.LblTechnik1C.Location = New System.Drawing.Point(3, 59)
        Me.LblTechnik1C.Margin = New System.Windows.Forms.Padding(0)
        Me.LblTechnik1C.Name = "LblTechnik1C"
        Me.LblTechnik1C.Size = New System.Drawing.Size(52, 16)
        Me.LblTechnik1C.TabIndex = 17
        Me.LblTechnik1C.Text = "E-Mail:"
        '
        'LblTechnik1B
        '
        Me.LblTechnik1B.AutoSize = True
        Me.LblTechnik1B.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblTechnik1B.Location = New System.Drawing.Point(69, 59)
        Me.LblTechnik1B.Name = "LblTechnik1B"
        Me.LblTechnik1B.Size = New System.Drawing.Size(157, 16)
        Me.LblTechnik1B.TabIndex = 15
        Me.LblTechnik1B.TabStop = True
        Me.LblTechnik1B.Text = "support@beispielverlag.example"
        '
        'LblTechnik1A
        '
        Me.LblTechnik1A.Location = New System.Drawing.Point(3, 2)
        Me.LblTechnik1A.Margin = New System.Windows.Forms.Padding(0)
        Me.LblTechnik1A.Name = "LblTechnik1A"
        Me.LblTechnik1A.Size = New System.Drawing.Size(574, 41)
        Me.LblTechnik1A.TabIndex = 12
        Me.LblTechnik1A.Text = "Wenn technische Probleme mit dem Programm auftauchen, wenden Sie sich bitte an de" &
    "n Beispiel-Verlag. ALLEVAN-Mitgliedsbetriebe erhalten kostenlosen technischen Suppo" &
    "rt. "
        '
        'PnlSpacer
        '
        Me.PnlSpacer.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.PnlSpacer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlSpacer.Location = New System.Drawing.Point(0, 395)
        Me.PnlSpacer.MausradGesperrt = False
        Me.PnlSpacer.Name = "PnlSpacer"
        Me.PnlSpacer.Size = New System.Drawing.Size(870, 2)
        Me.PnlSpacer.TabIndex = 14
        '
        'BereichHilfeAllgemein
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScroll = True
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BereichHilfeAllgemein"
        Me.Size = New System.Drawing.Size(890, 825)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlImpressum.ResumeLayout(false)
        Me.PnlImpressum.PerformLayout
        Me.AllevanPanel1.ResumeLayout(false)
        Me.PnlInhalte.ResumeLayout(false)
        Me.PnlInhalte.PerformLayout
        Me.PnlBedienung.ResumeLayout(false)
        Me.PnlBedienung.PerformLayout
        Me.PnlTechnik.ResumeLayout(false)
        Me.PnlTechnik.PerformLayout
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents Lbl_H1_Inhalte As Label
    Friend WithEvents Lbl_H1_Bedienung As Label
    Friend WithEvents PnlImpressum As AllevanPanel
    Friend WithEvents LblRealisierung1B As Label
    Friend WithEvents LblHerausgeber1B As Label
    Friend WithEvents LblRealisierung1 As Label
    Friend WithEvents LblHerausgeber1 As Label
    Friend WithEvents PnlSpacer As AllevanPanel
    Friend WithEvents Lbl_H1_Technik As Label
    Friend WithEvents AllevanPanel1 As AllevanPanel
    Friend WithEvents PnlInhalte As AllevanPanel
    Friend WithEvents LblInhalte1C As Label
    Friend WithEvents LblInhalte1B As LinkLabel
    Friend WithEvents LblInhalte1A As Label
    Friend WithEvents PnlBedienung As AllevanPanel
    Friend WithEvents LblBedienungKurzinfoText As Label
    Friend WithEvents LblBedienungHandbuchLink As LinkLabel
    Friend WithEvents LblBedienungHandbuchText As Label
    Friend WithEvents LblBedienungVideoIntroLink As LinkLabel
    Friend WithEvents LblBedienungVideoIntroText As Label
    Friend WithEvents PnlTechnik As AllevanPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LblTechnik1C As Label
    Friend WithEvents LblTechnik1B As LinkLabel
    Friend WithEvents LblTechnik1A As Label
    Friend WithEvents LblBedienungSoGehtsLink As LinkLabel
    Friend WithEvents LblBedienungSoGehtsText As Label
    Friend WithEvents LblBedienungVideoImportExportLink As LinkLabel
    Friend WithEvents LblBedienungVideoDruckenLink As LinkLabel
    Friend WithEvents LblBedienungVideoBeurteilungenLink As LinkLabel
    Friend WithEvents LblBedienungVideoOrganisationsstrukturLink As LinkLabel
    Friend WithEvents LblBedienungVideoUnternehmenLink As LinkLabel
End Class
