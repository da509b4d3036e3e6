<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichAktualisierungen
    Inherits Basiselement

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.TxtReleaseNotes = New System.Windows.Forms.TextBox()
        Me.BtnUpdateDownload = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnUpdateSuchen = New GefBU_ALLEVAN.AllevanButton()
        Me.LblReleaseNotes = New System.Windows.Forms.Label()
        Me.LblVersionVerfuegbarStatus = New System.Windows.Forms.Label()
        Me.LblVersionInstalliert = New System.Windows.Forms.Label()
        Me.GrpUpdatePruefInterval = New System.Windows.Forms.GroupBox()
        Me.RbnIntervallJaehrlich = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnIntervallMonatlich = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnIntervallWoechentlich = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnIntervallProgrammstart = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.RbnIntervallManuell = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.PnlBasis.SuspendLayout()
        Me.GrpUpdatePruefInterval.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.AutoScrollMinSize = New System.Drawing.Size(900, 500)
        Me.PnlBasis.AutoSize = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.TxtReleaseNotes)
        Me.PnlBasis.Controls.Add(Me.BtnUpdateDownload)
        Me.PnlBasis.Controls.Add(Me.BtnUpdateSuchen)
        Me.PnlBasis.Controls.Add(Me.LblReleaseNotes)
        Me.PnlBasis.Controls.Add(Me.LblVersionVerfuegbarStatus)
        Me.PnlBasis.Controls.Add(Me.LblVersionInstalliert)
        Me.PnlBasis.Controls.Add(Me.GrpUpdatePruefInterval)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(900, 500)
        Me.PnlBasis.TabIndex = 0
        '
        'TxtReleaseNotes
        '
        Me.TxtReleaseNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TxtReleaseNotes.BackColor = System.Drawing.Color.White
        Me.TxtReleaseNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtReleaseNotes.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtReleaseNotes.Location = New System.Drawing.Point(307, 39)
        Me.TxtReleaseNotes.Multiline = True
        Me.TxtReleaseNotes.Name = "TxtReleaseNotes"
        Me.TxtReleaseNotes.ReadOnly = True
        Me.TxtReleaseNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtReleaseNotes.Size = New System.Drawing.Size(581, 448)
        Me.TxtReleaseNotes.TabIndex = 19
        '
        'BtnUpdateDownload
        '
        Me.BtnUpdateDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnUpdateDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnUpdateDownload.Location = New System.Drawing.Point(14, 274)
        Me.BtnUpdateDownload.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnUpdateDownload.Name = "BtnUpdateDownload"
        Me.BtnUpdateDownload.Size = New System.Drawing.Size(263, 27)
        Me.BtnUpdateDownload.TabIndex = 14
        Me.BtnUpdateDownload.Text = "Download starten"
        Me.BtnUpdateDownload.UseVisualStyleBackColor = True
        Me.BtnUpdateDownload.Visible = False
        '
        'BtnUpdateSuchen
        '
        Me.BtnUpdateSuchen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnUpdateSuchen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnUpdateSuchen.Location = New System.Drawing.Point(14, 76)
        Me.BtnUpdateSuchen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnUpdateSuchen.Name = "BtnUpdateSuchen"
        Me.BtnUpdateSuchen.Size = New System.Drawing.Size(263, 27)
        Me.BtnUpdateSuchen.TabIndex = 13
        Me.BtnUpdateSuchen.Text = "Jetzt nach Updates suchen"
        Me.BtnUpdateSuchen.UseVisualStyleBackColor = True
        '
        'LblReleaseNotes
        '
        Me.LblReleaseNotes.AutoSize = True
        Me.LblReleaseNotes.Location = New System.Drawing.Point(304, 20)
        Me.LblReleaseNotes.Margin = New System.Windows.Forms.Padding(0)
        Me.LblReleaseNotes.MaximumSize = New System.Drawing.Size(250, 0)
        Me.LblReleaseNotes.Name = "LblReleaseNotes"
        Me.LblReleaseNotes.Size = New System.Drawing.Size(123, 16)
        Me.LblReleaseNotes.TabIndex = 18
        Me.LblReleaseNotes.Text = "Änderungshistorie"
        Me.LblReleaseNotes.Visible = False
        '
        'LblVersionVerfuegbarStatus
        '
        Me.LblVersionVerfuegbarStatus.AutoSize = True
        Me.LblVersionVerfuegbarStatus.Location = New System.Drawing.Point(11, 107)
        Me.LblVersionVerfuegbarStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.LblVersionVerfuegbarStatus.MaximumSize = New System.Drawing.Size(250, 0)
        Me.LblVersionVerfuegbarStatus.Name = "LblVersionVerfuegbarStatus"
        Me.LblVersionVerfuegbarStatus.Size = New System.Drawing.Size(250, 32)
        Me.LblVersionVerfuegbarStatus.TabIndex = 17
        Me.LblVersionVerfuegbarStatus.Text = "Sie haben aktuell die neueste Version installiert."
        '
        'LblVersionInstalliert
        '
        Me.LblVersionInstalliert.AutoSize = True
        Me.LblVersionInstalliert.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblVersionInstalliert.Location = New System.Drawing.Point(10, 20)
        Me.LblVersionInstalliert.Margin = New System.Windows.Forms.Padding(0)
        Me.LblVersionInstalliert.MaximumSize = New System.Drawing.Size(250, 0)
        Me.LblVersionInstalliert.Name = "LblVersionInstalliert"
        Me.LblVersionInstalliert.Size = New System.Drawing.Size(159, 38)
        Me.LblVersionInstalliert.TabIndex = 12
        Me.LblVersionInstalliert.Text = "Installierte Version: {0}.{1}.{2}.{3}"
        '
        'GrpUpdatePruefInterval
        '
        Me.GrpUpdatePruefInterval.AutoSize = True
        Me.GrpUpdatePruefInterval.Controls.Add(Me.RbnIntervallJaehrlich)
        Me.GrpUpdatePruefInterval.Controls.Add(Me.RbnIntervallMonatlich)
        Me.GrpUpdatePruefInterval.Controls.Add(Me.RbnIntervallWoechentlich)
        Me.GrpUpdatePruefInterval.Controls.Add(Me.RbnIntervallProgrammstart)
        Me.GrpUpdatePruefInterval.Controls.Add(Me.RbnIntervallManuell)
        Me.GrpUpdatePruefInterval.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GrpUpdatePruefInterval.Location = New System.Drawing.Point(14, 319)
        Me.GrpUpdatePruefInterval.Name = "GrpUpdatePruefInterval"
        Me.GrpUpdatePruefInterval.Size = New System.Drawing.Size(277, 168)
        Me.GrpUpdatePruefInterval.TabIndex = 15
        Me.GrpUpdatePruefInterval.TabStop = False
        Me.GrpUpdatePruefInterval.Text = "Update-Prüfintervall"
        '
        'RbnIntervallJaehrlich
        '
        Me.RbnIntervallJaehrlich.AutoSize = True
        Me.RbnIntervallJaehrlich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnIntervallJaehrlich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnIntervallJaehrlich.Location = New System.Drawing.Point(6, 126)
        Me.RbnIntervallJaehrlich.Name = "RbnIntervallJaehrlich"
        Me.RbnIntervallJaehrlich.Size = New System.Drawing.Size(73, 20)
        Me.RbnIntervallJaehrlich.TabIndex = 4
        Me.RbnIntervallJaehrlich.TabStop = True
        Me.RbnIntervallJaehrlich.Text = "Jährlich"
        Me.RbnIntervallJaehrlich.UseVisualStyleBackColor = True
        '
        'RbnIntervallMonatlich
        '
        Me.RbnIntervallMonatlich.AutoSize = True
        Me.RbnIntervallMonatlich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnIntervallMonatlich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnIntervallMonatlich.Location = New System.Drawing.Point(6, 100)
        Me.RbnIntervallMonatlich.Name = "RbnIntervallMonatlich"
        Me.RbnIntervallMonatlich.Size = New System.Drawing.Size(85, 20)
        Me.RbnIntervallMonatlich.TabIndex = 3
        Me.RbnIntervallMonatlich.TabStop = True
        Me.RbnIntervallMonatlich.Text = "Monatlich"
        Me.RbnIntervallMonatlich.UseVisualStyleBackColor = True
        '
        'RbnIntervallWoechentlich
        '
        Me.RbnIntervallWoechentlich.AutoSize = True
        Me.RbnIntervallWoechentlich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnIntervallWoechentlich.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnIntervallWoechentlich.Location = New System.Drawing.Point(6, 74)
        Me.RbnIntervallWoechentlich.Name = "RbnIntervallWoechentlich"
        Me.RbnIntervallWoechentlich.Size = New System.Drawing.Size(102, 20)
        Me.RbnIntervallWoechentlich.TabIndex = 2
        Me.RbnIntervallWoechentlich.TabStop = True
        Me.RbnIntervallWoechentlich.Text = "Wöchentlich"
        Me.RbnIntervallWoechentlich.UseVisualStyleBackColor = True
        '
        'RbnIntervallProgrammstart
        '
        Me.RbnIntervallProgrammstart.AutoSize = True
        Me.RbnIntervallProgrammstart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnIntervallProgrammstart.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnIntervallProgrammstart.Location = New System.Drawing.Point(6, 48)
        Me.RbnIntervallProgrammstart.Name = "RbnIntervallProgrammstart"
        Me.RbnIntervallProgrammstart.Size = New System.Drawing.Size(201, 20)
        Me.RbnIntervallProgrammstart.TabIndex = 1
        Me.RbnIntervallProgrammstart.TabStop = True
        Me.RbnIntervallProgrammstart.Text = "Bei jedem Start (empfohlen)"
        Me.RbnIntervallProgrammstart.UseVisualStyleBackColor = True
        '
        'RbnIntervallManuell
        '
        Me.RbnIntervallManuell.AutoSize = True
        Me.RbnIntervallManuell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbnIntervallManuell.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RbnIntervallManuell.Location = New System.Drawing.Point(6, 22)
        Me.RbnIntervallManuell.Name = "RbnIntervallManuell"
        Me.RbnIntervallManuell.Size = New System.Drawing.Size(255, 20)
        Me.RbnIntervallManuell.TabIndex = 0
        Me.RbnIntervallManuell.TabStop = True
        Me.RbnIntervallManuell.Text = "Immer nur manuell (nicht empfohlen)"
        Me.RbnIntervallManuell.UseVisualStyleBackColor = True
        '
        'BereichAktualisierungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BereichAktualisierungen"
        Me.Size = New System.Drawing.Size(900, 500)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.GrpUpdatePruefInterval.ResumeLayout(False)
        Me.GrpUpdatePruefInterval.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents LblVersionInstalliert As Label
    Friend WithEvents LblVersionVerfuegbarStatus As Label
    Friend WithEvents GrpUpdatePruefInterval As GroupBox
    Friend WithEvents RbnIntervallJaehrlich As AllevanRadioButton
    Friend WithEvents RbnIntervallMonatlich As AllevanRadioButton
    Friend WithEvents RbnIntervallWoechentlich As AllevanRadioButton
    Friend WithEvents RbnIntervallProgrammstart As AllevanRadioButton
    Friend WithEvents RbnIntervallManuell As AllevanRadioButton
    Friend WithEvents BtnUpdateDownload As AllevanButton
    Friend WithEvents BtnUpdateSuchen As AllevanButton
    Friend WithEvents LblReleaseNotes As Label
    Private WithEvents TxtReleaseNotes As TextBox
End Class
