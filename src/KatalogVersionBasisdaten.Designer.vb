<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KatalogVersionBasisdaten
    Inherits Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        PnlBasis = New AllevanPanel(components)
        NumVersionsStand = New NumericUpDown()
        CboAktivStatus = New AllevanComboBox()
        LblAktivStatus = New Label()
        BtnOK = New AllevanButton()
        BtnCancel = New AllevanButton()
        BtnLoeschen = New AllevanButton()
        GrpBearbeitungsInfo = New GroupBox()
        BtnSperre = New AllevanButton()
        CboGesperrtDurch = New AllevanComboBox()
        TxtGesperrtAm = New AllevanTextbox()
        LblGesperrtDurch = New Label()
        TxtGeaendertDurch = New AllevanTextbox()
        TxtGeaendertAm = New AllevanTextbox()
        LblGeaendert = New Label()
        TxtErstelltDurch = New AllevanTextbox()
        TxtErstelltAm = New AllevanTextbox()
        LblErstellt = New Label()
        TxtKommentar = New AllevanTextbox()
        LblKommentar = New Label()
        CboBearbeitungsstatus = New AllevanComboBox()
        LblBearbeitungsstatus = New Label()
        TxtVersionsnummer = New AllevanTextbox()
        LblVersionsnummer = New Label()
        TxtBezeichnung = New AllevanTextbox()
        LblBezeichnung = New Label()
        PnlBasis.SuspendLayout()
        CType(NumVersionsStand, ComponentModel.ISupportInitialize).BeginInit()
        GrpBearbeitungsInfo.SuspendLayout()
        SuspendLayout()
        ' 
        ' PnlBasis
        ' 
        PnlBasis.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlBasis.Controls.Add(NumVersionsStand)
        PnlBasis.Controls.Add(CboAktivStatus)
        PnlBasis.Controls.Add(LblAktivStatus)
        PnlBasis.Controls.Add(BtnOK)
        PnlBasis.Controls.Add(BtnCancel)
        PnlBasis.Controls.Add(BtnLoeschen)
        PnlBasis.Controls.Add(GrpBearbeitungsInfo)
        PnlBasis.Controls.Add(TxtKommentar)
        PnlBasis.Controls.Add(LblKommentar)
        PnlBasis.Controls.Add(CboBearbeitungsstatus)
        PnlBasis.Controls.Add(LblBearbeitungsstatus)
        PnlBasis.Controls.Add(TxtVersionsnummer)
        PnlBasis.Controls.Add(LblVersionsnummer)
        PnlBasis.Controls.Add(TxtBezeichnung)
        PnlBasis.Controls.Add(LblBezeichnung)
        PnlBasis.Dock = DockStyle.Fill
        PnlBasis.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlBasis.Location = New Point(0, 0)
        PnlBasis.MausradGesperrt = False
        PnlBasis.Name = "PnlBasis"
        PnlBasis.Size = New Size(700, 500)
        PnlBasis.TabIndex = 1
        ' 
        ' NumVersionsStand
        ' 
        NumVersionsStand.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        NumVersionsStand.BorderStyle = BorderStyle.FixedSingle
        NumVersionsStand.Location = New Point(303, 59)
        NumVersionsStand.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        NumVersionsStand.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        NumVersionsStand.Name = "NumVersionsStand"
        NumVersionsStand.Size = New Size(381, 23)
        NumVersionsStand.TabIndex = 5
        NumVersionsStand.Value = New Decimal(New Integer() {1, 0, 0, 0})
        ' 
        ' CboAktivStatus
        ' 
        CboAktivStatus.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        CboAktivStatus.Cursor = Cursors.Hand
        CboAktivStatus.DropDownStyle = ComboBoxStyle.DropDownList
        CboAktivStatus.FlatStyle = FlatStyle.Flat
        CboAktivStatus.FormattingEnabled = True
        CboAktivStatus.Location = New Point(143, 92)
        CboAktivStatus.Margin = New Padding(2, 4, 2, 4)
        CboAktivStatus.Name = "CboAktivStatus"
        CboAktivStatus.Size = New Size(541, 24)
        CboAktivStatus.TabIndex = 7
        ' 
        ' LblAktivStatus
        ' 
        LblAktivStatus.AutoSize = True
        LblAktivStatus.Location = New Point(5, 96)
        LblAktivStatus.Margin = New Padding(2, 0, 2, 0)
        LblAktivStatus.Name = "LblAktivStatus"
        LblAktivStatus.Size = New Size(86, 16)
        LblAktivStatus.TabIndex = 6
        LblAktivStatus.Text = "Aktiv Status:"
        ' 
        ' BtnOK
        ' 
        BtnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnOK.Cursor = Cursors.Hand
        BtnOK.FlatStyle = FlatStyle.Flat
        BtnOK.Location = New Point(561, 283)
        BtnOK.Margin = New Padding(2, 4, 2, 4)
        BtnOK.Name = "BtnOK"
        BtnOK.Size = New Size(123, 27)
        BtnOK.TabIndex = 901
        BtnOK.Text = "Speichern"
        BtnOK.UseVisualStyleBackColor = True
        ' 
        ' BtnCancel
        ' 
        BtnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnCancel.Cursor = Cursors.Hand
        BtnCancel.FlatStyle = FlatStyle.Flat
        BtnCancel.Location = New Point(413, 283)
        BtnCancel.Margin = New Padding(2, 4, 2, 4)
        BtnCancel.Name = "BtnCancel"
        BtnCancel.Size = New Size(123, 27)
        BtnCancel.TabIndex = 902
        BtnCancel.Text = "Abbrechen"
        BtnCancel.UseVisualStyleBackColor = True
        ' 
        ' BtnLoeschen
        ' 
        BtnLoeschen.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnLoeschen.Cursor = Cursors.Hand
        BtnLoeschen.FlatStyle = FlatStyle.Flat
        BtnLoeschen.Location = New Point(143, 283)
        BtnLoeschen.Margin = New Padding(2, 4, 2, 4)
        BtnLoeschen.Name = "BtnLoeschen"
        BtnLoeschen.Size = New Size(123, 27)
        BtnLoeschen.TabIndex = 903
        BtnLoeschen.Text = "Löschen"
        BtnLoeschen.UseVisualStyleBackColor = True
        ' 
        ' GrpBearbeitungsInfo
        ' 
        GrpBearbeitungsInfo.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        GrpBearbeitungsInfo.Controls.Add(BtnSperre)
        GrpBearbeitungsInfo.Controls.Add(CboGesperrtDurch)
        GrpBearbeitungsInfo.Controls.Add(TxtGesperrtAm)
        GrpBearbeitungsInfo.Controls.Add(LblGesperrtDurch)
        GrpBearbeitungsInfo.Controls.Add(TxtGeaendertDurch)
        GrpBearbeitungsInfo.Controls.Add(TxtGeaendertAm)
        GrpBearbeitungsInfo.Controls.Add(LblGeaendert)
        GrpBearbeitungsInfo.Controls.Add(TxtErstelltDurch)
        GrpBearbeitungsInfo.Controls.Add(TxtErstelltAm)
        GrpBearbeitungsInfo.Controls.Add(LblErstellt)
        GrpBearbeitungsInfo.Location = New Point(8, 323)
        GrpBearbeitungsInfo.Name = "GrpBearbeitungsInfo"
        GrpBearbeitungsInfo.Size = New Size(676, 169)
        GrpBearbeitungsInfo.TabIndex = 1000
        GrpBearbeitungsInfo.TabStop = False
        GrpBearbeitungsInfo.Text = "Bearbeitungs-Infos"
        ' 
        ' BtnSperre
        ' 
        BtnSperre.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnSperre.Cursor = Cursors.Hand
        BtnSperre.FlatStyle = FlatStyle.Flat
        BtnSperre.Location = New Point(553, 128)
        BtnSperre.Margin = New Padding(2, 4, 2, 4)
        BtnSperre.Name = "BtnSperre"
        BtnSperre.Size = New Size(113, 27)
        BtnSperre.TabIndex = 905
        BtnSperre.Text = "Weiterleiten"
        BtnSperre.UseVisualStyleBackColor = True
        ' 
        ' CboGesperrtDurch
        ' 
        CboGesperrtDurch.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        CboGesperrtDurch.Cursor = Cursors.Hand
        CboGesperrtDurch.DropDownStyle = ComboBoxStyle.DropDownList
        CboGesperrtDurch.FlatStyle = FlatStyle.Flat
        CboGesperrtDurch.FormattingEnabled = True
        CboGesperrtDurch.Location = New Point(327, 96)
        CboGesperrtDurch.Margin = New Padding(2, 4, 2, 4)
        CboGesperrtDurch.Name = "CboGesperrtDurch"
        CboGesperrtDurch.Size = New Size(339, 24)
        CboGesperrtDurch.TabIndex = 108
        ' 
        ' TxtGesperrtAm
        ' 
        TxtGesperrtAm.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtGesperrtAm.Enabled = False
        TxtGesperrtAm.Font = New Font("Arial", 10F)
        TxtGesperrtAm.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtGesperrtAm.Location = New Point(189, 96)
        TxtGesperrtAm.Margin = New Padding(4, 3, 4, 3)
        TxtGesperrtAm.MaxLength = 32767
        TxtGesperrtAm.Multiline = False
        TxtGesperrtAm.Name = "TxtGesperrtAm"
        TxtGesperrtAm.Padding = New Padding(5, 2, 5, 2)
        TxtGesperrtAm.PasswordChar = Nothing
        TxtGesperrtAm.ReadOnly = False
        TxtGesperrtAm.Scrollbars = ScrollBars.None
        TxtGesperrtAm.Size = New Size(132, 24)
        TxtGesperrtAm.TabIndex = 106
        ' 
        ' LblGesperrtDurch
        ' 
        LblGesperrtDurch.AutoSize = True
        LblGesperrtDurch.Location = New Point(7, 100)
        LblGesperrtDurch.Margin = New Padding(4, 0, 4, 0)
        LblGesperrtDurch.Name = "LblGesperrtDurch"
        LblGesperrtDurch.Size = New Size(178, 16)
        LblGesperrtDurch.TabIndex = 107
        LblGesperrtDurch.Text = "In Bearbeitung seit / durch:"
        ' 
        ' TxtGeaendertDurch
        ' 
        TxtGeaendertDurch.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        TxtGeaendertDurch.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtGeaendertDurch.Enabled = False
        TxtGeaendertDurch.Font = New Font("Arial", 10F)
        TxtGeaendertDurch.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtGeaendertDurch.Location = New Point(327, 58)
        TxtGeaendertDurch.Margin = New Padding(4, 3, 4, 3)
        TxtGeaendertDurch.MaxLength = 32767
        TxtGeaendertDurch.Multiline = False
        TxtGeaendertDurch.Name = "TxtGeaendertDurch"
        TxtGeaendertDurch.Padding = New Padding(5, 2, 5, 2)
        TxtGeaendertDurch.PasswordChar = Nothing
        TxtGeaendertDurch.ReadOnly = False
        TxtGeaendertDurch.Scrollbars = ScrollBars.None
        TxtGeaendertDurch.Size = New Size(339, 24)
        TxtGeaendertDurch.TabIndex = 106
        ' 
        ' TxtGeaendertAm
        ' 
        TxtGeaendertAm.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtGeaendertAm.Enabled = False
        TxtGeaendertAm.Font = New Font("Arial", 10F)
        TxtGeaendertAm.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtGeaendertAm.Location = New Point(189, 58)
        TxtGeaendertAm.Margin = New Padding(4, 3, 4, 3)
        TxtGeaendertAm.MaxLength = 32767
        TxtGeaendertAm.Multiline = False
        TxtGeaendertAm.Name = "TxtGeaendertAm"
        TxtGeaendertAm.Padding = New Padding(5, 2, 5, 2)
        TxtGeaendertAm.PasswordChar = Nothing
        TxtGeaendertAm.ReadOnly = False
        TxtGeaendertAm.Scrollbars = ScrollBars.None
        TxtGeaendertAm.Size = New Size(132, 24)
        TxtGeaendertAm.TabIndex = 105
        ' 
        ' LblGeaendert
        ' 
        LblGeaendert.AutoSize = True
        LblGeaendert.Location = New Point(7, 62)
        LblGeaendert.Margin = New Padding(4, 0, 4, 0)
        LblGeaendert.Name = "LblGeaendert"
        LblGeaendert.Size = New Size(143, 16)
        LblGeaendert.TabIndex = 104
        LblGeaendert.Text = "Geändert am / durch:"
        ' 
        ' TxtErstelltDurch
        ' 
        TxtErstelltDurch.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        TxtErstelltDurch.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtErstelltDurch.Enabled = False
        TxtErstelltDurch.Font = New Font("Arial", 10F)
        TxtErstelltDurch.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtErstelltDurch.Location = New Point(326, 21)
        TxtErstelltDurch.Margin = New Padding(4, 3, 4, 3)
        TxtErstelltDurch.MaxLength = 32767
        TxtErstelltDurch.Multiline = False
        TxtErstelltDurch.Name = "TxtErstelltDurch"
        TxtErstelltDurch.Padding = New Padding(5, 2, 5, 2)
        TxtErstelltDurch.PasswordChar = Nothing
        TxtErstelltDurch.ReadOnly = False
        TxtErstelltDurch.Scrollbars = ScrollBars.None
        TxtErstelltDurch.Size = New Size(340, 24)
        TxtErstelltDurch.TabIndex = 103
        ' 
        ' TxtErstelltAm
        ' 
        TxtErstelltAm.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtErstelltAm.Enabled = False
        TxtErstelltAm.Font = New Font("Arial", 10F)
        TxtErstelltAm.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtErstelltAm.Location = New Point(189, 21)
        TxtErstelltAm.Margin = New Padding(4, 3, 4, 3)
        TxtErstelltAm.MaxLength = 32767
        TxtErstelltAm.Multiline = False
        TxtErstelltAm.Name = "TxtErstelltAm"
        TxtErstelltAm.Padding = New Padding(5, 2, 5, 2)
        TxtErstelltAm.PasswordChar = Nothing
        TxtErstelltAm.ReadOnly = False
        TxtErstelltAm.Scrollbars = ScrollBars.None
        TxtErstelltAm.Size = New Size(132, 24)
        TxtErstelltAm.TabIndex = 102
        ' 
        ' LblErstellt
        ' 
        LblErstellt.AutoSize = True
        LblErstellt.Location = New Point(7, 25)
        LblErstellt.Margin = New Padding(4, 0, 4, 0)
        LblErstellt.Name = "LblErstellt"
        LblErstellt.Size = New Size(126, 16)
        LblErstellt.TabIndex = 101
        LblErstellt.Text = "Erstellt am / durch:"
        ' 
        ' TxtKommentar
        ' 
        TxtKommentar.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        TxtKommentar.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtKommentar.Font = New Font("Arial", 10F)
        TxtKommentar.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtKommentar.Location = New Point(143, 130)
        TxtKommentar.Margin = New Padding(4, 3, 4, 3)
        TxtKommentar.MaxLength = 32767
        TxtKommentar.Multiline = True
        TxtKommentar.Name = "TxtKommentar"
        TxtKommentar.Padding = New Padding(5, 2, 5, 2)
        TxtKommentar.PasswordChar = Nothing
        TxtKommentar.ReadOnly = False
        TxtKommentar.Scrollbars = ScrollBars.Vertical
        TxtKommentar.Size = New Size(541, 140)
        TxtKommentar.TabIndex = 10
        ' 
        ' LblKommentar
        ' 
        LblKommentar.Location = New Point(5, 130)
        LblKommentar.Margin = New Padding(2, 0, 2, 0)
        LblKommentar.Name = "LblKommentar"
        LblKommentar.Size = New Size(133, 76)
        LblKommentar.TabIndex = 9
        LblKommentar.Text = "Redaktioneller " & vbCrLf & "Kommentar / " & vbCrLf & "Hinweise zu " & vbCrLf & "dieser Version:"
        ' 
        ' CboBearbeitungsstatus
        ' 
        CboBearbeitungsstatus.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        CboBearbeitungsstatus.Cursor = Cursors.Hand
        CboBearbeitungsstatus.DropDownStyle = ComboBoxStyle.DropDownList
        CboBearbeitungsstatus.FlatStyle = FlatStyle.Flat
        CboBearbeitungsstatus.FormattingEnabled = True
        CboBearbeitungsstatus.Location = New Point(8, 246)
        CboBearbeitungsstatus.Margin = New Padding(2, 4, 2, 4)
        CboBearbeitungsstatus.Name = "CboBearbeitungsstatus"
        CboBearbeitungsstatus.Size = New Size(96, 24)
        CboBearbeitungsstatus.TabIndex = 6
        CboBearbeitungsstatus.Visible = False
        ' 
        ' LblBearbeitungsstatus
        ' 
        LblBearbeitungsstatus.AutoSize = True
        LblBearbeitungsstatus.Location = New Point(4, 224)
        LblBearbeitungsstatus.Margin = New Padding(2, 0, 2, 0)
        LblBearbeitungsstatus.Name = "LblBearbeitungsstatus"
        LblBearbeitungsstatus.Size = New Size(134, 16)
        LblBearbeitungsstatus.TabIndex = 5
        LblBearbeitungsstatus.Text = "Bearbeitungsstatus:"
        LblBearbeitungsstatus.Visible = False
        ' 
        ' TxtVersionsnummer
        ' 
        TxtVersionsnummer.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtVersionsnummer.Enabled = False
        TxtVersionsnummer.Font = New Font("Arial", 10F)
        TxtVersionsnummer.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtVersionsnummer.Location = New Point(143, 58)
        TxtVersionsnummer.Margin = New Padding(4, 3, 4, 3)
        TxtVersionsnummer.MaxLength = 32767
        TxtVersionsnummer.Multiline = False
        TxtVersionsnummer.Name = "TxtVersionsnummer"
        TxtVersionsnummer.Padding = New Padding(5, 2, 5, 2)
        TxtVersionsnummer.PasswordChar = Nothing
        TxtVersionsnummer.ReadOnly = False
        TxtVersionsnummer.Scrollbars = ScrollBars.None
        TxtVersionsnummer.Size = New Size(154, 24)
        TxtVersionsnummer.TabIndex = 4
        ' 
        ' LblVersionsnummer
        ' 
        LblVersionsnummer.AutoSize = True
        LblVersionsnummer.Location = New Point(5, 62)
        LblVersionsnummer.Margin = New Padding(2, 0, 2, 0)
        LblVersionsnummer.Name = "LblVersionsnummer"
        LblVersionsnummer.Size = New Size(106, 16)
        LblVersionsnummer.TabIndex = 3
        LblVersionsnummer.Text = "Versionsstand*:"
        ' 
        ' TxtBezeichnung
        ' 
        TxtBezeichnung.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        TxtBezeichnung.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtBezeichnung.Font = New Font("Arial", 10F)
        TxtBezeichnung.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtBezeichnung.Location = New Point(143, 24)
        TxtBezeichnung.Margin = New Padding(4, 3, 4, 3)
        TxtBezeichnung.MaxLength = 32767
        TxtBezeichnung.Multiline = False
        TxtBezeichnung.Name = "TxtBezeichnung"
        TxtBezeichnung.Padding = New Padding(5, 2, 5, 2)
        TxtBezeichnung.PasswordChar = Nothing
        TxtBezeichnung.ReadOnly = False
        TxtBezeichnung.Scrollbars = ScrollBars.None
        TxtBezeichnung.Size = New Size(541, 24)
        TxtBezeichnung.TabIndex = 2
        ' 
        ' LblBezeichnung
        ' 
        LblBezeichnung.AutoSize = True
        LblBezeichnung.Location = New Point(5, 28)
        LblBezeichnung.Margin = New Padding(4, 0, 4, 0)
        LblBezeichnung.Name = "LblBezeichnung"
        LblBezeichnung.Size = New Size(98, 16)
        LblBezeichnung.TabIndex = 1
        LblBezeichnung.Text = "Bezeichnung*:"
        ' 
        ' KatalogVersionBasisdaten
        ' 
        AutoScaleDimensions = New SizeF(7F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(PnlBasis)
        Name = "KatalogVersionBasisdaten"
        Size = New Size(700, 500)
        PnlBasis.ResumeLayout(False)
        PnlBasis.PerformLayout()
        CType(NumVersionsStand, ComponentModel.ISupportInitialize).EndInit()
        GrpBearbeitungsInfo.ResumeLayout(False)
        GrpBearbeitungsInfo.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnLoeschen As AllevanButton
    Friend WithEvents GrpBearbeitungsInfo As GroupBox
    Friend WithEvents BtnSperre As AllevanButton
    Friend WithEvents CboGesperrtDurch As AllevanComboBox
    Friend WithEvents TxtGesperrtAm As AllevanTextbox
    Friend WithEvents LblGesperrtDurch As Label
    Friend WithEvents TxtGeaendertDurch As AllevanTextbox
    Friend WithEvents TxtGeaendertAm As AllevanTextbox
    Friend WithEvents LblGeaendert As Label
    Friend WithEvents TxtErstelltDurch As AllevanTextbox
    Friend WithEvents TxtErstelltAm As AllevanTextbox
    Friend WithEvents LblErstellt As Label
    Friend WithEvents TxtKommentar As AllevanTextbox
    Friend WithEvents LblKommentar As Label
    Friend WithEvents CboBearbeitungsstatus As AllevanComboBox
    Friend WithEvents LblBearbeitungsstatus As Label
    Friend WithEvents TxtVersionsnummer As AllevanTextbox
    Friend WithEvents LblVersionsnummer As Label
    Friend WithEvents TxtBezeichnung As AllevanTextbox
    Friend WithEvents LblBezeichnung As Label
    Friend WithEvents CboAktivStatus As AllevanComboBox
    Friend WithEvents LblAktivStatus As Label
    Friend WithEvents NumVersionsStand As NumericUpDown
End Class
