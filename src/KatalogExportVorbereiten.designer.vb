<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KatalogExportVorbereiten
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
        Me.Tabs = New System.Windows.Forms.TabControl()
        Me.TabKommentareAusgeben = New System.Windows.Forms.TabPage()
        Me.PnlKommentare = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblGeaendertAm = New System.Windows.Forms.Label()
        Me.BtnVersionsKommentareKopieren = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnVersionsKommentareAktualisieren = New GefBU_ALLEVAN.AllevanButton()
        Me.TxtVersionsKommentareAusgabe = New GefBU_ALLEVAN.AllevanTextbox()
        Me.DtpVersionsKommentareGeandertAm = New GefBU_ALLEVAN.AllevanDatePicker()
        Me.TabExportPruefen = New System.Windows.Forms.TabPage()
        Me.BtnExportPruefungKopieren = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnExportPruefungAktualisieren = New GefBU_ALLEVAN.AllevanButton()
        Me.TxtExportPruefungAusgabe = New GefBU_ALLEVAN.AllevanTextbox()
        Me.Tabs.SuspendLayout()
        Me.TabKommentareAusgeben.SuspendLayout()
        Me.PnlKommentare.SuspendLayout()
        Me.TabExportPruefen.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tabs
        '
        Me.Tabs.Controls.Add(Me.TabKommentareAusgeben)
        Me.Tabs.Controls.Add(Me.TabExportPruefen)
        Me.Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabs.Location = New System.Drawing.Point(0, 0)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedIndex = 0
        Me.Tabs.Size = New System.Drawing.Size(704, 489)
        Me.Tabs.TabIndex = 5
        '
        'TabKommentareAusgeben
        '
        Me.TabKommentareAusgeben.Controls.Add(Me.PnlKommentare)
        Me.TabKommentareAusgeben.Location = New System.Drawing.Point(4, 25)
        Me.TabKommentareAusgeben.Name = "TabKommentareAusgeben"
        Me.TabKommentareAusgeben.Padding = New System.Windows.Forms.Padding(3)
        Me.TabKommentareAusgeben.Size = New System.Drawing.Size(696, 460)
        Me.TabKommentareAusgeben.TabIndex = 0
        Me.TabKommentareAusgeben.Text = "Versions-Kommentare ausgeben"
        Me.TabKommentareAusgeben.UseVisualStyleBackColor = True
        '
        'PnlKommentare
        '
        Me.PnlKommentare.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlKommentare.Controls.Add(Me.LblGeaendertAm)
        Me.PnlKommentare.Controls.Add(Me.BtnVersionsKommentareKopieren)
        Me.PnlKommentare.Controls.Add(Me.BtnVersionsKommentareAktualisieren)
        Me.PnlKommentare.Controls.Add(Me.TxtVersionsKommentareAusgabe)
        Me.PnlKommentare.Controls.Add(Me.DtpVersionsKommentareGeandertAm)
        Me.PnlKommentare.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlKommentare.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlKommentare.Location = New System.Drawing.Point(3, 3)
        Me.PnlKommentare.MausradGesperrt = False
        Me.PnlKommentare.Name = "PnlKommentare"
        Me.PnlKommentare.Size = New System.Drawing.Size(690, 454)
        Me.PnlKommentare.TabIndex = 2
        '
        'LblGeaendertAm
        '
        Me.LblGeaendertAm.AutoSize = True
        Me.LblGeaendertAm.Location = New System.Drawing.Point(5, 5)
        Me.LblGeaendertAm.Name = "LblGeaendertAm"
        Me.LblGeaendertAm.Size = New System.Drawing.Size(395, 32)
        Me.LblGeaendertAm.TabIndex = 4
        Me.LblGeaendertAm.Text = "Wählen Sie hier das Datum der letzten Veröffentlichung aus, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "um nur Version" &
    "en auszugeben, die seitdem geändert wurden:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BtnVersionsKommentareKopieren
        '
        Me.BtnVersionsKommentareKopieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnVersionsKommentareKopieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnVersionsKommentareKopieren.Location = New System.Drawing.Point(484, 422)
        Me.BtnVersionsKommentareKopieren.Name = "BtnVersionsKommentareKopieren"
        Me.BtnVersionsKommentareKopieren.Size = New System.Drawing.Size(201, 27)
        Me.BtnVersionsKommentareKopieren.TabIndex = 3
        Me.BtnVersionsKommentareKopieren.Text = "In Zwischenablage kopieren"
        Me.BtnVersionsKommentareKopieren.UseVisualStyleBackColor = True
        '
        'BtnVersionsKommentareAktualisieren
        '
        Me.BtnVersionsKommentareAktualisieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnVersionsKommentareAktualisieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnVersionsKommentareAktualisieren.Location = New System.Drawing.Point(578, 40)
        Me.BtnVersionsKommentareAktualisieren.Name = "BtnVersionsKommentareAktualisieren"
        Me.BtnVersionsKommentareAktualisieren.Size = New System.Drawing.Size(107, 27)
        Me.BtnVersionsKommentareAktualisieren.TabIndex = 2
        Me.BtnVersionsKommentareAktualisieren.Text = "Aktualisieren"
        Me.BtnVersionsKommentareAktualisieren.UseVisualStyleBackColor = True
        '
        'TxtVersionsKommentareAusgabe
        '
        Me.TxtVersionsKommentareAusgabe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtVersionsKommentareAusgabe.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVersionsKommentareAusgabe.Location = New System.Drawing.Point(3, 73)
        Me.TxtVersionsKommentareAusgabe.MaxLength = 32767
        Me.TxtVersionsKommentareAusgabe.Multiline = False
        Me.TxtVersionsKommentareAusgabe.Name = "TxtVersionsKommentareAusgabe"
        Me.TxtVersionsKommentareAusgabe.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtVersionsKommentareAusgabe.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtVersionsKommentareAusgabe.ReadOnly = False
        Me.TxtVersionsKommentareAusgabe.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtVersionsKommentareAusgabe.Size = New System.Drawing.Size(682, 343)
        Me.TxtVersionsKommentareAusgabe.TabIndex = 1
        '
        'DtpVersionsKommentareGeandertAm
        '
        Me.DtpVersionsKommentareGeandertAm.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpVersionsKommentareGeandertAm.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpVersionsKommentareGeandertAm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DtpVersionsKommentareGeandertAm.Location = New System.Drawing.Point(435, 10)
        Me.DtpVersionsKommentareGeandertAm.Margin = New System.Windows.Forms.Padding(0)
        Me.DtpVersionsKommentareGeandertAm.Name = "DtpVersionsKommentareGeandertAm"
        Me.DtpVersionsKommentareGeandertAm.SelectedDate = Nothing
        Me.DtpVersionsKommentareGeandertAm.Size = New System.Drawing.Size(250, 27)
        Me.DtpVersionsKommentareGeandertAm.TabIndex = 0
        '
        'TabExportPruefen
        '
        Me.TabExportPruefen.Controls.Add(Me.BtnExportPruefungKopieren)
        Me.TabExportPruefen.Controls.Add(Me.BtnExportPruefungAktualisieren)
        Me.TabExportPruefen.Controls.Add(Me.TxtExportPruefungAusgabe)
        Me.TabExportPruefen.Location = New System.Drawing.Point(4, 25)
        Me.TabExportPruefen.Name = "TabExportPruefen"
        Me.TabExportPruefen.Padding = New System.Windows.Forms.Padding(3)
        Me.TabExportPruefen.Size = New System.Drawing.Size(696, 460)
        Me.TabExportPruefen.TabIndex = 1
        Me.TabExportPruefen.Text = "Export prüfen"
        Me.TabExportPruefen.UseVisualStyleBackColor = True
        '
        'BtnExportPruefungKopieren
        '
        Me.BtnExportPruefungKopieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExportPruefungKopieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnExportPruefungKopieren.Location = New System.Drawing.Point(488, 423)
        Me.BtnExportPruefungKopieren.Name = "BtnExportPruefungKopieren"
        Me.BtnExportPruefungKopieren.Size = New System.Drawing.Size(201, 27)
        Me.BtnExportPruefungKopieren.TabIndex = 6
        Me.BtnExportPruefungKopieren.Text = "In Zwischenablage kopieren"
        Me.BtnExportPruefungKopieren.UseVisualStyleBackColor = True
        '
        'BtnExportPruefungAktualisieren
        '
        Me.BtnExportPruefungAktualisieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExportPruefungAktualisieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnExportPruefungAktualisieren.Location = New System.Drawing.Point(582, 10)
        Me.BtnExportPruefungAktualisieren.Name = "BtnExportPruefungAktualisieren"
        Me.BtnExportPruefungAktualisieren.Size = New System.Drawing.Size(107, 27)
        Me.BtnExportPruefungAktualisieren.TabIndex = 5
        Me.BtnExportPruefungAktualisieren.Text = "Aktualisieren"
        Me.BtnExportPruefungAktualisieren.UseVisualStyleBackColor = True
        '
        'TxtExportPruefungAusgabe
        '
        Me.TxtExportPruefungAusgabe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtExportPruefungAusgabe.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExportPruefungAusgabe.Location = New System.Drawing.Point(7, 48)
        Me.TxtExportPruefungAusgabe.MaxLength = 32767
        Me.TxtExportPruefungAusgabe.Multiline = False
        Me.TxtExportPruefungAusgabe.Name = "TxtExportPruefungAusgabe"
        Me.TxtExportPruefungAusgabe.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtExportPruefungAusgabe.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtExportPruefungAusgabe.ReadOnly = False
        Me.TxtExportPruefungAusgabe.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtExportPruefungAusgabe.Size = New System.Drawing.Size(682, 369)
        Me.TxtExportPruefungAusgabe.TabIndex = 4
        '
        'KatalogExportVorbereiten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(704, 489)
        Me.Controls.Add(Me.Tabs)
        Me.Name = "KatalogExportVorbereiten"
        Me.Text = "Katalog-Export vorbereiten"
        Me.Tabs.ResumeLayout(False)
        Me.TabKommentareAusgeben.ResumeLayout(False)
        Me.PnlKommentare.ResumeLayout(False)
        Me.PnlKommentare.PerformLayout()
        Me.TabExportPruefen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tabs As TabControl
    Friend WithEvents TabKommentareAusgeben As TabPage
    Friend WithEvents TabExportPruefen As TabPage
    Friend WithEvents PnlKommentare As AllevanPanel
    Friend WithEvents LblGeaendertAm As Label
    Friend WithEvents BtnVersionsKommentareKopieren As AllevanButton
    Friend WithEvents BtnVersionsKommentareAktualisieren As AllevanButton
    Friend WithEvents TxtVersionsKommentareAusgabe As AllevanTextbox
    Friend WithEvents DtpVersionsKommentareGeandertAm As AllevanDatePicker
    Friend WithEvents BtnExportPruefungKopieren As AllevanButton
    Friend WithEvents BtnExportPruefungAktualisieren As AllevanButton
    Friend WithEvents TxtExportPruefungAusgabe As AllevanTextbox
End Class
