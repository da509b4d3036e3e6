<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BenutzerLesezeichenTypBearbeiten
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BenutzerLesezeichenTypBearbeiten))
        LblUeberschrift = New Label()
        LblOrganisationseinheit = New Label()
        TxtBenutzerLesezeichenTypBezeichnung1 = New AllevanTextbox()
        BtnFarbeWählen1 = New AllevanButton()
        AllevanLesezeichenSymbol1 = New AllevanLesezeichenSymbol()
        AllevanLesezeichenSymbol2 = New AllevanLesezeichenSymbol()
        BtnFarbeWählen2 = New AllevanButton()
        TxtBenutzerLesezeichenTypBezeichnung2 = New AllevanTextbox()
        AllevanLesezeichenSymbol3 = New AllevanLesezeichenSymbol()
        BtnFarbeWählen3 = New AllevanButton()
        TxtBenutzerLesezeichenTypBezeichnung3 = New AllevanTextbox()
        BtnSpeichern = New AllevanButton()
        BtnAbbrechen = New AllevanButton()
        SuspendLayout()
        ' 
        ' LblUeberschrift
        ' 
        LblUeberschrift.AutoSize = True
        LblUeberschrift.Font = New Font("Arial", 10F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LblUeberschrift.Location = New Point(12, 9)
        LblUeberschrift.Name = "LblUeberschrift"
        LblUeberschrift.Size = New Size(252, 16)
        LblUeberschrift.TabIndex = 0
        LblUeberschrift.Text = "Lesezeichen-Merkmale bearbeiten"
        ' 
        ' LblOrganisationseinheit
        ' 
        LblOrganisationseinheit.AutoSize = True
        LblOrganisationseinheit.Location = New Point(12, 28)
        LblOrganisationseinheit.Name = "LblOrganisationseinheit"
        LblOrganisationseinheit.Size = New Size(635, 48)
        LblOrganisationseinheit.TabIndex = 1
        LblOrganisationseinheit.Text = resources.GetString("LblOrganisationseinheit.Text")
        ' 
        ' TxtBenutzerLesezeichenTypBezeichnung1
        ' 
        TxtBenutzerLesezeichenTypBezeichnung1.Anchor = AnchorStyles.Bottom
        TxtBenutzerLesezeichenTypBezeichnung1.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtBenutzerLesezeichenTypBezeichnung1.Font = New Font("Arial", 10F)
        TxtBenutzerLesezeichenTypBezeichnung1.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtBenutzerLesezeichenTypBezeichnung1.Location = New Point(150, 97)
        TxtBenutzerLesezeichenTypBezeichnung1.Margin = New Padding(4, 3, 4, 3)
        TxtBenutzerLesezeichenTypBezeichnung1.MaxLength = 50
        TxtBenutzerLesezeichenTypBezeichnung1.Multiline = False
        TxtBenutzerLesezeichenTypBezeichnung1.Name = "TxtBenutzerLesezeichenTypBezeichnung1"
        TxtBenutzerLesezeichenTypBezeichnung1.Padding = New Padding(5, 2, 5, 2)
        TxtBenutzerLesezeichenTypBezeichnung1.PasswordChar = ControlChars.NullChar
        TxtBenutzerLesezeichenTypBezeichnung1.ReadOnly = False
        TxtBenutzerLesezeichenTypBezeichnung1.Scrollbars = ScrollBars.None
        TxtBenutzerLesezeichenTypBezeichnung1.Size = New Size(496, 24)
        TxtBenutzerLesezeichenTypBezeichnung1.TabIndex = 4
        ' 
        ' BtnFarbeWählen1
        ' 
        BtnFarbeWählen1.Anchor = AnchorStyles.Bottom
        BtnFarbeWählen1.Cursor = Cursors.Hand
        BtnFarbeWählen1.FlatStyle = FlatStyle.Flat
        BtnFarbeWählen1.Location = New Point(41, 96)
        BtnFarbeWählen1.Margin = New Padding(2, 4, 2, 4)
        BtnFarbeWählen1.Name = "BtnFarbeWählen1"
        BtnFarbeWählen1.Size = New Size(104, 25)
        BtnFarbeWählen1.TabIndex = 3
        BtnFarbeWählen1.Text = "Farbe wählen"
        BtnFarbeWählen1.UseVisualStyleBackColor = True
        ' 
        ' AllevanLesezeichenSymbol1
        ' 
        AllevanLesezeichenSymbol1.Anchor = AnchorStyles.Bottom
        AllevanLesezeichenSymbol1.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        AllevanLesezeichenSymbol1.Bezeichnung = Nothing
        AllevanLesezeichenSymbol1.Farbe = Color.Red
        AllevanLesezeichenSymbol1.FarbePunkt = Color.Yellow
        AllevanLesezeichenSymbol1.Font = New Font("Arial", 10F)
        AllevanLesezeichenSymbol1.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        AllevanLesezeichenSymbol1.Location = New Point(15, 97)
        AllevanLesezeichenSymbol1.Margin = New Padding(0)
        AllevanLesezeichenSymbol1.MitNull = False
        AllevanLesezeichenSymbol1.MitPunkt = False
        AllevanLesezeichenSymbol1.Name = "AllevanLesezeichenSymbol1"
        AllevanLesezeichenSymbol1.Size = New Size(10, 23)
        AllevanLesezeichenSymbol1.TabIndex = 2
        AllevanLesezeichenSymbol1.TabStop = False
        ' 
        ' AllevanLesezeichenSymbol2
        ' 
        AllevanLesezeichenSymbol2.Anchor = AnchorStyles.Bottom
        AllevanLesezeichenSymbol2.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        AllevanLesezeichenSymbol2.Bezeichnung = Nothing
        AllevanLesezeichenSymbol2.Farbe = Color.Yellow
        AllevanLesezeichenSymbol2.FarbePunkt = Color.Yellow
        AllevanLesezeichenSymbol2.Font = New Font("Arial", 10F)
        AllevanLesezeichenSymbol2.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        AllevanLesezeichenSymbol2.Location = New Point(15, 126)
        AllevanLesezeichenSymbol2.Margin = New Padding(0)
        AllevanLesezeichenSymbol2.MitNull = False
        AllevanLesezeichenSymbol2.MitPunkt = False
        AllevanLesezeichenSymbol2.Name = "AllevanLesezeichenSymbol2"
        AllevanLesezeichenSymbol2.Size = New Size(10, 23)
        AllevanLesezeichenSymbol2.TabIndex = 5
        AllevanLesezeichenSymbol2.TabStop = False
        ' 
        ' BtnFarbeWählen2
        ' 
        BtnFarbeWählen2.Anchor = AnchorStyles.Bottom
        BtnFarbeWählen2.Cursor = Cursors.Hand
        BtnFarbeWählen2.FlatStyle = FlatStyle.Flat
        BtnFarbeWählen2.Location = New Point(41, 125)
        BtnFarbeWählen2.Margin = New Padding(2, 4, 2, 4)
        BtnFarbeWählen2.Name = "BtnFarbeWählen2"
        BtnFarbeWählen2.Size = New Size(104, 25)
        BtnFarbeWählen2.TabIndex = 6
        BtnFarbeWählen2.Text = "Farbe wählen"
        BtnFarbeWählen2.UseVisualStyleBackColor = True
        ' 
        ' TxtBenutzerLesezeichenTypBezeichnung2
        ' 
        TxtBenutzerLesezeichenTypBezeichnung2.Anchor = AnchorStyles.Bottom
        TxtBenutzerLesezeichenTypBezeichnung2.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtBenutzerLesezeichenTypBezeichnung2.Font = New Font("Arial", 10F)
        TxtBenutzerLesezeichenTypBezeichnung2.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtBenutzerLesezeichenTypBezeichnung2.Location = New Point(150, 126)
        TxtBenutzerLesezeichenTypBezeichnung2.Margin = New Padding(4, 3, 4, 3)
        TxtBenutzerLesezeichenTypBezeichnung2.MaxLength = 50
        TxtBenutzerLesezeichenTypBezeichnung2.Multiline = False
        TxtBenutzerLesezeichenTypBezeichnung2.Name = "TxtBenutzerLesezeichenTypBezeichnung2"
        TxtBenutzerLesezeichenTypBezeichnung2.Padding = New Padding(5, 2, 5, 2)
        TxtBenutzerLesezeichenTypBezeichnung2.PasswordChar = ControlChars.NullChar
        TxtBenutzerLesezeichenTypBezeichnung2.ReadOnly = False
        TxtBenutzerLesezeichenTypBezeichnung2.Scrollbars = ScrollBars.None
        TxtBenutzerLesezeichenTypBezeichnung2.Size = New Size(496, 24)
        TxtBenutzerLesezeichenTypBezeichnung2.TabIndex = 7
        ' 
        ' AllevanLesezeichenSymbol3
        ' 
        AllevanLesezeichenSymbol3.Anchor = AnchorStyles.Bottom
        AllevanLesezeichenSymbol3.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        AllevanLesezeichenSymbol3.Bezeichnung = Nothing
        AllevanLesezeichenSymbol3.Farbe = Color.Green
        AllevanLesezeichenSymbol3.FarbePunkt = Color.Yellow
        AllevanLesezeichenSymbol3.Font = New Font("Arial", 10F)
        AllevanLesezeichenSymbol3.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        AllevanLesezeichenSymbol3.Location = New Point(15, 157)
        AllevanLesezeichenSymbol3.Margin = New Padding(0)
        AllevanLesezeichenSymbol3.MitNull = False
        AllevanLesezeichenSymbol3.MitPunkt = False
        AllevanLesezeichenSymbol3.Name = "AllevanLesezeichenSymbol3"
        AllevanLesezeichenSymbol3.Size = New Size(10, 23)
        AllevanLesezeichenSymbol3.TabIndex = 8
        AllevanLesezeichenSymbol3.TabStop = False
        ' 
        ' BtnFarbeWählen3
        ' 
        BtnFarbeWählen3.Anchor = AnchorStyles.Bottom
        BtnFarbeWählen3.Cursor = Cursors.Hand
        BtnFarbeWählen3.FlatStyle = FlatStyle.Flat
        BtnFarbeWählen3.Location = New Point(41, 156)
        BtnFarbeWählen3.Margin = New Padding(2, 4, 2, 4)
        BtnFarbeWählen3.Name = "BtnFarbeWählen3"
        BtnFarbeWählen3.Size = New Size(104, 25)
        BtnFarbeWählen3.TabIndex = 9
        BtnFarbeWählen3.Text = "Farbe wählen"
        BtnFarbeWählen3.UseVisualStyleBackColor = True
        ' 
        ' TxtBenutzerLesezeichenTypBezeichnung3
        ' 
        TxtBenutzerLesezeichenTypBezeichnung3.Anchor = AnchorStyles.Bottom
        TxtBenutzerLesezeichenTypBezeichnung3.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        TxtBenutzerLesezeichenTypBezeichnung3.Font = New Font("Arial", 10F)
        TxtBenutzerLesezeichenTypBezeichnung3.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        TxtBenutzerLesezeichenTypBezeichnung3.Location = New Point(150, 157)
        TxtBenutzerLesezeichenTypBezeichnung3.Margin = New Padding(4, 3, 4, 3)
        TxtBenutzerLesezeichenTypBezeichnung3.MaxLength = 50
        TxtBenutzerLesezeichenTypBezeichnung3.Multiline = False
        TxtBenutzerLesezeichenTypBezeichnung3.Name = "TxtBenutzerLesezeichenTypBezeichnung3"
        TxtBenutzerLesezeichenTypBezeichnung3.Padding = New Padding(5, 2, 5, 2)
        TxtBenutzerLesezeichenTypBezeichnung3.PasswordChar = ControlChars.NullChar
        TxtBenutzerLesezeichenTypBezeichnung3.ReadOnly = False
        TxtBenutzerLesezeichenTypBezeichnung3.Scrollbars = ScrollBars.None
        TxtBenutzerLesezeichenTypBezeichnung3.Size = New Size(496, 24)
        TxtBenutzerLesezeichenTypBezeichnung3.TabIndex = 10
        ' 
        ' BtnSpeichern
        ' 
        BtnSpeichern.Anchor = AnchorStyles.Bottom
        BtnSpeichern.Cursor = Cursors.Hand
        BtnSpeichern.FlatStyle = FlatStyle.Flat
        BtnSpeichern.Location = New Point(524, 194)
        BtnSpeichern.Margin = New Padding(2, 4, 2, 4)
        BtnSpeichern.Name = "BtnSpeichern"
        BtnSpeichern.Size = New Size(123, 27)
        BtnSpeichern.TabIndex = 11
        BtnSpeichern.Text = "Speichern"
        BtnSpeichern.UseVisualStyleBackColor = True
        ' 
        ' BtnAbbrechen
        ' 
        BtnAbbrechen.Anchor = AnchorStyles.Bottom
        BtnAbbrechen.Cursor = Cursors.Hand
        BtnAbbrechen.DialogResult = DialogResult.Cancel
        BtnAbbrechen.FlatStyle = FlatStyle.Flat
        BtnAbbrechen.Location = New Point(397, 194)
        BtnAbbrechen.Margin = New Padding(2, 4, 2, 4)
        BtnAbbrechen.Name = "BtnAbbrechen"
        BtnAbbrechen.Size = New Size(123, 27)
        BtnAbbrechen.TabIndex = 12
        BtnAbbrechen.Text = "Abbrechen"
        BtnAbbrechen.UseVisualStyleBackColor = True
        ' 
        ' BenutzerLesezeichenTypBearbeiten
        ' 
        AcceptButton = BtnSpeichern
        AutoScaleDimensions = New SizeF(96F, 96F)
        CancelButton = BtnAbbrechen
        ClientSize = New Size(658, 234)
        Controls.Add(BtnSpeichern)
        Controls.Add(BtnAbbrechen)
        Controls.Add(AllevanLesezeichenSymbol3)
        Controls.Add(AllevanLesezeichenSymbol2)
        Controls.Add(BtnFarbeWählen3)
        Controls.Add(BtnFarbeWählen2)
        Controls.Add(TxtBenutzerLesezeichenTypBezeichnung3)
        Controls.Add(TxtBenutzerLesezeichenTypBezeichnung2)
        Controls.Add(AllevanLesezeichenSymbol1)
        Controls.Add(BtnFarbeWählen1)
        Controls.Add(TxtBenutzerLesezeichenTypBezeichnung1)
        Controls.Add(LblOrganisationseinheit)
        Controls.Add(LblUeberschrift)
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "BenutzerLesezeichenTypBearbeiten"
        ShowIcon = False
        ShowInTaskbar = False
        Text = "Lesezeichen-Editor"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents LblOrganisationseinheit As Label
    Public WithEvents TxtBenutzerLesezeichenTypBezeichnung1 As AllevanTextbox
    Friend WithEvents BtnFarbeWählen1 As AllevanButton
    Friend WithEvents AllevanLesezeichenSymbol1 As AllevanLesezeichenSymbol
    Friend WithEvents AllevanLesezeichenSymbol2 As AllevanLesezeichenSymbol
    Friend WithEvents BtnFarbeWählen2 As AllevanButton
    Public WithEvents TxtBenutzerLesezeichenTypBezeichnung2 As AllevanTextbox
    Friend WithEvents AllevanLesezeichenSymbol3 As AllevanLesezeichenSymbol
    Friend WithEvents BtnFarbeWählen3 As AllevanButton
    Public WithEvents TxtBenutzerLesezeichenTypBezeichnung3 As AllevanTextbox
    Friend WithEvents BtnSpeichern As AllevanButton
    Friend WithEvents BtnAbbrechen As AllevanButton
End Class
