<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichAdministrationProgrammVerwaltung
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        PnlBasis = New AllevanPanel(components)
        LblInfo = New Label()
        LblBerechtigung = New Label()
        CboBerechtigung = New AllevanComboBox()
        CkbWindowsLoginsSindUsernamen = New AllevanCheckBox()
        CkbBenutzerRegistrierungErlauben = New AllevanCheckBox()
        BtnCancel = New AllevanButton()
        BtnOK = New AllevanButton()
        BereichAdministrationAnmeldung1 = New BereichAdministrationAnmeldung()
        PnlBasis.SuspendLayout()
        SuspendLayout()
        ' 
        ' PnlBasis
        ' 
        PnlBasis.AutoScroll = True
        PnlBasis.AutoSize = True
        PnlBasis.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlBasis.Controls.Add(LblInfo)
        PnlBasis.Controls.Add(LblBerechtigung)
        PnlBasis.Controls.Add(CboBerechtigung)
        PnlBasis.Controls.Add(CkbWindowsLoginsSindUsernamen)
        PnlBasis.Controls.Add(CkbBenutzerRegistrierungErlauben)
        PnlBasis.Controls.Add(BtnCancel)
        PnlBasis.Controls.Add(BtnOK)
        PnlBasis.Dock = DockStyle.Fill
        PnlBasis.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlBasis.Location = New Point(0, 0)
        PnlBasis.Margin = New Padding(4, 6, 4, 6)
        PnlBasis.MausradGesperrt = False
        PnlBasis.Name = "PnlBasis"
        PnlBasis.Size = New Size(700, 300)
        PnlBasis.TabIndex = 8
        ' 
        ' LblInfo
        ' 
        LblInfo.AutoSize = True
        LblInfo.Location = New Point(7, 12)
        LblInfo.Name = "LblInfo"
        LblInfo.Size = New Size(415, 32)
        LblInfo.TabIndex = 1
        LblInfo.Text = "Hier können Sie allgemeingültige Einstellungen vornehmen." & vbCrLf & "Die Einstellungen gelten nur für die aktuell geladene Datenbank."
        ' 
        ' LblBerechtigung
        ' 
        LblBerechtigung.AutoSize = True
        LblBerechtigung.Cursor = Cursors.Hand
        LblBerechtigung.Location = New Point(7, 136)
        LblBerechtigung.Margin = New Padding(4, 0, 4, 0)
        LblBerechtigung.Name = "LblBerechtigung"
        LblBerechtigung.Size = New Size(224, 16)
        LblBerechtigung.TabIndex = 4
        LblBerechtigung.Text = "Standard Benutzer-Berechtigung*:"
        ' 
        ' CboBerechtigung
        ' 
        CboBerechtigung.Cursor = Cursors.Hand
        CboBerechtigung.DropDownStyle = ComboBoxStyle.DropDownList
        CboBerechtigung.FlatStyle = FlatStyle.Flat
        CboBerechtigung.FormattingEnabled = True
        CboBerechtigung.Location = New Point(254, 133)
        CboBerechtigung.Margin = New Padding(4, 6, 4, 6)
        CboBerechtigung.Name = "CboBerechtigung"
        CboBerechtigung.Size = New Size(389, 24)
        CboBerechtigung.TabIndex = 5
        ' 
        ' CkbWindowsLoginsSindUsernamen
        ' 
        CkbWindowsLoginsSindUsernamen.AutoSize = True
        CkbWindowsLoginsSindUsernamen.Cursor = Cursors.Hand
        CkbWindowsLoginsSindUsernamen.FlatStyle = FlatStyle.Flat
        CkbWindowsLoginsSindUsernamen.ImageAlign = ContentAlignment.MiddleLeft
        CkbWindowsLoginsSindUsernamen.Location = New Point(10, 66)
        CkbWindowsLoginsSindUsernamen.Margin = New Padding(2, 4, 2, 4)
        CkbWindowsLoginsSindUsernamen.Name = "CkbWindowsLoginsSindUsernamen"
        CkbWindowsLoginsSindUsernamen.Size = New Size(289, 20)
        CkbWindowsLoginsSindUsernamen.TabIndex = 2
        CkbWindowsLoginsSindUsernamen.Text = "Windows-Login entspricht Benutzernamen"
        CkbWindowsLoginsSindUsernamen.UseVisualStyleBackColor = True
        ' 
        ' CkbBenutzerRegistrierungErlauben
        ' 
        CkbBenutzerRegistrierungErlauben.AutoSize = True
        CkbBenutzerRegistrierungErlauben.Cursor = Cursors.Hand
        CkbBenutzerRegistrierungErlauben.FlatStyle = FlatStyle.Flat
        CkbBenutzerRegistrierungErlauben.ImageAlign = ContentAlignment.MiddleLeft
        CkbBenutzerRegistrierungErlauben.Location = New Point(10, 95)
        CkbBenutzerRegistrierungErlauben.Margin = New Padding(2, 4, 2, 4)
        CkbBenutzerRegistrierungErlauben.Name = "CkbBenutzerRegistrierungErlauben"
        CkbBenutzerRegistrierungErlauben.Size = New Size(264, 20)
        CkbBenutzerRegistrierungErlauben.TabIndex = 3
        CkbBenutzerRegistrierungErlauben.Text = "Benutzer-Selbstregistrierung erlauben"
        CkbBenutzerRegistrierungErlauben.UseVisualStyleBackColor = True
        ' 
        ' BtnCancel
        ' 
        BtnCancel.Cursor = Cursors.Hand
        BtnCancel.FlatStyle = FlatStyle.Flat
        BtnCancel.Location = New Point(390, 180)
        BtnCancel.Margin = New Padding(4, 6, 4, 6)
        BtnCancel.Name = "BtnCancel"
        BtnCancel.Size = New Size(123, 27)
        BtnCancel.TabIndex = 101
        BtnCancel.Text = "Abbrechen"
        BtnCancel.UseVisualStyleBackColor = True
        ' 
        ' BtnOK
        ' 
        BtnOK.Cursor = Cursors.Hand
        BtnOK.FlatStyle = FlatStyle.Flat
        BtnOK.Location = New Point(520, 180)
        BtnOK.Margin = New Padding(4, 6, 4, 6)
        BtnOK.Name = "BtnOK"
        BtnOK.Size = New Size(123, 27)
        BtnOK.TabIndex = 100
        BtnOK.Text = "Speichern"
        BtnOK.UseVisualStyleBackColor = True
        ' 
        ' BereichAdministrationAnmeldung1
        ' 
        BereichAdministrationAnmeldung1.AutoScroll = True
        BereichAdministrationAnmeldung1.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        BereichAdministrationAnmeldung1.DatenGeaendert = False
        BereichAdministrationAnmeldung1.Dock = DockStyle.Fill
        BereichAdministrationAnmeldung1.Font = New Font("Arial", 10F)
        BereichAdministrationAnmeldung1.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        BereichAdministrationAnmeldung1.Location = New Point(0, 0)
        BereichAdministrationAnmeldung1.Margin = New Padding(7, 6, 7, 6)
        BereichAdministrationAnmeldung1.Name = "BereichAdministrationAnmeldung1"
        BereichAdministrationAnmeldung1.Size = New Size(700, 300)
        BereichAdministrationAnmeldung1.TabIndex = 108
        ' 
        ' BereichAdministrationProgrammVerwaltung
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        Controls.Add(PnlBasis)
        Controls.Add(BereichAdministrationAnmeldung1)
        DoubleBuffered = True
        Margin = New Padding(7, 6, 7, 6)
        Name = "BereichAdministrationProgrammVerwaltung"
        Size = New Size(700, 300)
        PnlBasis.ResumeLayout(False)
        PnlBasis.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnCancel As AllevanButton
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents CkbWindowsLoginsSindUsernamen As AllevanCheckBox
    Friend WithEvents CkbBenutzerRegistrierungErlauben As AllevanCheckBox
    Friend WithEvents LblBerechtigung As Label
    Friend WithEvents CboBerechtigung As AllevanComboBox
    Friend WithEvents BereichAdministrationAnmeldung1 As BereichAdministrationAnmeldung
    Friend WithEvents LblInfo As Label
End Class
