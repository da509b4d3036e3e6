<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichBeurteilungenFilter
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
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnFilterZuruecksetzen = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnFilterAnwenden = New GefBU_ALLEVAN.AllevanButton()
        Me.GrpFilterAenderungsdatum = New System.Windows.Forms.GroupBox()
        Me.RbFilterAenderungAlle = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbFilterAenderungFilter = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.LblFilterAenderungVon = New System.Windows.Forms.Label()
        Me.DtpFilterAenderungVon = New System.Windows.Forms.DateTimePicker()
        Me.LblFilterAenderungBis = New System.Windows.Forms.Label()
        Me.DtpFilterAenderungBis = New System.Windows.Forms.DateTimePicker()
        Me.GrpFilterWirksamkeit = New System.Windows.Forms.GroupBox()
        Me.RbFilterWirksamkeitAlle = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbFilterWirksamkeitFilter = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.ChkFilterWirksamkeitWirksam = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkFilterWirksamkeitNichtUeberprueft = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkFilterWirksamkeitUnwirksam = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.GrpFilterRisiko = New System.Windows.Forms.GroupBox()
        Me.RbFilterRisikoAlle = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbFilterRisikoFilter = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.ChkFilterRisikoNichtBewertet = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkFilterRisikoGering = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkFilterRisikoMittel = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkFilterRisikoHoch = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkFilterNurMitKommentaren = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.CboFilterBearbeitungsstatus = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterBearbeitungsstatus = New System.Windows.Forms.Label()
        Me.CboFilterWirksamkeitWer = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterWirksamkeitWer = New System.Windows.Forms.Label()
        Me.CboFilterMassnahmeWer = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterMassnahmeWer = New System.Windows.Forms.Label()
        Me.CboFilterGesperrtDurch = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterGesperrtDurch = New System.Windows.Forms.Label()
        Me.CboFilterErstelltDurch = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterErstelltDurch = New System.Windows.Forms.Label()
        Me.CboFilterGeaendertDurch = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblFilterGeaendertDurch = New System.Windows.Forms.Label()
        Me.TxtFilterSuche = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblFilterSuche = New System.Windows.Forms.Label()
        Me.PnlBasis.SuspendLayout()
        Me.GrpFilterAenderungsdatum.SuspendLayout()
        Me.GrpFilterWirksamkeit.SuspendLayout()
        Me.GrpFilterRisiko.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BtnFilterZuruecksetzen)
        Me.PnlBasis.Controls.Add(Me.BtnFilterAnwenden)
        Me.PnlBasis.Controls.Add(Me.GrpFilterAenderungsdatum)
        Me.PnlBasis.Controls.Add(Me.GrpFilterWirksamkeit)
        Me.PnlBasis.Controls.Add(Me.GrpFilterRisiko)
        Me.PnlBasis.Controls.Add(Me.ChkFilterNurMitKommentaren)
        Me.PnlBasis.Controls.Add(Me.CboFilterBearbeitungsstatus)
        Me.PnlBasis.Controls.Add(Me.LblFilterBearbeitungsstatus)
        Me.PnlBasis.Controls.Add(Me.CboFilterWirksamkeitWer)
        Me.PnlBasis.Controls.Add(Me.LblFilterWirksamkeitWer)
        Me.PnlBasis.Controls.Add(Me.CboFilterMassnahmeWer)
        Me.PnlBasis.Controls.Add(Me.LblFilterMassnahmeWer)
        Me.PnlBasis.Controls.Add(Me.CboFilterGesperrtDurch)
        Me.PnlBasis.Controls.Add(Me.LblFilterGesperrtDurch)
        Me.PnlBasis.Controls.Add(Me.CboFilterErstelltDurch)
        Me.PnlBasis.Controls.Add(Me.LblFilterErstelltDurch)
        Me.PnlBasis.Controls.Add(Me.CboFilterGeaendertDurch)
        Me.PnlBasis.Controls.Add(Me.LblFilterGeaendertDurch)
        Me.PnlBasis.Controls.Add(Me.TxtFilterSuche)
        Me.PnlBasis.Controls.Add(Me.LblFilterSuche)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(200, 830)
        Me.PnlBasis.TabIndex = 62
        '
        'BtnFilterZuruecksetzen
        '
        Me.BtnFilterZuruecksetzen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFilterZuruecksetzen.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnFilterZuruecksetzen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnFilterZuruecksetzen.Enabled = False
        Me.BtnFilterZuruecksetzen.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnFilterZuruecksetzen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFilterZuruecksetzen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnFilterZuruecksetzen.Location = New System.Drawing.Point(8, 796)
        Me.BtnFilterZuruecksetzen.MinimumSize = New System.Drawing.Size(182, 27)
        Me.BtnFilterZuruecksetzen.Name = "BtnFilterZuruecksetzen"
        Me.BtnFilterZuruecksetzen.Size = New System.Drawing.Size(182, 27)
        Me.BtnFilterZuruecksetzen.TabIndex = 92
        Me.BtnFilterZuruecksetzen.Text = "Filter zurücksetzen"
        Me.BtnFilterZuruecksetzen.UseVisualStyleBackColor = False
        '
        'BtnFilterAnwenden
        '
        Me.BtnFilterAnwenden.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFilterAnwenden.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnFilterAnwenden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnFilterAnwenden.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnFilterAnwenden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFilterAnwenden.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnFilterAnwenden.Location = New System.Drawing.Point(8, 763)
        Me.BtnFilterAnwenden.MinimumSize = New System.Drawing.Size(182, 27)
        Me.BtnFilterAnwenden.Name = "BtnFilterAnwenden"
        Me.BtnFilterAnwenden.Size = New System.Drawing.Size(182, 27)
        Me.BtnFilterAnwenden.TabIndex = 91
        Me.BtnFilterAnwenden.Text = "Filtern"
        Me.BtnFilterAnwenden.UseVisualStyleBackColor = False
        '
        'GrpFilterAenderungsdatum
        '
        Me.GrpFilterAenderungsdatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.RbFilterAenderungAlle)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.RbFilterAenderungFilter)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.LblFilterAenderungVon)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.DtpFilterAenderungVon)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.LblFilterAenderungBis)
        Me.GrpFilterAenderungsdatum.Controls.Add(Me.DtpFilterAenderungBis)
        Me.GrpFilterAenderungsdatum.Location = New System.Drawing.Point(7, 617)
        Me.GrpFilterAenderungsdatum.MinimumSize = New System.Drawing.Size(182, 138)
        Me.GrpFilterAenderungsdatum.Name = "GrpFilterAenderungsdatum"
        Me.GrpFilterAenderungsdatum.Size = New System.Drawing.Size(182, 138)
        Me.GrpFilterAenderungsdatum.TabIndex = 50
        Me.GrpFilterAenderungsdatum.TabStop = False
        Me.GrpFilterAenderungsdatum.Text = "Änderungsdatum"
        '
        'RbFilterAenderungAlle
        '
        Me.RbFilterAenderungAlle.AutoSize = True
        Me.RbFilterAenderungAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbFilterAenderungAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbFilterAenderungAlle.Location = New System.Drawing.Point(6, 21)
        Me.RbFilterAenderungAlle.Name = "RbFilterAenderungAlle"
        Me.RbFilterAenderungAlle.Size = New System.Drawing.Size(124, 20)
        Me.RbFilterAenderungAlle.TabIndex = 51
        Me.RbFilterAenderungAlle.TabStop = True
        Me.RbFilterAenderungAlle.Text = "Alle (kein Filter)"
        Me.RbFilterAenderungAlle.UseVisualStyleBackColor = True
        '
        'RbFilterAenderungFilter
        '
        Me.RbFilterAenderungFilter.AutoSize = True
        Me.RbFilterAenderungFilter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbFilterAenderungFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbFilterAenderungFilter.Location = New System.Drawing.Point(6, 48)
        Me.RbFilterAenderungFilter.Name = "RbFilterAenderungFilter"
        Me.RbFilterAenderungFilter.Size = New System.Drawing.Size(110, 20)
        Me.RbFilterAenderungFilter.TabIndex = 52
        Me.RbFilterAenderungFilter.TabStop = True
        Me.RbFilterAenderungFilter.Text = "Nur folgende:"
        Me.RbFilterAenderungFilter.UseVisualStyleBackColor = True
        '
        'LblFilterAenderungVon
        '
        Me.LblFilterAenderungVon.AutoSize = True
        Me.LblFilterAenderungVon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterAenderungVon.Location = New System.Drawing.Point(6, 80)
        Me.LblFilterAenderungVon.Name = "LblFilterAenderungVon"
        Me.LblFilterAenderungVon.Size = New System.Drawing.Size(32, 16)
        Me.LblFilterAenderungVon.TabIndex = 53
        Me.LblFilterAenderungVon.Text = "Von"
        '
        'DtpFilterAenderungVon
        '
        Me.DtpFilterAenderungVon.Checked = False
        Me.DtpFilterAenderungVon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DtpFilterAenderungVon.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFilterAenderungVon.Location = New System.Drawing.Point(61, 76)
        Me.DtpFilterAenderungVon.Name = "DtpFilterAenderungVon"
        Me.DtpFilterAenderungVon.Size = New System.Drawing.Size(114, 23)
        Me.DtpFilterAenderungVon.TabIndex = 54
        '
        'LblFilterAenderungBis
        '
        Me.LblFilterAenderungBis.AutoSize = True
        Me.LblFilterAenderungBis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterAenderungBis.Location = New System.Drawing.Point(6, 112)
        Me.LblFilterAenderungBis.Name = "LblFilterAenderungBis"
        Me.LblFilterAenderungBis.Size = New System.Drawing.Size(27, 16)
        Me.LblFilterAenderungBis.TabIndex = 55
        Me.LblFilterAenderungBis.Text = "Bis"
        '
        'DtpFilterAenderungBis
        '
        Me.DtpFilterAenderungBis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DtpFilterAenderungBis.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFilterAenderungBis.Location = New System.Drawing.Point(61, 108)
        Me.DtpFilterAenderungBis.Name = "DtpFilterAenderungBis"
        Me.DtpFilterAenderungBis.Size = New System.Drawing.Size(114, 23)
        Me.DtpFilterAenderungBis.TabIndex = 56
        '
        'GrpFilterWirksamkeit
        '
        Me.GrpFilterWirksamkeit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpFilterWirksamkeit.Controls.Add(Me.RbFilterWirksamkeitAlle)
        Me.GrpFilterWirksamkeit.Controls.Add(Me.RbFilterWirksamkeitFilter)
        Me.GrpFilterWirksamkeit.Controls.Add(Me.ChkFilterWirksamkeitWirksam)
        Me.GrpFilterWirksamkeit.Controls.Add(Me.ChkFilterWirksamkeitNichtUeberprueft)
        Me.GrpFilterWirksamkeit.Controls.Add(Me.ChkFilterWirksamkeitUnwirksam)
        Me.GrpFilterWirksamkeit.Location = New System.Drawing.Point(7, 452)
        Me.GrpFilterWirksamkeit.MinimumSize = New System.Drawing.Size(182, 158)
        Me.GrpFilterWirksamkeit.Name = "GrpFilterWirksamkeit"
        Me.GrpFilterWirksamkeit.Size = New System.Drawing.Size(182, 158)
        Me.GrpFilterWirksamkeit.TabIndex = 40
        Me.GrpFilterWirksamkeit.TabStop = False
        Me.GrpFilterWirksamkeit.Text = "Wirksamkeit"
        '
        'RbFilterWirksamkeitAlle
        '
        Me.RbFilterWirksamkeitAlle.AutoSize = True
        Me.RbFilterWirksamkeitAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbFilterWirksamkeitAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbFilterWirksamkeitAlle.Location = New System.Drawing.Point(6, 20)
        Me.RbFilterWirksamkeitAlle.Name = "RbFilterWirksamkeitAlle"
        Me.RbFilterWirksamkeitAlle.Size = New System.Drawing.Size(124, 20)
        Me.RbFilterWirksamkeitAlle.TabIndex = 41
        Me.RbFilterWirksamkeitAlle.TabStop = True
        Me.RbFilterWirksamkeitAlle.Text = "Alle (kein Filter)"
        Me.RbFilterWirksamkeitAlle.UseVisualStyleBackColor = True
        '
        'RbFilterWirksamkeitFilter
        '
        Me.RbFilterWirksamkeitFilter.AutoSize = True
        Me.RbFilterWirksamkeitFilter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbFilterWirksamkeitFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbFilterWirksamkeitFilter.Location = New System.Drawing.Point(6, 47)
        Me.RbFilterWirksamkeitFilter.Name = "RbFilterWirksamkeitFilter"
        Me.RbFilterWirksamkeitFilter.Size = New System.Drawing.Size(110, 20)
        Me.RbFilterWirksamkeitFilter.TabIndex = 42
        Me.RbFilterWirksamkeitFilter.TabStop = True
        Me.RbFilterWirksamkeitFilter.Text = "Nur folgende:"
        Me.RbFilterWirksamkeitFilter.UseVisualStyleBackColor = True
        '
        'ChkFilterWirksamkeitWirksam
        '
        Me.ChkFilterWirksamkeitWirksam.AutoSize = True
        Me.ChkFilterWirksamkeitWirksam.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkFilterWirksamkeitWirksam.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterWirksamkeitWirksam.Location = New System.Drawing.Point(26, 75)
        Me.ChkFilterWirksamkeitWirksam.Name = "ChkFilterWirksamkeitWirksam"
        Me.ChkFilterWirksamkeitWirksam.Size = New System.Drawing.Size(74, 20)
        Me.ChkFilterWirksamkeitWirksam.TabIndex = 43
        Me.ChkFilterWirksamkeitWirksam.Text = "wirksam"
        Me.ChkFilterWirksamkeitWirksam.UseVisualStyleBackColor = True
        '
        'ChkFilterWirksamkeitNichtUeberprueft
        '
        Me.ChkFilterWirksamkeitNichtUeberprueft.AutoSize = True
        Me.ChkFilterWirksamkeitNichtUeberprueft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkFilterWirksamkeitNichtUeberprueft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterWirksamkeitNichtUeberprueft.Location = New System.Drawing.Point(26, 102)
        Me.ChkFilterWirksamkeitNichtUeberprueft.Name = "ChkFilterWirksamkeitNichtUeberprueft"
        Me.ChkFilterWirksamkeitNichtUeberprueft.Size = New System.Drawing.Size(116, 20)
        Me.ChkFilterWirksamkeitNichtUeberprueft.TabIndex = 44
        Me.ChkFilterWirksamkeitNichtUeberprueft.Text = "nicht überprüft"
        Me.ChkFilterWirksamkeitNichtUeberprueft.UseVisualStyleBackColor = True
        '
        'ChkFilterWirksamkeitUnwirksam
        '
        Me.ChkFilterWirksamkeitUnwirksam.AutoSize = True
        Me.ChkFilterWirksamkeitUnwirksam.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkFilterWirksamkeitUnwirksam.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterWirksamkeitUnwirksam.Location = New System.Drawing.Point(26, 130)
        Me.ChkFilterWirksamkeitUnwirksam.Name = "ChkFilterWirksamkeitUnwirksam"
        Me.ChkFilterWirksamkeitUnwirksam.Size = New System.Drawing.Size(90, 20)
        Me.ChkFilterWirksamkeitUnwirksam.TabIndex = 45
        Me.ChkFilterWirksamkeitUnwirksam.Text = "unwirksam"
        Me.ChkFilterWirksamkeitUnwirksam.UseVisualStyleBackColor = True
        '
        'GrpFilterRisiko
        '
        Me.GrpFilterRisiko.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpFilterRisiko.Controls.Add(Me.RbFilterRisikoAlle)
        Me.GrpFilterRisiko.Controls.Add(Me.RbFilterRisikoFilter)
        Me.GrpFilterRisiko.Controls.Add(Me.ChkFilterRisikoNichtBewertet)
        Me.GrpFilterRisiko.Controls.Add(Me.ChkFilterRisikoGering)
        Me.GrpFilterRisiko.Controls.Add(Me.ChkFilterRisikoMittel)
        Me.GrpFilterRisiko.Controls.Add(Me.ChkFilterRisikoHoch)
        Me.GrpFilterRisiko.Location = New System.Drawing.Point(7, 261)
        Me.GrpFilterRisiko.MinimumSize = New System.Drawing.Size(182, 50)
        Me.GrpFilterRisiko.Name = "GrpFilterRisiko"
        Me.GrpFilterRisiko.Size = New System.Drawing.Size(182, 185)
        Me.GrpFilterRisiko.TabIndex = 30
        Me.GrpFilterRisiko.TabStop = False
        Me.GrpFilterRisiko.Text = "Risiko"
        '
        'RbFilterRisikoAlle
        '
        Me.RbFilterRisikoAlle.AutoSize = True
        Me.RbFilterRisikoAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbFilterRisikoAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbFilterRisikoAlle.Location = New System.Drawing.Point(6, 20)
        Me.RbFilterRisikoAlle.Name = "RbFilterRisikoAlle"
        Me.RbFilterRisikoAlle.Size = New System.Drawing.Size(124, 20)
        Me.RbFilterRisikoAlle.TabIndex = 31
        Me.RbFilterRisikoAlle.TabStop = True
        Me.RbFilterRisikoAlle.Text = "Alle (kein Filter)"
        Me.RbFilterRisikoAlle.UseVisualStyleBackColor = True
        '
        'RbFilterRisikoFilter
        '
        Me.RbFilterRisikoFilter.AutoSize = True
        Me.RbFilterRisikoFilter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbFilterRisikoFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbFilterRisikoFilter.Location = New System.Drawing.Point(6, 46)
        Me.RbFilterRisikoFilter.Name = "RbFilterRisikoFilter"
        Me.RbFilterRisikoFilter.Size = New System.Drawing.Size(110, 20)
        Me.RbFilterRisikoFilter.TabIndex = 32
        Me.RbFilterRisikoFilter.TabStop = True
        Me.RbFilterRisikoFilter.Text = "Nur folgende:"
        Me.RbFilterRisikoFilter.UseVisualStyleBackColor = True
        '
        'ChkFilterRisikoNichtBewertet
        '
        Me.ChkFilterRisikoNichtBewertet.AutoSize = True
        Me.ChkFilterRisikoNichtBewertet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkFilterRisikoNichtBewertet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterRisikoNichtBewertet.Location = New System.Drawing.Point(26, 74)
        Me.ChkFilterRisikoNichtBewertet.Name = "ChkFilterRisikoNichtBewertet"
        Me.ChkFilterRisikoNichtBewertet.Size = New System.Drawing.Size(148, 20)
        Me.ChkFilterRisikoNichtBewertet.TabIndex = 33
        Me.ChkFilterRisikoNichtBewertet.Text = "Noch nicht bewertet"
        Me.ChkFilterRisikoNichtBewertet.UseVisualStyleBackColor = True
        '
        'ChkFilterRisikoGering
        '
        Me.ChkFilterRisikoGering.AutoSize = True
        Me.ChkFilterRisikoGering.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkFilterRisikoGering.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterRisikoGering.Location = New System.Drawing.Point(26, 101)
        Me.ChkFilterRisikoGering.Name = "ChkFilterRisikoGering"
        Me.ChkFilterRisikoGering.Size = New System.Drawing.Size(67, 20)
        Me.ChkFilterRisikoGering.TabIndex = 34
        Me.ChkFilterRisikoGering.Text = "Gering"
        Me.ChkFilterRisikoGering.UseVisualStyleBackColor = True
        '
        'ChkFilterRisikoMittel
        '
        Me.ChkFilterRisikoMittel.AutoSize = True
        Me.ChkFilterRisikoMittel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkFilterRisikoMittel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterRisikoMittel.Location = New System.Drawing.Point(26, 127)
        Me.ChkFilterRisikoMittel.Name = "ChkFilterRisikoMittel"
        Me.ChkFilterRisikoMittel.Size = New System.Drawing.Size(57, 20)
        Me.ChkFilterRisikoMittel.TabIndex = 35
        Me.ChkFilterRisikoMittel.Text = "Mittel"
        Me.ChkFilterRisikoMittel.UseVisualStyleBackColor = True
        '
        'ChkFilterRisikoHoch
        '
        Me.ChkFilterRisikoHoch.AutoSize = True
        Me.ChkFilterRisikoHoch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkFilterRisikoHoch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterRisikoHoch.Location = New System.Drawing.Point(26, 155)
        Me.ChkFilterRisikoHoch.Name = "ChkFilterRisikoHoch"
        Me.ChkFilterRisikoHoch.Size = New System.Drawing.Size(56, 20)
        Me.ChkFilterRisikoHoch.TabIndex = 36
        Me.ChkFilterRisikoHoch.Text = "Hoch"
        Me.ChkFilterRisikoHoch.UseVisualStyleBackColor = True
        '
        'ChkFilterNurMitKommentaren
        '
        Me.ChkFilterNurMitKommentaren.AutoSize = True
        Me.ChkFilterNurMitKommentaren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkFilterNurMitKommentaren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkFilterNurMitKommentaren.Location = New System.Drawing.Point(7, 185)
        Me.ChkFilterNurMitKommentaren.Name = "ChkFilterNurMitKommentaren"
        Me.ChkFilterNurMitKommentaren.Size = New System.Drawing.Size(190, 20)
        Me.ChkFilterNurMitKommentaren.TabIndex = 10
        Me.ChkFilterNurMitKommentaren.Text = "Nur mit Kommentaren anz."
        Me.ChkFilterNurMitKommentaren.UseVisualStyleBackColor = True
        Me.ChkFilterNurMitKommentaren.Visible = False
        '
        'CboFilterBearbeitungsstatus
        '
        Me.CboFilterBearbeitungsstatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterBearbeitungsstatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterBearbeitungsstatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterBearbeitungsstatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterBearbeitungsstatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterBearbeitungsstatus.FormattingEnabled = True
        Me.CboFilterBearbeitungsstatus.Location = New System.Drawing.Point(7, 232)
        Me.CboFilterBearbeitungsstatus.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterBearbeitungsstatus.Name = "CboFilterBearbeitungsstatus"
        Me.CboFilterBearbeitungsstatus.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterBearbeitungsstatus.TabIndex = 10
        '
        'LblFilterBearbeitungsstatus
        '
        Me.LblFilterBearbeitungsstatus.AutoSize = True
        Me.LblFilterBearbeitungsstatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterBearbeitungsstatus.Location = New System.Drawing.Point(4, 211)
        Me.LblFilterBearbeitungsstatus.Name = "LblFilterBearbeitungsstatus"
        Me.LblFilterBearbeitungsstatus.Size = New System.Drawing.Size(134, 16)
        Me.LblFilterBearbeitungsstatus.TabIndex = 9
        Me.LblFilterBearbeitungsstatus.Text = "Bearbeitungsstatus:"
        '
        'CboFilterWirksamkeitWer
        '
        Me.CboFilterWirksamkeitWer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterWirksamkeitWer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterWirksamkeitWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterWirksamkeitWer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterWirksamkeitWer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterWirksamkeitWer.FormattingEnabled = True
        Me.CboFilterWirksamkeitWer.Location = New System.Drawing.Point(7, 181)
        Me.CboFilterWirksamkeitWer.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterWirksamkeitWer.Name = "CboFilterWirksamkeitWer"
        Me.CboFilterWirksamkeitWer.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterWirksamkeitWer.TabIndex = 8
        '
        'LblFilterWirksamkeitWer
        '
        Me.LblFilterWirksamkeitWer.AutoSize = True
        Me.LblFilterWirksamkeitWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterWirksamkeitWer.Location = New System.Drawing.Point(4, 162)
        Me.LblFilterWirksamkeitWer.Name = "LblFilterWirksamkeitWer"
        Me.LblFilterWirksamkeitWer.Size = New System.Drawing.Size(132, 16)
        Me.LblFilterWirksamkeitWer.TabIndex = 7
        Me.LblFilterWirksamkeitWer.Text = "Überprüfung durch:"
        '
        'CboFilterMassnahmeWer
        '
        Me.CboFilterMassnahmeWer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterMassnahmeWer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterMassnahmeWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterMassnahmeWer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterMassnahmeWer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterMassnahmeWer.FormattingEnabled = True
        Me.CboFilterMassnahmeWer.Location = New System.Drawing.Point(7, 129)
        Me.CboFilterMassnahmeWer.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterMassnahmeWer.Name = "CboFilterMassnahmeWer"
        Me.CboFilterMassnahmeWer.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterMassnahmeWer.TabIndex = 6
        '
        'LblFilterMassnahmeWer
        '
        Me.LblFilterMassnahmeWer.AutoSize = True
        Me.LblFilterMassnahmeWer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterMassnahmeWer.Location = New System.Drawing.Point(4, 110)
        Me.LblFilterMassnahmeWer.Name = "LblFilterMassnahmeWer"
        Me.LblFilterMassnahmeWer.Size = New System.Drawing.Size(157, 16)
        Me.LblFilterMassnahmeWer.TabIndex = 5
        Me.LblFilterMassnahmeWer.Text = "Verantwortliche Person:"
        '
        'CboFilterGesperrtDurch
        '
        Me.CboFilterGesperrtDurch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterGesperrtDurch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterGesperrtDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterGesperrtDurch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterGesperrtDurch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterGesperrtDurch.FormattingEnabled = True
        Me.CboFilterGesperrtDurch.Location = New System.Drawing.Point(7, 130)
        Me.CboFilterGesperrtDurch.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterGesperrtDurch.Name = "CboFilterGesperrtDurch"
        Me.CboFilterGesperrtDurch.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterGesperrtDurch.TabIndex = 6
        Me.CboFilterGesperrtDurch.Visible = False
        '
        'LblFilterGesperrtDurch
        '
        Me.LblFilterGesperrtDurch.AutoSize = True
        Me.LblFilterGesperrtDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterGesperrtDurch.Location = New System.Drawing.Point(4, 111)
        Me.LblFilterGesperrtDurch.Name = "LblFilterGesperrtDurch"
        Me.LblFilterGesperrtDurch.Size = New System.Drawing.Size(108, 16)
        Me.LblFilterGesperrtDurch.TabIndex = 5
        Me.LblFilterGesperrtDurch.Text = "Gesperrt durch:"
        Me.LblFilterGesperrtDurch.Visible = False
        '
        'CboFilterErstelltDurch
        '
        Me.CboFilterErstelltDurch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterErstelltDurch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterErstelltDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterErstelltDurch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterErstelltDurch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterErstelltDurch.FormattingEnabled = True
        Me.CboFilterErstelltDurch.Location = New System.Drawing.Point(7, 78)
        Me.CboFilterErstelltDurch.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterErstelltDurch.Name = "CboFilterErstelltDurch"
        Me.CboFilterErstelltDurch.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterErstelltDurch.TabIndex = 4
        '
        'LblFilterErstelltDurch
        '
        Me.LblFilterErstelltDurch.AutoSize = True
        Me.LblFilterErstelltDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterErstelltDurch.Location = New System.Drawing.Point(4, 58)
        Me.LblFilterErstelltDurch.Name = "LblFilterErstelltDurch"
        Me.LblFilterErstelltDurch.Size = New System.Drawing.Size(95, 16)
        Me.LblFilterErstelltDurch.TabIndex = 3
        Me.LblFilterErstelltDurch.Text = "Erstellt durch:"
        '
        'CboFilterGeaendertDurch
        '
        Me.CboFilterGeaendertDurch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFilterGeaendertDurch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFilterGeaendertDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFilterGeaendertDurch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFilterGeaendertDurch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFilterGeaendertDurch.FormattingEnabled = True
        Me.CboFilterGeaendertDurch.Location = New System.Drawing.Point(8, 79)
        Me.CboFilterGeaendertDurch.MinimumSize = New System.Drawing.Size(182, 0)
        Me.CboFilterGeaendertDurch.Name = "CboFilterGeaendertDurch"
        Me.CboFilterGeaendertDurch.Size = New System.Drawing.Size(182, 24)
        Me.CboFilterGeaendertDurch.TabIndex = 4
        Me.CboFilterGeaendertDurch.Visible = False
        '
        'LblFilterGeaendertDurch
        '
        Me.LblFilterGeaendertDurch.AutoSize = True
        Me.LblFilterGeaendertDurch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterGeaendertDurch.Location = New System.Drawing.Point(5, 59)
        Me.LblFilterGeaendertDurch.Name = "LblFilterGeaendertDurch"
        Me.LblFilterGeaendertDurch.Size = New System.Drawing.Size(112, 16)
        Me.LblFilterGeaendertDurch.TabIndex = 3
        Me.LblFilterGeaendertDurch.Text = "Geändert durch:"
        Me.LblFilterGeaendertDurch.Visible = False
        '
        'TxtFilterSuche
        '
        Me.TxtFilterSuche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFilterSuche.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtFilterSuche.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFilterSuche.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtFilterSuche.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtFilterSuche.Location = New System.Drawing.Point(7, 26)
        Me.TxtFilterSuche.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtFilterSuche.MaxLength = 32767
        Me.TxtFilterSuche.Multiline = False
        Me.TxtFilterSuche.Name = "TxtFilterSuche"
        Me.TxtFilterSuche.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtFilterSuche.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtFilterSuche.ReadOnly = False
        Me.TxtFilterSuche.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtFilterSuche.Size = New System.Drawing.Size(182, 24)
        Me.TxtFilterSuche.TabIndex = 2
        '
        'LblFilterSuche
        '
        Me.LblFilterSuche.AutoSize = True
        Me.LblFilterSuche.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblFilterSuche.Location = New System.Drawing.Point(4, 5)
        Me.LblFilterSuche.Name = "LblFilterSuche"
        Me.LblFilterSuche.Size = New System.Drawing.Size(37, 16)
        Me.LblFilterSuche.TabIndex = 1
        Me.LblFilterSuche.Text = "Text:"
        '
        'BereichBeurteilungenFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScroll = True
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BereichBeurteilungenFilter"
        Me.Size = New System.Drawing.Size(200, 830)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.GrpFilterAenderungsdatum.ResumeLayout(False)
        Me.GrpFilterAenderungsdatum.PerformLayout()
        Me.GrpFilterWirksamkeit.ResumeLayout(False)
        Me.GrpFilterWirksamkeit.PerformLayout()
        Me.GrpFilterRisiko.ResumeLayout(False)
        Me.GrpFilterRisiko.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnFilterAnwenden As AllevanButton
    Friend WithEvents TxtFilterSuche As AllevanTextbox
    Friend WithEvents LblFilterSuche As Label
    Friend WithEvents BtnFilterZuruecksetzen As AllevanButton
    Friend WithEvents CboFilterWirksamkeitWer As AllevanComboBox
    Friend WithEvents LblFilterWirksamkeitWer As Label
    Friend WithEvents CboFilterErstelltDurch As AllevanComboBox
    Friend WithEvents LblFilterErstelltDurch As Label
    Friend WithEvents CboFilterMassnahmeWer As AllevanComboBox
    Friend WithEvents LblFilterMassnahmeWer As Label
    Friend WithEvents GrpFilterWirksamkeit As GroupBox
    Friend WithEvents RbFilterWirksamkeitAlle As AllevanRadioButton
    Friend WithEvents RbFilterWirksamkeitFilter As AllevanRadioButton
    Friend WithEvents ChkFilterWirksamkeitWirksam As AllevanCheckBox
    Friend WithEvents ChkFilterWirksamkeitNichtUeberprueft As AllevanCheckBox
    Friend WithEvents ChkFilterWirksamkeitUnwirksam As AllevanCheckBox
    Friend WithEvents GrpFilterAenderungsdatum As GroupBox
    Friend WithEvents RbFilterAenderungAlle As AllevanRadioButton
    Friend WithEvents RbFilterAenderungFilter As AllevanRadioButton
    Friend WithEvents LblFilterAenderungVon As Label
    Friend WithEvents DtpFilterAenderungVon As DateTimePicker
    Friend WithEvents LblFilterAenderungBis As Label
    Friend WithEvents DtpFilterAenderungBis As DateTimePicker
    Friend WithEvents CboFilterBearbeitungsstatus As AllevanComboBox
    Friend WithEvents LblFilterBearbeitungsstatus As Label
    Friend WithEvents GrpFilterRisiko As GroupBox
    Friend WithEvents RbFilterRisikoAlle As AllevanRadioButton
    Friend WithEvents RbFilterRisikoFilter As AllevanRadioButton
    Friend WithEvents ChkFilterRisikoNichtBewertet As AllevanCheckBox
    Friend WithEvents ChkFilterRisikoGering As AllevanCheckBox
    Friend WithEvents ChkFilterRisikoMittel As AllevanCheckBox
    Friend WithEvents ChkFilterRisikoHoch As AllevanCheckBox
    Friend WithEvents CboFilterGesperrtDurch As AllevanComboBox
    Friend WithEvents LblFilterGesperrtDurch As Label
    Friend WithEvents CboFilterGeaendertDurch As AllevanComboBox
    Friend WithEvents LblFilterGeaendertDurch As Label
    Friend WithEvents ChkFilterNurMitKommentaren As AllevanCheckBox
End Class
