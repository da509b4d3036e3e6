Partial Class BeurteilungszeileErfassen_RTF
    Inherits BasisForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.LblOrganisationseinheit = New System.Windows.Forms.Label()
        Me.PnlLesezeichen = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnLesezeichenBearbeiten = New System.Windows.Forms.Button()
        Me.AllevanLesezeichenSymbolLetzteBearbeitung = New GefBU_ALLEVAN.AllevanLesezeichenSymbol()
        Me.AllevanLesezeichenSymbol3 = New GefBU_ALLEVAN.AllevanLesezeichenSymbol()
        Me.AllevanLesezeichenSymbol2 = New GefBU_ALLEVAN.AllevanLesezeichenSymbol()
        Me.AllevanLesezeichenSymbol1 = New GefBU_ALLEVAN.AllevanLesezeichenSymbol()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PnlFelder = New GefBU_ALLEVAN.AllevanTableLayoutPanel(Me.components)
        Me.PnlFelderLinks = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblArbeitsbereich = New System.Windows.Forms.Label()
        Me.TxtArbeitsbereich = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblArbeitsbedingungen = New System.Windows.Forms.Label()
        Me.TxtArbeitsumgebung = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblTeilbereich = New System.Windows.Forms.Label()
        Me.TxtTeilbereich = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblGefaehrdung = New System.Windows.Forms.Label()
        Me.BtnKiSucheGefaehrdung = New System.Windows.Forms.Button()
        Me.BtnKiChatGefaehrdung = New System.Windows.Forms.Button()
        Me.BtnRtfGefaehrdungToggle = New GefBU_ALLEVAN.AllevanButton()
        Me.TsFormatierungGefaehrdung = New System.Windows.Forms.ToolStrip()
        Me.BtnRtfGefaehrdungFormatierung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungFett = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungKursiv = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungUnterstrichen = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungTextfarbe = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungAufzaehlung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfGefaehrdungNummerierung = New System.Windows.Forms.ToolStripButton()
        Me.RtfGefaehrdung = New GefBU_ALLEVAN.AllevanRichTextbox()
        Me.LblRisiko = New System.Windows.Forms.Label()
        Me.RisikoFestlegen1 = New GefBU_ALLEVAN.BeurteilungszeileRisikoFestlegen()
        Me.PnlFelderRechts = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlBilderDokumente = New GefBU_ALLEVAN.AllevanTableLayoutPanel(Me.components)
        Me.LblSchutzmassnahmen = New System.Windows.Forms.Label()
        Me.BtnKiSucheSchutzmassnahmen = New System.Windows.Forms.Button()
        Me.BtnKiChatSchutzmassnahmen = New System.Windows.Forms.Button()
        Me.BtnRtfSchutzmassnahmenToggle = New GefBU_ALLEVAN.AllevanButton()
        Me.TsFormatierungSchutzmassnahmen = New System.Windows.Forms.ToolStrip()
        Me.BtnRtfSchutzmassnahmenFormatierung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenFett = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenKursiv = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenUnterstrichen = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenTextfarbe = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenAufzaehlung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfSchutzmassnahmenNummerierung = New System.Windows.Forms.ToolStripButton()
        Me.RtfSchutzmassnahmen = New GefBU_ALLEVAN.AllevanRichTextbox()
        Me.LblInfotexte = New System.Windows.Forms.Label()
        Me.BtnRtfInfotexteToggle = New GefBU_ALLEVAN.AllevanButton()
        Me.TsFormatierungInfotexte = New System.Windows.Forms.ToolStrip()
        Me.BtnRtfInfotexteFormatierung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteFett = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteKursiv = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteUnterstrichen = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteTextfarbe = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteAufzaehlung = New System.Windows.Forms.ToolStripButton()
        Me.BtnRtfInfotexteNummerierung = New System.Windows.Forms.ToolStripButton()
        Me.RtfInfotexte = New GefBU_ALLEVAN.AllevanRichTextbox()
        Me.GrpMa = New System.Windows.Forms.GroupBox()
        Me.GrpWi = New System.Windows.Forms.GroupBox()
        Me.GrpKommentar = New System.Windows.Forms.GroupBox()
        Me.GrpBilder = New System.Windows.Forms.GroupBox()
        Me.GrpDokumente = New System.Windows.Forms.GroupBox()
        Me.LbBilder = New System.Windows.Forms.ListBox()
        Me.BtnBilderNeu = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnBilderBearbeiten = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnBilderLoeschen = New GefBU_ALLEVAN.AllevanButton()
        Me.LbDokumente = New System.Windows.Forms.ListBox()
        Me.BtnDokumenteNeu = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnDokumenteBearbeiten = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnDokumenteLoeschen = New GefBU_ALLEVAN.AllevanButton()
        Me.LblMassnahmeWer = New System.Windows.Forms.Label()
        Me.CboMassnahmeWer = New GefBU_ALLEVAN.AllevanComboBox()
        Me.BtnVerantwortlicherNeu = New GefBU_ALLEVAN.AllevanButton()
        Me.LblMassnahmeBis = New System.Windows.Forms.Label()
        Me.DtpMassnahmeWann = New GefBU_ALLEVAN.AllevanDatePicker()
        Me.BtnMassnahmeMailTo = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnMassnahmeMailToKalender = New GefBU_ALLEVAN.AllevanButton()
        Me.LblMassnahmeWie = New System.Windows.Forms.Label()
        Me.RbnMassnahmeWieJa = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnMassnahmeWieNein = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.LblWirksamkeitWer = New System.Windows.Forms.Label()
        Me.CboWirksamkeitWer = New GefBU_ALLEVAN.AllevanComboBox()
        Me.BtnPrueferNeu = New GefBU_ALLEVAN.AllevanButton()
        Me.LblWirksamkeitBis = New System.Windows.Forms.Label()
        Me.DtpWirksamkeitWann = New GefBU_ALLEVAN.AllevanDatePicker()
        Me.BtnWirksamkeitskontrolleMailTo = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnWirksamkeitskontrolleMailToKalender = New GefBU_ALLEVAN.AllevanButton()
        Me.LblWirksamkeitWie = New System.Windows.Forms.Label()
        Me.RbnWirksamkeitWieJa = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnWirksamkeitWieNein = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnWirksamkeitWieGeplant = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.LblWirksamkeitWieRisiko = New System.Windows.Forms.Label()
        Me.TxtKommentar = New GefBU_ALLEVAN.AllevanTextbox()
        Me.PnlButtonleiste = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnDrucken = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnAbbrechen = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnSpeichern = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnSchließen = New GefBU_ALLEVAN.AllevanButton()
        Me.StatusmeldungStrip = New System.Windows.Forms.StatusStrip()
        Me.Statusmeldung = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PnlLesezeichen.SuspendLayout()
        Me.PnlFelder.SuspendLayout()
        Me.PnlFelderLinks.SuspendLayout()
        Me.TsFormatierungGefaehrdung.SuspendLayout()
        Me.PnlFelderRechts.SuspendLayout()
        Me.PnlBilderDokumente.SuspendLayout()
        Me.TsFormatierungSchutzmassnahmen.SuspendLayout()
        Me.TsFormatierungInfotexte.SuspendLayout()
        Me.GrpMa.SuspendLayout()
        Me.GrpWi.SuspendLayout()
        Me.GrpKommentar.SuspendLayout()
        Me.GrpBilder.SuspendLayout()
        Me.GrpDokumente.SuspendLayout()
        Me.PnlButtonleiste.SuspendLayout()
        Me.StatusmeldungStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblUeberschrift.Location = New System.Drawing.Point(16, 6)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.TabIndex = 0
        Me.LblUeberschrift.Text = "Details zur Gefährdungsbeurteilung"
        '
        'LblOrganisationseinheit
        '
        Me.LblOrganisationseinheit.AutoSize = True
        Me.LblOrganisationseinheit.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblOrganisationseinheit.Location = New System.Drawing.Point(16, 25)
        Me.LblOrganisationseinheit.Name = "LblOrganisationseinheit"
        Me.LblOrganisationseinheit.TabIndex = 1
        Me.LblOrganisationseinheit.Text = "Organisationseinheit:"
        '
        'PnlLesezeichen
        '
        Me.PnlLesezeichen.Controls.Add(Me.BtnLesezeichenBearbeiten)
        Me.PnlLesezeichen.Controls.Add(Me.AllevanLesezeichenSymbolLetzteBearbeitung)
        Me.PnlLesezeichen.Controls.Add(Me.AllevanLesezeichenSymbol3)
        Me.PnlLesezeichen.Controls.Add(Me.AllevanLesezeichenSymbol2)
        Me.PnlLesezeichen.Controls.Add(Me.AllevanLesezeichenSymbol1)
        Me.PnlLesezeichen.Controls.Add(Me.Label1)
        Me.PnlLesezeichen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlLesezeichen.Location = New System.Drawing.Point(952, 8)
        Me.PnlLesezeichen.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlLesezeichen.Name = "PnlLesezeichen"
        Me.PnlLesezeichen.Size = New System.Drawing.Size(300, 28)
        Me.PnlLesezeichen.TabIndex = 2
        '
        'BtnLesezeichenBearbeiten
        '
        Me.BtnLesezeichenBearbeiten.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLesezeichenBearbeiten.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnLesezeichenBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLesezeichenBearbeiten.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.BtnLesezeichenBearbeiten.Location = New System.Drawing.Point(170, 0)
        Me.BtnLesezeichenBearbeiten.Name = "BtnLesezeichenBearbeiten"
        Me.BtnLesezeichenBearbeiten.Size = New System.Drawing.Size(130, 28)
        Me.BtnLesezeichenBearbeiten.TabIndex = 0
        Me.BtnLesezeichenBearbeiten.Text = "Lesezeichen..."
        Me.BtnLesezeichenBearbeiten.UseVisualStyleBackColor = True
        '
        'AllevanLesezeichenSymbolLetzteBearbeitung
        '
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Dock = System.Windows.Forms.DockStyle.Left
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.MitNull = False
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.MitPunkt = False
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Name = "AllevanLesezeichenSymbolLetzteBearbeitung"
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Size = New System.Drawing.Size(10, 28)
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.TabIndex = 1
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.TabStop = False
        '
        'AllevanLesezeichenSymbol3
        '
        Me.AllevanLesezeichenSymbol3.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbol3.Dock = System.Windows.Forms.DockStyle.Left
        Me.AllevanLesezeichenSymbol3.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbol3.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbol3.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbol3.MitNull = False
        Me.AllevanLesezeichenSymbol3.MitPunkt = False
        Me.AllevanLesezeichenSymbol3.Name = "AllevanLesezeichenSymbol3"
        Me.AllevanLesezeichenSymbol3.Size = New System.Drawing.Size(10, 28)
        Me.AllevanLesezeichenSymbol3.TabIndex = 2
        Me.AllevanLesezeichenSymbol3.TabStop = False
        '
        'AllevanLesezeichenSymbol2
        '
        Me.AllevanLesezeichenSymbol2.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbol2.Dock = System.Windows.Forms.DockStyle.Left
        Me.AllevanLesezeichenSymbol2.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbol2.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbol2.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbol2.MitNull = False
        Me.AllevanLesezeichenSymbol2.MitPunkt = False
        Me.AllevanLesezeichenSymbol2.Name = "AllevanLesezeichenSymbol2"
        Me.AllevanLesezeichenSymbol2.Size = New System.Drawing.Size(10, 28)
        Me.AllevanLesezeichenSymbol2.TabIndex = 3
        Me.AllevanLesezeichenSymbol2.TabStop = False
        '
        'AllevanLesezeichenSymbol1
        '
        Me.AllevanLesezeichenSymbol1.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbol1.Dock = System.Windows.Forms.DockStyle.Left
        Me.AllevanLesezeichenSymbol1.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbol1.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbol1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbol1.MitNull = False
        Me.AllevanLesezeichenSymbol1.MitPunkt = False
        Me.AllevanLesezeichenSymbol1.Name = "AllevanLesezeichenSymbol1"
        Me.AllevanLesezeichenSymbol1.Size = New System.Drawing.Size(10, 28)
        Me.AllevanLesezeichenSymbol1.TabIndex = 4
        Me.AllevanLesezeichenSymbol1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 28)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Lesezeichen:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlFelder
        '
        Me.PnlFelder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlFelder.AutoScroll = True
        Me.PnlFelder.AutoScrollMinSize = New System.Drawing.Size(1240, 696)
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
        Me.PnlFelder.Size = New System.Drawing.Size(1240, 696)
        Me.PnlFelder.TabIndex = 3
        '
        'PnlFelderLinks
        '
        Me.PnlFelderLinks.Controls.Add(Me.LblArbeitsbereich)
        Me.PnlFelderLinks.Controls.Add(Me.TxtArbeitsbereich)
        Me.PnlFelderLinks.Controls.Add(Me.LblArbeitsbedingungen)
        Me.PnlFelderLinks.Controls.Add(Me.TxtArbeitsumgebung)
        Me.PnlFelderLinks.Controls.Add(Me.LblTeilbereich)
        Me.PnlFelderLinks.Controls.Add(Me.TxtTeilbereich)
        Me.PnlFelderLinks.Controls.Add(Me.LblGefaehrdung)
        Me.PnlFelderLinks.Controls.Add(Me.BtnKiSucheGefaehrdung)
        Me.PnlFelderLinks.Controls.Add(Me.BtnKiChatGefaehrdung)
        Me.PnlFelderLinks.Controls.Add(Me.BtnRtfGefaehrdungToggle)
        Me.PnlFelderLinks.Controls.Add(Me.TsFormatierungGefaehrdung)
        Me.PnlFelderLinks.Controls.Add(Me.RtfGefaehrdung)
        Me.PnlFelderLinks.Controls.Add(Me.LblRisiko)
        Me.PnlFelderLinks.Controls.Add(Me.RisikoFestlegen1)
        Me.PnlFelderLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlFelderLinks.Location = New System.Drawing.Point(0, 0)
        Me.PnlFelderLinks.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlFelderLinks.MausradGesperrt = False
        Me.PnlFelderLinks.MinimumSize = New System.Drawing.Size(700, 660)
        Me.PnlFelderLinks.Name = "PnlFelderLinks"
        Me.PnlFelderLinks.Size = New System.Drawing.Size(700, 696)
        Me.PnlFelderLinks.TabIndex = 0
        '
        'LblArbeitsbereich
        '
        Me.LblArbeitsbereich.AutoSize = True
        Me.LblArbeitsbereich.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblArbeitsbereich.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblArbeitsbereich.Location = New System.Drawing.Point(3, 11)
        Me.LblArbeitsbereich.Name = "LblArbeitsbereich"
        Me.LblArbeitsbereich.TabIndex = 0
        Me.LblArbeitsbereich.Text = "Arbeitsbereich / Anwendungsbereich:"
        '
        'TxtArbeitsbereich
        '
        Me.TxtArbeitsbereich.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtArbeitsbereich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtArbeitsbereich.Location = New System.Drawing.Point(4, 30)
        Me.TxtArbeitsbereich.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtArbeitsbereich.Multiline = True
        Me.TxtArbeitsbereich.Name = "TxtArbeitsbereich"
        Me.TxtArbeitsbereich.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtArbeitsbereich.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtArbeitsbereich.Size = New System.Drawing.Size(688, 35)
        Me.TxtArbeitsbereich.TabIndex = 1
        '
        'LblArbeitsbedingungen
        '
        Me.LblArbeitsbedingungen.AutoSize = True
        Me.LblArbeitsbedingungen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblArbeitsbedingungen.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblArbeitsbedingungen.Location = New System.Drawing.Point(3, 71)
        Me.LblArbeitsbedingungen.Name = "LblArbeitsbedingungen"
        Me.LblArbeitsbedingungen.TabIndex = 2
        Me.LblArbeitsbedingungen.Text = "Arbeitsumgebung / -mittel / -bedingung:"
        '
        'TxtArbeitsumgebung
        '
        Me.TxtArbeitsumgebung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtArbeitsumgebung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtArbeitsumgebung.Location = New System.Drawing.Point(4, 90)
        Me.TxtArbeitsumgebung.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtArbeitsumgebung.Multiline = True
        Me.TxtArbeitsumgebung.Name = "TxtArbeitsumgebung"
        Me.TxtArbeitsumgebung.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtArbeitsumgebung.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtArbeitsumgebung.Size = New System.Drawing.Size(688, 35)
        Me.TxtArbeitsumgebung.TabIndex = 3
        '
        'LblTeilbereich
        '
        Me.LblTeilbereich.AutoSize = True
        Me.LblTeilbereich.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblTeilbereich.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblTeilbereich.Location = New System.Drawing.Point(3, 131)
        Me.LblTeilbereich.Name = "LblTeilbereich"
        Me.LblTeilbereich.TabIndex = 4
        Me.LblTeilbereich.Text = "Teilbereich / Betrachtungsgegenstand / Tätigkeit:"
        '
        'TxtTeilbereich
        '
        Me.TxtTeilbereich.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTeilbereich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtTeilbereich.Location = New System.Drawing.Point(4, 150)
        Me.TxtTeilbereich.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtTeilbereich.Multiline = True
        Me.TxtTeilbereich.Name = "TxtTeilbereich"
        Me.TxtTeilbereich.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtTeilbereich.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtTeilbereich.Size = New System.Drawing.Size(688, 35)
        Me.TxtTeilbereich.TabIndex = 5
        '
        'LblGefaehrdung
        '
        Me.LblGefaehrdung.AutoSize = True
        Me.LblGefaehrdung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblGefaehrdung.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblGefaehrdung.Location = New System.Drawing.Point(3, 193)
        Me.LblGefaehrdung.Name = "LblGefaehrdung"
        Me.LblGefaehrdung.TabIndex = 6
        Me.LblGefaehrdung.Text = "Gefährdung / Belastung:"
        '
        'BtnKiSucheGefaehrdung
        '
        Me.BtnKiSucheGefaehrdung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKiSucheGefaehrdung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnKiSucheGefaehrdung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKiSucheGefaehrdung.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.BtnKiSucheGefaehrdung.Location = New System.Drawing.Point(190, 189)
        Me.BtnKiSucheGefaehrdung.Name = "BtnKiSucheGefaehrdung"
        Me.BtnKiSucheGefaehrdung.Size = New System.Drawing.Size(75, 22)
        Me.BtnKiSucheGefaehrdung.TabIndex = 7
        Me.BtnKiSucheGefaehrdung.Text = "KI-Suche"
        Me.BtnKiSucheGefaehrdung.UseVisualStyleBackColor = True
        '
        'BtnKiChatGefaehrdung
        '
        Me.BtnKiChatGefaehrdung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKiChatGefaehrdung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnKiChatGefaehrdung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKiChatGefaehrdung.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.BtnKiChatGefaehrdung.Location = New System.Drawing.Point(269, 189)
        Me.BtnKiChatGefaehrdung.Name = "BtnKiChatGefaehrdung"
        Me.BtnKiChatGefaehrdung.Size = New System.Drawing.Size(75, 22)
        Me.BtnKiChatGefaehrdung.TabIndex = 8
        Me.BtnKiChatGefaehrdung.Text = "KI-Chat"
        Me.BtnKiChatGefaehrdung.UseVisualStyleBackColor = True
        '
        'BtnRtfGefaehrdungToggle
        '
        Me.BtnRtfGefaehrdungToggle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRtfGefaehrdungToggle.Location = New System.Drawing.Point(512, 189)
        Me.BtnRtfGefaehrdungToggle.Name = "BtnRtfGefaehrdungToggle"
        Me.BtnRtfGefaehrdungToggle.Size = New System.Drawing.Size(24, 22)
        Me.BtnRtfGefaehrdungToggle.TabIndex = 9
        Me.BtnRtfGefaehrdungToggle.UseVisualStyleBackColor = False
        Me.BtnRtfGefaehrdungToggle.Visible = False
        '
        'TsFormatierungGefaehrdung
        '
        Me.TsFormatierungGefaehrdung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TsFormatierungGefaehrdung.Dock = System.Windows.Forms.DockStyle.None
        Me.TsFormatierungGefaehrdung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnRtfGefaehrdungFormatierung, Me.BtnRtfGefaehrdungFett, Me.BtnRtfGefaehrdungKursiv, Me.BtnRtfGefaehrdungUnterstrichen, Me.BtnRtfGefaehrdungTextfarbe, Me.BtnRtfGefaehrdungAufzaehlung, Me.BtnRtfGefaehrdungNummerierung})
        Me.TsFormatierungGefaehrdung.Location = New System.Drawing.Point(540, 186)
        Me.TsFormatierungGefaehrdung.Name = "TsFormatierungGefaehrdung"
        Me.TsFormatierungGefaehrdung.Size = New System.Drawing.Size(152, 25)
        Me.TsFormatierungGefaehrdung.TabIndex = 10
        Me.TsFormatierungGefaehrdung.Text = "ToolStrip1"
        '
        'BtnRtfGefaehrdungFormatierung
        '
        Me.BtnRtfGefaehrdungFormatierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfGefaehrdungFormatierung.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungFormatierung.Name = "BtnRtfGefaehrdungFormatierung"
        Me.BtnRtfGefaehrdungFormatierung.Text = "A..."
        Me.BtnRtfGefaehrdungFormatierung.ToolTipText = "Markierten Text formatieren (Größe, Fett, Kursiv, Farbe, ...)"
        '
        'BtnRtfGefaehrdungFett
        '
        Me.BtnRtfGefaehrdungFett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfGefaehrdungFett.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungFett.Name = "BtnRtfGefaehrdungFett"
        Me.BtnRtfGefaehrdungFett.Text = "F"
        Me.BtnRtfGefaehrdungFett.ToolTipText = "Fett"
        '
        'BtnRtfGefaehrdungKursiv
        '
        Me.BtnRtfGefaehrdungKursiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfGefaehrdungKursiv.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungKursiv.Name = "BtnRtfGefaehrdungKursiv"
        Me.BtnRtfGefaehrdungKursiv.Text = "K"
        Me.BtnRtfGefaehrdungKursiv.ToolTipText = "Kursiv"
        '
        'BtnRtfGefaehrdungUnterstrichen
        '
        Me.BtnRtfGefaehrdungUnterstrichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfGefaehrdungUnterstrichen.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungUnterstrichen.Name = "BtnRtfGefaehrdungUnterstrichen"
        Me.BtnRtfGefaehrdungUnterstrichen.Text = "U"
        Me.BtnRtfGefaehrdungUnterstrichen.ToolTipText = "Unterstrichen"
        '
        'BtnRtfGefaehrdungTextfarbe
        '
        Me.BtnRtfGefaehrdungTextfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfGefaehrdungTextfarbe.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungTextfarbe.Name = "BtnRtfGefaehrdungTextfarbe"
        Me.BtnRtfGefaehrdungTextfarbe.Text = "Farbe"
        Me.BtnRtfGefaehrdungTextfarbe.ToolTipText = "Textfarbe"
        '
        'BtnRtfGefaehrdungAufzaehlung
        '
        Me.BtnRtfGefaehrdungAufzaehlung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfGefaehrdungAufzaehlung.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungAufzaehlung.Name = "BtnRtfGefaehrdungAufzaehlung"
        Me.BtnRtfGefaehrdungAufzaehlung.Text = "•"
        Me.BtnRtfGefaehrdungAufzaehlung.ToolTipText = "Aufzählung"
        '
        'BtnRtfGefaehrdungNummerierung
        '
        Me.BtnRtfGefaehrdungNummerierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfGefaehrdungNummerierung.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfGefaehrdungNummerierung.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.BtnRtfGefaehrdungNummerierung.Name = "BtnRtfGefaehrdungNummerierung"
        Me.BtnRtfGefaehrdungNummerierung.Text = "1."
        Me.BtnRtfGefaehrdungNummerierung.ToolTipText = "Aufzählung"
        Me.BtnRtfGefaehrdungNummerierung.Visible = False
        '
        'RtfGefaehrdung
        '
        Me.RtfGefaehrdung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RtfGefaehrdung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfGefaehrdung.InnererRahmen = New System.Windows.Forms.Padding(3)
        Me.RtfGefaehrdung.Location = New System.Drawing.Point(4, 212)
        Me.RtfGefaehrdung.Margin = New System.Windows.Forms.Padding(0)
        Me.RtfGefaehrdung.Name = "RtfGefaehrdung"
        Me.RtfGefaehrdung.ReadOnly = False
        Me.RtfGefaehrdung.Size = New System.Drawing.Size(688, 218)
        Me.RtfGefaehrdung.TabIndex = 11
        '
        'LblRisiko
        '
        Me.LblRisiko.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblRisiko.AutoSize = True
        Me.LblRisiko.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblRisiko.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblRisiko.Location = New System.Drawing.Point(3, 437)
        Me.LblRisiko.Name = "LblRisiko"
        Me.LblRisiko.TabIndex = 12
        Me.LblRisiko.Text = "Risikobewertung:"
        '
        'RisikoFestlegen1
        '
        Me.RisikoFestlegen1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RisikoFestlegen1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RisikoFestlegen1.Location = New System.Drawing.Point(4, 456)
        Me.RisikoFestlegen1.Margin = New System.Windows.Forms.Padding(0)
        Me.RisikoFestlegen1.Name = "RisikoFestlegen1"
        Me.RisikoFestlegen1.Size = New System.Drawing.Size(688, 240)
        Me.RisikoFestlegen1.TabIndex = 13
        '
        'PnlFelderRechts
        '
        Me.PnlFelderRechts.Controls.Add(Me.PnlBilderDokumente)
        Me.PnlFelderRechts.Controls.Add(Me.LblSchutzmassnahmen)
        Me.PnlFelderRechts.Controls.Add(Me.BtnKiSucheSchutzmassnahmen)
        Me.PnlFelderRechts.Controls.Add(Me.BtnKiChatSchutzmassnahmen)
        Me.PnlFelderRechts.Controls.Add(Me.BtnRtfSchutzmassnahmenToggle)
        Me.PnlFelderRechts.Controls.Add(Me.TsFormatierungSchutzmassnahmen)
        Me.PnlFelderRechts.Controls.Add(Me.RtfSchutzmassnahmen)
        Me.PnlFelderRechts.Controls.Add(Me.LblInfotexte)
        Me.PnlFelderRechts.Controls.Add(Me.BtnRtfInfotexteToggle)
        Me.PnlFelderRechts.Controls.Add(Me.TsFormatierungInfotexte)
        Me.PnlFelderRechts.Controls.Add(Me.RtfInfotexte)
        Me.PnlFelderRechts.Controls.Add(Me.GrpMa)
        Me.PnlFelderRechts.Controls.Add(Me.GrpWi)
        Me.PnlFelderRechts.Controls.Add(Me.GrpKommentar)
        Me.PnlFelderRechts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlFelderRechts.Location = New System.Drawing.Point(700, 0)
        Me.PnlFelderRechts.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlFelderRechts.MausradGesperrt = False
        Me.PnlFelderRechts.Name = "PnlFelderRechts"
        Me.PnlFelderRechts.Size = New System.Drawing.Size(540, 696)
        Me.PnlFelderRechts.TabIndex = 1
        '
        'PnlBilderDokumente
        '
        Me.PnlBilderDokumente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlBilderDokumente.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBilderDokumente.ColumnCount = 2
        Me.PnlBilderDokumente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PnlBilderDokumente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PnlBilderDokumente.Controls.Add(Me.GrpBilder, 0, 0)
        Me.PnlBilderDokumente.Controls.Add(Me.GrpDokumente, 1, 0)
        Me.PnlBilderDokumente.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBilderDokumente.Location = New System.Drawing.Point(0, 0)
        Me.PnlBilderDokumente.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBilderDokumente.Name = "PnlBilderDokumente"
        Me.PnlBilderDokumente.RowCount = 1
        Me.PnlBilderDokumente.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PnlBilderDokumente.Size = New System.Drawing.Size(540, 125)
        Me.PnlBilderDokumente.TabIndex = 0
        '
        'LblSchutzmassnahmen
        '
        Me.LblSchutzmassnahmen.AutoSize = True
        Me.LblSchutzmassnahmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblSchutzmassnahmen.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblSchutzmassnahmen.Location = New System.Drawing.Point(5, 131)
        Me.LblSchutzmassnahmen.Name = "LblSchutzmassnahmen"
        Me.LblSchutzmassnahmen.TabIndex = 1
        Me.LblSchutzmassnahmen.Text = "Schutzmaßnahmen:"
        '
        'BtnKiSucheSchutzmassnahmen
        '
        Me.BtnKiSucheSchutzmassnahmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKiSucheSchutzmassnahmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnKiSucheSchutzmassnahmen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKiSucheSchutzmassnahmen.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.BtnKiSucheSchutzmassnahmen.Location = New System.Drawing.Point(155, 127)
        Me.BtnKiSucheSchutzmassnahmen.Name = "BtnKiSucheSchutzmassnahmen"
        Me.BtnKiSucheSchutzmassnahmen.Size = New System.Drawing.Size(75, 22)
        Me.BtnKiSucheSchutzmassnahmen.TabIndex = 2
        Me.BtnKiSucheSchutzmassnahmen.Text = "KI-Suche"
        Me.BtnKiSucheSchutzmassnahmen.UseVisualStyleBackColor = True
        '
        'BtnKiChatSchutzmassnahmen
        '
        Me.BtnKiChatSchutzmassnahmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKiChatSchutzmassnahmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnKiChatSchutzmassnahmen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKiChatSchutzmassnahmen.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.BtnKiChatSchutzmassnahmen.Location = New System.Drawing.Point(234, 127)
        Me.BtnKiChatSchutzmassnahmen.Name = "BtnKiChatSchutzmassnahmen"
        Me.BtnKiChatSchutzmassnahmen.Size = New System.Drawing.Size(75, 22)
        Me.BtnKiChatSchutzmassnahmen.TabIndex = 3
        Me.BtnKiChatSchutzmassnahmen.Text = "KI-Chat"
        Me.BtnKiChatSchutzmassnahmen.UseVisualStyleBackColor = True
        '
        'BtnRtfSchutzmassnahmenToggle
        '
        Me.BtnRtfSchutzmassnahmenToggle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRtfSchutzmassnahmenToggle.Location = New System.Drawing.Point(360, 127)
        Me.BtnRtfSchutzmassnahmenToggle.Name = "BtnRtfSchutzmassnahmenToggle"
        Me.BtnRtfSchutzmassnahmenToggle.Size = New System.Drawing.Size(24, 22)
        Me.BtnRtfSchutzmassnahmenToggle.TabIndex = 4
        Me.BtnRtfSchutzmassnahmenToggle.UseVisualStyleBackColor = False
        Me.BtnRtfSchutzmassnahmenToggle.Visible = False
        '
        'TsFormatierungSchutzmassnahmen
        '
        Me.TsFormatierungSchutzmassnahmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TsFormatierungSchutzmassnahmen.Dock = System.Windows.Forms.DockStyle.None
        Me.TsFormatierungSchutzmassnahmen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnRtfSchutzmassnahmenFormatierung, Me.BtnRtfSchutzmassnahmenFett, Me.BtnRtfSchutzmassnahmenKursiv, Me.BtnRtfSchutzmassnahmenUnterstrichen, Me.BtnRtfSchutzmassnahmenTextfarbe, Me.BtnRtfSchutzmassnahmenAufzaehlung, Me.BtnRtfSchutzmassnahmenNummerierung})
        Me.TsFormatierungSchutzmassnahmen.Location = New System.Drawing.Point(388, 124)
        Me.TsFormatierungSchutzmassnahmen.Name = "TsFormatierungSchutzmassnahmen"
        Me.TsFormatierungSchutzmassnahmen.Size = New System.Drawing.Size(152, 25)
        Me.TsFormatierungSchutzmassnahmen.TabIndex = 5
        Me.TsFormatierungSchutzmassnahmen.Text = "ToolStrip1"
        '
        'BtnRtfSchutzmassnahmenFormatierung
        '
        Me.BtnRtfSchutzmassnahmenFormatierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfSchutzmassnahmenFormatierung.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenFormatierung.Name = "BtnRtfSchutzmassnahmenFormatierung"
        Me.BtnRtfSchutzmassnahmenFormatierung.Text = "A..."
        Me.BtnRtfSchutzmassnahmenFormatierung.ToolTipText = "Markierten Text formatieren (Größe, Fett, Kursiv, Farbe, ...)"
        '
        'BtnRtfSchutzmassnahmenFett
        '
        Me.BtnRtfSchutzmassnahmenFett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfSchutzmassnahmenFett.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenFett.Name = "BtnRtfSchutzmassnahmenFett"
        Me.BtnRtfSchutzmassnahmenFett.Text = "F"
        Me.BtnRtfSchutzmassnahmenFett.ToolTipText = "Fett"
        '
        'BtnRtfSchutzmassnahmenKursiv
        '
        Me.BtnRtfSchutzmassnahmenKursiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfSchutzmassnahmenKursiv.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenKursiv.Name = "BtnRtfSchutzmassnahmenKursiv"
        Me.BtnRtfSchutzmassnahmenKursiv.Text = "K"
        Me.BtnRtfSchutzmassnahmenKursiv.ToolTipText = "Kursiv"
        '
        'BtnRtfSchutzmassnahmenUnterstrichen
        '
        Me.BtnRtfSchutzmassnahmenUnterstrichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfSchutzmassnahmenUnterstrichen.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenUnterstrichen.Name = "BtnRtfSchutzmassnahmenUnterstrichen"
        Me.BtnRtfSchutzmassnahmenUnterstrichen.Text = "U"
        Me.BtnRtfSchutzmassnahmenUnterstrichen.ToolTipText = "Unterstrichen"
        '
        'BtnRtfSchutzmassnahmenTextfarbe
        '
        Me.BtnRtfSchutzmassnahmenTextfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfSchutzmassnahmenTextfarbe.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenTextfarbe.Name = "BtnRtfSchutzmassnahmenTextfarbe"
        Me.BtnRtfSchutzmassnahmenTextfarbe.Text = "Farbe"
        Me.BtnRtfSchutzmassnahmenTextfarbe.ToolTipText = "Textfarbe"
        '
        'BtnRtfSchutzmassnahmenAufzaehlung
        '
        Me.BtnRtfSchutzmassnahmenAufzaehlung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfSchutzmassnahmenAufzaehlung.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenAufzaehlung.Name = "BtnRtfSchutzmassnahmenAufzaehlung"
        Me.BtnRtfSchutzmassnahmenAufzaehlung.Text = "•"
        Me.BtnRtfSchutzmassnahmenAufzaehlung.ToolTipText = "Aufzählung"
        '
        'BtnRtfSchutzmassnahmenNummerierung
        '
        Me.BtnRtfSchutzmassnahmenNummerierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfSchutzmassnahmenNummerierung.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfSchutzmassnahmenNummerierung.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.BtnRtfSchutzmassnahmenNummerierung.Name = "BtnRtfSchutzmassnahmenNummerierung"
        Me.BtnRtfSchutzmassnahmenNummerierung.Text = "1."
        Me.BtnRtfSchutzmassnahmenNummerierung.ToolTipText = "Aufzählung"
        Me.BtnRtfSchutzmassnahmenNummerierung.Visible = False
        '
        'RtfSchutzmassnahmen
        '
        Me.RtfSchutzmassnahmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RtfSchutzmassnahmen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfSchutzmassnahmen.InnererRahmen = New System.Windows.Forms.Padding(3)
        Me.RtfSchutzmassnahmen.Location = New System.Drawing.Point(5, 150)
        Me.RtfSchutzmassnahmen.Margin = New System.Windows.Forms.Padding(0)
        Me.RtfSchutzmassnahmen.Name = "RtfSchutzmassnahmen"
        Me.RtfSchutzmassnahmen.ReadOnly = False
        Me.RtfSchutzmassnahmen.Size = New System.Drawing.Size(535, 170)
        Me.RtfSchutzmassnahmen.TabIndex = 6
        '
        'LblInfotexte
        '
        Me.LblInfotexte.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblInfotexte.AutoSize = True
        Me.LblInfotexte.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfotexte.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblInfotexte.Location = New System.Drawing.Point(5, 326)
        Me.LblInfotexte.Name = "LblInfotexte"
        Me.LblInfotexte.TabIndex = 7
        Me.LblInfotexte.Text = "Zusatzinformationen / Anmerkungen / Hyperlinks:"
        '
        'BtnRtfInfotexteToggle
        '
        Me.BtnRtfInfotexteToggle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRtfInfotexteToggle.Location = New System.Drawing.Point(360, 320)
        Me.BtnRtfInfotexteToggle.Name = "BtnRtfInfotexteToggle"
        Me.BtnRtfInfotexteToggle.Size = New System.Drawing.Size(24, 22)
        Me.BtnRtfInfotexteToggle.TabIndex = 8
        Me.BtnRtfInfotexteToggle.UseVisualStyleBackColor = False
        Me.BtnRtfInfotexteToggle.Visible = False
        '
        'TsFormatierungInfotexte
        '
        Me.TsFormatierungInfotexte.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TsFormatierungInfotexte.Dock = System.Windows.Forms.DockStyle.None
        Me.TsFormatierungInfotexte.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnRtfInfotexteFormatierung, Me.BtnRtfInfotexteFett, Me.BtnRtfInfotexteKursiv, Me.BtnRtfInfotexteUnterstrichen, Me.BtnRtfInfotexteTextfarbe, Me.BtnRtfInfotexteAufzaehlung, Me.BtnRtfInfotexteNummerierung})
        Me.TsFormatierungInfotexte.Location = New System.Drawing.Point(388, 317)
        Me.TsFormatierungInfotexte.Name = "TsFormatierungInfotexte"
        Me.TsFormatierungInfotexte.Size = New System.Drawing.Size(152, 25)
        Me.TsFormatierungInfotexte.TabIndex = 9
        Me.TsFormatierungInfotexte.Text = "ToolStrip1"
        '
        'BtnRtfInfotexteFormatierung
        '
        Me.BtnRtfInfotexteFormatierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfInfotexteFormatierung.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteFormatierung.Name = "BtnRtfInfotexteFormatierung"
        Me.BtnRtfInfotexteFormatierung.Text = "A..."
        Me.BtnRtfInfotexteFormatierung.ToolTipText = "Markierten Text formatieren (Größe, Fett, Kursiv, Farbe, ...)"
        '
        'BtnRtfInfotexteFett
        '
        Me.BtnRtfInfotexteFett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfInfotexteFett.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteFett.Name = "BtnRtfInfotexteFett"
        Me.BtnRtfInfotexteFett.Text = "F"
        Me.BtnRtfInfotexteFett.ToolTipText = "Fett"
        '
        'BtnRtfInfotexteKursiv
        '
        Me.BtnRtfInfotexteKursiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfInfotexteKursiv.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteKursiv.Name = "BtnRtfInfotexteKursiv"
        Me.BtnRtfInfotexteKursiv.Text = "K"
        Me.BtnRtfInfotexteKursiv.ToolTipText = "Kursiv"
        '
        'BtnRtfInfotexteUnterstrichen
        '
        Me.BtnRtfInfotexteUnterstrichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfInfotexteUnterstrichen.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteUnterstrichen.Name = "BtnRtfInfotexteUnterstrichen"
        Me.BtnRtfInfotexteUnterstrichen.Text = "U"
        Me.BtnRtfInfotexteUnterstrichen.ToolTipText = "Unterstrichen"
        '
        'BtnRtfInfotexteTextfarbe
        '
        Me.BtnRtfInfotexteTextfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfInfotexteTextfarbe.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteTextfarbe.Name = "BtnRtfInfotexteTextfarbe"
        Me.BtnRtfInfotexteTextfarbe.Text = "Farbe"
        Me.BtnRtfInfotexteTextfarbe.ToolTipText = "Textfarbe"
        '
        'BtnRtfInfotexteAufzaehlung
        '
        Me.BtnRtfInfotexteAufzaehlung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfInfotexteAufzaehlung.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteAufzaehlung.Name = "BtnRtfInfotexteAufzaehlung"
        Me.BtnRtfInfotexteAufzaehlung.Text = "•"
        Me.BtnRtfInfotexteAufzaehlung.ToolTipText = "Aufzählung"
        '
        'BtnRtfInfotexteNummerierung
        '
        Me.BtnRtfInfotexteNummerierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnRtfInfotexteNummerierung.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRtfInfotexteNummerierung.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.BtnRtfInfotexteNummerierung.Name = "BtnRtfInfotexteNummerierung"
        Me.BtnRtfInfotexteNummerierung.Text = "1."
        Me.BtnRtfInfotexteNummerierung.ToolTipText = "Aufzählung"
        Me.BtnRtfInfotexteNummerierung.Visible = False
        '
        'RtfInfotexte
        '
        Me.RtfInfotexte.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RtfInfotexte.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RtfInfotexte.InnererRahmen = New System.Windows.Forms.Padding(3)
        Me.RtfInfotexte.Location = New System.Drawing.Point(5, 345)
        Me.RtfInfotexte.Margin = New System.Windows.Forms.Padding(0)
        Me.RtfInfotexte.Name = "RtfInfotexte"
        Me.RtfInfotexte.ReadOnly = False
        Me.RtfInfotexte.Size = New System.Drawing.Size(535, 100)
        Me.RtfInfotexte.TabIndex = 10
        '
        'GrpMa
        '
        Me.GrpMa.Controls.Add(Me.BtnMassnahmeMailToKalender)
        Me.GrpMa.Controls.Add(Me.BtnMassnahmeMailTo)
        Me.GrpMa.Controls.Add(Me.BtnVerantwortlicherNeu)
        Me.GrpMa.Controls.Add(Me.DtpMassnahmeWann)
        Me.GrpMa.Controls.Add(Me.LblMassnahmeWer)
        Me.GrpMa.Controls.Add(Me.LblMassnahmeBis)
        Me.GrpMa.Controls.Add(Me.CboMassnahmeWer)
        Me.GrpMa.Controls.Add(Me.LblMassnahmeWie)
        Me.GrpMa.Controls.Add(Me.RbnMassnahmeWieJa)
        Me.GrpMa.Controls.Add(Me.RbnMassnahmeWieNein)
        Me.GrpMa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpMa.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpMa.Location = New System.Drawing.Point(5, 451)
        Me.GrpMa.Name = "GrpMa"
        Me.GrpMa.Size = New System.Drawing.Size(535, 95)
        Me.GrpMa.TabIndex = 11
        Me.GrpMa.TabStop = False
        Me.GrpMa.Text = "Durchführung der Maßnahmen"
        '
        'GrpWi
        '
        Me.GrpWi.Controls.Add(Me.BtnWirksamkeitskontrolleMailToKalender)
        Me.GrpWi.Controls.Add(Me.BtnWirksamkeitskontrolleMailTo)
        Me.GrpWi.Controls.Add(Me.BtnPrueferNeu)
        Me.GrpWi.Controls.Add(Me.DtpWirksamkeitWann)
        Me.GrpWi.Controls.Add(Me.LblWirksamkeitWer)
        Me.GrpWi.Controls.Add(Me.LblWirksamkeitBis)
        Me.GrpWi.Controls.Add(Me.CboWirksamkeitWer)
        Me.GrpWi.Controls.Add(Me.LblWirksamkeitWie)
        Me.GrpWi.Controls.Add(Me.RbnWirksamkeitWieGeplant)
        Me.GrpWi.Controls.Add(Me.RbnWirksamkeitWieJa)
        Me.GrpWi.Controls.Add(Me.RbnWirksamkeitWieNein)
        Me.GrpWi.Controls.Add(Me.LblWirksamkeitWieRisiko)
        Me.GrpWi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpWi.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpWi.Location = New System.Drawing.Point(5, 550)
        Me.GrpWi.Name = "GrpWi"
        Me.GrpWi.Size = New System.Drawing.Size(535, 124)
        Me.GrpWi.TabIndex = 12
        Me.GrpWi.TabStop = False
        Me.GrpWi.Text = "Wirksamkeitskontrolle"
        '
        'GrpKommentar
        '
        Me.GrpKommentar.Controls.Add(Me.TxtKommentar)
        Me.GrpKommentar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpKommentar.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpKommentar.Location = New System.Drawing.Point(5, 451)
        Me.GrpKommentar.Name = "GrpKommentar"
        Me.GrpKommentar.Size = New System.Drawing.Size(535, 223)
        Me.GrpKommentar.TabIndex = 13
        Me.GrpKommentar.TabStop = False
        Me.GrpKommentar.Text = "Redaktioneller Kommentar / Notizen"
        Me.GrpKommentar.Visible = False
        '
        'GrpBilder
        '
        Me.GrpBilder.Controls.Add(Me.LbBilder)
        Me.GrpBilder.Controls.Add(Me.BtnBilderNeu)
        Me.GrpBilder.Controls.Add(Me.BtnBilderBearbeiten)
        Me.GrpBilder.Controls.Add(Me.BtnBilderLoeschen)
        Me.GrpBilder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrpBilder.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpBilder.Location = New System.Drawing.Point(3, 0)
        Me.GrpBilder.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.GrpBilder.Name = "GrpBilder"
        Me.GrpBilder.Size = New System.Drawing.Size(264, 125)
        Me.GrpBilder.TabIndex = 0
        Me.GrpBilder.TabStop = False
        Me.GrpBilder.Text = "Bilder"
        '
        'GrpDokumente
        '
        Me.GrpDokumente.Controls.Add(Me.LbDokumente)
        Me.GrpDokumente.Controls.Add(Me.BtnDokumenteNeu)
        Me.GrpDokumente.Controls.Add(Me.BtnDokumenteBearbeiten)
        Me.GrpDokumente.Controls.Add(Me.BtnDokumenteLoeschen)
        Me.GrpDokumente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrpDokumente.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpDokumente.Location = New System.Drawing.Point(273, 0)
        Me.GrpDokumente.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.GrpDokumente.Name = "GrpDokumente"
        Me.GrpDokumente.Size = New System.Drawing.Size(264, 125)
        Me.GrpDokumente.TabIndex = 1
        Me.GrpDokumente.TabStop = False
        Me.GrpDokumente.Text = "Dokumente"
        '
        'LbBilder
        '
        Me.LbBilder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LbBilder.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LbBilder.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.LbBilder.FormattingEnabled = True
        Me.LbBilder.IntegralHeight = False
        Me.LbBilder.ItemHeight = 16
        Me.LbBilder.Location = New System.Drawing.Point(6, 19)
        Me.LbBilder.Name = "LbBilder"
        Me.LbBilder.Size = New System.Drawing.Size(252, 70)
        Me.LbBilder.TabIndex = 0
        '
        'BtnBilderNeu
        '
        Me.BtnBilderNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnBilderNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBilderNeu.Location = New System.Drawing.Point(6, 93)
        Me.BtnBilderNeu.Name = "BtnBilderNeu"
        Me.BtnBilderNeu.Size = New System.Drawing.Size(80, 27)
        Me.BtnBilderNeu.TabIndex = 1
        Me.BtnBilderNeu.Text = "Neu"
        Me.BtnBilderNeu.UseVisualStyleBackColor = False
        Me.BtnBilderNeu.Font = New System.Drawing.Font("Arial", 9.0!)
        '
        'BtnBilderBearbeiten
        '
        Me.BtnBilderBearbeiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnBilderBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBilderBearbeiten.Location = New System.Drawing.Point(90, 93)
        Me.BtnBilderBearbeiten.Name = "BtnBilderBearbeiten"
        Me.BtnBilderBearbeiten.Size = New System.Drawing.Size(85, 27)
        Me.BtnBilderBearbeiten.TabIndex = 2
        Me.BtnBilderBearbeiten.Text = "Bearbeiten"
        Me.BtnBilderBearbeiten.UseVisualStyleBackColor = False
        Me.BtnBilderBearbeiten.Font = New System.Drawing.Font("Arial", 9.0!)
        '
        'BtnBilderLoeschen
        '
        Me.BtnBilderLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnBilderLoeschen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBilderLoeschen.Location = New System.Drawing.Point(179, 93)
        Me.BtnBilderLoeschen.Name = "BtnBilderLoeschen"
        Me.BtnBilderLoeschen.Size = New System.Drawing.Size(80, 27)
        Me.BtnBilderLoeschen.TabIndex = 3
        Me.BtnBilderLoeschen.Text = "Löschen"
        Me.BtnBilderLoeschen.UseVisualStyleBackColor = False
        Me.BtnBilderLoeschen.Font = New System.Drawing.Font("Arial", 9.0!)
        '
        'LbDokumente
        '
        Me.LbDokumente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LbDokumente.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LbDokumente.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.LbDokumente.FormattingEnabled = True
        Me.LbDokumente.IntegralHeight = False
        Me.LbDokumente.ItemHeight = 16
        Me.LbDokumente.Location = New System.Drawing.Point(6, 19)
        Me.LbDokumente.Name = "LbDokumente"
        Me.LbDokumente.Size = New System.Drawing.Size(252, 70)
        Me.LbDokumente.TabIndex = 0
        '
        'BtnDokumenteNeu
        '
        Me.BtnDokumenteNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDokumenteNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDokumenteNeu.Location = New System.Drawing.Point(6, 93)
        Me.BtnDokumenteNeu.Name = "BtnDokumenteNeu"
        Me.BtnDokumenteNeu.Size = New System.Drawing.Size(80, 27)
        Me.BtnDokumenteNeu.TabIndex = 1
        Me.BtnDokumenteNeu.Text = "Neu"
        Me.BtnDokumenteNeu.UseVisualStyleBackColor = False
        Me.BtnDokumenteNeu.Font = New System.Drawing.Font("Arial", 9.0!)
        '
        'BtnDokumenteBearbeiten
        '
        Me.BtnDokumenteBearbeiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDokumenteBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDokumenteBearbeiten.Location = New System.Drawing.Point(90, 93)
        Me.BtnDokumenteBearbeiten.Name = "BtnDokumenteBearbeiten"
        Me.BtnDokumenteBearbeiten.Size = New System.Drawing.Size(85, 27)
        Me.BtnDokumenteBearbeiten.TabIndex = 2
        Me.BtnDokumenteBearbeiten.Text = "Bearbeiten"
        Me.BtnDokumenteBearbeiten.UseVisualStyleBackColor = False
        Me.BtnDokumenteBearbeiten.Font = New System.Drawing.Font("Arial", 9.0!)
        '
        'BtnDokumenteLoeschen
        '
        Me.BtnDokumenteLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDokumenteLoeschen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDokumenteLoeschen.Location = New System.Drawing.Point(179, 93)
        Me.BtnDokumenteLoeschen.Name = "BtnDokumenteLoeschen"
        Me.BtnDokumenteLoeschen.Size = New System.Drawing.Size(80, 27)
        Me.BtnDokumenteLoeschen.TabIndex = 3
        Me.BtnDokumenteLoeschen.Text = "Löschen"
        Me.BtnDokumenteLoeschen.UseVisualStyleBackColor = False
        Me.BtnDokumenteLoeschen.Font = New System.Drawing.Font("Arial", 9.0!)
        '
        'LblMassnahmeWer
        '
        Me.LblMassnahmeWer.AutoSize = True
        Me.LblMassnahmeWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblMassnahmeWer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblMassnahmeWer.Location = New System.Drawing.Point(6, 27)
        Me.LblMassnahmeWer.Name = "LblMassnahmeWer"
        Me.LblMassnahmeWer.TabIndex = 0
        Me.LblMassnahmeWer.Text = "Verantwortlich:"
        Me.LblMassnahmeWer.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CboMassnahmeWer
        '
        Me.CboMassnahmeWer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboMassnahmeWer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMassnahmeWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboMassnahmeWer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMassnahmeWer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboMassnahmeWer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CboMassnahmeWer.FormattingEnabled = True
        Me.CboMassnahmeWer.Location = New System.Drawing.Point(113, 24)
        Me.CboMassnahmeWer.Name = "CboMassnahmeWer"
        Me.CboMassnahmeWer.Size = New System.Drawing.Size(220, 24)
        Me.CboMassnahmeWer.TabIndex = 1
        '
        'BtnVerantwortlicherNeu
        '
        Me.BtnVerantwortlicherNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnVerantwortlicherNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnVerantwortlicherNeu.Location = New System.Drawing.Point(337, 24)
        Me.BtnVerantwortlicherNeu.Name = "BtnVerantwortlicherNeu"
        Me.BtnVerantwortlicherNeu.Size = New System.Drawing.Size(24, 24)
        Me.BtnVerantwortlicherNeu.TabIndex = 2
        Me.BtnVerantwortlicherNeu.Text = "+"
        Me.BtnVerantwortlicherNeu.UseVisualStyleBackColor = False
        Me.BtnVerantwortlicherNeu.Font = New System.Drawing.Font("Arial", 10.0!)
        '
        'LblMassnahmeBis
        '
        Me.LblMassnahmeBis.AutoSize = True
        Me.LblMassnahmeBis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblMassnahmeBis.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblMassnahmeBis.Location = New System.Drawing.Point(75, 60)
        Me.LblMassnahmeBis.Name = "LblMassnahmeBis"
        Me.LblMassnahmeBis.TabIndex = 3
        Me.LblMassnahmeBis.Text = "Bis:"
        Me.LblMassnahmeBis.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DtpMassnahmeWann
        '
        Me.DtpMassnahmeWann.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpMassnahmeWann.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpMassnahmeWann.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DtpMassnahmeWann.Location = New System.Drawing.Point(113, 56)
        Me.DtpMassnahmeWann.Margin = New System.Windows.Forms.Padding(0)
        Me.DtpMassnahmeWann.Name = "DtpMassnahmeWann"
        Me.DtpMassnahmeWann.SelectedDate = Nothing
        Me.DtpMassnahmeWann.Size = New System.Drawing.Size(170, 25)
        Me.DtpMassnahmeWann.TabIndex = 4
        '
        'BtnMassnahmeMailTo
        '
        Me.BtnMassnahmeMailTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnMassnahmeMailTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMassnahmeMailTo.Location = New System.Drawing.Point(287, 56)
        Me.BtnMassnahmeMailTo.Name = "BtnMassnahmeMailTo"
        Me.BtnMassnahmeMailTo.Size = New System.Drawing.Size(34, 25)
        Me.BtnMassnahmeMailTo.TabIndex = 5
        Me.BtnMassnahmeMailTo.Text = "@"
        Me.BtnMassnahmeMailTo.UseVisualStyleBackColor = False
        Me.BtnMassnahmeMailTo.Font = New System.Drawing.Font("Arial", 10.0!)
        '
        'BtnMassnahmeMailToKalender
        '
        Me.BtnMassnahmeMailToKalender.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnMassnahmeMailToKalender.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMassnahmeMailToKalender.Location = New System.Drawing.Point(325, 56)
        Me.BtnMassnahmeMailToKalender.Name = "BtnMassnahmeMailToKalender"
        Me.BtnMassnahmeMailToKalender.Size = New System.Drawing.Size(36, 25)
        Me.BtnMassnahmeMailToKalender.TabIndex = 6
        Me.BtnMassnahmeMailToKalender.Text = "ics"
        Me.BtnMassnahmeMailToKalender.UseVisualStyleBackColor = False
        Me.BtnMassnahmeMailToKalender.Font = New System.Drawing.Font("Arial", 10.0!)
        '
        'LblMassnahmeWie
        '
        Me.LblMassnahmeWie.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblMassnahmeWie.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblMassnahmeWie.Location = New System.Drawing.Point(420, 20)
        Me.LblMassnahmeWie.Name = "LblMassnahmeWie"
        Me.LblMassnahmeWie.Size = New System.Drawing.Size(110, 39)
        Me.LblMassnahmeWie.TabIndex = 7
        Me.LblMassnahmeWie.Text = "Maßnahme durchgeführt?"
        '
        'RbnMassnahmeWieJa
        '
        Me.RbnMassnahmeWieJa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnMassnahmeWieJa.AutoSize = True
        Me.RbnMassnahmeWieJa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnMassnahmeWieJa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnMassnahmeWieJa.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnMassnahmeWieJa.Location = New System.Drawing.Point(422, 62)
        Me.RbnMassnahmeWieJa.Name = "RbnMassnahmeWieJa"
        Me.RbnMassnahmeWieJa.Size = New System.Drawing.Size(39, 20)
        Me.RbnMassnahmeWieJa.TabIndex = 8
        Me.RbnMassnahmeWieJa.TabStop = True
        Me.RbnMassnahmeWieJa.Text = "Ja"
        Me.RbnMassnahmeWieJa.UseVisualStyleBackColor = True
        '
        'RbnMassnahmeWieNein
        '
        Me.RbnMassnahmeWieNein.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnMassnahmeWieNein.AutoSize = True
        Me.RbnMassnahmeWieNein.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnMassnahmeWieNein.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnMassnahmeWieNein.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnMassnahmeWieNein.Location = New System.Drawing.Point(470, 62)
        Me.RbnMassnahmeWieNein.Name = "RbnMassnahmeWieNein"
        Me.RbnMassnahmeWieNein.Size = New System.Drawing.Size(53, 20)
        Me.RbnMassnahmeWieNein.TabIndex = 9
        Me.RbnMassnahmeWieNein.TabStop = True
        Me.RbnMassnahmeWieNein.Text = "Nein"
        Me.RbnMassnahmeWieNein.UseVisualStyleBackColor = True
        '
        'LblWirksamkeitWer
        '
        Me.LblWirksamkeitWer.AutoSize = True
        Me.LblWirksamkeitWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblWirksamkeitWer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblWirksamkeitWer.Location = New System.Drawing.Point(16, 27)
        Me.LblWirksamkeitWer.Name = "LblWirksamkeitWer"
        Me.LblWirksamkeitWer.TabIndex = 0
        Me.LblWirksamkeitWer.Text = "Beurteilt von:"
        '
        'CboWirksamkeitWer
        '
        Me.CboWirksamkeitWer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboWirksamkeitWer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboWirksamkeitWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboWirksamkeitWer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboWirksamkeitWer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboWirksamkeitWer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CboWirksamkeitWer.FormattingEnabled = True
        Me.CboWirksamkeitWer.Location = New System.Drawing.Point(113, 24)
        Me.CboWirksamkeitWer.Name = "CboWirksamkeitWer"
        Me.CboWirksamkeitWer.Size = New System.Drawing.Size(220, 24)
        Me.CboWirksamkeitWer.TabIndex = 1
        '
        'BtnPrueferNeu
        '
        Me.BtnPrueferNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPrueferNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPrueferNeu.Location = New System.Drawing.Point(337, 24)
        Me.BtnPrueferNeu.Name = "BtnPrueferNeu"
        Me.BtnPrueferNeu.Size = New System.Drawing.Size(24, 24)
        Me.BtnPrueferNeu.TabIndex = 2
        Me.BtnPrueferNeu.Text = "+"
        Me.BtnPrueferNeu.UseVisualStyleBackColor = False
        Me.BtnPrueferNeu.Font = New System.Drawing.Font("Arial", 10.0!)
        '
        'LblWirksamkeitBis
        '
        Me.LblWirksamkeitBis.AutoSize = True
        Me.LblWirksamkeitBis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblWirksamkeitBis.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblWirksamkeitBis.Location = New System.Drawing.Point(75, 60)
        Me.LblWirksamkeitBis.Name = "LblWirksamkeitBis"
        Me.LblWirksamkeitBis.TabIndex = 3
        Me.LblWirksamkeitBis.Text = "Am:"
        Me.LblWirksamkeitBis.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DtpWirksamkeitWann
        '
        Me.DtpWirksamkeitWann.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpWirksamkeitWann.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpWirksamkeitWann.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DtpWirksamkeitWann.Location = New System.Drawing.Point(113, 56)
        Me.DtpWirksamkeitWann.Margin = New System.Windows.Forms.Padding(0)
        Me.DtpWirksamkeitWann.Name = "DtpWirksamkeitWann"
        Me.DtpWirksamkeitWann.SelectedDate = Nothing
        Me.DtpWirksamkeitWann.Size = New System.Drawing.Size(170, 25)
        Me.DtpWirksamkeitWann.TabIndex = 4
        '
        'BtnWirksamkeitskontrolleMailTo
        '
        Me.BtnWirksamkeitskontrolleMailTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnWirksamkeitskontrolleMailTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWirksamkeitskontrolleMailTo.Location = New System.Drawing.Point(287, 56)
        Me.BtnWirksamkeitskontrolleMailTo.Name = "BtnWirksamkeitskontrolleMailTo"
        Me.BtnWirksamkeitskontrolleMailTo.Size = New System.Drawing.Size(34, 25)
        Me.BtnWirksamkeitskontrolleMailTo.TabIndex = 5
        Me.BtnWirksamkeitskontrolleMailTo.Text = "@"
        Me.BtnWirksamkeitskontrolleMailTo.UseVisualStyleBackColor = False
        Me.BtnWirksamkeitskontrolleMailTo.Font = New System.Drawing.Font("Arial", 10.0!)
        '
        'BtnWirksamkeitskontrolleMailToKalender
        '
        Me.BtnWirksamkeitskontrolleMailToKalender.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnWirksamkeitskontrolleMailToKalender.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWirksamkeitskontrolleMailToKalender.Location = New System.Drawing.Point(325, 56)
        Me.BtnWirksamkeitskontrolleMailToKalender.Name = "BtnWirksamkeitskontrolleMailToKalender"
        Me.BtnWirksamkeitskontrolleMailToKalender.Size = New System.Drawing.Size(36, 25)
        Me.BtnWirksamkeitskontrolleMailToKalender.TabIndex = 6
        Me.BtnWirksamkeitskontrolleMailToKalender.Text = "ics"
        Me.BtnWirksamkeitskontrolleMailToKalender.UseVisualStyleBackColor = False
        Me.BtnWirksamkeitskontrolleMailToKalender.Font = New System.Drawing.Font("Arial", 10.0!)
        '
        'LblWirksamkeitWie
        '
        Me.LblWirksamkeitWie.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblWirksamkeitWie.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblWirksamkeitWie.Location = New System.Drawing.Point(420, 20)
        Me.LblWirksamkeitWie.Name = "LblWirksamkeitWie"
        Me.LblWirksamkeitWie.Size = New System.Drawing.Size(100, 43)
        Me.LblWirksamkeitWie.TabIndex = 7
        Me.LblWirksamkeitWie.Text = "Maßnahme wirksam?"
        '
        'RbnWirksamkeitWieJa
        '
        Me.RbnWirksamkeitWieJa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnWirksamkeitWieJa.AutoSize = True
        Me.RbnWirksamkeitWieJa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnWirksamkeitWieJa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnWirksamkeitWieJa.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnWirksamkeitWieJa.Location = New System.Drawing.Point(422, 64)
        Me.RbnWirksamkeitWieJa.Name = "RbnWirksamkeitWieJa"
        Me.RbnWirksamkeitWieJa.Size = New System.Drawing.Size(39, 20)
        Me.RbnWirksamkeitWieJa.TabIndex = 8
        Me.RbnWirksamkeitWieJa.TabStop = True
        Me.RbnWirksamkeitWieJa.Text = "Ja"
        Me.RbnWirksamkeitWieJa.UseVisualStyleBackColor = True
        '
        'RbnWirksamkeitWieNein
        '
        Me.RbnWirksamkeitWieNein.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnWirksamkeitWieNein.AutoSize = True
        Me.RbnWirksamkeitWieNein.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnWirksamkeitWieNein.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnWirksamkeitWieNein.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnWirksamkeitWieNein.Location = New System.Drawing.Point(470, 64)
        Me.RbnWirksamkeitWieNein.Name = "RbnWirksamkeitWieNein"
        Me.RbnWirksamkeitWieNein.Size = New System.Drawing.Size(53, 20)
        Me.RbnWirksamkeitWieNein.TabIndex = 9
        Me.RbnWirksamkeitWieNein.TabStop = True
        Me.RbnWirksamkeitWieNein.Text = "Nein"
        Me.RbnWirksamkeitWieNein.UseVisualStyleBackColor = True
        '
        'RbnWirksamkeitWieGeplant
        '
        Me.RbnWirksamkeitWieGeplant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RbnWirksamkeitWieGeplant.AutoSize = True
        Me.RbnWirksamkeitWieGeplant.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbnWirksamkeitWieGeplant.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnWirksamkeitWieGeplant.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnWirksamkeitWieGeplant.Location = New System.Drawing.Point(422, 90)
        Me.RbnWirksamkeitWieGeplant.Name = "RbnWirksamkeitWieGeplant"
        Me.RbnWirksamkeitWieGeplant.Size = New System.Drawing.Size(75, 20)
        Me.RbnWirksamkeitWieGeplant.TabIndex = 10
        Me.RbnWirksamkeitWieGeplant.TabStop = True
        Me.RbnWirksamkeitWieGeplant.Text = "Geplant"
        Me.RbnWirksamkeitWieGeplant.UseVisualStyleBackColor = True
        '
        'LblWirksamkeitWieRisiko
        '
        Me.LblWirksamkeitWieRisiko.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblWirksamkeitWieRisiko.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblWirksamkeitWieRisiko.Location = New System.Drawing.Point(400, 20)
        Me.LblWirksamkeitWieRisiko.Name = "LblWirksamkeitWieRisiko"
        Me.LblWirksamkeitWieRisiko.Size = New System.Drawing.Size(130, 80)
        Me.LblWirksamkeitWieRisiko.TabIndex = 11
        Me.LblWirksamkeitWieRisiko.Text = "Entspricht der Risikobewertung mit Schutzmaßnahmen"
        Me.LblWirksamkeitWieRisiko.Visible = False
        '
        'TxtKommentar
        '
        Me.TxtKommentar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtKommentar.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtKommentar.Location = New System.Drawing.Point(3, 21)
        Me.TxtKommentar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtKommentar.Multiline = True
        Me.TxtKommentar.Name = "TxtKommentar"
        Me.TxtKommentar.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtKommentar.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtKommentar.Size = New System.Drawing.Size(529, 199)
        Me.TxtKommentar.TabIndex = 0
        '
        'PnlButtonleiste
        '
        Me.PnlButtonleiste.Controls.Add(Me.BtnDrucken)
        Me.PnlButtonleiste.Controls.Add(Me.BtnAbbrechen)
        Me.PnlButtonleiste.Controls.Add(Me.BtnSpeichern)
        Me.PnlButtonleiste.Controls.Add(Me.BtnSchließen)
        Me.PnlButtonleiste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlButtonleiste.Location = New System.Drawing.Point(12, 744)
        Me.PnlButtonleiste.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlButtonleiste.MausradGesperrt = False
        Me.PnlButtonleiste.Name = "PnlButtonleiste"
        Me.PnlButtonleiste.Size = New System.Drawing.Size(1240, 33)
        Me.PnlButtonleiste.TabIndex = 4
        '
        'BtnDrucken
        '
        Me.BtnDrucken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDrucken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDrucken.Location = New System.Drawing.Point(0, 3)
        Me.BtnDrucken.Name = "BtnDrucken"
        Me.BtnDrucken.Size = New System.Drawing.Size(100, 27)
        Me.BtnDrucken.TabIndex = 0
        Me.BtnDrucken.Text = "Drucken"
        Me.BtnDrucken.UseVisualStyleBackColor = False
        '
        'BtnAbbrechen
        '
        Me.BtnAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAbbrechen.Location = New System.Drawing.Point(929, 3)
        Me.BtnAbbrechen.Name = "BtnAbbrechen"
        Me.BtnAbbrechen.Size = New System.Drawing.Size(100, 27)
        Me.BtnAbbrechen.TabIndex = 1
        Me.BtnAbbrechen.Text = "Rückgängig"
        Me.BtnAbbrechen.UseVisualStyleBackColor = False
        '
        'BtnSpeichern
        '
        Me.BtnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSpeichern.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSpeichern.Location = New System.Drawing.Point(1034, 3)
        Me.BtnSpeichern.Name = "BtnSpeichern"
        Me.BtnSpeichern.Size = New System.Drawing.Size(100, 27)
        Me.BtnSpeichern.TabIndex = 2
        Me.BtnSpeichern.Text = "Speichern"
        Me.BtnSpeichern.UseVisualStyleBackColor = False
        '
        'BtnSchließen
        '
        Me.BtnSchließen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSchließen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSchließen.Location = New System.Drawing.Point(1139, 3)
        Me.BtnSchließen.Name = "BtnSchließen"
        Me.BtnSchließen.Size = New System.Drawing.Size(100, 27)
        Me.BtnSchließen.TabIndex = 3
        Me.BtnSchließen.Text = "Schließen"
        Me.BtnSchließen.UseVisualStyleBackColor = False
        '
        'StatusmeldungStrip
        '
        Me.StatusmeldungStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Statusmeldung})
        Me.StatusmeldungStrip.Location = New System.Drawing.Point(0, 778)
        Me.StatusmeldungStrip.Name = "StatusmeldungStrip"
        Me.StatusmeldungStrip.Size = New System.Drawing.Size(1264, 22)
        Me.StatusmeldungStrip.TabIndex = 5
        Me.StatusmeldungStrip.Text = "StatusStrip1"
        '
        'Statusmeldung
        '
        Me.Statusmeldung.Name = "Statusmeldung"
        Me.Statusmeldung.Size = New System.Drawing.Size(179, 17)
        Me.Statusmeldung.Text = "Der Datensatz wurde gespeichert"
        '
        'BeurteilungszeileErfassen_RTF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1264, 800)
        Me.Controls.Add(Me.StatusmeldungStrip)
        Me.Controls.Add(Me.PnlButtonleiste)
        Me.Controls.Add(Me.PnlFelder)
        Me.Controls.Add(Me.PnlLesezeichen)
        Me.Controls.Add(Me.LblOrganisationseinheit)
        Me.Controls.Add(Me.LblUeberschrift)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1280, 839)
        Me.Name = "BeurteilungszeileErfassen_RTF"
        Me.ShowInTaskbar = False
        Me.Text = "Zeile bearbeiten"
        Me.TTip.SetToolTip(Me.BtnKiSucheGefaehrdung, "Im Katalog mit KI suchen (markierter Text wird übergeben)")
        Me.TTip.SetToolTip(Me.BtnKiChatGefaehrdung, "KI-Chat öffnen")
        Me.TTip.SetToolTip(Me.BtnKiSucheSchutzmassnahmen, "Im Katalog mit KI suchen (markierter Text wird übergeben)")
        Me.TTip.SetToolTip(Me.BtnKiChatSchutzmassnahmen, "KI-Chat öffnen")
        Me.TTip.SetToolTip(Me.BtnMassnahmeMailTo, "Termin der Maßnahme per E-Mail verschicken")
        Me.TTip.SetToolTip(Me.BtnMassnahmeMailToKalender, "Termin der Maßnahme in den Kalender eintragen oder als ics-Datei ablegen")
        Me.TTip.SetToolTip(Me.BtnWirksamkeitskontrolleMailTo, "Termin der Wirksamkeitskontrolle per E-Mail verschicken")
        Me.TTip.SetToolTip(Me.BtnWirksamkeitskontrolleMailToKalender, "Termin der Wirksamkeitskontrolle in den Kalender eintragen oder als ics-Datei ablegen")
        Me.TTip.SetToolTip(Me.BtnVerantwortlicherNeu, "Neue Person anlegen")
        Me.TTip.SetToolTip(Me.BtnPrueferNeu, "Neue Person anlegen")
        Me.TTip.SetToolTip(Me.BtnLesezeichenBearbeiten, "Lesezeichen der Zeile zuordnen")
        Me.StatusmeldungStrip.ResumeLayout(False)
        Me.StatusmeldungStrip.PerformLayout()
        Me.PnlButtonleiste.ResumeLayout(False)
        Me.GrpDokumente.ResumeLayout(False)
        Me.GrpBilder.ResumeLayout(False)
        Me.GrpKommentar.ResumeLayout(False)
        Me.GrpWi.ResumeLayout(False)
        Me.GrpMa.ResumeLayout(False)
        Me.TsFormatierungInfotexte.ResumeLayout(False)
        Me.TsFormatierungInfotexte.PerformLayout()
        Me.TsFormatierungSchutzmassnahmen.ResumeLayout(False)
        Me.TsFormatierungSchutzmassnahmen.PerformLayout()
        Me.PnlBilderDokumente.ResumeLayout(False)
        Me.PnlFelderRechts.ResumeLayout(False)
        Me.PnlFelderRechts.PerformLayout()
        Me.TsFormatierungGefaehrdung.ResumeLayout(False)
        Me.TsFormatierungGefaehrdung.PerformLayout()
        Me.PnlFelderLinks.ResumeLayout(False)
        Me.PnlFelderLinks.PerformLayout()
        Me.PnlFelder.ResumeLayout(False)
        Me.PnlLesezeichen.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents LblOrganisationseinheit As Label
    Friend WithEvents LblArbeitsbedingungen As Label
    Friend WithEvents LblTeilbereich As Label
    Friend WithEvents TxtTeilbereich As AllevanTextbox
    Friend WithEvents LblGefaehrdung As Label
    Friend WithEvents LblRisiko As Label
    Friend WithEvents LblSchutzmassnahmen As Label
    Friend WithEvents BtnSpeichern As AllevanButton
    Friend WithEvents GrpMa As GroupBox
    Friend WithEvents LblMassnahmeWer As Label
    Friend WithEvents LblMassnahmeBis As Label
    Friend WithEvents CboMassnahmeWer As AllevanComboBox
    Friend WithEvents LblMassnahmeWie As Label
    Friend WithEvents RbnMassnahmeWieJa As AllevanRadioButton
    Friend WithEvents RbnMassnahmeWieNein As AllevanRadioButton
    Friend WithEvents GrpWi As GroupBox
    Friend WithEvents LblWirksamkeitWer As Label
    Friend WithEvents LblWirksamkeitBis As Label
    Friend WithEvents CboWirksamkeitWer As AllevanComboBox
    Friend WithEvents LblWirksamkeitWie As Label
    Friend WithEvents RbnWirksamkeitWieJa As AllevanRadioButton
    Friend WithEvents RbnWirksamkeitWieNein As AllevanRadioButton
    Friend WithEvents PnlFelderLinks As AllevanPanel
    Friend WithEvents PnlFelder As AllevanTableLayoutPanel
    Friend WithEvents PnlFelderRechts As AllevanPanel
    Friend WithEvents TxtArbeitsumgebung As AllevanTextbox
    Friend WithEvents BtnDrucken As AllevanButton
    Friend WithEvents BtnAbbrechen As AllevanButton
    Friend WithEvents PnlBilderDokumente As AllevanTableLayoutPanel
    Friend WithEvents GrpDokumente As GroupBox
    Friend WithEvents GrpBilder As GroupBox
    Friend WithEvents PnlButtonleiste As AllevanPanel
    Friend WithEvents BtnBilderNeu As AllevanButton
    Friend WithEvents LbBilder As ListBox
    Friend WithEvents BtnBilderLoeschen As AllevanButton
    Friend WithEvents BtnBilderBearbeiten As AllevanButton
    Friend WithEvents BtnDokumenteBearbeiten As AllevanButton
    Friend WithEvents BtnDokumenteLoeschen As AllevanButton
    Friend WithEvents BtnDokumenteNeu As AllevanButton
    Friend WithEvents LbDokumente As ListBox
    Friend WithEvents LblInfotexte As Label
    Friend WithEvents RisikoFestlegen1 As BeurteilungszeileRisikoFestlegen
    Friend WithEvents DtpMassnahmeWann As AllevanDatePicker
    Friend WithEvents DtpWirksamkeitWann As AllevanDatePicker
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
    Friend WithEvents TxtArbeitsbereich As AllevanTextbox
    Friend WithEvents LblArbeitsbereich As Label
    Friend WithEvents BtnVerantwortlicherNeu As AllevanButton
    Friend WithEvents BtnPrueferNeu As AllevanButton
    Friend WithEvents LblWirksamkeitWieRisiko As Label
    Friend WithEvents RbnWirksamkeitWieGeplant As AllevanRadioButton
    Friend WithEvents BtnRtfSchutzmassnahmenToggle As AllevanButton
    Friend WithEvents BtnRtfGefaehrdungToggle As AllevanButton
End Class
