<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichAdministrationBenutzerVerwaltung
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
        BereichAdministrationBenutzerBrancheRolle1 = New BereichAdministrationBenutzerBrancheRolle()
        BereichAdministrationAnmeldung1 = New BereichAdministrationAnmeldung()
        PnlAuswahl = New Panel()
        LblBenutzer = New Label()
        CboBenutzer = New AllevanComboBox()
        PnlAuswahl.SuspendLayout()
        SuspendLayout()
        ' 
        ' PnlAuswahl
        ' 
        PnlAuswahl.Controls.Add(LblBenutzer)
        PnlAuswahl.Controls.Add(CboBenutzer)
        PnlAuswahl.Dock = DockStyle.Top
        PnlAuswahl.Name = "PnlAuswahl"
        PnlAuswahl.Size = New Size(700, 40)
        PnlAuswahl.TabIndex = 0
        ' 
        ' LblBenutzer
        ' 
        LblBenutzer.Location = New Point(7, 12)
        LblBenutzer.Name = "LblBenutzer"
        LblBenutzer.Size = New Size(80, 20)
        LblBenutzer.Text = "Benutzer:"
        ' 
        ' CboBenutzer
        ' 
        CboBenutzer.DropDownStyle = ComboBoxStyle.DropDownList
        CboBenutzer.FlatStyle = FlatStyle.Flat
        CboBenutzer.Location = New Point(90, 8)
        CboBenutzer.Name = "CboBenutzer"
        CboBenutzer.Size = New Size(300, 24)
        CboBenutzer.TabIndex = 1
        ' 
        ' BereichAdministrationBenutzerBrancheRolle1
        ' 
        BereichAdministrationBenutzerBrancheRolle1.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        BereichAdministrationBenutzerBrancheRolle1.Dock = DockStyle.Fill
        BereichAdministrationBenutzerBrancheRolle1.Font = New Font("Arial", 10F)
        BereichAdministrationBenutzerBrancheRolle1.Name = "BereichAdministrationBenutzerBrancheRolle1"
        BereichAdministrationBenutzerBrancheRolle1.TabIndex = 1
        ' 
        ' BereichAdministrationAnmeldung1
        ' 
        BereichAdministrationAnmeldung1.AutoScroll = True
        BereichAdministrationAnmeldung1.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        BereichAdministrationAnmeldung1.DatenGeaendert = False
        BereichAdministrationAnmeldung1.Dock = DockStyle.Fill
        BereichAdministrationAnmeldung1.Font = New Font("Arial", 10F)
        BereichAdministrationAnmeldung1.Name = "BereichAdministrationAnmeldung1"
        BereichAdministrationAnmeldung1.TabIndex = 108
        ' 
        ' BereichAdministrationBenutzerVerwaltung
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        Controls.Add(BereichAdministrationAnmeldung1)
        Controls.Add(BereichAdministrationBenutzerBrancheRolle1)
        Controls.Add(PnlAuswahl)
        Name = "BereichAdministrationBenutzerVerwaltung"
        Size = New Size(700, 400)
        PnlAuswahl.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents BereichAdministrationBenutzerBrancheRolle1 As BereichAdministrationBenutzerBrancheRolle
    Friend WithEvents BereichAdministrationAnmeldung1 As BereichAdministrationAnmeldung
    Friend WithEvents PnlAuswahl As Panel
    Friend WithEvents LblBenutzer As Label
    Friend WithEvents CboBenutzer As AllevanComboBox
End Class
