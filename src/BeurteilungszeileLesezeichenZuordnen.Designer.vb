<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungszeileLesezeichenZuordnen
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
        Me.BtnSpeichern = New AllevanButton()
        Me.BtnAbbrechen = New AllevanButton()
        Me.LblOrganisationseinheit = New System.Windows.Forms.Label()
        Me.chkLesezeichen1 = New AllevanCheckBox()
        Me.AllevanLesezeichenSymbol1 = New AllevanLesezeichenSymbol()
        Me.AllevanLesezeichenSymbol2 = New AllevanLesezeichenSymbol()
        Me.chkLesezeichen2 = New AllevanCheckBox()
        Me.AllevanLesezeichenSymbol3 = New AllevanLesezeichenSymbol()
        Me.chkLesezeichen3 = New AllevanCheckBox()
        Me.AllevanLesezeichenSymbolLetzteBearbeitung = New AllevanLesezeichenSymbol()
        Me.chkLesezeichenLetzteBearbeitung = New AllevanCheckBox()
        Me.AllevanPanel1 = New AllevanPanel(Me.components)
        Me.lnkEinstellungen = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.AllevanPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSpeichern
        '
        Me.BtnSpeichern.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSpeichern.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSpeichern.Location = New System.Drawing.Point(269, 173)
        Me.BtnSpeichern.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnSpeichern.Name = "BtnSpeichern"
        Me.BtnSpeichern.Size = New System.Drawing.Size(123, 27)
        Me.BtnSpeichern.TabIndex = 13
        Me.BtnSpeichern.Text = "Speichern"
        Me.BtnSpeichern.UseVisualStyleBackColor = True
        '
        'BtnAbbrechen
        '
        Me.BtnAbbrechen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAbbrechen.Location = New System.Drawing.Point(142, 173)
        Me.BtnAbbrechen.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnAbbrechen.Name = "BtnAbbrechen"
        Me.BtnAbbrechen.Size = New System.Drawing.Size(123, 27)
        Me.BtnAbbrechen.TabIndex = 14
        Me.BtnAbbrechen.Text = "Abbrechen"
        Me.BtnAbbrechen.UseVisualStyleBackColor = True
        '
        'LblOrganisationseinheit
        '
        Me.LblOrganisationseinheit.Location = New System.Drawing.Point(3, 8)
        Me.LblOrganisationseinheit.Name = "LblOrganisationseinheit"
        Me.LblOrganisationseinheit.Size = New System.Drawing.Size(384, 16)
        Me.LblOrganisationseinheit.TabIndex = 1
        Me.LblOrganisationseinheit.Text = "Lesezeichen können nur von Ihnen selbst gesehen werden."
        '
        'chkLesezeichen1
        '
        Me.chkLesezeichen1.AutoSize = True
        Me.chkLesezeichen1.Location = New System.Drawing.Point(19, 91)
        Me.chkLesezeichen1.MaximumSize = New System.Drawing.Size(444, 20)
        Me.chkLesezeichen1.Name = "chkLesezeichen1"
        Me.chkLesezeichen1.Size = New System.Drawing.Size(35, 20)
        Me.chkLesezeichen1.TabIndex = 3
        Me.chkLesezeichen1.Text = "#"
        Me.chkLesezeichen1.UseVisualStyleBackColor = False
        '
        'AllevanLesezeichenSymbol1
        '
        Me.AllevanLesezeichenSymbol1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanLesezeichenSymbol1.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbol1.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbol1.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbol1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanLesezeichenSymbol1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanLesezeichenSymbol1.Location = New System.Drawing.Point(6, 91)
        Me.AllevanLesezeichenSymbol1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbol1.MitNull = False
        Me.AllevanLesezeichenSymbol1.MitPunkt = False
        Me.AllevanLesezeichenSymbol1.Name = "AllevanLesezeichenSymbol1"
        Me.AllevanLesezeichenSymbol1.Size = New System.Drawing.Size(10, 23)
        Me.AllevanLesezeichenSymbol1.TabIndex = 2
        Me.AllevanLesezeichenSymbol1.TabStop = False
        '
        'AllevanLesezeichenSymbol2
        '
        Me.AllevanLesezeichenSymbol2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanLesezeichenSymbol2.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbol2.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbol2.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbol2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanLesezeichenSymbol2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanLesezeichenSymbol2.Location = New System.Drawing.Point(6, 118)
        Me.AllevanLesezeichenSymbol2.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbol2.MitNull = False
        Me.AllevanLesezeichenSymbol2.MitPunkt = False
        Me.AllevanLesezeichenSymbol2.Name = "AllevanLesezeichenSymbol2"
        Me.AllevanLesezeichenSymbol2.Size = New System.Drawing.Size(10, 23)
        Me.AllevanLesezeichenSymbol2.TabIndex = 5
        Me.AllevanLesezeichenSymbol2.TabStop = False
        '
        'chkLesezeichen2
        '
        Me.chkLesezeichen2.AutoSize = True
        Me.chkLesezeichen2.Location = New System.Drawing.Point(19, 119)
        Me.chkLesezeichen2.MaximumSize = New System.Drawing.Size(444, 20)
        Me.chkLesezeichen2.Name = "chkLesezeichen2"
        Me.chkLesezeichen2.Size = New System.Drawing.Size(35, 20)
        Me.chkLesezeichen2.TabIndex = 6
        Me.chkLesezeichen2.Text = "#"
        Me.chkLesezeichen2.UseVisualStyleBackColor = True
        '
        'AllevanLesezeichenSymbol3
        '
        Me.AllevanLesezeichenSymbol3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanLesezeichenSymbol3.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbol3.Farbe = System.Drawing.Color.Red
        Me.AllevanLesezeichenSymbol3.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbol3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanLesezeichenSymbol3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanLesezeichenSymbol3.Location = New System.Drawing.Point(6, 145)
        Me.AllevanLesezeichenSymbol3.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbol3.MitNull = False
        Me.AllevanLesezeichenSymbol3.MitPunkt = False
        Me.AllevanLesezeichenSymbol3.Name = "AllevanLesezeichenSymbol3"
        Me.AllevanLesezeichenSymbol3.Size = New System.Drawing.Size(10, 23)
        Me.AllevanLesezeichenSymbol3.TabIndex = 8
        Me.AllevanLesezeichenSymbol3.TabStop = False
        '
        'chkLesezeichen3
        '
        Me.chkLesezeichen3.AutoSize = True
        Me.chkLesezeichen3.Location = New System.Drawing.Point(19, 146)
        Me.chkLesezeichen3.MaximumSize = New System.Drawing.Size(444, 20)
        Me.chkLesezeichen3.Name = "chkLesezeichen3"
        Me.chkLesezeichen3.Size = New System.Drawing.Size(35, 20)
        Me.chkLesezeichen3.TabIndex = 9
        Me.chkLesezeichen3.Text = "#"
        Me.chkLesezeichen3.UseVisualStyleBackColor = True
        '
        'AllevanLesezeichenSymbolLetzteBearbeitung
        '
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Bezeichnung = Nothing
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Farbe = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.FarbePunkt = System.Drawing.Color.Yellow
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Location = New System.Drawing.Point(6, 64)
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.MitNull = False
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.MitPunkt = False
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Name = "AllevanLesezeichenSymbolLetzteBearbeitung"
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.Size = New System.Drawing.Size(10, 23)
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.TabIndex = 15
        Me.AllevanLesezeichenSymbolLetzteBearbeitung.TabStop = False
        '
        'chkLesezeichenLetzteBearbeitung
        '
        Me.chkLesezeichenLetzteBearbeitung.AutoSize = True
        Me.chkLesezeichenLetzteBearbeitung.Enabled = False
        Me.chkLesezeichenLetzteBearbeitung.Location = New System.Drawing.Point(19, 65)
        Me.chkLesezeichenLetzteBearbeitung.MaximumSize = New System.Drawing.Size(444, 20)
        Me.chkLesezeichenLetzteBearbeitung.Name = "chkLesezeichenLetzteBearbeitung"
        Me.chkLesezeichenLetzteBearbeitung.Size = New System.Drawing.Size(314, 20)
        Me.chkLesezeichenLetzteBearbeitung.TabIndex = 16
        Me.chkLesezeichenLetzteBearbeitung.Text = "Letzte Bearbeitung (wird automatisch gesetzt)"
        Me.chkLesezeichenLetzteBearbeitung.UseVisualStyleBackColor = True
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.AutoSize = True
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.Controls.Add(Me.lnkEinstellungen)
        Me.AllevanPanel1.Controls.Add(Me.BtnAbbrechen)
        Me.AllevanPanel1.Controls.Add(Me.BtnSpeichern)
        Me.AllevanPanel1.Controls.Add(Me.AllevanLesezeichenSymbolLetzteBearbeitung)
        Me.AllevanPanel1.Controls.Add(Me.chkLesezeichenLetzteBearbeitung)
        Me.AllevanPanel1.Controls.Add(Me.Label2)
        Me.AllevanPanel1.Controls.Add(Me.Label1)
        Me.AllevanPanel1.Controls.Add(Me.LblOrganisationseinheit)
        Me.AllevanPanel1.Controls.Add(Me.AllevanLesezeichenSymbol3)
        Me.AllevanPanel1.Controls.Add(Me.chkLesezeichen1)
        Me.AllevanPanel1.Controls.Add(Me.chkLesezeichen3)
        Me.AllevanPanel1.Controls.Add(Me.AllevanLesezeichenSymbol1)
        Me.AllevanPanel1.Controls.Add(Me.AllevanLesezeichenSymbol2)
        Me.AllevanPanel1.Controls.Add(Me.chkLesezeichen2)
        Me.AllevanPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Size = New System.Drawing.Size(401, 210)
        Me.AllevanPanel1.TabIndex = 17
        '
        'lnkEinstellungen
        '
        Me.lnkEinstellungen.AutoSize = True
        Me.lnkEinstellungen.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.lnkEinstellungen.Location = New System.Drawing.Point(3, 42)
        Me.lnkEinstellungen.Name = "lnkEinstellungen"
        Me.lnkEinstellungen.Size = New System.Drawing.Size(153, 16)
        Me.lnkEinstellungen.TabIndex = 17
        Me.lnkEinstellungen.TabStop = True
        Me.lnkEinstellungen.Text = "Extras -> Einstellungen"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(153, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(239, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ändern."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(384, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Sie können Farbe und Bezeichnung der Lesezeichen unter"
        '
        'BeurteilungszeileLesezeichenZuordnen
        '
        Me.AcceptButton = Me.BtnSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.CancelButton = Me.BtnAbbrechen
        Me.ClientSize = New System.Drawing.Size(401, 210)
        Me.Controls.Add(Me.AllevanPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BeurteilungszeileLesezeichenZuordnen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Lesezeichen hinzufügen"
        Me.AllevanPanel1.ResumeLayout(False)
        Me.AllevanPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnSpeichern As AllevanButton
    Friend WithEvents BtnAbbrechen As AllevanButton
    Friend WithEvents LblOrganisationseinheit As System.Windows.Forms.Label
    Friend WithEvents chkLesezeichen1 As AllevanCheckBox
    Friend WithEvents AllevanLesezeichenSymbol1 As AllevanLesezeichenSymbol
    Friend WithEvents AllevanLesezeichenSymbol2 As AllevanLesezeichenSymbol
    Friend WithEvents chkLesezeichen2 As AllevanCheckBox
    Friend WithEvents AllevanLesezeichenSymbol3 As AllevanLesezeichenSymbol
    Friend WithEvents chkLesezeichen3 As AllevanCheckBox
    Friend WithEvents AllevanLesezeichenSymbolLetzteBearbeitung As AllevanLesezeichenSymbol
    Friend WithEvents chkLesezeichenLetzteBearbeitung As AllevanCheckBox
    Friend WithEvents AllevanPanel1 As AllevanPanel
    Friend WithEvents lnkEinstellungen As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
