<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichUnternehmenStammdaten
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
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlFelder = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.LblBezeichnung1 = New System.Windows.Forms.Label()
        Me.TxtBezeichnung1 = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblBezeichnung2 = New System.Windows.Forms.Label()
        Me.TxtBezeichnung2 = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblBezeichnung3 = New System.Windows.Forms.Label()
        Me.TxtBezeichnung3 = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblAnschrift1 = New System.Windows.Forms.Label()
        Me.TxtAnschrift1 = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblAnschrift2 = New System.Windows.Forms.Label()
        Me.TxtAnschrift2 = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblAnschrift3 = New System.Windows.Forms.Label()
        Me.TxtAnschrift3 = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblBranche = New System.Windows.Forms.Label()
        Me.CboBranche = New GefBU_ALLEVAN.AllevanComboBox()
        Me.LblKommentar = New System.Windows.Forms.Label()
        Me.TxtKommentar = New GefBU_ALLEVAN.AllevanTextbox()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnSchliessen = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnLoeschen = New GefBU_ALLEVAN.AllevanButton()
        Me.PnlBasis.SuspendLayout()
        Me.PnlFelder.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.AutoScrollMinSize = New System.Drawing.Size(700, 470)
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.LblUeberschrift)
        Me.PnlBasis.Controls.Add(Me.PnlFelder)
        Me.PnlBasis.Controls.Add(Me.BtnOK)
        Me.PnlBasis.Controls.Add(Me.BtnCancel)
        Me.PnlBasis.Controls.Add(Me.BtnSchliessen)
        Me.PnlBasis.Controls.Add(Me.BtnLoeschen)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Padding = New System.Windows.Forms.Padding(20)
        Me.PnlBasis.TabIndex = 0
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LblUeberschrift.Location = New System.Drawing.Point(20, 20)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.Text = "Stammdaten"
        '
        'PnlFelder
        '
        Me.PnlFelder.Location = New System.Drawing.Point(20, 60)
        Me.PnlFelder.MausradGesperrt = False
        Me.PnlFelder.Name = "PnlFelder"
        Me.PnlFelder.Size = New System.Drawing.Size(660, 340)
        Me.PnlFelder.TabIndex = 1
        '
        'LblBezeichnung1
        '
        Me.LblBezeichnung1.Location = New System.Drawing.Point(0, 8)
        Me.LblBezeichnung1.Name = "LblBezeichnung1"
        Me.LblBezeichnung1.Size = New System.Drawing.Size(200, 20)
        Me.LblBezeichnung1.Text = "Name des Unternehmens *"
        '
        'TxtBezeichnung1
        '
        Me.TxtBezeichnung1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtBezeichnung1.Location = New System.Drawing.Point(210, 5)
        Me.TxtBezeichnung1.Multiline = False
        Me.TxtBezeichnung1.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtBezeichnung1.Name = "TxtBezeichnung1"
        Me.TxtBezeichnung1.Size = New System.Drawing.Size(440, 24)
        Me.TxtBezeichnung1.TabIndex = 0
        Me.PnlFelder.Controls.Add(Me.LblBezeichnung1)
        Me.PnlFelder.Controls.Add(Me.TxtBezeichnung1)
        '
        'LblBezeichnung2
        '
        Me.LblBezeichnung2.Location = New System.Drawing.Point(0, 40)
        Me.LblBezeichnung2.Name = "LblBezeichnung2"
        Me.LblBezeichnung2.Size = New System.Drawing.Size(200, 20)
        Me.LblBezeichnung2.Text = "Namenszusatz"
        '
        'TxtBezeichnung2
        '
        Me.TxtBezeichnung2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtBezeichnung2.Location = New System.Drawing.Point(210, 37)
        Me.TxtBezeichnung2.Multiline = False
        Me.TxtBezeichnung2.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtBezeichnung2.Name = "TxtBezeichnung2"
        Me.TxtBezeichnung2.Size = New System.Drawing.Size(440, 24)
        Me.TxtBezeichnung2.TabIndex = 1
        Me.PnlFelder.Controls.Add(Me.LblBezeichnung2)
        Me.PnlFelder.Controls.Add(Me.TxtBezeichnung2)
        '
        'LblBezeichnung3
        '
        Me.LblBezeichnung3.Location = New System.Drawing.Point(0, 72)
        Me.LblBezeichnung3.Name = "LblBezeichnung3"
        Me.LblBezeichnung3.Size = New System.Drawing.Size(200, 20)
        Me.LblBezeichnung3.Text = "Standort / Abteilung"
        '
        'TxtBezeichnung3
        '
        Me.TxtBezeichnung3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtBezeichnung3.Location = New System.Drawing.Point(210, 69)
        Me.TxtBezeichnung3.Multiline = False
        Me.TxtBezeichnung3.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtBezeichnung3.Name = "TxtBezeichnung3"
        Me.TxtBezeichnung3.Size = New System.Drawing.Size(440, 24)
        Me.TxtBezeichnung3.TabIndex = 2
        Me.PnlFelder.Controls.Add(Me.LblBezeichnung3)
        Me.PnlFelder.Controls.Add(Me.TxtBezeichnung3)
        '
        'LblAnschrift1
        '
        Me.LblAnschrift1.Location = New System.Drawing.Point(0, 104)
        Me.LblAnschrift1.Name = "LblAnschrift1"
        Me.LblAnschrift1.Size = New System.Drawing.Size(200, 20)
        Me.LblAnschrift1.Text = "Straße und Hausnummer"
        '
        'TxtAnschrift1
        '
        Me.TxtAnschrift1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtAnschrift1.Location = New System.Drawing.Point(210, 101)
        Me.TxtAnschrift1.Multiline = False
        Me.TxtAnschrift1.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtAnschrift1.Name = "TxtAnschrift1"
        Me.TxtAnschrift1.Size = New System.Drawing.Size(440, 24)
        Me.TxtAnschrift1.TabIndex = 3
        Me.PnlFelder.Controls.Add(Me.LblAnschrift1)
        Me.PnlFelder.Controls.Add(Me.TxtAnschrift1)
        '
        'LblAnschrift2
        '
        Me.LblAnschrift2.Location = New System.Drawing.Point(0, 136)
        Me.LblAnschrift2.Name = "LblAnschrift2"
        Me.LblAnschrift2.Size = New System.Drawing.Size(200, 20)
        Me.LblAnschrift2.Text = "PLZ und Ort"
        '
        'TxtAnschrift2
        '
        Me.TxtAnschrift2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtAnschrift2.Location = New System.Drawing.Point(210, 133)
        Me.TxtAnschrift2.Multiline = False
        Me.TxtAnschrift2.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtAnschrift2.Name = "TxtAnschrift2"
        Me.TxtAnschrift2.Size = New System.Drawing.Size(440, 24)
        Me.TxtAnschrift2.TabIndex = 4
        Me.PnlFelder.Controls.Add(Me.LblAnschrift2)
        Me.PnlFelder.Controls.Add(Me.TxtAnschrift2)
        '
        'LblAnschrift3
        '
        Me.LblAnschrift3.Location = New System.Drawing.Point(0, 168)
        Me.LblAnschrift3.Name = "LblAnschrift3"
        Me.LblAnschrift3.Size = New System.Drawing.Size(200, 20)
        Me.LblAnschrift3.Text = "Land"
        '
        'TxtAnschrift3
        '
        Me.TxtAnschrift3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtAnschrift3.Location = New System.Drawing.Point(210, 165)
        Me.TxtAnschrift3.Multiline = False
        Me.TxtAnschrift3.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtAnschrift3.Name = "TxtAnschrift3"
        Me.TxtAnschrift3.Size = New System.Drawing.Size(440, 24)
        Me.TxtAnschrift3.TabIndex = 5
        Me.PnlFelder.Controls.Add(Me.LblAnschrift3)
        Me.PnlFelder.Controls.Add(Me.TxtAnschrift3)
        '
        'LblBranche
        '
        Me.LblBranche.Location = New System.Drawing.Point(0, 200)
        Me.LblBranche.Name = "LblBranche"
        Me.LblBranche.Size = New System.Drawing.Size(200, 20)
        Me.LblBranche.Text = "Branche"
        '
        'CboBranche
        '
        Me.CboBranche.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CboBranche.Location = New System.Drawing.Point(210, 197)
        Me.CboBranche.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboBranche.Name = "CboBranche"
        Me.CboBranche.Size = New System.Drawing.Size(440, 24)
        Me.CboBranche.TabIndex = 6
        Me.PnlFelder.Controls.Add(Me.LblBranche)
        Me.PnlFelder.Controls.Add(Me.CboBranche)
        '
        'LblKommentar
        '
        Me.LblKommentar.Location = New System.Drawing.Point(0, 232)
        Me.LblKommentar.Name = "LblKommentar"
        Me.LblKommentar.Size = New System.Drawing.Size(200, 20)
        Me.LblKommentar.Text = "Kommentar"
        '
        'TxtKommentar
        '
        Me.TxtKommentar.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtKommentar.Location = New System.Drawing.Point(210, 229)
        Me.TxtKommentar.Multiline = True
        Me.TxtKommentar.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtKommentar.Name = "TxtKommentar"
        Me.TxtKommentar.Size = New System.Drawing.Size(440, 70)
        Me.TxtKommentar.TabIndex = 7
        Me.PnlFelder.Controls.Add(Me.LblKommentar)
        Me.PnlFelder.Controls.Add(Me.TxtKommentar)
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(230, 410)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(92, 30)
        Me.BtnOK.TabIndex = 10
        Me.BtnOK.Text = "Speichern"
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(330, 410)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(110, 30)
        Me.BtnCancel.TabIndex = 11
        Me.BtnCancel.Text = "Abbrechen"
        '
        'BtnSchliessen
        '
        Me.BtnSchliessen.Location = New System.Drawing.Point(450, 410)
        Me.BtnSchliessen.Name = "BtnSchliessen"
        Me.BtnSchliessen.Size = New System.Drawing.Size(150, 30)
        Me.BtnSchliessen.TabIndex = 12
        Me.BtnSchliessen.Text = "Unternehmen schließen"
        '
        'BtnLoeschen
        '
        Me.BtnLoeschen.Location = New System.Drawing.Point(610, 410)
        Me.BtnLoeschen.Name = "BtnLoeschen"
        Me.BtnLoeschen.Size = New System.Drawing.Size(150, 30)
        Me.BtnLoeschen.TabIndex = 13
        Me.BtnLoeschen.Text = "Unternehmen löschen"
        '
        'BereichUnternehmenStammdaten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.PnlBasis)
        Me.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Name = "BereichUnternehmenStammdaten"
        Me.Size = New System.Drawing.Size(800, 480)
        Me.PnlFelder.ResumeLayout(False)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents PnlFelder As AllevanPanel
    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents LblBezeichnung1 As Label
    Friend WithEvents TxtBezeichnung1 As AllevanTextbox
    Friend WithEvents LblBezeichnung2 As Label
    Friend WithEvents TxtBezeichnung2 As AllevanTextbox
    Friend WithEvents LblBezeichnung3 As Label
    Friend WithEvents TxtBezeichnung3 As AllevanTextbox
    Friend WithEvents LblAnschrift1 As Label
    Friend WithEvents TxtAnschrift1 As AllevanTextbox
    Friend WithEvents LblAnschrift2 As Label
    Friend WithEvents TxtAnschrift2 As AllevanTextbox
    Friend WithEvents LblAnschrift3 As Label
    Friend WithEvents TxtAnschrift3 As AllevanTextbox
    Friend WithEvents LblBranche As Label
    Friend WithEvents CboBranche As AllevanComboBox
    Friend WithEvents LblKommentar As Label
    Friend WithEvents TxtKommentar As AllevanTextbox
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnSchliessen As AllevanButton
    Friend WithEvents BtnLoeschen As AllevanButton
End Class
