<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InhalteAnsicht
    Inherits BasisForm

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
        Me.RbAnsichtBenutzerdefiniert = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbAnsichtVollstaendig = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbAnsichtKompakt = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.AllevanPanel1 = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.ChkSpalteWirksamkeit = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteDurchfuehrung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteSchutzmassnahmen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteRisiko = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteAnhaenge = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteGefaehrdung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteTeilbereich = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteArbeitsumgebung = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.ChkSpalteArbeitsbereich = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.AllevanPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RbAnsichtBenutzerdefiniert
        '
        Me.RbAnsichtBenutzerdefiniert.AutoSize = True
        Me.RbAnsichtBenutzerdefiniert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbAnsichtBenutzerdefiniert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbAnsichtBenutzerdefiniert.Location = New System.Drawing.Point(5, 55)
        Me.RbAnsichtBenutzerdefiniert.Name = "RbAnsichtBenutzerdefiniert"
        Me.RbAnsichtBenutzerdefiniert.Size = New System.Drawing.Size(131, 20)
        Me.RbAnsichtBenutzerdefiniert.TabIndex = 2
        Me.RbAnsichtBenutzerdefiniert.Text = "benutzerdefiniert"
        Me.RbAnsichtBenutzerdefiniert.UseVisualStyleBackColor = True
        '
        'RbAnsichtVollstaendig
        '
        Me.RbAnsichtVollstaendig.AutoSize = True
        Me.RbAnsichtVollstaendig.Checked = True
        Me.RbAnsichtVollstaendig.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbAnsichtVollstaendig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbAnsichtVollstaendig.Location = New System.Drawing.Point(5, 5)
        Me.RbAnsichtVollstaendig.Name = "RbAnsichtVollstaendig"
        Me.RbAnsichtVollstaendig.Size = New System.Drawing.Size(92, 20)
        Me.RbAnsichtVollstaendig.TabIndex = 0
        Me.RbAnsichtVollstaendig.TabStop = True
        Me.RbAnsichtVollstaendig.Text = "vollständig"
        Me.RbAnsichtVollstaendig.UseVisualStyleBackColor = True
        '
        'RbAnsichtKompakt
        '
        Me.RbAnsichtKompakt.AutoSize = True
        Me.RbAnsichtKompakt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbAnsichtKompakt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbAnsichtKompakt.Location = New System.Drawing.Point(5, 30)
        Me.RbAnsichtKompakt.Name = "RbAnsichtKompakt"
        Me.RbAnsichtKompakt.Size = New System.Drawing.Size(78, 20)
        Me.RbAnsichtKompakt.TabIndex = 1
        Me.RbAnsichtKompakt.Text = "kompakt"
        Me.RbAnsichtKompakt.UseVisualStyleBackColor = True
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AllevanPanel1.Controls.Add(Me.ChkSpalteWirksamkeit)
        Me.AllevanPanel1.Controls.Add(Me.ChkSpalteDurchfuehrung)
        Me.AllevanPanel1.Controls.Add(Me.ChkSpalteSchutzmassnahmen)
        Me.AllevanPanel1.Controls.Add(Me.ChkSpalteRisiko)
        Me.AllevanPanel1.Controls.Add(Me.ChkSpalteAnhaenge)
        Me.AllevanPanel1.Controls.Add(Me.ChkSpalteGefaehrdung)
        Me.AllevanPanel1.Controls.Add(Me.ChkSpalteTeilbereich)
        Me.AllevanPanel1.Controls.Add(Me.ChkSpalteArbeitsumgebung)
        Me.AllevanPanel1.Controls.Add(Me.ChkSpalteArbeitsbereich)
        Me.AllevanPanel1.Controls.Add(Me.RbAnsichtBenutzerdefiniert)
        Me.AllevanPanel1.Controls.Add(Me.RbAnsichtKompakt)
        Me.AllevanPanel1.Controls.Add(Me.RbAnsichtVollstaendig)
        Me.AllevanPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Size = New System.Drawing.Size(362, 342)
        Me.AllevanPanel1.TabIndex = 0
        '
        'ChkSpalteWirksamkeit
        '
        Me.ChkSpalteWirksamkeit.AutoSize = True
        Me.ChkSpalteWirksamkeit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkSpalteWirksamkeit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkSpalteWirksamkeit.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ChkSpalteWirksamkeit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSpalteWirksamkeit.Location = New System.Drawing.Point(23, 306)
        Me.ChkSpalteWirksamkeit.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteWirksamkeit.Name = "ChkSpalteWirksamkeit"
        Me.ChkSpalteWirksamkeit.Size = New System.Drawing.Size(161, 20)
        Me.ChkSpalteWirksamkeit.TabIndex = 11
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
        Me.ChkSpalteDurchfuehrung.Location = New System.Drawing.Point(23, 278)
        Me.ChkSpalteDurchfuehrung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteDurchfuehrung.Name = "ChkSpalteDurchfuehrung"
        Me.ChkSpalteDurchfuehrung.Size = New System.Drawing.Size(219, 20)
        Me.ChkSpalteDurchfuehrung.TabIndex = 10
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
        Me.ChkSpalteSchutzmassnahmen.Location = New System.Drawing.Point(23, 250)
        Me.ChkSpalteSchutzmassnahmen.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteSchutzmassnahmen.Name = "ChkSpalteSchutzmassnahmen"
        Me.ChkSpalteSchutzmassnahmen.Size = New System.Drawing.Size(145, 20)
        Me.ChkSpalteSchutzmassnahmen.TabIndex = 9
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
        Me.ChkSpalteRisiko.Location = New System.Drawing.Point(23, 222)
        Me.ChkSpalteRisiko.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteRisiko.Name = "ChkSpalteRisiko"
        Me.ChkSpalteRisiko.Size = New System.Drawing.Size(62, 20)
        Me.ChkSpalteRisiko.TabIndex = 8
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
        Me.ChkSpalteAnhaenge.Location = New System.Drawing.Point(23, 194)
        Me.ChkSpalteAnhaenge.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteAnhaenge.Name = "ChkSpalteAnhaenge"
        Me.ChkSpalteAnhaenge.Size = New System.Drawing.Size(81, 20)
        Me.ChkSpalteAnhaenge.TabIndex = 7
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
        Me.ChkSpalteGefaehrdung.Location = New System.Drawing.Point(23, 166)
        Me.ChkSpalteGefaehrdung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteGefaehrdung.Name = "ChkSpalteGefaehrdung"
        Me.ChkSpalteGefaehrdung.Size = New System.Drawing.Size(175, 20)
        Me.ChkSpalteGefaehrdung.TabIndex = 6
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
        Me.ChkSpalteTeilbereich.Location = New System.Drawing.Point(23, 138)
        Me.ChkSpalteTeilbereich.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteTeilbereich.Name = "ChkSpalteTeilbereich"
        Me.ChkSpalteTeilbereich.Size = New System.Drawing.Size(329, 20)
        Me.ChkSpalteTeilbereich.TabIndex = 5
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
        Me.ChkSpalteArbeitsumgebung.Location = New System.Drawing.Point(23, 110)
        Me.ChkSpalteArbeitsumgebung.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteArbeitsumgebung.Name = "ChkSpalteArbeitsumgebung"
        Me.ChkSpalteArbeitsumgebung.Size = New System.Drawing.Size(277, 20)
        Me.ChkSpalteArbeitsumgebung.TabIndex = 4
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
        Me.ChkSpalteArbeitsbereich.Location = New System.Drawing.Point(23, 82)
        Me.ChkSpalteArbeitsbereich.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ChkSpalteArbeitsbereich.Name = "ChkSpalteArbeitsbereich"
        Me.ChkSpalteArbeitsbereich.Size = New System.Drawing.Size(254, 20)
        Me.ChkSpalteArbeitsbereich.TabIndex = 3
        Me.ChkSpalteArbeitsbereich.Text = "Arbeitsbereich / Anwendungsbereich"
        Me.ChkSpalteArbeitsbereich.UseVisualStyleBackColor = True
        '
        'BeurteilungInhalteAnsicht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(362, 342)
        Me.Controls.Add(Me.AllevanPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BeurteilungInhalteAnsicht"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.Text = "Ansicht"
        Me.AllevanPanel1.ResumeLayout(False)
        Me.AllevanPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RbAnsichtBenutzerdefiniert As AllevanRadioButton
    Friend WithEvents RbAnsichtVollstaendig As AllevanRadioButton
    Friend WithEvents RbAnsichtKompakt As AllevanRadioButton
    Friend WithEvents AllevanPanel1 As AllevanPanel
    Friend WithEvents ChkSpalteWirksamkeit As AllevanCheckBox
    Friend WithEvents ChkSpalteDurchfuehrung As AllevanCheckBox
    Friend WithEvents ChkSpalteSchutzmassnahmen As AllevanCheckBox
    Friend WithEvents ChkSpalteRisiko As AllevanCheckBox
    Friend WithEvents ChkSpalteAnhaenge As AllevanCheckBox
    Friend WithEvents ChkSpalteGefaehrdung As AllevanCheckBox
    Friend WithEvents ChkSpalteTeilbereich As AllevanCheckBox
    Friend WithEvents ChkSpalteArbeitsumgebung As AllevanCheckBox
    Friend WithEvents ChkSpalteArbeitsbereich As AllevanCheckBox
End Class
