<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichEinstellungenDatenbank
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
        components = New ComponentModel.Container()
        PnlBasis = New AllevanPanel(components)
        PnlJvDebugDev = New AllevanPanel(components)
        PbDatenbankDropen = New PictureBox()
        PbDatenbankInfosAnzeigen = New PictureBox()
        BtnBearbeiten = New AllevanButton()
        CboDBTyp = New AllevanComboBox()
        GrpSqlLocalDB = New GroupBox()
        TxtLocalDBDBName = New AllevanTextbox()
        LblLocalDBDBName = New Label()
        GrpSqlServer = New GroupBox()
        TxtSqlServerAuthPass = New AllevanTextbox()
        LblSqlServerAuthPass = New Label()
        TxtSqlServerAuthUser = New AllevanTextbox()
        LblSqlServerAuthUser = New Label()
        CkbSqlServerTrustedAuth = New AllevanCheckBox()
        TxtSqlServerDatenbankname = New AllevanTextbox()
        LblSqlServerDatenbankname = New Label()
        TxtSqlServerServername = New AllevanTextbox()
        LblSqlServerServername = New Label()
        LblDBTyp = New Label()
        BtnCancel = New AllevanButton()
        BtnOK = New AllevanButton()
        PblInfo = New AllevanPanel(components)
        LblInfo = New GrowLabel()
        PnlBasis.SuspendLayout()
        PnlJvDebugDev.SuspendLayout()
        CType(PbDatenbankDropen, ComponentModel.ISupportInitialize).BeginInit()
        CType(PbDatenbankInfosAnzeigen, ComponentModel.ISupportInitialize).BeginInit()
        GrpSqlLocalDB.SuspendLayout()
        GrpSqlServer.SuspendLayout()
        PblInfo.SuspendLayout()
        SuspendLayout()
        ' 
        ' PnlBasis
        ' 
        PnlBasis.AutoScroll = True
        PnlBasis.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlBasis.Controls.Add(PnlJvDebugDev)
        PnlBasis.Controls.Add(BtnBearbeiten)
        PnlBasis.Controls.Add(CboDBTyp)
        PnlBasis.Controls.Add(GrpSqlLocalDB)
        PnlBasis.Controls.Add(GrpSqlServer)
        PnlBasis.Controls.Add(LblDBTyp)
        PnlBasis.Controls.Add(BtnCancel)
        PnlBasis.Controls.Add(BtnOK)
        PnlBasis.Dock = DockStyle.Fill
        PnlBasis.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlBasis.Location = New Point(0, 41)
        PnlBasis.Margin = New Padding(4, 6, 4, 6)
        PnlBasis.MausradGesperrt = False
        PnlBasis.Name = "PnlBasis"
        PnlBasis.Size = New Size(700, 439)
        PnlBasis.TabIndex = 8
        ' 
        ' PnlJvDebugDev
        ' 
        PnlJvDebugDev.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlJvDebugDev.Controls.Add(PbDatenbankDropen)
        PnlJvDebugDev.Controls.Add(PbDatenbankInfosAnzeigen)
        PnlJvDebugDev.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlJvDebugDev.Location = New Point(231, 338)
        PnlJvDebugDev.MausradGesperrt = False
        PnlJvDebugDev.Name = "PnlJvDebugDev"
        PnlJvDebugDev.Size = New Size(117, 48)
        PnlJvDebugDev.TabIndex = 104
        ' 
        ' PbDatenbankDropen
        ' 
        PbDatenbankDropen.Cursor = Cursors.Hand
        PbDatenbankDropen.Image = My.Resources.Resources.trash
        PbDatenbankDropen.Location = New Point(2, 4)
        PbDatenbankDropen.Margin = New Padding(2, 4, 2, 4)
        PbDatenbankDropen.Name = "PbDatenbankDropen"
        PbDatenbankDropen.Size = New Size(35, 37)
        PbDatenbankDropen.TabIndex = 68
        PbDatenbankDropen.TabStop = False
        ' 
        ' PbDatenbankInfosAnzeigen
        ' 
        PbDatenbankInfosAnzeigen.Cursor = Cursors.Hand
        PbDatenbankInfosAnzeigen.Image = My.Resources.Resources.info
        PbDatenbankInfosAnzeigen.Location = New Point(57, 4)
        PbDatenbankInfosAnzeigen.Margin = New Padding(2, 4, 2, 4)
        PbDatenbankInfosAnzeigen.Name = "PbDatenbankInfosAnzeigen"
        PbDatenbankInfosAnzeigen.Size = New Size(35, 37)
        PbDatenbankInfosAnzeigen.TabIndex = 67
        PbDatenbankInfosAnzeigen.TabStop = False
        ' 
        ' BtnBearbeiten
        ' 
        BtnBearbeiten.Cursor = Cursors.Hand
        BtnBearbeiten.FlatStyle = FlatStyle.Flat
        BtnBearbeiten.Location = New Point(10, 338)
        BtnBearbeiten.Margin = New Padding(4, 6, 4, 6)
        BtnBearbeiten.Name = "BtnBearbeiten"
        BtnBearbeiten.Size = New Size(123, 27)
        BtnBearbeiten.TabIndex = 102
        BtnBearbeiten.Text = "Bearbeiten"
        BtnBearbeiten.UseVisualStyleBackColor = False
        ' 
        ' CboDBTyp
        ' 
        CboDBTyp.Cursor = Cursors.Hand
        CboDBTyp.DropDownStyle = ComboBoxStyle.DropDownList
        CboDBTyp.FlatStyle = FlatStyle.Flat
        CboDBTyp.FormattingEnabled = True
        CboDBTyp.Location = New Point(156, 17)
        CboDBTyp.Margin = New Padding(2, 4, 2, 4)
        CboDBTyp.Name = "CboDBTyp"
        CboDBTyp.Size = New Size(530, 24)
        CboDBTyp.TabIndex = 3
        ' 
        ' GrpSqlLocalDB
        ' 
        GrpSqlLocalDB.Controls.Add(TxtLocalDBDBName)
        GrpSqlLocalDB.Controls.Add(LblLocalDBDBName)
        GrpSqlLocalDB.Enabled = False
        GrpSqlLocalDB.Font = New Font("Arial", 10F, FontStyle.Bold)
        GrpSqlLocalDB.Location = New Point(10, 58)
        GrpSqlLocalDB.Margin = New Padding(2, 4, 2, 4)
        GrpSqlLocalDB.Name = "GrpSqlLocalDB"
        GrpSqlLocalDB.Padding = New Padding(2, 4, 2, 4)
        GrpSqlLocalDB.Size = New Size(676, 126)
        GrpSqlLocalDB.TabIndex = 4
        GrpSqlLocalDB.TabStop = False
        GrpSqlLocalDB.Text = "Einstellungen für SQL Server LocalDb"
        GrpSqlLocalDB.Visible = False
        ' 
        ' TxtLocalDBDBName
        ' 
        TxtLocalDBDBName.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtLocalDBDBName.Cursor = Cursors.IBeam
        TxtLocalDBDBName.Font = New Font("Arial", 10F)
        TxtLocalDBDBName.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtLocalDBDBName.Location = New Point(151, 39)
        TxtLocalDBDBName.Margin = New Padding(4, 3, 4, 3)
        TxtLocalDBDBName.MaxLength = 32767
        TxtLocalDBDBName.Multiline = False
        TxtLocalDBDBName.Name = "TxtLocalDBDBName"
        TxtLocalDBDBName.Padding = New Padding(5, 2, 5, 2)
        TxtLocalDBDBName.PasswordChar = ChrW(0)
        TxtLocalDBDBName.ReadOnly = False
        TxtLocalDBDBName.Scrollbars = ScrollBars.None
        TxtLocalDBDBName.Size = New Size(510, 24)
        TxtLocalDBDBName.TabIndex = 6
        ' 
        ' LblLocalDBDBName
        ' 
        LblLocalDBDBName.AutoSize = True
        LblLocalDBDBName.Cursor = Cursors.Hand
        LblLocalDBDBName.Font = New Font("Arial", 10F)
        LblLocalDBDBName.Location = New Point(7, 43)
        LblLocalDBDBName.Margin = New Padding(2, 0, 2, 0)
        LblLocalDBDBName.Name = "LblLocalDBDBName"
        LblLocalDBDBName.Size = New Size(121, 16)
        LblLocalDBDBName.TabIndex = 5
        LblLocalDBDBName.Text = "Datenbankname*:"
        ' 
        ' GrpSqlServer
        ' 
        GrpSqlServer.Controls.Add(TxtSqlServerAuthPass)
        GrpSqlServer.Controls.Add(LblSqlServerAuthPass)
        GrpSqlServer.Controls.Add(TxtSqlServerAuthUser)
        GrpSqlServer.Controls.Add(LblSqlServerAuthUser)
        GrpSqlServer.Controls.Add(CkbSqlServerTrustedAuth)
        GrpSqlServer.Controls.Add(TxtSqlServerDatenbankname)
        GrpSqlServer.Controls.Add(LblSqlServerDatenbankname)
        GrpSqlServer.Controls.Add(TxtSqlServerServername)
        GrpSqlServer.Controls.Add(LblSqlServerServername)
        GrpSqlServer.Enabled = False
        GrpSqlServer.Font = New Font("Arial", 10F, FontStyle.Bold)
        GrpSqlServer.Location = New Point(10, 58)
        GrpSqlServer.Margin = New Padding(2, 4, 2, 4)
        GrpSqlServer.Name = "GrpSqlServer"
        GrpSqlServer.Padding = New Padding(2, 4, 2, 4)
        GrpSqlServer.Size = New Size(676, 270)
        GrpSqlServer.TabIndex = 7
        GrpSqlServer.TabStop = False
        GrpSqlServer.Text = "Einstellungen für SQL Server"
        GrpSqlServer.Visible = False
        ' 
        ' TxtSqlServerAuthPass
        ' 
        TxtSqlServerAuthPass.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtSqlServerAuthPass.Cursor = Cursors.IBeam
        TxtSqlServerAuthPass.Font = New Font("Arial", 10F)
        TxtSqlServerAuthPass.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtSqlServerAuthPass.Location = New Point(221, 223)
        TxtSqlServerAuthPass.Margin = New Padding(4, 3, 4, 3)
        TxtSqlServerAuthPass.MaxLength = 32767
        TxtSqlServerAuthPass.Multiline = False
        TxtSqlServerAuthPass.Name = "TxtSqlServerAuthPass"
        TxtSqlServerAuthPass.Padding = New Padding(5, 2, 5, 2)
        TxtSqlServerAuthPass.PasswordChar = "*"c
        TxtSqlServerAuthPass.ReadOnly = False
        TxtSqlServerAuthPass.Scrollbars = ScrollBars.None
        TxtSqlServerAuthPass.Size = New Size(440, 24)
        TxtSqlServerAuthPass.TabIndex = 12
        ' 
        ' LblSqlServerAuthPass
        ' 
        LblSqlServerAuthPass.AutoSize = True
        LblSqlServerAuthPass.Cursor = Cursors.Hand
        LblSqlServerAuthPass.Font = New Font("Arial", 10F)
        LblSqlServerAuthPass.Location = New Point(9, 227)
        LblSqlServerAuthPass.Margin = New Padding(2, 0, 2, 0)
        LblSqlServerAuthPass.Name = "LblSqlServerAuthPass"
        LblSqlServerAuthPass.Size = New Size(153, 16)
        LblSqlServerAuthPass.TabIndex = 11
        LblSqlServerAuthPass.Text = "SQL-Server Passwort*:"
        ' 
        ' TxtSqlServerAuthUser
        ' 
        TxtSqlServerAuthUser.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtSqlServerAuthUser.Cursor = Cursors.IBeam
        TxtSqlServerAuthUser.Font = New Font("Arial", 10F)
        TxtSqlServerAuthUser.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtSqlServerAuthUser.Location = New Point(221, 178)
        TxtSqlServerAuthUser.Margin = New Padding(4, 3, 4, 3)
        TxtSqlServerAuthUser.MaxLength = 32767
        TxtSqlServerAuthUser.Multiline = False
        TxtSqlServerAuthUser.Name = "TxtSqlServerAuthUser"
        TxtSqlServerAuthUser.Padding = New Padding(5, 2, 5, 2)
        TxtSqlServerAuthUser.PasswordChar = ChrW(0)
        TxtSqlServerAuthUser.ReadOnly = False
        TxtSqlServerAuthUser.Scrollbars = ScrollBars.None
        TxtSqlServerAuthUser.Size = New Size(440, 24)
        TxtSqlServerAuthUser.TabIndex = 10
        ' 
        ' LblSqlServerAuthUser
        ' 
        LblSqlServerAuthUser.AutoSize = True
        LblSqlServerAuthUser.Cursor = Cursors.Hand
        LblSqlServerAuthUser.Font = New Font("Arial", 10F)
        LblSqlServerAuthUser.Location = New Point(9, 182)
        LblSqlServerAuthUser.Margin = New Padding(2, 0, 2, 0)
        LblSqlServerAuthUser.Name = "LblSqlServerAuthUser"
        LblSqlServerAuthUser.Size = New Size(187, 16)
        LblSqlServerAuthUser.TabIndex = 9
        LblSqlServerAuthUser.Text = "SQL-Server Benutzername*:"
        ' 
        ' CkbSqlServerTrustedAuth
        ' 
        CkbSqlServerTrustedAuth.AutoSize = True
        CkbSqlServerTrustedAuth.Cursor = Cursors.Hand
        CkbSqlServerTrustedAuth.FlatStyle = FlatStyle.Flat
        CkbSqlServerTrustedAuth.Font = New Font("Arial", 10F)
        CkbSqlServerTrustedAuth.Location = New Point(12, 134)
        CkbSqlServerTrustedAuth.Margin = New Padding(2, 4, 2, 4)
        CkbSqlServerTrustedAuth.Name = "CkbSqlServerTrustedAuth"
        CkbSqlServerTrustedAuth.Size = New Size(312, 20)
        CkbSqlServerTrustedAuth.TabIndex = 8
        CkbSqlServerTrustedAuth.Text = "Windows-Authentifizierungsmodus verwenden"
        CkbSqlServerTrustedAuth.UseVisualStyleBackColor = True
        ' 
        ' TxtSqlServerDatenbankname
        ' 
        TxtSqlServerDatenbankname.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtSqlServerDatenbankname.BorderStyle = BorderStyle.FixedSingle
        TxtSqlServerDatenbankname.Cursor = Cursors.IBeam
        TxtSqlServerDatenbankname.Font = New Font("Arial", 10F)
        TxtSqlServerDatenbankname.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtSqlServerDatenbankname.Location = New Point(221, 88)
        TxtSqlServerDatenbankname.Margin = New Padding(4, 3, 4, 3)
        TxtSqlServerDatenbankname.MaxLength = 32767
        TxtSqlServerDatenbankname.Multiline = False
        TxtSqlServerDatenbankname.Name = "TxtSqlServerDatenbankname"
        TxtSqlServerDatenbankname.Padding = New Padding(5, 2, 5, 2)
        TxtSqlServerDatenbankname.PasswordChar = ChrW(0)
        TxtSqlServerDatenbankname.ReadOnly = False
        TxtSqlServerDatenbankname.Scrollbars = ScrollBars.None
        TxtSqlServerDatenbankname.Size = New Size(440, 23)
        TxtSqlServerDatenbankname.TabIndex = 7
        ' 
        ' LblSqlServerDatenbankname
        ' 
        LblSqlServerDatenbankname.AutoSize = True
        LblSqlServerDatenbankname.Cursor = Cursors.Hand
        LblSqlServerDatenbankname.Font = New Font("Arial", 10F)
        LblSqlServerDatenbankname.Location = New Point(7, 90)
        LblSqlServerDatenbankname.Margin = New Padding(2, 0, 2, 0)
        LblSqlServerDatenbankname.Name = "LblSqlServerDatenbankname"
        LblSqlServerDatenbankname.Size = New Size(121, 16)
        LblSqlServerDatenbankname.TabIndex = 6
        LblSqlServerDatenbankname.Text = "Datenbankname*:"
        ' 
        ' TxtSqlServerServername
        ' 
        TxtSqlServerServername.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtSqlServerServername.BorderStyle = BorderStyle.FixedSingle
        TxtSqlServerServername.Cursor = Cursors.IBeam
        TxtSqlServerServername.Font = New Font("Arial", 10F)
        TxtSqlServerServername.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtSqlServerServername.Location = New Point(221, 41)
        TxtSqlServerServername.Margin = New Padding(4, 3, 4, 3)
        TxtSqlServerServername.MaxLength = 32767
        TxtSqlServerServername.Multiline = False
        TxtSqlServerServername.Name = "TxtSqlServerServername"
        TxtSqlServerServername.Padding = New Padding(5, 2, 5, 2)
        TxtSqlServerServername.PasswordChar = ChrW(0)
        TxtSqlServerServername.ReadOnly = False
        TxtSqlServerServername.Scrollbars = ScrollBars.None
        TxtSqlServerServername.Size = New Size(440, 23)
        TxtSqlServerServername.TabIndex = 5
        ' 
        ' LblSqlServerServername
        ' 
        LblSqlServerServername.AutoSize = True
        LblSqlServerServername.Cursor = Cursors.Hand
        LblSqlServerServername.Font = New Font("Arial", 10F)
        LblSqlServerServername.Location = New Point(7, 43)
        LblSqlServerServername.Margin = New Padding(2, 0, 2, 0)
        LblSqlServerServername.Name = "LblSqlServerServername"
        LblSqlServerServername.Size = New Size(127, 16)
        LblSqlServerServername.TabIndex = 4
        LblSqlServerServername.Text = "SQL-Servername*:"
        ' 
        ' LblDBTyp
        ' 
        LblDBTyp.AutoSize = True
        LblDBTyp.Cursor = Cursors.Hand
        LblDBTyp.Location = New Point(10, 20)
        LblDBTyp.Margin = New Padding(2, 0, 2, 0)
        LblDBTyp.Name = "LblDBTyp"
        LblDBTyp.Size = New Size(114, 16)
        LblDBTyp.TabIndex = 2
        LblDBTyp.Text = "Datenbank-Typ*:"
        ' 
        ' BtnCancel
        ' 
        BtnCancel.Cursor = Cursors.Hand
        BtnCancel.FlatStyle = FlatStyle.Flat
        BtnCancel.Location = New Point(432, 338)
        BtnCancel.Margin = New Padding(4, 6, 4, 6)
        BtnCancel.Name = "BtnCancel"
        BtnCancel.Size = New Size(123, 27)
        BtnCancel.TabIndex = 101
        BtnCancel.Text = "Abbrechen"
        BtnCancel.UseVisualStyleBackColor = False
        ' 
        ' BtnOK
        ' 
        BtnOK.Cursor = Cursors.Hand
        BtnOK.FlatStyle = FlatStyle.Flat
        BtnOK.Location = New Point(563, 338)
        BtnOK.Margin = New Padding(4, 6, 4, 6)
        BtnOK.Name = "BtnOK"
        BtnOK.Size = New Size(123, 27)
        BtnOK.TabIndex = 100
        BtnOK.Text = "Speichern"
        BtnOK.UseVisualStyleBackColor = False
        ' 
        ' PblInfo
        ' 
        PblInfo.AutoScroll = True
        PblInfo.AutoSize = True
        PblInfo.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PblInfo.Controls.Add(LblInfo)
        PblInfo.Dock = DockStyle.Top
        PblInfo.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PblInfo.Location = New Point(0, 0)
        PblInfo.MausradGesperrt = False
        PblInfo.Name = "PblInfo"
        PblInfo.Padding = New Padding(8, 4, 0, 0)
        PblInfo.Size = New Size(700, 41)
        PblInfo.TabIndex = 102
        ' 
        ' LblInfo
        ' 
        LblInfo.AutoSize = True
        LblInfo.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        LblInfo.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        LblInfo.Location = New Point(10, 9)
        LblInfo.Name = "LblInfo"
        LblInfo.Size = New Size(394, 32)
        LblInfo.TabIndex = 69
        LblInfo.Text = "Geben Sie hier die zu verwendende Datenbank an. " & vbCrLf & "Falls die gewählte Datenbank nicht existiert wird sie angelegt." & vbCrLf & ""
        ' 
        ' BereichEinstellungenDatenbank
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        Controls.Add(PnlBasis)
        Controls.Add(PblInfo)
        DoubleBuffered = True
        Margin = New Padding(7, 6, 7, 6)
        Name = "BereichEinstellungenDatenbank"
        Size = New Size(700, 480)
        PnlBasis.ResumeLayout(False)
        PnlBasis.PerformLayout()
        PnlJvDebugDev.ResumeLayout(False)
        CType(PbDatenbankDropen, ComponentModel.ISupportInitialize).EndInit()
        CType(PbDatenbankInfosAnzeigen, ComponentModel.ISupportInitialize).EndInit()
        GrpSqlLocalDB.ResumeLayout(False)
        GrpSqlLocalDB.PerformLayout()
        GrpSqlServer.ResumeLayout(False)
        GrpSqlServer.PerformLayout()
        PblInfo.ResumeLayout(False)
        PblInfo.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents PbDatenbankDropen As PictureBox
    Friend WithEvents PbDatenbankInfosAnzeigen As PictureBox
    Friend WithEvents CboDBTyp As AllevanComboBox
    Friend WithEvents LblDBTyp As Label
    Friend WithEvents GrpSqlLocalDB As GroupBox
    Friend WithEvents TxtLocalDBDBName As AllevanTextbox
    Friend WithEvents LblLocalDBDBName As Label
    Friend WithEvents GrpSqlServer As GroupBox
    Friend WithEvents TxtSqlServerServername As AllevanTextbox
    Friend WithEvents LblSqlServerServername As Label
    Friend WithEvents TxtSqlServerDatenbankname As AllevanTextbox
    Friend WithEvents LblSqlServerDatenbankname As Label
    Friend WithEvents TxtSqlServerAuthPass As AllevanTextbox
    Friend WithEvents LblSqlServerAuthPass As Label
    Friend WithEvents TxtSqlServerAuthUser As AllevanTextbox
    Friend WithEvents LblSqlServerAuthUser As Label
    Friend WithEvents CkbSqlServerTrustedAuth As AllevanCheckBox
    Friend WithEvents PblInfo As AllevanPanel
    Friend WithEvents BtnBearbeiten As AllevanButton
    Friend WithEvents LblInfo As GrowLabel
    Friend WithEvents PnlJvDebugDev As AllevanPanel
End Class
