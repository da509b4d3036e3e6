<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KatalogzeileErfassen
    Inherits GefBU_ALLEVAN.BasisForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KatalogzeileErfassen))
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.LblOrganisationseinheit = New System.Windows.Forms.Label()
        Me.LblArbeitsbedingungen = New System.Windows.Forms.Label()
        Me.LblTeilbereich = New System.Windows.Forms.Label()
        Me.TxtTeilbereich = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblGefaehrdung = New System.Windows.Forms.Label()
        Me.RtfGefaehrdung = New GefBU_ALLEVAN.AllevanRichTextbox()
        Me.PnlFelderLinks = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.TxtArbeitsbereich = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblArbeitsbereich = New System.Windows.Forms.Label()
        Me.TsFormatierungGefaehrdung = New System.Windows.Forms.ToolStrip()
        Me.BtnRtfGefaehrdungFormatierung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungFett = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungKursiv = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungUnterstrichen = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungTextfarbe = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungAufzaehlung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungNummerierung = New System.Windows.Forms.ToolStripButton()
        Me.TxtArbeitsbedingungen = New GefBU_ALLEVAN.AllevanTextbox()
        Me.PnlFelder = New GefBU_ALLEVAN.AllevanTableLayoutPanel(Me.components)
        Me.PnlFelderRechts = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlButtonleiste = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnSchließen = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnAbbrechen = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnSpeichern = New GefBU_ALLEVAN.AllevanButton()
        Me.TxtKommentar = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblKommentar = New System.Windows.Forms.Label()
        Me.TsFormatierungSchutzmassnahmen = New System.Windows.Forms.ToolStrip()
        Me.BtnRtfSchutzmassnahmenFormatierung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenFett = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenKursiv = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenUnterstrichen = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenTextfarbe = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenAufzaehlung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenNummerierung = New System.Windows.Forms.ToolStripButton()
        Me.RtfSchutzmassnahmen = New GefBU_ALLEVAN.AllevanRichTextbox()
        Me.LblSchutzmassnahmen = New System.Windows.Forms.Label()
        Me.TsFormatierungInfotexte = New System.Windows.Forms.ToolStrip()
        Me.BtnRtfInfotexteFormatierung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteFett = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteKursiv = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteUnterstrichen = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteTextfarbe = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteAufzaehlung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteNummerierung = New System.Windows.Forms.ToolStripButton()
        Me.RtfInfotexte = New GefBU_ALLEVAN.AllevanRichTextbox()
        Me.LblInfotexte = New System.Windows.Forms.Label()
        Me.StatusmeldungStrip = New System.Windows.Forms.StatusStrip()
        Me.Statusmeldung = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PnlFelderLinks.SuspendLayout()
        Me.TsFormatierungGefaehrdung.SuspendLayout()
        Me.PnlFelder.SuspendLayout()
        Me.PnlFelderRechts.SuspendLayout()
        Me.PnlButtonleiste.SuspendLayout()
        Me.TsFormatierungSchutzmassnahmen.SuspendLayout()
        Me.TsFormatierungInfotexte.SuspendLayout()
        Me.StatusmeldungStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUeberschrift.Location = New System.Drawing.Point(16, 6)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.Size = New System.Drawing.Size(467, 16)
        Me.LblUeberschrift.TabIndex = 0
        Me.LblUeberschrift.Text = "Details zur Gefährdungsbeurteilung ""Bildschirm- und Büroarbeit"""
        '
        'LblOrganisationseinheit
        '
        Me.LblOrganisationseinheit.AutoSize = True
        Me.LblOrganisationseinheit.Location = New System.Drawing.Point(16, 25)
        Me.LblOrganisationseinheit.Name = "LblOrganisationseinheit"
        Me.LblOrganisationseinheit.Size = New System.Drawing.Size(518, 16)
        Me.LblOrganisationseinheit.TabIndex = 1
        Me.LblOrganisationseinheit.Text = "Organisationseinheit: Muster Gmbh > Basiskataloge > Bildschirm- und Büroarbeit"
        '
        'LblArbeitsbedingungen
        '
        Me.LblArbeitsbedingungen.AutoSize = True
        Me.LblArbeitsbedingungen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblArbeitsbedingungen.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblArbeitsbedingungen.Location = New System.Drawing.Point(3, 87)
        Me.LblArbeitsbedingungen.Name = "LblArbeitsbedingungen"
        Me.LblArbeitsbedingungen.Size = New System.Drawing.Size(286, 16)
        Me.LblArbeitsbedingungen.TabIndex = 2
        Me.LblArbeitsbedingungen.Text = "Arbeitsumgebung / -mittel / -bedingung:"
        '
        'LblTeilbereich
        '
        Me.LblTeilbereich.AutoSize = True
        Me.LblTeilbereich.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblTeilbereich.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblTeilbereich.Location = New System.Drawing.Point(3, 165)
        Me.LblTeilbereich.Name = "LblTeilbereich"
        Me.LblTeilbereich.Size = New System.Drawing.Size(353, 16)
        Me.LblTeilbereich.TabIndex = 4
        Me.LblTeilbereich.Text = "Teilbereich / Betrachtungsgegenstand / Tätigkeit:"
        '
        'TxtTeilbereich
        '
        Me.TxtTeilbereich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTeilbereich.AutoScroll = True
        Me.TxtTeilbereich.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtTeilbereich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtTeilbereich.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtTeilbereich.Location = New System.Drawing.Point(4, 184)
        Me.TxtTeilbereich.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtTeilbereich.MaxLength = 32767
        Me.TxtTeilbereich.Multiline = True
        Me.TxtTeilbereich.Name = "TxtTeilbereich"
        Me.TxtTeilbereich.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtTeilbereich.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtTeilbereich.ReadOnly = False
        Me.TxtTeilbereich.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtTeilbereich.Size = New System.Drawing.Size(688, 37)
        Me.TxtTeilbereich.TabIndex = 5
        '
        'LblGefaehrdung
        '
        Me.LblGefaehrdung.AutoSize = True
        Me.LblGefaehrdung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblGefaehrdung.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblGefaehrdung.Location = New System.Drawing.Point(3, 233)
        Me.LblGefaehrdung.Name = "LblGefaehrdung"
        Me.LblGefaehrdung.Size = New System.Drawing.Size(179, 16)
        Me.LblGefaehrdung.TabIndex = 6
        Me.LblGefaehrdung.Text = "Gefährdung / Belastung:"
        '
        'RtfGefaehrdung
        '
        Me.RtfGefaehrdung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RtfGefaehrdung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfGefaehrdung.InnererRahmen = New System.Windows.Forms.Padding(3)
        Me.RtfGefaehrdung.Location = New System.Drawing.Point(4, 252)
        Me.RtfGefaehrdung.Margin = New System.Windows.Forms.Padding(0)
        Me.RtfGefaehrdung.Name = "RtfGefaehrdung"
        Me.RtfGefaehrdung.ReadOnly = False
        Me.RtfGefaehrdung.Size = New System.Drawing.Size(688, 372)
        Me.RtfGefaehrdung.TabIndex = 7
        '
        'PnlFelderLinks
        '
        Me.PnlFelderLinks.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlFelderLinks.Controls.Add(Me.TxtArbeitsbereich)
        Me.PnlFelderLinks.Controls.Add(Me.LblArbeitsbereich)
        Me.PnlFelderLinks.Controls.Add(Me.TsFormatierungGefaehrdung)
        Me.PnlFelderLinks.Controls.Add(Me.TxtArbeitsbedingungen)
        Me.PnlFelderLinks.Controls.Add(Me.LblArbeitsbedingungen)
        Me.PnlFelderLinks.Controls.Add(Me.LblTeilbereich)
        Me.PnlFelderLinks.Controls.Add(Me.TxtTeilbereich)
        Me.PnlFelderLinks.Controls.Add(Me.LblGefaehrdung)
        Me.PnlFelderLinks.Controls.Add(Me.RtfGefaehrdung)
        Me.PnlFelderLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlFelderLinks.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlFelderLinks.Location = New System.Drawing.Point(0, 0)
        Me.PnlFelderLinks.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlFelderLinks.MausradGesperrt = False
        Me.PnlFelderLinks.MinimumSize = New System.Drawing.Size(700, 625)
        Me.PnlFelderLinks.Name = "PnlFelderLinks"
        Me.PnlFelderLinks.Size = New System.Drawing.Size(700, 632)
        Me.PnlFelderLinks.TabIndex = 0
        '
        'TxtArbeitsbereich
        '
        Me.TxtArbeitsbereich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtArbeitsbereich.AutoScroll = True
        Me.TxtArbeitsbereich.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtArbeitsbereich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtArbeitsbereich.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtArbeitsbereich.Location = New System.Drawing.Point(4, 30)
        Me.TxtArbeitsbereich.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtArbeitsbereich.MaxLength = 32767
        Me.TxtArbeitsbereich.Multiline = True
        Me.TxtArbeitsbereich.Name = "TxtArbeitsbereich"
        Me.TxtArbeitsbereich.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtArbeitsbereich.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtArbeitsbereich.ReadOnly = False
        Me.TxtArbeitsbereich.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtArbeitsbereich.Size = New System.Drawing.Size(688, 40)
        Me.TxtArbeitsbereich.TabIndex = 1
        '
        'LblArbeitsbereich
        '
        Me.LblArbeitsbereich.AutoSize = True
        Me.LblArbeitsbereich.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblArbeitsbereich.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblArbeitsbereich.Location = New System.Drawing.Point(3, 11)
        Me.LblArbeitsbereich.Name = "LblArbeitsbereich"
        Me.LblArbeitsbereich.Size = New System.Drawing.Size(272, 16)
        Me.LblArbeitsbereich.TabIndex = 0
        Me.LblArbeitsbereich.Text = "Arbeitsbereich / Anwendungsbereich:"
        '
        'TsFormatierungGefaehrdung
        '
        Me.TsFormatierungGefaehrdung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TsFormatierungGefaehrdung.Dock = System.Windows.Forms.DockStyle.None
        Me.TsFormatierungGefaehrdung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnRtfGefaehrdungFormatierung, Me.BtnRtfGefaehrdungFett, Me.BtnRtfGefaehrdungKursiv, Me.BtnRtfGefaehrdungUnterstrichen, Me.BtnRtfGefaehrdungTextfarbe, Me.BtnRtfGefaehrdungAufzaehlung, Me.BtnRtfGefaehrdungNummerierung})
        Me.TsFormatierungGefaehrdung.Location = New System.Drawing.Point(560, 224)
        Me.TsFormatierungGefaehrdung.Name = "TsFormatierungGefaehrdung"
        Me.TsFormatierungGefaehrdung.Size = New System.Drawing.Size(132, 25)
        Me.TsFormatierungGefaehrdung.TabIndex = 8
        Me.TsFormatierungGefaehrdung.Text = "ToolStrip1"
        '
        'BtnRtfGefaehrdungFormatierung
        '
        Me.BtnRtfGefaehrdungFormatierung.AutoSize = False
        Me.BtnRtfGefaehrdungFormatierung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfGefaehrdungFormatierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfGefaehrdungFormatierung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungFormatierung.Image = CType(resources.GetObject("BtnRtfGefaehrdungFormatierung.Image"), System.Drawing.Image)
        Me.BtnRtfGefaehrdungFormatierung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfGefaehrdungFormatierung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfGefaehrdungFormatierung.Name = "BtnRtfGefaehrdungFormatierung"
        Me.BtnRtfGefaehrdungFormatierung.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfGefaehrdungFormatierung.Text = "Zeichen..."
        Me.BtnRtfGefaehrdungFormatierung.ToolTipText = "Markierten Text formatieren (Größe, Fett, Kursiv, Farbe, ...)"
        '
        'BtnRtfGefaehrdungFett
        '
        Me.BtnRtfGefaehrdungFett.AutoSize = False
        Me.BtnRtfGefaehrdungFett.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfGefaehrdungFett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfGefaehrdungFett.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungFett.Image = CType(resources.GetObject("BtnRtfGefaehrdungFett.Image"), System.Drawing.Image)
        Me.BtnRtfGefaehrdungFett.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfGefaehrdungFett.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfGefaehrdungFett.Name = "BtnRtfGefaehrdungFett"
        Me.BtnRtfGefaehrdungFett.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfGefaehrdungFett.Text = "Fett"
        Me.BtnRtfGefaehrdungFett.ToolTipText = "Fett"
        '
        'BtnRtfGefaehrdungKursiv
        '
        Me.BtnRtfGefaehrdungKursiv.AutoSize = False
        Me.BtnRtfGefaehrdungKursiv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfGefaehrdungKursiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfGefaehrdungKursiv.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungKursiv.Image = CType(resources.GetObject("BtnRtfGefaehrdungKursiv.Image"), System.Drawing.Image)
        Me.BtnRtfGefaehrdungKursiv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfGefaehrdungKursiv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfGefaehrdungKursiv.Name = "BtnRtfGefaehrdungKursiv"
        Me.BtnRtfGefaehrdungKursiv.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfGefaehrdungKursiv.Text = "Kursiv"
        Me.BtnRtfGefaehrdungKursiv.ToolTipText = "Kursiv"
        '
        'BtnRtfGefaehrdungUnterstrichen
        '
        Me.BtnRtfGefaehrdungUnterstrichen.AutoSize = False
        Me.BtnRtfGefaehrdungUnterstrichen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfGefaehrdungUnterstrichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfGefaehrdungUnterstrichen.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungUnterstrichen.Image = CType(resources.GetObject("BtnRtfGefaehrdungUnterstrichen.Image"), System.Drawing.Image)
        Me.BtnRtfGefaehrdungUnterstrichen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfGefaehrdungUnterstrichen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfGefaehrdungUnterstrichen.Name = "BtnRtfGefaehrdungUnterstrichen"
        Me.BtnRtfGefaehrdungUnterstrichen.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfGefaehrdungUnterstrichen.Text = "Unterstrichen"
        Me.BtnRtfGefaehrdungUnterstrichen.ToolTipText = "Unterstrichen"
        '
        'BtnRtfGefaehrdungTextfarbe
        '
        Me.BtnRtfGefaehrdungTextfarbe.AutoSize = False
        Me.BtnRtfGefaehrdungTextfarbe.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfGefaehrdungTextfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfGefaehrdungTextfarbe.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungTextfarbe.Image = CType(resources.GetObject("BtnRtfGefaehrdungTextfarbe.Image"), System.Drawing.Image)
        Me.BtnRtfGefaehrdungTextfarbe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfGefaehrdungTextfarbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfGefaehrdungTextfarbe.Name = "BtnRtfGefaehrdungTextfarbe"
        Me.BtnRtfGefaehrdungTextfarbe.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfGefaehrdungTextfarbe.Text = "Zeichen..."
        Me.BtnRtfGefaehrdungTextfarbe.ToolTipText = "Markierten Text Formatieren (Größe, Fett, Kursiv ...)"
        '
        'BtnRtfGefaehrdungAufzaehlung
        '
        Me.BtnRtfGefaehrdungAufzaehlung.AutoSize = False
        Me.BtnRtfGefaehrdungAufzaehlung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfGefaehrdungAufzaehlung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfGefaehrdungAufzaehlung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungAufzaehlung.Image = CType(resources.GetObject("BtnRtfGefaehrdungAufzaehlung.Image"), System.Drawing.Image)
        Me.BtnRtfGefaehrdungAufzaehlung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfGefaehrdungAufzaehlung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfGefaehrdungAufzaehlung.Name = "BtnRtfGefaehrdungAufzaehlung"
        Me.BtnRtfGefaehrdungAufzaehlung.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfGefaehrdungAufzaehlung.Text = "Aufzählung"
        Me.BtnRtfGefaehrdungAufzaehlung.ToolTipText = "Aufzählung"
        '
        'BtnRtfGefaehrdungNummerierung
        '
        Me.BtnRtfGefaehrdungNummerierung.AutoSize = False
        Me.BtnRtfGefaehrdungNummerierung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfGefaehrdungNummerierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfGefaehrdungNummerierung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungNummerierung.Image = CType(resources.GetObject("BtnRtfGefaehrdungNummerierung.Image"), System.Drawing.Image)
        Me.BtnRtfGefaehrdungNummerierung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfGefaehrdungNummerierung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfGefaehrdungNummerierung.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.BtnRtfGefaehrdungNummerierung.Name = "BtnRtfGefaehrdungNummerierung"
        Me.BtnRtfGefaehrdungNummerierung.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfGefaehrdungNummerierung.Text = "Numerierung"
        Me.BtnRtfGefaehrdungNummerierung.ToolTipText = "Aufzählung"
        Me.BtnRtfGefaehrdungNummerierung.Visible = False
        '
        'TxtArbeitsbedingungen
        '
        Me.TxtArbeitsbedingungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtArbeitsbedingungen.AutoScroll = True
        Me.TxtArbeitsbedingungen.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtArbeitsbedingungen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtArbeitsbedingungen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtArbeitsbedingungen.Location = New System.Drawing.Point(4, 106)
        Me.TxtArbeitsbedingungen.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtArbeitsbedingungen.MaxLength = 32767
        Me.TxtArbeitsbedingungen.Multiline = True
        Me.TxtArbeitsbedingungen.Name = "TxtArbeitsbedingungen"
        Me.TxtArbeitsbedingungen.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtArbeitsbedingungen.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtArbeitsbedingungen.ReadOnly = False
        Me.TxtArbeitsbedingungen.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtArbeitsbedingungen.Size = New System.Drawing.Size(688, 40)
        Me.TxtArbeitsbedingungen.TabIndex = 3
        '
        'PnlFelder
        '
        Me.PnlFelder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlFelder.AutoScroll = True
        Me.PnlFelder.AutoScrollMinSize = New System.Drawing.Size(1240, 625)
        Me.PnlFelder.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlFelder.ColumnCount = 2
        Me.PnlFelder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PnlFelder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PnlFelder.Controls.Add(Me.PnlFelderRechts, 1, 0)
        Me.PnlFelder.Controls.Add(Me.PnlFelderLinks, 0, 0)
        Me.PnlFelder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlFelder.Location = New System.Drawing.Point(12, 45)
        Me.PnlFelder.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlFelder.Name = "PnlFelder"
        Me.PnlFelder.RowCount = 1
        Me.PnlFelder.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PnlFelder.Size = New System.Drawing.Size(1240, 632)
        Me.PnlFelder.TabIndex = 32
        '
        'PnlFelderRechts
        '
        Me.PnlFelderRechts.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlFelderRechts.Controls.Add(Me.PnlButtonleiste)
        Me.PnlFelderRechts.Controls.Add(Me.TxtKommentar)
        Me.PnlFelderRechts.Controls.Add(Me.LblKommentar)
        Me.PnlFelderRechts.Controls.Add(Me.TsFormatierungSchutzmassnahmen)
        Me.PnlFelderRechts.Controls.Add(Me.RtfSchutzmassnahmen)
        Me.PnlFelderRechts.Controls.Add(Me.LblSchutzmassnahmen)
        Me.PnlFelderRechts.Controls.Add(Me.TsFormatierungInfotexte)
        Me.PnlFelderRechts.Controls.Add(Me.RtfInfotexte)
        Me.PnlFelderRechts.Controls.Add(Me.LblInfotexte)
        Me.PnlFelderRechts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlFelderRechts.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlFelderRechts.Location = New System.Drawing.Point(700, 0)
        Me.PnlFelderRechts.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlFelderRechts.MausradGesperrt = False
        Me.PnlFelderRechts.Name = "PnlFelderRechts"
        Me.PnlFelderRechts.Size = New System.Drawing.Size(540, 632)
        Me.PnlFelderRechts.TabIndex = 1
        '
        'PnlButtonleiste
        '
        Me.PnlButtonleiste.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlButtonleiste.Controls.Add(Me.BtnSchließen)
        Me.PnlButtonleiste.Controls.Add(Me.BtnAbbrechen)
        Me.PnlButtonleiste.Controls.Add(Me.BtnSpeichern)
        Me.PnlButtonleiste.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlButtonleiste.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlButtonleiste.Location = New System.Drawing.Point(0, 597)
        Me.PnlButtonleiste.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlButtonleiste.MausradGesperrt = False
        Me.PnlButtonleiste.Name = "PnlButtonleiste"
        Me.PnlButtonleiste.Size = New System.Drawing.Size(540, 35)
        Me.PnlButtonleiste.TabIndex = 21
        '
        'BtnSchließen
        '
        Me.BtnSchließen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSchließen.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnSchließen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSchließen.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnSchließen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSchließen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSchließen.Location = New System.Drawing.Point(433, 5)
        Me.BtnSchließen.Name = "BtnSchließen"
        Me.BtnSchließen.Size = New System.Drawing.Size(100, 27)
        Me.BtnSchließen.TabIndex = 4
        Me.BtnSchließen.Text = "Schließen"
        Me.BtnSchließen.UseVisualStyleBackColor = False
        '
        'BtnAbbrechen
        '
        Me.BtnAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAbbrechen.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnAbbrechen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAbbrechen.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAbbrechen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAbbrechen.Location = New System.Drawing.Point(222, 5)
        Me.BtnAbbrechen.Name = "BtnAbbrechen"
        Me.BtnAbbrechen.Size = New System.Drawing.Size(100, 27)
        Me.BtnAbbrechen.TabIndex = 2
        Me.BtnAbbrechen.Text = "Rückgängig"
        Me.BtnAbbrechen.UseVisualStyleBackColor = False
        '
        'BtnSpeichern
        '
        Me.BtnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSpeichern.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnSpeichern.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSpeichern.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnSpeichern.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSpeichern.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSpeichern.Location = New System.Drawing.Point(327, 5)
        Me.BtnSpeichern.Name = "BtnSpeichern"
        Me.BtnSpeichern.Size = New System.Drawing.Size(100, 27)
        Me.BtnSpeichern.TabIndex = 1
        Me.BtnSpeichern.Text = "Speichern"
        Me.BtnSpeichern.UseVisualStyleBackColor = False
        '
        'TxtKommentar
        '
        Me.TxtKommentar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtKommentar.AutoScroll = True
        Me.TxtKommentar.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtKommentar.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtKommentar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtKommentar.Location = New System.Drawing.Point(6, 449)
        Me.TxtKommentar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtKommentar.MaxLength = 32767
        Me.TxtKommentar.Multiline = True
        Me.TxtKommentar.Name = "TxtKommentar"
        Me.TxtKommentar.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtKommentar.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtKommentar.ReadOnly = False
        Me.TxtKommentar.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtKommentar.Size = New System.Drawing.Size(531, 139)
        Me.TxtKommentar.TabIndex = 7
        '
        'LblKommentar
        '
        Me.LblKommentar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblKommentar.AutoSize = True
        Me.LblKommentar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblKommentar.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblKommentar.Location = New System.Drawing.Point(5, 430)
        Me.LblKommentar.Name = "LblKommentar"
        Me.LblKommentar.Size = New System.Drawing.Size(264, 16)
        Me.LblKommentar.TabIndex = 6
        Me.LblKommentar.Text = "Redaktioneller Kommentar / Notizen:"
        '
        'TsFormatierungSchutzmassnahmen
        '
        Me.TsFormatierungSchutzmassnahmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TsFormatierungSchutzmassnahmen.Dock = System.Windows.Forms.DockStyle.None
        Me.TsFormatierungSchutzmassnahmen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnRtfSchutzmassnahmenFormatierung, Me.BtnRtfSchutzmassnahmenFett, Me.BtnRtfSchutzmassnahmenKursiv, Me.BtnRtfSchutzmassnahmenUnterstrichen, Me.BtnRtfSchutzmassnahmenTextfarbe, Me.BtnRtfSchutzmassnahmenAufzaehlung, Me.BtnRtfSchutzmassnahmenNummerierung})
        Me.TsFormatierungSchutzmassnahmen.Location = New System.Drawing.Point(408, 224)
        Me.TsFormatierungSchutzmassnahmen.Name = "TsFormatierungSchutzmassnahmen"
        Me.TsFormatierungSchutzmassnahmen.Size = New System.Drawing.Size(132, 25)
        Me.TsFormatierungSchutzmassnahmen.TabIndex = 5
        Me.TsFormatierungSchutzmassnahmen.Text = "ToolStrip1"
        '
        'BtnRtfSchutzmassnahmenFormatierung
        '
        Me.BtnRtfSchutzmassnahmenFormatierung.AutoSize = False
        Me.BtnRtfSchutzmassnahmenFormatierung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfSchutzmassnahmenFormatierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfSchutzmassnahmenFormatierung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenFormatierung.Image = CType(resources.GetObject("BtnRtfSchutzmassnahmenFormatierung.Image"), System.Drawing.Image)
        Me.BtnRtfSchutzmassnahmenFormatierung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfSchutzmassnahmenFormatierung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfSchutzmassnahmenFormatierung.Name = "BtnRtfSchutzmassnahmenFormatierung"
        Me.BtnRtfSchutzmassnahmenFormatierung.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfSchutzmassnahmenFormatierung.Text = "Zeichen..."
        Me.BtnRtfSchutzmassnahmenFormatierung.ToolTipText = "Markierten Text formatieren (Größe, Fett, Kursiv, Farbe, ...)"
        '
        'BtnRtfSchutzmassnahmenFett
        '
        Me.BtnRtfSchutzmassnahmenFett.AutoSize = False
        Me.BtnRtfSchutzmassnahmenFett.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfSchutzmassnahmenFett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfSchutzmassnahmenFett.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenFett.Image = CType(resources.GetObject("BtnRtfSchutzmassnahmenFett.Image"), System.Drawing.Image)
        Me.BtnRtfSchutzmassnahmenFett.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfSchutzmassnahmenFett.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfSchutzmassnahmenFett.Name = "BtnRtfSchutzmassnahmenFett"
        Me.BtnRtfSchutzmassnahmenFett.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfSchutzmassnahmenFett.Text = "Fett"
        Me.BtnRtfSchutzmassnahmenFett.ToolTipText = "Fett"
        '
        'BtnRtfSchutzmassnahmenKursiv
        '
        Me.BtnRtfSchutzmassnahmenKursiv.AutoSize = False
        Me.BtnRtfSchutzmassnahmenKursiv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfSchutzmassnahmenKursiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfSchutzmassnahmenKursiv.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenKursiv.Image = CType(resources.GetObject("BtnRtfSchutzmassnahmenKursiv.Image"), System.Drawing.Image)
        Me.BtnRtfSchutzmassnahmenKursiv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfSchutzmassnahmenKursiv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfSchutzmassnahmenKursiv.Name = "BtnRtfSchutzmassnahmenKursiv"
        Me.BtnRtfSchutzmassnahmenKursiv.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfSchutzmassnahmenKursiv.Text = "Kursiv"
        Me.BtnRtfSchutzmassnahmenKursiv.ToolTipText = "Kursiv"
        '
        'BtnRtfSchutzmassnahmenUnterstrichen
        '
        Me.BtnRtfSchutzmassnahmenUnterstrichen.AutoSize = False
        Me.BtnRtfSchutzmassnahmenUnterstrichen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfSchutzmassnahmenUnterstrichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfSchutzmassnahmenUnterstrichen.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenUnterstrichen.Image = CType(resources.GetObject("BtnRtfSchutzmassnahmenUnterstrichen.Image"), System.Drawing.Image)
        Me.BtnRtfSchutzmassnahmenUnterstrichen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfSchutzmassnahmenUnterstrichen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfSchutzmassnahmenUnterstrichen.Name = "BtnRtfSchutzmassnahmenUnterstrichen"
        Me.BtnRtfSchutzmassnahmenUnterstrichen.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfSchutzmassnahmenUnterstrichen.Text = "Unterstrichen"
        Me.BtnRtfSchutzmassnahmenUnterstrichen.ToolTipText = "Unterstrichen"
        '
        'BtnRtfSchutzmassnahmenTextfarbe
        '
        Me.BtnRtfSchutzmassnahmenTextfarbe.AutoSize = False
        Me.BtnRtfSchutzmassnahmenTextfarbe.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfSchutzmassnahmenTextfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfSchutzmassnahmenTextfarbe.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenTextfarbe.Image = CType(resources.GetObject("BtnRtfSchutzmassnahmenTextfarbe.Image"), System.Drawing.Image)
        Me.BtnRtfSchutzmassnahmenTextfarbe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfSchutzmassnahmenTextfarbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfSchutzmassnahmenTextfarbe.Name = "BtnRtfSchutzmassnahmenTextfarbe"
        Me.BtnRtfSchutzmassnahmenTextfarbe.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfSchutzmassnahmenTextfarbe.Text = "Zeichen..."
        Me.BtnRtfSchutzmassnahmenTextfarbe.ToolTipText = "Markierten Text Formatieren (Größe, Fett, Kursiv ...)"
        '
        'BtnRtfSchutzmassnahmenAufzaehlung
        '
        Me.BtnRtfSchutzmassnahmenAufzaehlung.AutoSize = False
        Me.BtnRtfSchutzmassnahmenAufzaehlung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfSchutzmassnahmenAufzaehlung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfSchutzmassnahmenAufzaehlung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenAufzaehlung.Image = CType(resources.GetObject("BtnRtfSchutzmassnahmenAufzaehlung.Image"), System.Drawing.Image)
        Me.BtnRtfSchutzmassnahmenAufzaehlung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfSchutzmassnahmenAufzaehlung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfSchutzmassnahmenAufzaehlung.Name = "BtnRtfSchutzmassnahmenAufzaehlung"
        Me.BtnRtfSchutzmassnahmenAufzaehlung.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfSchutzmassnahmenAufzaehlung.Text = "Aufzählung"
        Me.BtnRtfSchutzmassnahmenAufzaehlung.ToolTipText = "Aufzählung"
        '
        'BtnRtfSchutzmassnahmenNummerierung
        '
        Me.BtnRtfSchutzmassnahmenNummerierung.AutoSize = False
        Me.BtnRtfSchutzmassnahmenNummerierung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfSchutzmassnahmenNummerierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfSchutzmassnahmenNummerierung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenNummerierung.Image = CType(resources.GetObject("BtnRtfSchutzmassnahmenNummerierung.Image"), System.Drawing.Image)
        Me.BtnRtfSchutzmassnahmenNummerierung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfSchutzmassnahmenNummerierung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfSchutzmassnahmenNummerierung.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.BtnRtfSchutzmassnahmenNummerierung.Name = "BtnRtfSchutzmassnahmenNummerierung"
        Me.BtnRtfSchutzmassnahmenNummerierung.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfSchutzmassnahmenNummerierung.Text = "Numerierung"
        Me.BtnRtfSchutzmassnahmenNummerierung.ToolTipText = "Aufzählung"
        Me.BtnRtfSchutzmassnahmenNummerierung.Visible = False
        '
        'RtfSchutzmassnahmen
        '
        Me.RtfSchutzmassnahmen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RtfSchutzmassnahmen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfSchutzmassnahmen.InnererRahmen = New System.Windows.Forms.Padding(3)
        Me.RtfSchutzmassnahmen.Location = New System.Drawing.Point(5, 252)
        Me.RtfSchutzmassnahmen.Margin = New System.Windows.Forms.Padding(0)
        Me.RtfSchutzmassnahmen.Name = "RtfSchutzmassnahmen"
        Me.RtfSchutzmassnahmen.ReadOnly = False
        Me.RtfSchutzmassnahmen.Size = New System.Drawing.Size(535, 169)
        Me.RtfSchutzmassnahmen.TabIndex = 4
        '
        'LblSchutzmassnahmen
        '
        Me.LblSchutzmassnahmen.AutoSize = True
        Me.LblSchutzmassnahmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblSchutzmassnahmen.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblSchutzmassnahmen.Location = New System.Drawing.Point(5, 233)
        Me.LblSchutzmassnahmen.Name = "LblSchutzmassnahmen"
        Me.LblSchutzmassnahmen.Size = New System.Drawing.Size(143, 16)
        Me.LblSchutzmassnahmen.TabIndex = 3
        Me.LblSchutzmassnahmen.Text = "Schutzmaßnahmen:"
        '
        'TsFormatierungInfotexte
        '
        Me.TsFormatierungInfotexte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TsFormatierungInfotexte.Dock = System.Windows.Forms.DockStyle.None
        Me.TsFormatierungInfotexte.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnRtfInfotexteFormatierung, Me.BtnRtfInfotexteFett, Me.BtnRtfInfotexteKursiv, Me.BtnRtfInfotexteUnterstrichen, Me.BtnRtfInfotexteTextfarbe, Me.BtnRtfInfotexteAufzaehlung, Me.BtnRtfInfotexteNummerierung})
        Me.TsFormatierungInfotexte.Location = New System.Drawing.Point(408, 2)
        Me.TsFormatierungInfotexte.Name = "TsFormatierungInfotexte"
        Me.TsFormatierungInfotexte.Size = New System.Drawing.Size(132, 25)
        Me.TsFormatierungInfotexte.TabIndex = 2
        Me.TsFormatierungInfotexte.Text = "ToolStrip1"
        '
        'BtnRtfInfotexteFormatierung
        '
        Me.BtnRtfInfotexteFormatierung.AutoSize = False
        Me.BtnRtfInfotexteFormatierung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfInfotexteFormatierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfInfotexteFormatierung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteFormatierung.Image = CType(resources.GetObject("BtnRtfInfotexteFormatierung.Image"), System.Drawing.Image)
        Me.BtnRtfInfotexteFormatierung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfInfotexteFormatierung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfInfotexteFormatierung.Name = "BtnRtfInfotexteFormatierung"
        Me.BtnRtfInfotexteFormatierung.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfInfotexteFormatierung.Text = "Zeichen..."
        Me.BtnRtfInfotexteFormatierung.ToolTipText = "Markierten Text formatieren (Größe, Fett, Kursiv, Farbe, ...)"
        '
        'BtnRtfInfotexteFett
        '
        Me.BtnRtfInfotexteFett.AutoSize = False
        Me.BtnRtfInfotexteFett.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfInfotexteFett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfInfotexteFett.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteFett.Image = CType(resources.GetObject("BtnRtfInfotexteFett.Image"), System.Drawing.Image)
        Me.BtnRtfInfotexteFett.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfInfotexteFett.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfInfotexteFett.Name = "BtnRtfInfotexteFett"
        Me.BtnRtfInfotexteFett.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfInfotexteFett.Text = "Fett"
        Me.BtnRtfInfotexteFett.ToolTipText = "Fett"
        '
        'BtnRtfInfotexteKursiv
        '
        Me.BtnRtfInfotexteKursiv.AutoSize = False
        Me.BtnRtfInfotexteKursiv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfInfotexteKursiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfInfotexteKursiv.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteKursiv.Image = CType(resources.GetObject("BtnRtfInfotexteKursiv.Image"), System.Drawing.Image)
        Me.BtnRtfInfotexteKursiv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfInfotexteKursiv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfInfotexteKursiv.Name = "BtnRtfInfotexteKursiv"
        Me.BtnRtfInfotexteKursiv.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfInfotexteKursiv.Text = "Kursiv"
        Me.BtnRtfInfotexteKursiv.ToolTipText = "Kursiv"
        '
        'BtnRtfInfotexteUnterstrichen
        '
        Me.BtnRtfInfotexteUnterstrichen.AutoSize = False
        Me.BtnRtfInfotexteUnterstrichen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfInfotexteUnterstrichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfInfotexteUnterstrichen.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteUnterstrichen.Image = CType(resources.GetObject("BtnRtfInfotexteUnterstrichen.Image"), System.Drawing.Image)
        Me.BtnRtfInfotexteUnterstrichen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfInfotexteUnterstrichen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfInfotexteUnterstrichen.Name = "BtnRtfInfotexteUnterstrichen"
        Me.BtnRtfInfotexteUnterstrichen.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfInfotexteUnterstrichen.Text = "Unterstrichen"
        Me.BtnRtfInfotexteUnterstrichen.ToolTipText = "Unterstrichen"
        '
        'BtnRtfInfotexteTextfarbe
        '
        Me.BtnRtfInfotexteTextfarbe.AutoSize = False
        Me.BtnRtfInfotexteTextfarbe.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfInfotexteTextfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfInfotexteTextfarbe.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteTextfarbe.Image = CType(resources.GetObject("BtnRtfInfotexteTextfarbe.Image"), System.Drawing.Image)
        Me.BtnRtfInfotexteTextfarbe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfInfotexteTextfarbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfInfotexteTextfarbe.Name = "BtnRtfInfotexteTextfarbe"
        Me.BtnRtfInfotexteTextfarbe.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfInfotexteTextfarbe.Text = "Zeichen..."
        Me.BtnRtfInfotexteTextfarbe.ToolTipText = "Markierten Text Formatieren (Größe, Fett, Kursiv ...)"
        '
        'BtnRtfInfotexteAufzaehlung
        '
        Me.BtnRtfInfotexteAufzaehlung.AutoSize = False
        Me.BtnRtfInfotexteAufzaehlung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfInfotexteAufzaehlung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfInfotexteAufzaehlung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteAufzaehlung.Image = CType(resources.GetObject("BtnRtfInfotexteAufzaehlung.Image"), System.Drawing.Image)
        Me.BtnRtfInfotexteAufzaehlung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfInfotexteAufzaehlung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfInfotexteAufzaehlung.Name = "BtnRtfInfotexteAufzaehlung"
        Me.BtnRtfInfotexteAufzaehlung.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfInfotexteAufzaehlung.Text = "Aufzählung"
        Me.BtnRtfInfotexteAufzaehlung.ToolTipText = "Aufzählung"
        '
        'BtnRtfInfotexteNummerierung
        '
        Me.BtnRtfInfotexteNummerierung.AutoSize = False
        Me.BtnRtfInfotexteNummerierung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnRtfInfotexteNummerierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnRtfInfotexteNummerierung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteNummerierung.Image = CType(resources.GetObject("BtnRtfInfotexteNummerierung.Image"), System.Drawing.Image)
        Me.BtnRtfInfotexteNummerierung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRtfInfotexteNummerierung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnRtfInfotexteNummerierung.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.BtnRtfInfotexteNummerierung.Name = "BtnRtfInfotexteNummerierung"
        Me.BtnRtfInfotexteNummerierung.Size = New System.Drawing.Size(20, 20)
        Me.BtnRtfInfotexteNummerierung.Text = "Numerierung"
        Me.BtnRtfInfotexteNummerierung.ToolTipText = "Aufzählung"
        Me.BtnRtfInfotexteNummerierung.Visible = False
        '
        'RtfInfotexte
        '
        Me.RtfInfotexte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RtfInfotexte.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfInfotexte.InnererRahmen = New System.Windows.Forms.Padding(3)
        Me.RtfInfotexte.Location = New System.Drawing.Point(5, 30)
        Me.RtfInfotexte.Margin = New System.Windows.Forms.Padding(0)
        Me.RtfInfotexte.Name = "RtfInfotexte"
        Me.RtfInfotexte.ReadOnly = False
        Me.RtfInfotexte.Size = New System.Drawing.Size(535, 191)
        Me.RtfInfotexte.TabIndex = 1
        '
        'LblInfotexte
        '
        Me.LblInfotexte.AutoSize = True
        Me.LblInfotexte.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfotexte.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblInfotexte.Location = New System.Drawing.Point(5, 11)
        Me.LblInfotexte.Name = "LblInfotexte"
        Me.LblInfotexte.Size = New System.Drawing.Size(350, 16)
        Me.LblInfotexte.TabIndex = 0
        Me.LblInfotexte.Text = "Zusatzinformationen / Anmerkungen / Hyperlinks:"
        '
        'StatusmeldungStrip
        '
        Me.StatusmeldungStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Statusmeldung})
        Me.StatusmeldungStrip.Location = New System.Drawing.Point(0, 689)
        Me.StatusmeldungStrip.Name = "StatusmeldungStrip"
        Me.StatusmeldungStrip.Size = New System.Drawing.Size(1264, 22)
        Me.StatusmeldungStrip.TabIndex = 34
        Me.StatusmeldungStrip.Text = "StatusStrip1"
        '
        'Statusmeldung
        '
        Me.Statusmeldung.Name = "Statusmeldung"
        Me.Statusmeldung.Size = New System.Drawing.Size(179, 17)
        Me.Statusmeldung.Text = "Der Datensatz wurde gespeichert"
        '
        'KatalogzeileErfassen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1264, 711)
        Me.Controls.Add(Me.StatusmeldungStrip)
        Me.Controls.Add(Me.PnlFelder)
        Me.Controls.Add(Me.LblOrganisationseinheit)
        Me.Controls.Add(Me.LblUeberschrift)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1280, 750)
        Me.Name = "KatalogzeileErfassen"
        Me.ShowInTaskbar = False
        Me.Text = "Zeile bearbeiten"
        Me.PnlFelderLinks.ResumeLayout(False)
        Me.PnlFelderLinks.PerformLayout()
        Me.TsFormatierungGefaehrdung.ResumeLayout(False)
        Me.TsFormatierungGefaehrdung.PerformLayout()
        Me.PnlFelder.ResumeLayout(False)
        Me.PnlFelderRechts.ResumeLayout(False)
        Me.PnlFelderRechts.PerformLayout()
        Me.PnlButtonleiste.ResumeLayout(False)
        Me.TsFormatierungSchutzmassnahmen.ResumeLayout(False)
        Me.TsFormatierungSchutzmassnahmen.PerformLayout()
        Me.TsFormatierungInfotexte.ResumeLayout(False)
        Me.TsFormatierungInfotexte.PerformLayout()
        Me.StatusmeldungStrip.ResumeLayout(False)
        Me.StatusmeldungStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents LblOrganisationseinheit As Label
    Friend WithEvents LblArbeitsbedingungen As Label
    Friend WithEvents LblTeilbereich As Label
    Friend WithEvents TxtTeilbereich As AllevanTextbox
    Friend WithEvents LblGefaehrdung As Label
    Friend WithEvents RtfGefaehrdung As AllevanRichTextbox
    Friend WithEvents PnlFelderLinks As AllevanPanel
    Friend WithEvents PnlFelder As AllevanTableLayoutPanel
    Friend WithEvents TsFormatierungGefaehrdung As ToolStrip
    Friend WithEvents BtnRtfGefaehrdungFormatierung As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungFett As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungKursiv As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungUnterstrichen As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungAufzaehlung As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungNummerierung As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungTextfarbe As ToolStripButton
    Friend WithEvents TxtArbeitsbedingungen As AllevanTextbox
    Friend WithEvents TxtArbeitsbereich As AllevanTextbox
    Friend WithEvents LblArbeitsbereich As Label
    Friend WithEvents PnlFelderRechts As AllevanPanel
    Friend WithEvents TsFormatierungInfotexte As ToolStrip
    Friend WithEvents BtnRtfInfotexteFormatierung As ToolStripButton
    Friend WithEvents BtnRtfInfotexteFett As ToolStripButton
    Friend WithEvents BtnRtfInfotexteKursiv As ToolStripButton
    Friend WithEvents BtnRtfInfotexteUnterstrichen As ToolStripButton
    Friend WithEvents BtnRtfInfotexteTextfarbe As ToolStripButton
    Friend WithEvents BtnRtfInfotexteAufzaehlung As ToolStripButton
    Friend WithEvents BtnRtfInfotexteNummerierung As ToolStripButton
    Friend WithEvents TsFormatierungSchutzmassnahmen As ToolStrip
    Friend WithEvents BtnRtfSchutzmassnahmenFormatierung As ToolStripButton
    Friend WithEvents BtnRtfSchutzmassnahmenFett As ToolStripButton
    Friend WithEvents BtnRtfSchutzmassnahmenKursiv As ToolStripButton
    Friend WithEvents BtnRtfSchutzmassnahmenUnterstrichen As ToolStripButton
    Friend WithEvents BtnRtfSchutzmassnahmenTextfarbe As ToolStripButton
    Friend WithEvents BtnRtfSchutzmassnahmenAufzaehlung As ToolStripButton
    Friend WithEvents BtnRtfSchutzmassnahmenNummerierung As ToolStripButton
    Friend WithEvents LblInfotexte As Label
    Friend WithEvents RtfSchutzmassnahmen As AllevanRichTextbox
    Friend WithEvents RtfInfotexte As AllevanRichTextbox
    Friend WithEvents LblSchutzmassnahmen As Label
    Friend WithEvents TxtKommentar As AllevanTextbox
    Friend WithEvents LblKommentar As Label
    Friend WithEvents PnlButtonleiste As AllevanPanel
    Friend WithEvents BtnSchließen As AllevanButton
    Friend WithEvents BtnAbbrechen As AllevanButton
    Friend WithEvents BtnSpeichern As AllevanButton
    Friend WithEvents StatusmeldungStrip As StatusStrip
    Friend WithEvents Statusmeldung As ToolStripStatusLabel
End Class
