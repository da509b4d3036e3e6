<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichEinstellungenAllgemein
    Inherits Basiselement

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
        Me.GrpLogging = New System.Windows.Forms.GroupBox()
        Me.LblLoglevel = New System.Windows.Forms.Label()
        Me.CboLoglevel = New GefBU_ALLEVAN.AllevanComboBox()
        Me.CboDesignmodus = New GefBU_ALLEVAN.AllevanComboBox()
        Me.GrpAussehen = New System.Windows.Forms.GroupBox()
        Me.BtnLesezeichenBearbeiten = New GefBU_ALLEVAN.AllevanButton()
        Me.lblLesezeichen = New System.Windows.Forms.Label()
        Me.CboFarbschema = New GefBU_ALLEVAN.AllevanComboBox()
        Me.lblFarbschema = New System.Windows.Forms.Label()
        Me.GrpProgrammstart = New System.Windows.Forms.GroupBox()
        Me.ChkWizardVerwenden = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSchnelleinstieg = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkLetzteBeurteilung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkLetztesUnternehmen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.LblDesignmodus = New System.Windows.Forms.Label()
        Me.GrpSpaltenansicht = New System.Windows.Forms.GroupBox()
        Me.ChkSpalteWirksamkeit = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteDurchfuehrung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteSchutzmassnahmen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteRisiko = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteAnhaenge = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteGefaehrdung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteTeilbereich = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteArbeitsumgebung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteArbeitsbereich = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.PnlBasis.SuspendLayout()
        Me.GrpLogging.SuspendLayout()
        Me.GrpAussehen.SuspendLayout()
        Me.GrpProgrammstart.SuspendLayout()
        Me.GrpSpaltenansicht.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.GrpLogging)
        Me.PnlBasis.Controls.Add(Me.CboDesignmodus)
        Me.PnlBasis.Controls.Add(Me.GrpAussehen)
        Me.PnlBasis.Controls.Add(Me.GrpProgrammstart)
        Me.PnlBasis.Controls.Add(Me.LblDesignmodus)
        Me.PnlBasis.Controls.Add(Me.GrpSpaltenansicht)
        Me.PnlBasis.Controls.Add(Me.BtnCancel)
        Me.PnlBasis.Controls.Add(Me.BtnOK)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.PnlBasis.Size = New System.Drawing.Size(740, 550)
        Me.PnlBasis.TabIndex = 0
        '
        'GrpLogging
        '
        Me.GrpLogging.AutoSize = True
        Me.GrpLogging.Controls.Add(Me.LblLoglevel)
        Me.GrpLogging.Controls.Add(Me.CboLoglevel)
        Me.GrpLogging.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpLogging.Location = New System.Drawing.Point(10, 433)
        Me.GrpLogging.Name = "GrpLogging"
        Me.GrpLogging.Size = New System.Drawing.Size(722, 77)
        Me.GrpLogging.TabIndex = 3
        Me.GrpLogging.TabStop = False
        Me.GrpLogging.Text = "Support-Modus"
        '
        'LblLoglevel
        '
        Me.LblLoglevel.AutoSize = True
        Me.LblLoglevel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblLoglevel.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblLoglevel.Location = New System.Drawing.Point(17, 31)
        Me.LblLoglevel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblLoglevel.Name = "LblLoglevel"
        Me.LblLoglevel.Size = New System.Drawing.Size(68, 16)
        Me.LblLoglevel.TabIndex = 0
        Me.LblLoglevel.Text = "Ausgabe:"
        '
        'CboLoglevel
        '
        Me.CboLoglevel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboLoglevel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboLoglevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboLoglevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboLoglevel.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CboLoglevel.FormattingEnabled = True
        Me.CboLoglevel.ItemHeight = 16
        Me.CboLoglevel.Location = New System.Drawing.Point(114, 28)
        Me.CboLoglevel.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.CboLoglevel.Name = "CboLoglevel"
        Me.CboLoglevel.Size = New System.Drawing.Size(130, 24)
        Me.CboLoglevel.TabIndex = 1
        '
        'CboDesignmodus
        '
        Me.CboDesignmodus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDesignmodus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboDesignmodus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDesignmodus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboDesignmodus.FormattingEnabled = True
        Me.CboDesignmodus.ItemHeight = 16
        Me.CboDesignmodus.Location = New System.Drawing.Point(217, 521)
        Me.CboDesignmodus.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.CboDesignmodus.Name = "CboDesignmodus"
        Me.CboDesignmodus.Size = New System.Drawing.Size(142, 24)
        Me.CboDesignmodus.TabIndex = 5
        Me.CboDesignmodus.TabStop = False
        Me.CboDesignmodus.Visible = False
        '
        'GrpAussehen
        '
        Me.GrpAussehen.AutoSize = True
        Me.GrpAussehen.Controls.Add(Me.BtnLesezeichenBearbeiten)
        Me.GrpAussehen.Controls.Add(Me.lblLesezeichen)
        Me.GrpAussehen.Controls.Add(Me.CboFarbschema)
        Me.GrpAussehen.Controls.Add(Me.lblFarbschema)
        Me.GrpAussehen.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpAussehen.Location = New System.Drawing.Point(10, 350)
        Me.GrpAussehen.Name = "GrpAussehen"
        Me.GrpAussehen.Size = New System.Drawing.Size(722, 78)
        Me.GrpAussehen.TabIndex = 2
        Me.GrpAussehen.TabStop = False
        Me.GrpAussehen.Text = "Aussehen"
        '
        'BtnLesezeichenBearbeiten
        '
        Me.BtnLesezeichenBearbeiten.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLesezeichenBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLesezeichenBearbeiten.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BtnLesezeichenBearbeiten.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnLesezeichenBearbeiten.Location = New System.Drawing.Point(473, 26)
        Me.BtnLesezeichenBearbeiten.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnLesezeichenBearbeiten.Name = "BtnLesezeichenBearbeiten"
        Me.BtnLesezeichenBearbeiten.Size = New System.Drawing.Size(123, 27)
        Me.BtnLesezeichenBearbeiten.TabIndex = 3
        Me.BtnLesezeichenBearbeiten.Text = "Bearbeiten"
        Me.BtnLesezeichenBearbeiten.UseVisualStyleBackColor = False
        '
        'lblLesezeichen
        '
        Me.lblLesezeichen.AutoSize = True
        Me.lblLesezeichen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLesezeichen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblLesezeichen.Location = New System.Drawing.Point(374, 31)
        Me.lblLesezeichen.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLesezeichen.Name = "lblLesezeichen"
        Me.lblLesezeichen.Size = New System.Drawing.Size(91, 16)
        Me.lblLesezeichen.TabIndex = 2
        Me.lblLesezeichen.Text = "Lesezeichen:"
        '
        'CboFarbschema
        '
        Me.CboFarbschema.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFarbschema.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboFarbschema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFarbschema.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboFarbschema.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CboFarbschema.FormattingEnabled = True
        Me.CboFarbschema.ItemHeight = 16
        Me.CboFarbschema.Location = New System.Drawing.Point(116, 28)
        Me.CboFarbschema.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.CboFarbschema.Name = "CboFarbschema"
        Me.CboFarbschema.Size = New System.Drawing.Size(128, 24)
        Me.CboFarbschema.TabIndex = 1
        '
        'lblFarbschema
        '
        Me.lblFarbschema.AutoSize = True
        Me.lblFarbschema.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFarbschema.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblFarbschema.Location = New System.Drawing.Point(19, 31)
        Me.lblFarbschema.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFarbschema.Name = "lblFarbschema"
        Me.lblFarbschema.Size = New System.Drawing.Size(91, 16)
        Me.lblFarbschema.TabIndex = 0
        Me.lblFarbschema.Text = "Farbschema:"
        '
        'GrpProgrammstart
        '
        Me.GrpProgrammstart.AutoSize = True
        Me.GrpProgrammstart.Controls.Add(Me.ChkWizardVerwenden)
        Me.GrpProgrammstart.Controls.Add(Me.ChkSchnelleinstieg)
        Me.GrpProgrammstart.Controls.Add(Me.ChkLetzteBeurteilung)
        Me.GrpProgrammstart.Controls.Add(Me.ChkLetztesUnternehmen)
        Me.GrpProgrammstart.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpProgrammstart.Location = New System.Drawing.Point(10, 20)
        Me.GrpProgrammstart.Name = "GrpProgrammstart"
        Me.GrpProgrammstart.Size = New System.Drawing.Size(722, 94)
        Me.GrpProgrammstart.TabIndex = 0
        Me.GrpProgrammstart.TabStop = False
        Me.GrpProgrammstart.Text = "Programmstart"
        '
        'ChkWizardVerwenden
        '
        Me.ChkWizardVerwenden.AutoSize = True
        Me.ChkWizardVerwenden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkWizardVerwenden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkWizardVerwenden.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkWizardVerwenden.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkWizardVerwenden.Location = New System.Drawing.Point(22, 51)
        Me.ChkWizardVerwenden.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkWizardVerwenden.Name = "ChkWizardVerwenden"
        Me.ChkWizardVerwenden.Size = New System.Drawing.Size(212, 20)
        Me.ChkWizardVerwenden.TabIndex = 1
        Me.ChkWizardVerwenden.Text = "Assistenten-Fenster anzeigen"
        Me.ChkWizardVerwenden.UseVisualStyleBackColor = True
        '
        'ChkSchnelleinstieg
        '
        Me.ChkSchnelleinstieg.AutoSize = True
        Me.ChkSchnelleinstieg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSchnelleinstieg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSchnelleinstieg.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSchnelleinstieg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSchnelleinstieg.Location = New System.Drawing.Point(22, 23)
        Me.ChkSchnelleinstieg.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSchnelleinstieg.Name = "ChkSchnelleinstieg"
        Me.ChkSchnelleinstieg.Size = New System.Drawing.Size(207, 20)
        Me.ChkSchnelleinstieg.TabIndex = 0
        Me.ChkSchnelleinstieg.Text = "Schnelleinstieg überspringen"
        Me.ChkSchnelleinstieg.UseVisualStyleBackColor = True
        '
        'ChkLetzteBeurteilung
        '
        Me.ChkLetzteBeurteilung.AutoSize = True
        Me.ChkLetzteBeurteilung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkLetzteBeurteilung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkLetzteBeurteilung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkLetzteBeurteilung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkLetzteBeurteilung.Location = New System.Drawing.Point(377, 51)
        Me.ChkLetzteBeurteilung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkLetzteBeurteilung.Name = "ChkLetzteBeurteilung"
        Me.ChkLetzteBeurteilung.Size = New System.Drawing.Size(331, 20)
        Me.ChkLetzteBeurteilung.TabIndex = 3
        Me.ChkLetzteBeurteilung.Text = "Zuletzt geöffnete Gefährdungsbeurteilung öffnen"
        Me.ChkLetzteBeurteilung.UseVisualStyleBackColor = True
        '
        'ChkLetztesUnternehmen
        '
        Me.ChkLetztesUnternehmen.AutoSize = True
        Me.ChkLetztesUnternehmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkLetztesUnternehmen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkLetztesUnternehmen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkLetztesUnternehmen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkLetztesUnternehmen.Location = New System.Drawing.Point(377, 23)
        Me.ChkLetztesUnternehmen.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkLetztesUnternehmen.Name = "ChkLetztesUnternehmen"
        Me.ChkLetztesUnternehmen.Size = New System.Drawing.Size(269, 20)
        Me.ChkLetztesUnternehmen.TabIndex = 2
        Me.ChkLetztesUnternehmen.Text = "Zuletzt geöffnetes Unternehmen öffnen"
        Me.ChkLetztesUnternehmen.UseVisualStyleBackColor = True
        '
        'LblDesignmodus
        '
        Me.LblDesignmodus.AutoSize = True
        Me.LblDesignmodus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblDesignmodus.Location = New System.Drawing.Point(4, 524)
        Me.LblDesignmodus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblDesignmodus.Name = "LblDesignmodus"
        Me.LblDesignmodus.Size = New System.Drawing.Size(211, 16)
        Me.LblDesignmodus.TabIndex = 4
        Me.LblDesignmodus.Text = "Hervorhebung aktiver Elemente:"
        Me.LblDesignmodus.Visible = False
        '
        'GrpSpaltenansicht
        '
        Me.GrpSpaltenansicht.AutoSize = True
        Me.GrpSpaltenansicht.Controls.Add(Me.ChkSpalteWirksamkeit)
        Me.GrpSpaltenansicht.Controls.Add(Me.ChkSpalteDurchfuehrung)
        Me.GrpSpaltenansicht.Controls.Add(Me.ChkSpalteSchutzmassnahmen)
        Me.GrpSpaltenansicht.Controls.Add(Me.ChkSpalteRisiko)
        Me.GrpSpaltenansicht.Controls.Add(Me.ChkSpalteAnhaenge)
        Me.GrpSpaltenansicht.Controls.Add(Me.ChkSpalteGefaehrdung)
        Me.GrpSpaltenansicht.Controls.Add(Me.ChkSpalteTeilbereich)
        Me.GrpSpaltenansicht.Controls.Add(Me.ChkSpalteArbeitsumgebung)
        Me.GrpSpaltenansicht.Controls.Add(Me.ChkSpalteArbeitsbereich)
        Me.GrpSpaltenansicht.Controls.Add(Me.Label1)
        Me.GrpSpaltenansicht.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpSpaltenansicht.Location = New System.Drawing.Point(10, 120)
        Me.GrpSpaltenansicht.Name = "GrpSpaltenansicht"
        Me.GrpSpaltenansicht.Size = New System.Drawing.Size(722, 224)
        Me.GrpSpaltenansicht.TabIndex = 1
        Me.GrpSpaltenansicht.TabStop = False
        Me.GrpSpaltenansicht.Text = "Benutzerdefinierte Spaltenansicht"
        '
        'ChkSpalteWirksamkeit
        '
        Me.ChkSpalteWirksamkeit.AutoSize = True
        Me.ChkSpalteWirksamkeit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteWirksamkeit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteWirksamkeit.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteWirksamkeit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteWirksamkeit.Location = New System.Drawing.Point(377, 153)
        Me.ChkSpalteWirksamkeit.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteWirksamkeit.Name = "ChkSpalteWirksamkeit"
        Me.ChkSpalteWirksamkeit.Size = New System.Drawing.Size(161, 20)
        Me.ChkSpalteWirksamkeit.TabIndex = 9
        Me.ChkSpalteWirksamkeit.Text = "Wirksamkeitskontrolle"
        Me.ChkSpalteWirksamkeit.UseVisualStyleBackColor = True
        '
        'ChkSpalteDurchfuehrung
        '
        Me.ChkSpalteDurchfuehrung.AutoSize = True
        Me.ChkSpalteDurchfuehrung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteDurchfuehrung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteDurchfuehrung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteDurchfuehrung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteDurchfuehrung.Location = New System.Drawing.Point(377, 125)
        Me.ChkSpalteDurchfuehrung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteDurchfuehrung.Name = "ChkSpalteDurchfuehrung"
        Me.ChkSpalteDurchfuehrung.Size = New System.Drawing.Size(219, 20)
        Me.ChkSpalteDurchfuehrung.TabIndex = 8
        Me.ChkSpalteDurchfuehrung.Text = "Durchführung der Maßnahmen"
        Me.ChkSpalteDurchfuehrung.UseVisualStyleBackColor = True
        '
        'ChkSpalteSchutzmassnahmen
        '
        Me.ChkSpalteSchutzmassnahmen.AutoSize = True
        Me.ChkSpalteSchutzmassnahmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteSchutzmassnahmen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteSchutzmassnahmen.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteSchutzmassnahmen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteSchutzmassnahmen.Location = New System.Drawing.Point(377, 97)
        Me.ChkSpalteSchutzmassnahmen.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteSchutzmassnahmen.Name = "ChkSpalteSchutzmassnahmen"
        Me.ChkSpalteSchutzmassnahmen.Size = New System.Drawing.Size(145, 20)
        Me.ChkSpalteSchutzmassnahmen.TabIndex = 7
        Me.ChkSpalteSchutzmassnahmen.Text = "Schutzmaßnahmen"
        Me.ChkSpalteSchutzmassnahmen.UseVisualStyleBackColor = True
        '
        'ChkSpalteRisiko
        '
        Me.ChkSpalteRisiko.AutoSize = True
        Me.ChkSpalteRisiko.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteRisiko.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteRisiko.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteRisiko.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteRisiko.Location = New System.Drawing.Point(377, 69)
        Me.ChkSpalteRisiko.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteRisiko.Name = "ChkSpalteRisiko"
        Me.ChkSpalteRisiko.Size = New System.Drawing.Size(62, 20)
        Me.ChkSpalteRisiko.TabIndex = 6
        Me.ChkSpalteRisiko.Text = "Risiko"
        Me.ChkSpalteRisiko.UseVisualStyleBackColor = True
        '
        'ChkSpalteAnhaenge
        '
        Me.ChkSpalteAnhaenge.AutoSize = True
        Me.ChkSpalteAnhaenge.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteAnhaenge.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteAnhaenge.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteAnhaenge.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteAnhaenge.Location = New System.Drawing.Point(22, 181)
        Me.ChkSpalteAnhaenge.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteAnhaenge.Name = "ChkSpalteAnhaenge"
        Me.ChkSpalteAnhaenge.Size = New System.Drawing.Size(81, 20)
        Me.ChkSpalteAnhaenge.TabIndex = 5
        Me.ChkSpalteAnhaenge.Text = "Anhänge"
        Me.ChkSpalteAnhaenge.UseVisualStyleBackColor = True
        '
        'ChkSpalteGefaehrdung
        '
        Me.ChkSpalteGefaehrdung.AutoSize = True
        Me.ChkSpalteGefaehrdung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteGefaehrdung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteGefaehrdung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteGefaehrdung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteGefaehrdung.Location = New System.Drawing.Point(22, 153)
        Me.ChkSpalteGefaehrdung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteGefaehrdung.Name = "ChkSpalteGefaehrdung"
        Me.ChkSpalteGefaehrdung.Size = New System.Drawing.Size(175, 20)
        Me.ChkSpalteGefaehrdung.TabIndex = 4
        Me.ChkSpalteGefaehrdung.Text = "Gefährdung / Belastung"
        Me.ChkSpalteGefaehrdung.UseVisualStyleBackColor = True
        '
        'ChkSpalteTeilbereich
        '
        Me.ChkSpalteTeilbereich.AutoSize = True
        Me.ChkSpalteTeilbereich.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteTeilbereich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteTeilbereich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteTeilbereich.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteTeilbereich.Location = New System.Drawing.Point(22, 125)
        Me.ChkSpalteTeilbereich.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteTeilbereich.Name = "ChkSpalteTeilbereich"
        Me.ChkSpalteTeilbereich.Size = New System.Drawing.Size(329, 20)
        Me.ChkSpalteTeilbereich.TabIndex = 3
        Me.ChkSpalteTeilbereich.Text = "Teilbereich / Betrachtungsgegenstand / Tätigkeit"
        Me.ChkSpalteTeilbereich.UseVisualStyleBackColor = True
        '
        'ChkSpalteArbeitsumgebung
        '
        Me.ChkSpalteArbeitsumgebung.AutoSize = True
        Me.ChkSpalteArbeitsumgebung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteArbeitsumgebung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteArbeitsumgebung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteArbeitsumgebung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteArbeitsumgebung.Location = New System.Drawing.Point(22, 97)
        Me.ChkSpalteArbeitsumgebung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteArbeitsumgebung.Name = "ChkSpalteArbeitsumgebung"
        Me.ChkSpalteArbeitsumgebung.Size = New System.Drawing.Size(277, 20)
        Me.ChkSpalteArbeitsumgebung.TabIndex = 2
        Me.ChkSpalteArbeitsumgebung.Text = "Arbeitsumgebung / - mittel / - bedingung"
        Me.ChkSpalteArbeitsumgebung.UseVisualStyleBackColor = True
        '
        'ChkSpalteArbeitsbereich
        '
        Me.ChkSpalteArbeitsbereich.AutoSize = True
        Me.ChkSpalteArbeitsbereich.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteArbeitsbereich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteArbeitsbereich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteArbeitsbereich.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteArbeitsbereich.Location = New System.Drawing.Point(22, 69)
        Me.ChkSpalteArbeitsbereich.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteArbeitsbereich.Name = "ChkSpalteArbeitsbereich"
        Me.ChkSpalteArbeitsbereich.Size = New System.Drawing.Size(254, 20)
        Me.ChkSpalteArbeitsbereich.TabIndex = 1
        Me.ChkSpalteArbeitsbereich.Text = "Arbeitsbereich / Anwendungsbereich"
        Me.ChkSpalteArbeitsbereich.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(19, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(521, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "In der Gefährdungsbeurteilung sollen bei Auswahl der benutzerdefinierten Ansicht" &
    vbCrLf & "die folgenden die folgenden Spalten angezeigt werden:"
        '
        'BtnCancel
        '
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnCancel.Location = New System.Drawing.Point(471, 519)
        Me.BtnCancel.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 27)
        Me.BtnCancel.TabIndex = 7
        Me.BtnCancel.Text = "Abbrechen"
        Me.BtnCancel.UseVisualStyleBackColor = False
        '
        'BtnOK
        '
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnOK.Location = New System.Drawing.Point(604, 519)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(123, 27)
        Me.BtnOK.TabIndex = 6
        Me.BtnOK.Text = "Speichern"
        Me.BtnOK.UseVisualStyleBackColor = False
        '
        'BereichEinstellungenAllgemein
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BereichEinstellungenAllgemein"
        Me.Size = New System.Drawing.Size(740, 550)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.GrpLogging.ResumeLayout(False)
        Me.GrpLogging.PerformLayout()
        Me.GrpAussehen.ResumeLayout(False)
        Me.GrpAussehen.PerformLayout()
        Me.GrpProgrammstart.ResumeLayout(False)
        Me.GrpProgrammstart.PerformLayout()
        Me.GrpSpaltenansicht.ResumeLayout(False)
        Me.GrpSpaltenansicht.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents ChkSchnelleinstieg As AllevanCheckBox
    Friend WithEvents GrpSpaltenansicht As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ChkSpalteArbeitsumgebung As AllevanCheckBox
    Friend WithEvents ChkSpalteGefaehrdung As AllevanCheckBox
    Friend WithEvents ChkSpalteTeilbereich As AllevanCheckBox
    Friend WithEvents ChkSpalteSchutzmassnahmen As AllevanCheckBox
    Friend WithEvents ChkSpalteRisiko As AllevanCheckBox
    Friend WithEvents ChkSpalteDurchfuehrung As AllevanCheckBox
    Friend WithEvents ChkSpalteWirksamkeit As AllevanCheckBox
    Friend WithEvents GrpProgrammstart As GroupBox
    Friend WithEvents ChkLetzteBeurteilung As AllevanCheckBox
    Friend WithEvents ChkLetztesUnternehmen As AllevanCheckBox
    Friend WithEvents lblFarbschema As Label
    Friend WithEvents CboFarbschema As AllevanComboBox
    Friend WithEvents CboDesignmodus As AllevanComboBox
    Friend WithEvents LblDesignmodus As Label
    Friend WithEvents ChkSpalteAnhaenge As AllevanCheckBox
    Friend WithEvents GrpAussehen As GroupBox
    Friend WithEvents CboLoglevel As AllevanComboBox
    Friend WithEvents GrpLogging As GroupBox
    Friend WithEvents LblLoglevel As Label
    Friend WithEvents ChkSpalteArbeitsbereich As AllevanCheckBox
    Friend WithEvents ChkWizardVerwenden As AllevanCheckBox
    Friend WithEvents BtnLesezeichenBearbeiten As AllevanButton
    Friend WithEvents lblLesezeichen As Label
End Class
