<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BeurteilungszeileDokumentauswahl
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
        Me.components = New System.ComponentModel.Container
        Dim PathInfo1 As GefBU_ALLEVAN.PathInfo = New GefBU_ALLEVAN.PathInfo
        Me.LblBeschreibung = New System.Windows.Forms.Label
        Me.TxtBezeichnung = New GefBU_ALLEVAN.AllevanTextbox
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.DateiAuswahl = New GefBU_ALLEVAN.AllevanDateiAuswahl
        Me.LblPfad = New System.Windows.Forms.Label
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblBeschreibung
        '
        Me.LblBeschreibung.AutoSize = True
        Me.LblBeschreibung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblBeschreibung.Location = New System.Drawing.Point(12, 76)
        Me.LblBeschreibung.Name = "LblBeschreibung"
        Me.LblBeschreibung.Size = New System.Drawing.Size(99, 16)
        Me.LblBeschreibung.TabIndex = 2
        Me.LblBeschreibung.Text = "Beschreibung:"
        '
        'TxtBezeichnung
        '
        Me.TxtBezeichnung.Location = New System.Drawing.Point(12, 95)
        Me.TxtBezeichnung.MaxLength = 32767
        Me.TxtBezeichnung.Multiline = True
        Me.TxtBezeichnung.Name = "TxtBezeichnung"
        Me.TxtBezeichnung.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtBezeichnung.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtBezeichnung.ReadOnly = False
        Me.TxtBezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtBezeichnung.Size = New System.Drawing.Size(460, 58)
        Me.TxtBezeichnung.TabIndex = 3
        '
        'BtnCancel
        '
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.Location = New System.Drawing.Point(220, 175)
        Me.BtnCancel.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 27)
        Me.BtnCancel.TabIndex = 5
        Me.BtnCancel.Text = "Abbrechen"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.Location = New System.Drawing.Point(347, 175)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(123, 27)
        Me.BtnOK.TabIndex = 4
        Me.BtnOK.Text = "Speichern"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.DateiAuswahl)
        Me.PnlBasis.Controls.Add(Me.LblPfad)
        Me.PnlBasis.Controls.Add(Me.LblBeschreibung)
        Me.PnlBasis.Controls.Add(Me.TxtBezeichnung)
        Me.PnlBasis.Controls.Add(Me.BtnOK)
        Me.PnlBasis.Controls.Add(Me.BtnCancel)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(484, 215)
        Me.PnlBasis.TabIndex = 0
        '
        'DateiAuswahl
        '
        Me.DateiAuswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DateiAuswahl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DateiAuswahl.DateiFilter = "Dokumente (*.pdf;*.doc;*.docx;*.xls;*.xlsx;*.ppt;*.txt;*.rtf)|*.pdf;*.doc;*.docx;*" & _
            ".xls;*.xlsx;*.ppt;*.txt;*.rtf|Alle Dateien (*.*)|*.*"
        Me.DateiAuswahl.DateiPfad = ""
        PathInfo1.FullPath = ""
        PathInfo1.IsVirtualDirectory = False
        PathInfo1.IsVirtualFile = True
        Me.DateiAuswahl.DateiPfadInfo = PathInfo1
        Me.DateiAuswahl.DirektePfadeEingabeErlauben = False
        Me.DateiAuswahl.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.DateiAuswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DateiAuswahl.LeerenPfadErlauben = False
        Me.DateiAuswahl.Location = New System.Drawing.Point(15, 29)
        Me.DateiAuswahl.Margin = New System.Windows.Forms.Padding(0)
        Me.DateiAuswahl.Name = "DateiAuswahl"
        Me.DateiAuswahl.Size = New System.Drawing.Size(457, 25)
        Me.DateiAuswahl.TabIndex = 1
        '
        'LblPfad
        '
        Me.LblPfad.AutoSize = True
        Me.LblPfad.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblPfad.Location = New System.Drawing.Point(12, 9)
        Me.LblPfad.Name = "LblPfad"
        Me.LblPfad.Size = New System.Drawing.Size(101, 16)
        Me.LblPfad.TabIndex = 0
        Me.LblPfad.Text = "Pfad zur Datei:"
        '
        'BeurteilungszeileDokumentauswahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(484, 215)
        Me.Controls.Add(Me.PnlBasis)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BeurteilungszeileDokumentauswahl"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Dokument-Auswahl"
        Me.TopMost = True
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblBeschreibung As System.Windows.Forms.Label
    Friend WithEvents BtnCancel As GefBU_ALLEVAN.AllevanButton
    Friend WithEvents BtnOK As GefBU_ALLEVAN.AllevanButton
    Friend WithEvents PnlBasis As GefBU_ALLEVAN.AllevanPanel
    Public WithEvents TxtBezeichnung As GefBU_ALLEVAN.AllevanTextbox
    Friend WithEvents LblPfad As System.Windows.Forms.Label
    Friend WithEvents DateiAuswahl As GefBU_ALLEVAN.AllevanDateiAuswahl
End Class
