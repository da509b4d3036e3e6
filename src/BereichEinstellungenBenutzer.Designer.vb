<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichEinstellungenBenutzer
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
        Me.CkbMussPasswortAendern = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.LblBerechtigung = New System.Windows.Forms.Label()
        Me.CboBerechtigung = New GefBU_ALLEVAN.AllevanComboBox()
        Me.TxtKommentar = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblKommentar = New System.Windows.Forms.Label()
        Me.TxtNachname = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblNachname = New System.Windows.Forms.Label()
        Me.TxtVorname = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblVorname = New System.Windows.Forms.Label()
        Me.CkbIstGesperrt = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.CkbIstVorgabe = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.LblBenutzerRegistrierungErlaubtNicht = New System.Windows.Forms.Label()
        Me.CkbIstGeloescht = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.BtnAbmelden = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.LblWindowsLoginsSindUsernamen = New System.Windows.Forms.Label()
        Me.TxtPasswort = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblPasswort = New System.Windows.Forms.Label()
        Me.TxtBenutzername = New GefBU_ALLEVAN.AllevanTextbox()
        Me.LblBenutzername = New System.Windows.Forms.Label()
        Me.PblInfo = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblInfo = New GefBU_ALLEVAN.GrowLabel()
        Me.PnlBasis.SuspendLayout()
        Me.PblInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.CkbMussPasswortAendern)
        Me.PnlBasis.Controls.Add(Me.LblBerechtigung)
        Me.PnlBasis.Controls.Add(Me.CboBerechtigung)
        Me.PnlBasis.Controls.Add(Me.TxtKommentar)
        Me.PnlBasis.Controls.Add(Me.LblKommentar)
        Me.PnlBasis.Controls.Add(Me.TxtNachname)
        Me.PnlBasis.Controls.Add(Me.LblNachname)
        Me.PnlBasis.Controls.Add(Me.TxtVorname)
        Me.PnlBasis.Controls.Add(Me.LblVorname)
        Me.PnlBasis.Controls.Add(Me.CkbIstGesperrt)
        Me.PnlBasis.Controls.Add(Me.CkbIstVorgabe)
        Me.PnlBasis.Controls.Add(Me.LblBenutzerRegistrierungErlaubtNicht)
        Me.PnlBasis.Controls.Add(Me.CkbIstGeloescht)
        Me.PnlBasis.Controls.Add(Me.BtnAbmelden)
        Me.PnlBasis.Controls.Add(Me.BtnCancel)
        Me.PnlBasis.Controls.Add(Me.BtnOK)
        Me.PnlBasis.Controls.Add(Me.LblWindowsLoginsSindUsernamen)
        Me.PnlBasis.Controls.Add(Me.TxtPasswort)
        Me.PnlBasis.Controls.Add(Me.LblPasswort)
        Me.PnlBasis.Controls.Add(Me.TxtBenutzername)
        Me.PnlBasis.Controls.Add(Me.LblBenutzername)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 25)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(708, 410)
        Me.PnlBasis.TabIndex = 8
        '
        'CkbMussPasswortAendern
        '
        Me.CkbMussPasswortAendern.AutoSize = True
        Me.CkbMussPasswortAendern.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CkbMussPasswortAendern.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CkbMussPasswortAendern.Location = New System.Drawing.Point(135, 322)
        Me.CkbMussPasswortAendern.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.CkbMussPasswortAendern.Name = "CkbMussPasswortAendern"
        Me.CkbMussPasswortAendern.Size = New System.Drawing.Size(167, 20)
        Me.CkbMussPasswortAendern.TabIndex = 103
        Me.CkbMussPasswortAendern.Text = "Muss Passwort ändern"
        Me.CkbMussPasswortAendern.UseVisualStyleBackColor = True
        '
        'LblBerechtigung
        '
        Me.LblBerechtigung.AutoSize = True
        Me.LblBerechtigung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblBerechtigung.Location = New System.Drawing.Point(10, 208)
        Me.LblBerechtigung.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblBerechtigung.Name = "LblBerechtigung"
        Me.LblBerechtigung.Size = New System.Drawing.Size(101, 16)
        Me.LblBerechtigung.TabIndex = 11
        Me.LblBerechtigung.Text = "Berechtigung*:"
        '
        'CboBerechtigung
        '
        Me.CboBerechtigung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBerechtigung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboBerechtigung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBerechtigung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboBerechtigung.FormattingEnabled = True
        Me.CboBerechtigung.Location = New System.Drawing.Point(135, 205)
        Me.CboBerechtigung.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.CboBerechtigung.Name = "CboBerechtigung"
        Me.CboBerechtigung.Size = New System.Drawing.Size(562, 24)
        Me.CboBerechtigung.TabIndex = 12
        '
        'TxtKommentar
        '
        Me.TxtKommentar.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtKommentar.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtKommentar.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtKommentar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtKommentar.Location = New System.Drawing.Point(135, 130)
        Me.TxtKommentar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtKommentar.MaxLength = 32767
        Me.TxtKommentar.Multiline = True
        Me.TxtKommentar.Name = "TxtKommentar"
        Me.TxtKommentar.Padding = New System.Windows.Forms.Padding(2)
        Me.TxtKommentar.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtKommentar.ReadOnly = False
        Me.TxtKommentar.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtKommentar.Size = New System.Drawing.Size(562, 66)
        Me.TxtKommentar.TabIndex = 10
        '
        'LblKommentar
        '
        Me.LblKommentar.AutoSize = True
        Me.LblKommentar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblKommentar.Location = New System.Drawing.Point(10, 132)
        Me.LblKommentar.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblKommentar.Name = "LblKommentar"
        Me.LblKommentar.Size = New System.Drawing.Size(84, 16)
        Me.LblKommentar.TabIndex = 9
        Me.LblKommentar.Text = "Kommentar:"
        '
        'TxtNachname
        '
        Me.TxtNachname.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtNachname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNachname.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtNachname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtNachname.Location = New System.Drawing.Point(135, 99)
        Me.TxtNachname.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtNachname.MaxLength = 32767
        Me.TxtNachname.Multiline = False
        Me.TxtNachname.Name = "TxtNachname"
        Me.TxtNachname.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtNachname.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtNachname.ReadOnly = False
        Me.TxtNachname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtNachname.Size = New System.Drawing.Size(562, 24)
        Me.TxtNachname.TabIndex = 8
        '
        'LblNachname
        '
        Me.LblNachname.AutoSize = True
        Me.LblNachname.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblNachname.Location = New System.Drawing.Point(10, 103)
        Me.LblNachname.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblNachname.Name = "LblNachname"
        Me.LblNachname.Size = New System.Drawing.Size(79, 16)
        Me.LblNachname.TabIndex = 7
        Me.LblNachname.Text = "Nachname:"
        '
        'TxtVorname
        '
        Me.TxtVorname.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtVorname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtVorname.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtVorname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtVorname.Location = New System.Drawing.Point(135, 69)
        Me.TxtVorname.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtVorname.MaxLength = 32767
        Me.TxtVorname.Multiline = False
        Me.TxtVorname.Name = "TxtVorname"
        Me.TxtVorname.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtVorname.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtVorname.ReadOnly = False
        Me.TxtVorname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtVorname.Size = New System.Drawing.Size(562, 24)
        Me.TxtVorname.TabIndex = 6
        '
        'LblVorname
        '
        Me.LblVorname.AutoSize = True
        Me.LblVorname.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblVorname.Location = New System.Drawing.Point(10, 73)
        Me.LblVorname.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblVorname.Name = "LblVorname"
        Me.LblVorname.Size = New System.Drawing.Size(68, 16)
        Me.LblVorname.TabIndex = 5
        Me.LblVorname.Text = "Vorname:"
        '
        'CkbIstGesperrt
        '
        Me.CkbIstGesperrt.AutoSize = True
        Me.CkbIstGesperrt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CkbIstGesperrt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CkbIstGesperrt.Location = New System.Drawing.Point(135, 295)
        Me.CkbIstGesperrt.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.CkbIstGesperrt.Name = "CkbIstGesperrt"
        Me.CkbIstGesperrt.Size = New System.Drawing.Size(155, 20)
        Me.CkbIstGesperrt.TabIndex = 15
        Me.CkbIstGesperrt.Text = "Benutzer ist gesperrt"
        Me.CkbIstGesperrt.UseVisualStyleBackColor = True
        '
        'CkbIstVorgabe
        '
        Me.CkbIstVorgabe.AutoSize = True
        Me.CkbIstVorgabe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CkbIstVorgabe.Enabled = False
        Me.CkbIstVorgabe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CkbIstVorgabe.Location = New System.Drawing.Point(135, 268)
        Me.CkbIstVorgabe.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.CkbIstVorgabe.Name = "CkbIstVorgabe"
        Me.CkbIstVorgabe.Size = New System.Drawing.Size(178, 20)
        Me.CkbIstVorgabe.TabIndex = 14
        Me.CkbIstVorgabe.Text = "Benutzer ist vorgegeben"
        Me.CkbIstVorgabe.UseVisualStyleBackColor = True
        '
        'LblBenutzerRegistrierungErlaubtNicht
        '
        Me.LblBenutzerRegistrierungErlaubtNicht.AutoSize = True
        Me.LblBenutzerRegistrierungErlaubtNicht.Location = New System.Drawing.Point(132, 241)
        Me.LblBenutzerRegistrierungErlaubtNicht.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblBenutzerRegistrierungErlaubtNicht.Name = "LblBenutzerRegistrierungErlaubtNicht"
        Me.LblBenutzerRegistrierungErlaubtNicht.Size = New System.Drawing.Size(280, 16)
        Me.LblBenutzerRegistrierungErlaubtNicht.TabIndex = 13
        Me.LblBenutzerRegistrierungErlaubtNicht.Text = "Registrierung neuer Benutzer nicht erlaubt."
        '
        'CkbIstGeloescht
        '
        Me.CkbIstGeloescht.AutoSize = True
        Me.CkbIstGeloescht.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CkbIstGeloescht.Location = New System.Drawing.Point(135, 239)
        Me.CkbIstGeloescht.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.CkbIstGeloescht.Name = "CkbIstGeloescht"
        Me.CkbIstGeloescht.Size = New System.Drawing.Size(158, 20)
        Me.CkbIstGeloescht.TabIndex = 13
        Me.CkbIstGeloescht.Text = "Benutzer ist gelöscht"
        Me.CkbIstGeloescht.UseVisualStyleBackColor = True
        '
        'BtnAbmelden
        '
        Me.BtnAbmelden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAbmelden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAbmelden.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAbmelden.Location = New System.Drawing.Point(135, 352)
        Me.BtnAbmelden.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnAbmelden.Name = "BtnAbmelden"
        Me.BtnAbmelden.Size = New System.Drawing.Size(123, 27)
        Me.BtnAbmelden.TabIndex = 100
        Me.BtnAbmelden.Text = "Abmelden"
        Me.BtnAbmelden.UseVisualStyleBackColor = False
        '
        'BtnCancel
        '
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnCancel.Location = New System.Drawing.Point(441, 352)
        Me.BtnCancel.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 27)
        Me.BtnCancel.TabIndex = 102
        Me.BtnCancel.Text = "Abbrechen"
        Me.BtnCancel.UseVisualStyleBackColor = False
        '
        'BtnOK
        '
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnOK.Location = New System.Drawing.Point(574, 352)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(123, 27)
        Me.BtnOK.TabIndex = 101
        Me.BtnOK.Text = "Speichern"
        Me.BtnOK.UseVisualStyleBackColor = False
        '
        'LblWindowsLoginsSindUsernamen
        '
        Me.LblWindowsLoginsSindUsernamen.AutoSize = True
        Me.LblWindowsLoginsSindUsernamen.Location = New System.Drawing.Point(139, 42)
        Me.LblWindowsLoginsSindUsernamen.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblWindowsLoginsSindUsernamen.Name = "LblWindowsLoginsSindUsernamen"
        Me.LblWindowsLoginsSindUsernamen.Size = New System.Drawing.Size(277, 16)
        Me.LblWindowsLoginsSindUsernamen.TabIndex = 4
        Me.LblWindowsLoginsSindUsernamen.Text = "Windows-Login entspricht Benutzernamen."
        '
        'TxtPasswort
        '
        Me.TxtPasswort.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtPasswort.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPasswort.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtPasswort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtPasswort.Location = New System.Drawing.Point(135, 38)
        Me.TxtPasswort.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtPasswort.MaxLength = 32767
        Me.TxtPasswort.Multiline = False
        Me.TxtPasswort.Name = "TxtPasswort"
        Me.TxtPasswort.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPasswort.ReadOnly = False
        Me.TxtPasswort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtPasswort.Size = New System.Drawing.Size(562, 24)
        Me.TxtPasswort.TabIndex = 4
        '
        'LblPasswort
        '
        Me.LblPasswort.AutoSize = True
        Me.LblPasswort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblPasswort.Location = New System.Drawing.Point(10, 42)
        Me.LblPasswort.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblPasswort.Name = "LblPasswort"
        Me.LblPasswort.Size = New System.Drawing.Size(74, 16)
        Me.LblPasswort.TabIndex = 3
        Me.LblPasswort.Text = "Passwort*:"
        '
        'TxtBenutzername
        '
        Me.TxtBenutzername.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtBenutzername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBenutzername.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtBenutzername.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtBenutzername.Location = New System.Drawing.Point(135, 8)
        Me.TxtBenutzername.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtBenutzername.MaxLength = 32767
        Me.TxtBenutzername.Multiline = False
        Me.TxtBenutzername.Name = "TxtBenutzername"
        Me.TxtBenutzername.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtBenutzername.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtBenutzername.ReadOnly = False
        Me.TxtBenutzername.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtBenutzername.Size = New System.Drawing.Size(562, 24)
        Me.TxtBenutzername.TabIndex = 2
        '
        'LblBenutzername
        '
        Me.LblBenutzername.AutoSize = True
        Me.LblBenutzername.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblBenutzername.Location = New System.Drawing.Point(10, 12)
        Me.LblBenutzername.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblBenutzername.Name = "LblBenutzername"
        Me.LblBenutzername.Size = New System.Drawing.Size(108, 16)
        Me.LblBenutzername.TabIndex = 1
        Me.LblBenutzername.Text = "Benutzername*:"
        '
        'PblInfo
        '
        Me.PblInfo.AutoScroll = True
        Me.PblInfo.AutoSize = True
        Me.PblInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PblInfo.Controls.Add(Me.LblInfo)
        Me.PblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PblInfo.Location = New System.Drawing.Point(0, 0)
        Me.PblInfo.MausradGesperrt = False
        Me.PblInfo.Name = "PblInfo"
        Me.PblInfo.Size = New System.Drawing.Size(708, 25)
        Me.PblInfo.TabIndex = 108
        '
        'LblInfo
        '
        Me.LblInfo.AutoSize = True
        Me.LblInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.LblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblInfo.Location = New System.Drawing.Point(10, 9)
        Me.LblInfo.Name = "LblInfo"
        Me.LblInfo.Size = New System.Drawing.Size(547, 16)
        Me.LblInfo.TabIndex = 3
        Me.LblInfo.Text = "Geben Sie hier die Daten des zu verwendenden bzw. aktuell geladenen Benutzers an."
        '
        'BereichEinstellungenBenutzer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.Controls.Add(Me.PblInfo)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Name = "BereichEinstellungenBenutzer"
        Me.Size = New System.Drawing.Size(708, 435)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.PblInfo.ResumeLayout(False)
        Me.PblInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblBenutzername As Label
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents CkbIstVorgabe As AllevanCheckBox
    Friend WithEvents TxtBenutzername As AllevanTextbox
    Friend WithEvents TxtPasswort As AllevanTextbox
    Friend WithEvents LblPasswort As Label
    Friend WithEvents CkbIstGeloescht As AllevanCheckBox
    Friend WithEvents CkbIstGesperrt As AllevanCheckBox
    Friend WithEvents TxtKommentar As AllevanTextbox
    Friend WithEvents LblKommentar As Label
    Friend WithEvents TxtNachname As AllevanTextbox
    Friend WithEvents LblNachname As Label
    Friend WithEvents TxtVorname As AllevanTextbox
    Friend WithEvents LblVorname As Label
    Friend WithEvents LblWindowsLoginsSindUsernamen As Label
    Friend WithEvents LblBenutzerRegistrierungErlaubtNicht As Label
    Friend WithEvents LblBerechtigung As Label
    Friend WithEvents CboBerechtigung As AllevanComboBox
    Friend WithEvents PblInfo As AllevanPanel
    Friend WithEvents BtnAbmelden As AllevanButton
    Friend WithEvents CkbMussPasswortAendern As AllevanCheckBox
    Friend WithEvents LblInfo As GrowLabel
End Class
