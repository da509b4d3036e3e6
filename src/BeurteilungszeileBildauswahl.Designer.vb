<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BeurteilungszeileBildauswahl
    Inherits BasisForm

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
        Me.LblBezeichnung = New System.Windows.Forms.Label()
        Me.LblHinweiseZuBildrechten = New System.Windows.Forms.Label()
        Me.TxtHinweiseZuBildrechten = New GefBU_ALLEVAN.AllevanTextbox()
        Me.BildAuswahl = New GefBU_ALLEVAN.AllevanBildAuswahl()
        Me.TxtBezeichnung = New GefBU_ALLEVAN.AllevanTextbox()
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.btnRechtsdrehung = New GefBU_ALLEVAN.AllevanButton()
        Me.btnLinksdrehung = New GefBU_ALLEVAN.AllevanButton()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblBezeichnung
        '
        Me.LblBezeichnung.AutoSize = True
        Me.LblBezeichnung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblBezeichnung.Location = New System.Drawing.Point(163, 12)
        Me.LblBezeichnung.Name = "LblBezeichnung"
        Me.LblBezeichnung.Size = New System.Drawing.Size(93, 16)
        Me.LblBezeichnung.TabIndex = 1
        Me.LblBezeichnung.Text = "Bezeichnung:"
        '
        'LblHinweiseZuBildrechten
        '
        Me.LblHinweiseZuBildrechten.AutoSize = True
        Me.LblHinweiseZuBildrechten.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblHinweiseZuBildrechten.Location = New System.Drawing.Point(163, 104)
        Me.LblHinweiseZuBildrechten.Name = "LblHinweiseZuBildrechten"
        Me.LblHinweiseZuBildrechten.Size = New System.Drawing.Size(154, 16)
        Me.LblHinweiseZuBildrechten.TabIndex = 3
        Me.LblHinweiseZuBildrechten.Text = "Angabe zu Bildrechten:"
        '
        'TxtHinweiseZuBildrechten
        '
        Me.TxtHinweiseZuBildrechten.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHinweiseZuBildrechten.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtHinweiseZuBildrechten.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtHinweiseZuBildrechten.Location = New System.Drawing.Point(166, 123)
        Me.TxtHinweiseZuBildrechten.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtHinweiseZuBildrechten.MaxLength = 32767
        Me.TxtHinweiseZuBildrechten.Multiline = False
        Me.TxtHinweiseZuBildrechten.Name = "TxtHinweiseZuBildrechten"
        Me.TxtHinweiseZuBildrechten.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtHinweiseZuBildrechten.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtHinweiseZuBildrechten.ReadOnly = False
        Me.TxtHinweiseZuBildrechten.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtHinweiseZuBildrechten.Size = New System.Drawing.Size(306, 24)
        Me.TxtHinweiseZuBildrechten.TabIndex = 4
        '
        'BildAuswahl
        '
        Me.BildAuswahl.BackColor = System.Drawing.SystemColors.Window
        Me.BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.RotateNoneFlipNone
        Me.BildAuswahl.BildPfad = ""
        Me.BildAuswahl.BildWaehlenImmerNeuauswahl = True
        Me.BildAuswahl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BildAuswahl.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BildAuswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BildAuswahl.Location = New System.Drawing.Point(13, 12)
        Me.BildAuswahl.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BildAuswahl.Name = "BildAuswahl"
        Me.BildAuswahl.Size = New System.Drawing.Size(134, 134)
        Me.BildAuswahl.TabIndex = 0
        Me.BildAuswahl.Text_Dialog_BildAenderOderLoeschen = "Möchten Sie ein neues Bild auswählen oder nur das vorhandene Bild entfernen?"
        Me.BildAuswahl.Text_Label_BildAendern = "Klicken um ein anderes Bild auszuwählen."
        Me.BildAuswahl.Text_Label_BildInitial = "Hier klicken um ein Bild auszuwählen."
        Me.BildAuswahl.Text_Label_BildNichtverfuegbar = "Das Bild ist momentan nicht verfügbar."
        '
        'TxtBezeichnung
        '
        Me.TxtBezeichnung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBezeichnung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtBezeichnung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtBezeichnung.Location = New System.Drawing.Point(166, 31)
        Me.TxtBezeichnung.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtBezeichnung.MaxLength = 32767
        Me.TxtBezeichnung.Multiline = True
        Me.TxtBezeichnung.Name = "TxtBezeichnung"
        Me.TxtBezeichnung.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtBezeichnung.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtBezeichnung.ReadOnly = False
        Me.TxtBezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtBezeichnung.Size = New System.Drawing.Size(306, 53)
        Me.TxtBezeichnung.TabIndex = 2
        '
        'BtnCancel
        '
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.Location = New System.Drawing.Point(220, 175)
        Me.BtnCancel.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 27)
        Me.BtnCancel.TabIndex = 6
        Me.BtnCancel.Text = "Abbrechen"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.Location = New System.Drawing.Point(347, 175)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(123, 27)
        Me.BtnOK.TabIndex = 5
        Me.BtnOK.Text = "Speichern"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.btnRechtsdrehung)
        Me.PnlBasis.Controls.Add(Me.btnLinksdrehung)
        Me.PnlBasis.Controls.Add(Me.BildAuswahl)
        Me.PnlBasis.Controls.Add(Me.LblBezeichnung)
        Me.PnlBasis.Controls.Add(Me.TxtBezeichnung)
        Me.PnlBasis.Controls.Add(Me.LblHinweiseZuBildrechten)
        Me.PnlBasis.Controls.Add(Me.TxtHinweiseZuBildrechten)
        Me.PnlBasis.Controls.Add(Me.BtnOK)
        Me.PnlBasis.Controls.Add(Me.BtnCancel)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(484, 215)
        Me.PnlBasis.TabIndex = 0
        '
        'btnRechtsdrehung
        '
        Me.btnRechtsdrehung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRechtsdrehung.Image = My.Resources.Resources.bild_drehen_rechts
        Me.btnRechtsdrehung.Location = New System.Drawing.Point(84, 152)
        Me.btnRechtsdrehung.Name = "btnRechtsdrehung"
        Me.btnRechtsdrehung.Size = New System.Drawing.Size(64, 23)
        Me.btnRechtsdrehung.TabIndex = 8
        Me.btnRechtsdrehung.UseVisualStyleBackColor = True
        '
        'btnLinksdrehung
        '
        Me.btnLinksdrehung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLinksdrehung.Image = My.Resources.Resources.bild_drehen_links
        Me.btnLinksdrehung.Location = New System.Drawing.Point(13, 152)
        Me.btnLinksdrehung.Name = "btnLinksdrehung"
        Me.btnLinksdrehung.Size = New System.Drawing.Size(64, 23)
        Me.btnLinksdrehung.TabIndex = 7
        Me.btnLinksdrehung.UseVisualStyleBackColor = True
        '
        'BeurteilungszeileBildauswahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(484, 215)
        Me.Controls.Add(Me.PnlBasis)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BeurteilungszeileBildauswahl"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Bild-Auswahl"
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblBezeichnung As Label
    Friend WithEvents LblHinweiseZuBildrechten As Label
    Friend WithEvents BildAuswahl As AllevanBildAuswahl
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents PnlBasis As AllevanPanel
    Public WithEvents TxtHinweiseZuBildrechten As AllevanTextbox
    Public WithEvents TxtBezeichnung As AllevanTextbox
    Friend WithEvents btnRechtsdrehung As AllevanButton
    Friend WithEvents btnLinksdrehung As AllevanButton
End Class
