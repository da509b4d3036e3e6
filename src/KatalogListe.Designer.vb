<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KatalogListe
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
        Me.components = New System.ComponentModel.Container()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnVersionZeilenBearbeiten = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnVersionKopieren = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnVersionNeu = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnVersionBasisdatenBearbeiten = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnKatalogNeu = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnKatalogBasisdatenBearbeiten = New GefBU_ALLEVAN.AllevanButton()
        Me.LblInfoV = New System.Windows.Forms.Label()
        Me.LblKatalogVersionListeLeer = New System.Windows.Forms.Label()
        Me.DgvKatalogVersionen = New System.Windows.Forms.DataGridView()
        Me.LblKatalogListeLeer = New System.Windows.Forms.Label()
        Me.DgvKataloge = New System.Windows.Forms.DataGridView()
        Me.Col_K_Id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_K_Bezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_K_Typ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_K_Thema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_K_AktivStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_K_GesperrtDurchBenutzerId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LblInfoK = New System.Windows.Forms.Label()
        Me.Col_KV_Id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_KV_Bezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_KV_VersionsNummer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_KV_AktivStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_KV_GesperrtDurchBenutzerId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PnlBasis.SuspendLayout()
        CType(Me.DgvKatalogVersionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvKataloge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.AutoScrollMinSize = New System.Drawing.Size(1150, 495)
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BtnVersionZeilenBearbeiten)
        Me.PnlBasis.Controls.Add(Me.BtnVersionKopieren)
        Me.PnlBasis.Controls.Add(Me.BtnVersionNeu)
        Me.PnlBasis.Controls.Add(Me.BtnVersionBasisdatenBearbeiten)
        Me.PnlBasis.Controls.Add(Me.BtnKatalogNeu)
        Me.PnlBasis.Controls.Add(Me.BtnKatalogBasisdatenBearbeiten)
        Me.PnlBasis.Controls.Add(Me.LblInfoV)
        Me.PnlBasis.Controls.Add(Me.LblKatalogVersionListeLeer)
        Me.PnlBasis.Controls.Add(Me.DgvKatalogVersionen)
        Me.PnlBasis.Controls.Add(Me.LblKatalogListeLeer)
        Me.PnlBasis.Controls.Add(Me.DgvKataloge)
        Me.PnlBasis.Controls.Add(Me.LblInfoK)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(1150, 495)
        Me.PnlBasis.TabIndex = 0
        '
        'BtnVersionZeilenBearbeiten
        '
        Me.BtnVersionZeilenBearbeiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnVersionZeilenBearbeiten.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnVersionZeilenBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnVersionZeilenBearbeiten.Location = New System.Drawing.Point(765, 459)
        Me.BtnVersionZeilenBearbeiten.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnVersionZeilenBearbeiten.Name = "BtnVersionZeilenBearbeiten"
        Me.BtnVersionZeilenBearbeiten.Size = New System.Drawing.Size(278, 27)
        Me.BtnVersionZeilenBearbeiten.TabIndex = 10
        Me.BtnVersionZeilenBearbeiten.Text = "Ausgewählte Version Inhalte anzeigen"
        Me.BtnVersionZeilenBearbeiten.UseVisualStyleBackColor = True
        '
        'BtnVersionKopieren
        '
        Me.BtnVersionKopieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnVersionKopieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnVersionKopieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnVersionKopieren.Location = New System.Drawing.Point(525, 459)
        Me.BtnVersionKopieren.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnVersionKopieren.Name = "BtnVersionKopieren"
        Me.BtnVersionKopieren.Size = New System.Drawing.Size(224, 27)
        Me.BtnVersionKopieren.TabIndex = 9
        Me.BtnVersionKopieren.Text = "Ausgewählte Version kopieren"
        Me.BtnVersionKopieren.UseVisualStyleBackColor = True
        '
        'BtnVersionNeu
        '
        Me.BtnVersionNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnVersionNeu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnVersionNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnVersionNeu.Location = New System.Drawing.Point(259, 459)
        Me.BtnVersionNeu.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnVersionNeu.Name = "BtnVersionNeu"
        Me.BtnVersionNeu.Size = New System.Drawing.Size(250, 27)
        Me.BtnVersionNeu.TabIndex = 8
        Me.BtnVersionNeu.Text = "Neue leere Version anlegen"
        Me.BtnVersionNeu.UseVisualStyleBackColor = True
        '
        'BtnVersionBasisdatenBearbeiten
        '
        Me.BtnVersionBasisdatenBearbeiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnVersionBasisdatenBearbeiten.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnVersionBasisdatenBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnVersionBasisdatenBearbeiten.Location = New System.Drawing.Point(10, 459)
        Me.BtnVersionBasisdatenBearbeiten.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnVersionBasisdatenBearbeiten.Name = "BtnVersionBasisdatenBearbeiten"
        Me.BtnVersionBasisdatenBearbeiten.Size = New System.Drawing.Size(232, 27)
        Me.BtnVersionBasisdatenBearbeiten.TabIndex = 7
        Me.BtnVersionBasisdatenBearbeiten.Text = "Version Basisdaten bearbeiten"
        Me.BtnVersionBasisdatenBearbeiten.UseVisualStyleBackColor = True
        '
        'BtnKatalogNeu
        '
        Me.BtnKatalogNeu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnKatalogNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKatalogNeu.Location = New System.Drawing.Point(259, 244)
        Me.BtnKatalogNeu.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnKatalogNeu.Name = "BtnKatalogNeu"
        Me.BtnKatalogNeu.Size = New System.Drawing.Size(250, 27)
        Me.BtnKatalogNeu.TabIndex = 4
        Me.BtnKatalogNeu.Text = "Neuen leeren Katalog anlegen"
        Me.BtnKatalogNeu.UseVisualStyleBackColor = True
        '
        'BtnKatalogBasisdatenBearbeiten
        '
        Me.BtnKatalogBasisdatenBearbeiten.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnKatalogBasisdatenBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnKatalogBasisdatenBearbeiten.Location = New System.Drawing.Point(10, 244)
        Me.BtnKatalogBasisdatenBearbeiten.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnKatalogBasisdatenBearbeiten.Name = "BtnKatalogBasisdatenBearbeiten"
        Me.BtnKatalogBasisdatenBearbeiten.Size = New System.Drawing.Size(232, 27)
        Me.BtnKatalogBasisdatenBearbeiten.TabIndex = 3
        Me.BtnKatalogBasisdatenBearbeiten.Text = "Katalog Basisdaten bearbeiten"
        Me.BtnKatalogBasisdatenBearbeiten.UseVisualStyleBackColor = True
        '
        'LblInfoV
        '
        Me.LblInfoV.AutoSize = True
        Me.LblInfoV.Location = New System.Drawing.Point(10, 292)
        Me.LblInfoV.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblInfoV.Name = "LblInfoV"
        Me.LblInfoV.Size = New System.Drawing.Size(433, 16)
        Me.LblInfoV.TabIndex = 5
        Me.LblInfoV.Text = "Folgende Versionen sind für den ausgewählten Katalog vorhanden:"
        '
        'LblKatalogVersionListeLeer
        '
        Me.LblKatalogVersionListeLeer.AutoSize = True
        Me.LblKatalogVersionListeLeer.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.LblKatalogVersionListeLeer.Location = New System.Drawing.Point(26, 364)
        Me.LblKatalogVersionListeLeer.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblKatalogVersionListeLeer.Name = "LblKatalogVersionListeLeer"
        Me.LblKatalogVersionListeLeer.Size = New System.Drawing.Size(520, 48)
        Me.LblKatalogVersionListeLeer.TabIndex = 11
        Me.LblKatalogVersionListeLeer.Text = "Für den gewählten Katalog sind keine Versionen vorhanden," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "oder es ist kein " &
    "Katalog ausgewählt," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "oder die Versionen des gewählten Katalogs sind durch einen" &
    " Filter ausgeblendet." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'DgvKatalogVersionen
        '
        Me.DgvKatalogVersionen.AllowUserToAddRows = False
        Me.DgvKatalogVersionen.AllowUserToDeleteRows = False
        Me.DgvKatalogVersionen.AllowUserToOrderColumns = True
        Me.DgvKatalogVersionen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvKatalogVersionen.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvKatalogVersionen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvKatalogVersionen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_KV_Id, Me.Col_KV_Bezeichnung, Me.Col_KV_VersionsNummer, Me.Col_KV_AktivStatus, Me.Col_KV_GesperrtDurchBenutzerId})
        Me.DgvKatalogVersionen.Location = New System.Drawing.Point(10, 311)
        Me.DgvKatalogVersionen.MultiSelect = False
        Me.DgvKatalogVersionen.Name = "DgvKatalogVersionen"
        Me.DgvKatalogVersionen.ReadOnly = True
        Me.DgvKatalogVersionen.RowHeadersVisible = False
        Me.DgvKatalogVersionen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvKatalogVersionen.Size = New System.Drawing.Size(1125, 141)
        Me.DgvKatalogVersionen.StandardTab = True
        Me.DgvKatalogVersionen.TabIndex = 6
        '
        'LblKatalogListeLeer
        '
        Me.LblKatalogListeLeer.AutoSize = True
        Me.LblKatalogListeLeer.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.LblKatalogListeLeer.Location = New System.Drawing.Point(26, 96)
        Me.LblKatalogListeLeer.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblKatalogListeLeer.Name = "LblKatalogListeLeer"
        Me.LblKatalogListeLeer.Size = New System.Drawing.Size(628, 32)
        Me.LblKatalogListeLeer.TabIndex = 12
        Me.LblKatalogListeLeer.Text = "Es sind keine Kataloge vorhanden oder sie sind durch einen Filter ausgeblendet." &
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Kataloge werden im Redaktionsmodus nicht automatisch aus dem Programmverzeichnis" &
    " importiert." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'DgvKataloge
        '
        Me.DgvKataloge.AllowUserToAddRows = False
        Me.DgvKataloge.AllowUserToDeleteRows = False
        Me.DgvKataloge.AllowUserToOrderColumns = True
        Me.DgvKataloge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvKataloge.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvKataloge.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvKataloge.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_K_Id, Me.Col_K_Bezeichnung, Me.Col_K_Typ, Me.Col_K_Thema, Me.Col_K_AktivStatus, Me.Col_K_GesperrtDurchBenutzerId})
        Me.DgvKataloge.Location = New System.Drawing.Point(10, 38)
        Me.DgvKataloge.MultiSelect = False
        Me.DgvKataloge.Name = "DgvKataloge"
        Me.DgvKataloge.ReadOnly = True
        Me.DgvKataloge.RowHeadersVisible = False
        Me.DgvKataloge.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvKataloge.Size = New System.Drawing.Size(1125, 199)
        Me.DgvKataloge.StandardTab = True
        Me.DgvKataloge.TabIndex = 2
        '
        'Col_K_Id
        '
        Me.Col_K_Id.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col_K_Id.HeaderText = "Id"
        Me.Col_K_Id.Name = "Col_K_Id"
        Me.Col_K_Id.ReadOnly = True
        Me.Col_K_Id.Visible = False
        '
        'Col_K_Bezeichnung
        '
        Me.Col_K_Bezeichnung.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Col_K_Bezeichnung.HeaderText = "Bezeichnung"
        Me.Col_K_Bezeichnung.MinimumWidth = 300
        Me.Col_K_Bezeichnung.Name = "Col_K_Bezeichnung"
        Me.Col_K_Bezeichnung.ReadOnly = True
        '
        'Col_K_Typ
        '
        Me.Col_K_Typ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Col_K_Typ.HeaderText = "Typ"
        Me.Col_K_Typ.MinimumWidth = 200
        Me.Col_K_Typ.Name = "Col_K_Typ"
        Me.Col_K_Typ.ReadOnly = True
        Me.Col_K_Typ.Width = 200
        '
        'Col_K_Thema
        '
        Me.Col_K_Thema.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Col_K_Thema.HeaderText = "Thema"
        Me.Col_K_Thema.MinimumWidth = 200
        Me.Col_K_Thema.Name = "Col_K_Thema"
        Me.Col_K_Thema.ReadOnly = True
        Me.Col_K_Thema.Width = 200
        '
        'Col_K_AktivStatus
        '
        Me.Col_K_AktivStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Col_K_AktivStatus.HeaderText = "Aktiv Status"
        Me.Col_K_AktivStatus.MinimumWidth = 200
        Me.Col_K_AktivStatus.Name = "Col_K_AktivStatus"
        Me.Col_K_AktivStatus.ReadOnly = True
        Me.Col_K_AktivStatus.Width = 200
        '
        'Col_K_GesperrtDurchBenutzerId
        '
        Me.Col_K_GesperrtDurchBenutzerId.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Col_K_GesperrtDurchBenutzerId.HeaderText = "Gesperrt Durch"
        Me.Col_K_GesperrtDurchBenutzerId.MinimumWidth = 200
        Me.Col_K_GesperrtDurchBenutzerId.Name = "Col_K_GesperrtDurchBenutzerId"
        Me.Col_K_GesperrtDurchBenutzerId.ReadOnly = True
        Me.Col_K_GesperrtDurchBenutzerId.Visible = False
        '
        'LblInfoK
        '
        Me.LblInfoK.AutoSize = True
        Me.LblInfoK.Location = New System.Drawing.Point(8, 15)
        Me.LblInfoK.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblInfoK.Name = "LblInfoK"
        Me.LblInfoK.Size = New System.Drawing.Size(234, 16)
        Me.LblInfoK.TabIndex = 1
        Me.LblInfoK.Text = "Folgende Kataloge sind vorhanden:"
        '
        'Col_KV_Id
        '
        Me.Col_KV_Id.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col_KV_Id.HeaderText = "Id"
        Me.Col_KV_Id.Name = "Col_KV_Id"
        Me.Col_KV_Id.ReadOnly = True
        Me.Col_KV_Id.Visible = False
        '
        'Col_KV_Bezeichnung
        '
        Me.Col_KV_Bezeichnung.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Col_KV_Bezeichnung.HeaderText = "Bezeichnung"
        Me.Col_KV_Bezeichnung.MinimumWidth = 200
        Me.Col_KV_Bezeichnung.Name = "Col_KV_Bezeichnung"
        Me.Col_KV_Bezeichnung.ReadOnly = True
        '
        'Col_KV_VersionsNummer
        '
        Me.Col_KV_VersionsNummer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Col_KV_VersionsNummer.HeaderText = "Versionsstand"
        Me.Col_KV_VersionsNummer.MinimumWidth = 100
        Me.Col_KV_VersionsNummer.Name = "Col_KV_VersionsNummer"
        Me.Col_KV_VersionsNummer.ReadOnly = True
        Me.Col_KV_VersionsNummer.Width = 122
        '
        'Col_KV_AktivStatus
        '
        Me.Col_KV_AktivStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Col_KV_AktivStatus.HeaderText = "Aktiv Status"
        Me.Col_KV_AktivStatus.MinimumWidth = 200
        Me.Col_KV_AktivStatus.Name = "Col_KV_AktivStatus"
        Me.Col_KV_AktivStatus.ReadOnly = True
        Me.Col_KV_AktivStatus.Width = 200
        '
        'Col_KV_GesperrtDurchBenutzerId
        '
        Me.Col_KV_GesperrtDurchBenutzerId.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Col_KV_GesperrtDurchBenutzerId.HeaderText = "In Bearbeitung durch"
        Me.Col_KV_GesperrtDurchBenutzerId.MinimumWidth = 200
        Me.Col_KV_GesperrtDurchBenutzerId.Name = "Col_KV_GesperrtDurchBenutzerId"
        Me.Col_KV_GesperrtDurchBenutzerId.ReadOnly = True
        Me.Col_KV_GesperrtDurchBenutzerId.Width = 200
        '
        'KatalogListe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Name = "KatalogListe"
        Me.Size = New System.Drawing.Size(1150, 495)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        CType(Me.DgvKatalogVersionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvKataloge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnVersionZeilenBearbeiten As AllevanButton
    Friend WithEvents BtnVersionKopieren As AllevanButton
    Friend WithEvents BtnVersionNeu As AllevanButton
    Friend WithEvents BtnVersionBasisdatenBearbeiten As AllevanButton
    Friend WithEvents BtnKatalogNeu As AllevanButton
    Friend WithEvents BtnKatalogBasisdatenBearbeiten As AllevanButton
    Friend WithEvents LblInfoV As Label
    Friend WithEvents DgvKatalogVersionen As DataGridView
    Friend WithEvents DgvKataloge As DataGridView
    Friend WithEvents LblInfoK As Label
    Friend WithEvents LblKatalogVersionListeLeer As Label
    Friend WithEvents LblKatalogListeLeer As Label
    Friend WithEvents Col_K_Id As DataGridViewTextBoxColumn
    Friend WithEvents Col_K_Bezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents Col_K_Typ As DataGridViewTextBoxColumn
    Friend WithEvents Col_K_Thema As DataGridViewTextBoxColumn
    Friend WithEvents Col_K_AktivStatus As DataGridViewTextBoxColumn
    Friend WithEvents Col_K_GesperrtDurchBenutzerId As DataGridViewTextBoxColumn
    Friend WithEvents Col_KV_Id As DataGridViewTextBoxColumn
    Friend WithEvents Col_KV_Bezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents Col_KV_VersionsNummer As DataGridViewTextBoxColumn
    Friend WithEvents Col_KV_AktivStatus As DataGridViewTextBoxColumn
    Friend WithEvents Col_KV_GesperrtDurchBenutzerId As DataGridViewTextBoxColumn
End Class
