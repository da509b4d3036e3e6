<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KiLogin
    Inherits Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <Diagnostics.DebuggerNonUserCode()>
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
    <Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KiLogin))
        Me.PnlChatLogin = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnPasswortShow = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnLoginMitOfflineDummy = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnLoginMitDefaultPW = New GefBU_ALLEVAN.AllevanButton()
        Me.lblRegister = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.BtnLogin = New GefBU_ALLEVAN.AllevanButton()
        Me.TxtPasswort = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblPasswort = New System.Windows.Forms.Label()
        Me.TxtBenutzername = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblBenutzername = New System.Windows.Forms.Label()
        Me.LblHinweis = New System.Windows.Forms.Label()
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.PnlChatLogin.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlChatLogin
        '
        Me.PnlChatLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlChatLogin.Controls.Add(Me.BtnPasswortShow)
        Me.PnlChatLogin.Controls.Add(Me.BtnLoginMitOfflineDummy)
        Me.PnlChatLogin.Controls.Add(Me.BtnLoginMitDefaultPW)
        Me.PnlChatLogin.Controls.Add(Me.lblRegister)
        Me.PnlChatLogin.Controls.Add(Me.BtnLogin)
        Me.PnlChatLogin.Controls.Add(Me.TxtPasswort)
        Me.PnlChatLogin.Controls.Add(Me.LblPasswort)
        Me.PnlChatLogin.Controls.Add(Me.TxtBenutzername)
        Me.PnlChatLogin.Controls.Add(Me.LblBenutzername)
        Me.PnlChatLogin.Controls.Add(Me.LblHinweis)
        Me.PnlChatLogin.Controls.Add(Me.LblUeberschrift)
        Me.PnlChatLogin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlChatLogin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlChatLogin.Location = New System.Drawing.Point(0, 0)
        Me.PnlChatLogin.MausradGesperrt = False
        Me.PnlChatLogin.Name = "PnlChatLogin"
        Me.PnlChatLogin.Size = New System.Drawing.Size(600, 400)
        Me.PnlChatLogin.TabIndex = 2
        '
        'BtnPasswortShow
        '
        Me.BtnPasswortShow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnPasswortShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPasswortShow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnPasswortShow.Image = My.Resources.Resources.einblenden_30x25
        Me.BtnPasswortShow.Location = New System.Drawing.Point(560, 143)
        Me.BtnPasswortShow.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnPasswortShow.Name = "BtnPasswortShow"
        Me.BtnPasswortShow.Size = New System.Drawing.Size(24, 24)
        Me.BtnPasswortShow.TabIndex = 7
        Me.BtnPasswortShow.UseVisualStyleBackColor = False
        '
        'BtnLoginMitOfflineDummy
        '
        Me.BtnLoginMitOfflineDummy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLoginMitOfflineDummy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLoginMitOfflineDummy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnLoginMitOfflineDummy.Location = New System.Drawing.Point(46, 230)
        Me.BtnLoginMitOfflineDummy.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnLoginMitOfflineDummy.Name = "BtnLoginMitOfflineDummy"
        Me.BtnLoginMitOfflineDummy.Size = New System.Drawing.Size(319, 27)
        Me.BtnLoginMitOfflineDummy.TabIndex = 10
        Me.BtnLoginMitOfflineDummy.Text = "[JV_DEBUG_DEV] offline Dummy verwenden"
        Me.BtnLoginMitOfflineDummy.UseVisualStyleBackColor = False
        '
        'BtnLoginMitDefaultPW
        '
        Me.BtnLoginMitDefaultPW.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLoginMitDefaultPW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLoginMitDefaultPW.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnLoginMitDefaultPW.Location = New System.Drawing.Point(46, 191)
        Me.BtnLoginMitDefaultPW.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnLoginMitDefaultPW.Name = "BtnLoginMitDefaultPW"
        Me.BtnLoginMitDefaultPW.Size = New System.Drawing.Size(319, 27)
        Me.BtnLoginMitDefaultPW.TabIndex = 9
        Me.BtnLoginMitDefaultPW.Text = "[JV_DEBUG_DEV] das eine PW verwenden"
        Me.BtnLoginMitDefaultPW.UseVisualStyleBackColor = False
        '
        'lblRegister
        '
        Me.lblRegister.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRegister.Location = New System.Drawing.Point(46, 281)
        Me.lblRegister.Name = "lblRegister"
        Me.lblRegister.Size = New System.Drawing.Size(527, 102)
        Me.lblRegister.TabIndex = 11
        Me.lblRegister.Text = resources.GetString("lblRegister.Text")
        Me.lblRegister.UseMnemonic = True
        '
        'BtnLogin
        '
        Me.BtnLogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLogin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnLogin.Location = New System.Drawing.Point(461, 191)
        Me.BtnLogin.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnLogin.Name = "BtnLogin"
        Me.BtnLogin.Size = New System.Drawing.Size(123, 27)
        Me.BtnLogin.TabIndex = 8
        Me.BtnLogin.Text = "Anmelden"
        Me.BtnLogin.UseVisualStyleBackColor = False
        '
        'TxtPasswort
        '
        Me.TxtPasswort.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtPasswort.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPasswort.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtPasswort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtPasswort.Location = New System.Drawing.Point(168, 143)
        Me.TxtPasswort.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtPasswort.MaxLength = 32767
        Me.TxtPasswort.Multiline = False
        Me.TxtPasswort.Name = "TxtPasswort"
        Me.TxtPasswort.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPasswort.ReadOnly = False
        Me.TxtPasswort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtPasswort.Size = New System.Drawing.Size(388, 24)
        Me.TxtPasswort.TabIndex = 6
        '
        'LblPasswort
        '
        Me.LblPasswort.AutoSize = True
        Me.LblPasswort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblPasswort.Location = New System.Drawing.Point(43, 147)
        Me.LblPasswort.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblPasswort.Name = "LblPasswort"
        Me.LblPasswort.Size = New System.Drawing.Size(74, 16)
        Me.LblPasswort.TabIndex = 5
        Me.LblPasswort.Text = "Passwort*:"
        '
        'TxtBenutzername
        '
        Me.TxtBenutzername.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtBenutzername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBenutzername.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtBenutzername.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtBenutzername.Location = New System.Drawing.Point(168, 113)
        Me.TxtBenutzername.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtBenutzername.MaxLength = 32767
        Me.TxtBenutzername.Multiline = False
        Me.TxtBenutzername.Name = "TxtBenutzername"
        Me.TxtBenutzername.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtBenutzername.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtBenutzername.ReadOnly = False
        Me.TxtBenutzername.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtBenutzername.Size = New System.Drawing.Size(416, 24)
        Me.TxtBenutzername.TabIndex = 4
        '
        'LblBenutzername
        '
        Me.LblBenutzername.AutoSize = True
        Me.LblBenutzername.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblBenutzername.Location = New System.Drawing.Point(43, 117)
        Me.LblBenutzername.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblBenutzername.Name = "LblBenutzername"
        Me.LblBenutzername.Size = New System.Drawing.Size(108, 16)
        Me.LblBenutzername.TabIndex = 3
        Me.LblBenutzername.Text = "Benutzername*:"
        '
        'LblHinweis
        '
        Me.LblHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblHinweis.AutoSize = True
        Me.LblHinweis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblHinweis.Location = New System.Drawing.Point(40, 56)
        Me.LblHinweis.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblHinweis.Name = "LblHinweis"
        Me.LblHinweis.Size = New System.Drawing.Size(464, 32)
        Me.LblHinweis.TabIndex = 2
        Me.LblHinweis.Text = "Um {0} verwenden zu können, müssen Sie für den Dienst registriert sein." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bitte" &
    " geben Sie hier Ihre Anmeldeinformationen ein."
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUeberschrift.Location = New System.Drawing.Point(38, 26)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.Size = New System.Drawing.Size(109, 16)
        Me.LblUeberschrift.TabIndex = 1
        Me.LblUeberschrift.Text = "Anmeldung {0}"
        '
        'KiLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlChatLogin)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "KiLogin"
        Me.Size = New System.Drawing.Size(600, 400)
        Me.PnlChatLogin.ResumeLayout(False)
        Me.PnlChatLogin.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlChatLogin As AllevanPanel
    Friend WithEvents BtnPasswortShow As AllevanButton
    Friend WithEvents BtnLoginMitOfflineDummy As AllevanButton
    Friend WithEvents BtnLoginMitDefaultPW As AllevanButton
    Friend WithEvents lblRegister As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents BtnLogin As AllevanButton
    Friend WithEvents TxtPasswort As AllevanTextbox
    Friend WithEvents LblPasswort As Label
    Friend WithEvents TxtBenutzername As AllevanTextbox
    Friend WithEvents LblBenutzername As Label
    Friend WithEvents LblHinweis As Label
    Friend WithEvents LblUeberschrift As Label
End Class
