<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KatalogAktionForm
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
        Me.BtnBearbeiten = New System.Windows.Forms.Button()
        Me.BtnLoeschen = New System.Windows.Forms.Button()
        Me.BtnZeileKopieren = New System.Windows.Forms.Button()
        Me.BtnNeueZeileLeer = New System.Windows.Forms.Button()
        Me.BtnNeueZeileKopiert = New System.Windows.Forms.Button()
        Me.BtnNeueZeileKatalog = New System.Windows.Forms.Button()
        Me.BtnHoch = New System.Windows.Forms.Button()
        Me.BtnRunter = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnBearbeiten
        '
        Me.BtnBearbeiten.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnBearbeiten.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBearbeiten.FlatAppearance.BorderSize = 0
        Me.BtnBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBearbeiten.Image = My.Resources.Resources.zeile_bearbeiten_23x23
        Me.BtnBearbeiten.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBearbeiten.Location = New System.Drawing.Point(1, 52)
        Me.BtnBearbeiten.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnBearbeiten.Name = "BtnBearbeiten"
        Me.BtnBearbeiten.Size = New System.Drawing.Size(198, 25)
        Me.BtnBearbeiten.TabIndex = 3
        Me.BtnBearbeiten.Text = "Bearbeiten"
        Me.BtnBearbeiten.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBearbeiten.UseVisualStyleBackColor = False
        '
        'BtnLoeschen
        '
        Me.BtnLoeschen.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnLoeschen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLoeschen.FlatAppearance.BorderSize = 0
        Me.BtnLoeschen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLoeschen.Image = My.Resources.Resources.zeile_loeschen_23x23
        Me.BtnLoeschen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLoeschen.Location = New System.Drawing.Point(1, 130)
        Me.BtnLoeschen.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnLoeschen.Name = "BtnLoeschen"
        Me.BtnLoeschen.Size = New System.Drawing.Size(198, 25)
        Me.BtnLoeschen.TabIndex = 6
        Me.BtnLoeschen.Text = "Zeile löschen"
        Me.BtnLoeschen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnLoeschen.UseVisualStyleBackColor = False
        '
        'BtnZeileKopieren
        '
        Me.BtnZeileKopieren.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnZeileKopieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnZeileKopieren.FlatAppearance.BorderSize = 0
        Me.BtnZeileKopieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnZeileKopieren.Image = My.Resources.Resources.zeile_kopieren_23x23
        Me.BtnZeileKopieren.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZeileKopieren.Location = New System.Drawing.Point(1, 78)
        Me.BtnZeileKopieren.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnZeileKopieren.Name = "BtnZeileKopieren"
        Me.BtnZeileKopieren.Size = New System.Drawing.Size(198, 25)
        Me.BtnZeileKopieren.TabIndex = 4
        Me.BtnZeileKopieren.Text = "Zeile kopieren"
        Me.BtnZeileKopieren.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnZeileKopieren.UseVisualStyleBackColor = False
        '
        'BtnNeueZeileLeer
        '
        Me.BtnNeueZeileLeer.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnNeueZeileLeer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnNeueZeileLeer.FlatAppearance.BorderSize = 0
        Me.BtnNeueZeileLeer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnNeueZeileLeer.Image = My.Resources.Resources.zeile_einfuegen_leer_23x23
        Me.BtnNeueZeileLeer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnNeueZeileLeer.Location = New System.Drawing.Point(1, 26)
        Me.BtnNeueZeileLeer.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnNeueZeileLeer.Name = "BtnNeueZeileLeer"
        Me.BtnNeueZeileLeer.Size = New System.Drawing.Size(198, 25)
        Me.BtnNeueZeileLeer.TabIndex = 2
        Me.BtnNeueZeileLeer.Text = "Leere Zeile einfügen"
        Me.BtnNeueZeileLeer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnNeueZeileLeer.UseVisualStyleBackColor = False
        '
        'BtnNeueZeileKopiert
        '
        Me.BtnNeueZeileKopiert.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnNeueZeileKopiert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnNeueZeileKopiert.FlatAppearance.BorderSize = 0
        Me.BtnNeueZeileKopiert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnNeueZeileKopiert.Image = My.Resources.Resources.zeile_einfuegen_kopiert_23x23
        Me.BtnNeueZeileKopiert.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnNeueZeileKopiert.Location = New System.Drawing.Point(1, 104)
        Me.BtnNeueZeileKopiert.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnNeueZeileKopiert.Name = "BtnNeueZeileKopiert"
        Me.BtnNeueZeileKopiert.Size = New System.Drawing.Size(198, 25)
        Me.BtnNeueZeileKopiert.TabIndex = 5
        Me.BtnNeueZeileKopiert.Text = "Kopierte Zeile einfügen"
        Me.BtnNeueZeileKopiert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnNeueZeileKopiert.UseVisualStyleBackColor = False
        '
        'BtnNeueZeileKatalog
        '
        Me.BtnNeueZeileKatalog.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnNeueZeileKatalog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnNeueZeileKatalog.FlatAppearance.BorderSize = 0
        Me.BtnNeueZeileKatalog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnNeueZeileKatalog.Image = My.Resources.Resources.zeile_einfuegen_katalog_23x23
        Me.BtnNeueZeileKatalog.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnNeueZeileKatalog.Location = New System.Drawing.Point(1, 0)
        Me.BtnNeueZeileKatalog.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnNeueZeileKatalog.Name = "BtnNeueZeileKatalog"
        Me.BtnNeueZeileKatalog.Size = New System.Drawing.Size(198, 25)
        Me.BtnNeueZeileKatalog.TabIndex = 1
        Me.BtnNeueZeileKatalog.Text = "Zeile aus Katalog einfügen"
        Me.BtnNeueZeileKatalog.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnNeueZeileKatalog.UseVisualStyleBackColor = False
        '
        'BtnHoch
        '
        Me.BtnHoch.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnHoch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnHoch.FlatAppearance.BorderSize = 0
        Me.BtnHoch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnHoch.Image = My.Resources.Resources.zeile_nach_oben_23x23
        Me.BtnHoch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHoch.Location = New System.Drawing.Point(1, 156)
        Me.BtnHoch.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnHoch.Name = "BtnHoch"
        Me.BtnHoch.Size = New System.Drawing.Size(198, 25)
        Me.BtnHoch.TabIndex = 7
        Me.BtnHoch.Text = "Nach oben schieben"
        Me.BtnHoch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnHoch.UseVisualStyleBackColor = False
        '
        'BtnRunter
        '
        Me.BtnRunter.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnRunter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnRunter.FlatAppearance.BorderSize = 0
        Me.BtnRunter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRunter.Image = My.Resources.Resources.zeile_nach_unten_23x23
        Me.BtnRunter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRunter.Location = New System.Drawing.Point(1, 182)
        Me.BtnRunter.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnRunter.Name = "BtnRunter"
        Me.BtnRunter.Size = New System.Drawing.Size(198, 25)
        Me.BtnRunter.TabIndex = 8
        Me.BtnRunter.Text = "Nach unten schieben"
        Me.BtnRunter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnRunter.UseVisualStyleBackColor = False
        '
        'BeurteilungAktionForm
        '
        Me.ClientSize = New System.Drawing.Size(200, 207)
        Me.Controls.Add(Me.BtnRunter)
        Me.Controls.Add(Me.BtnHoch)
        Me.Controls.Add(Me.BtnLoeschen)
        Me.Controls.Add(Me.BtnNeueZeileKopiert)
        Me.Controls.Add(Me.BtnZeileKopieren)
        Me.Controls.Add(Me.BtnBearbeiten)
        Me.Controls.Add(Me.BtnNeueZeileLeer)
        Me.Controls.Add(Me.BtnNeueZeileKatalog)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BeurteilungAktionForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnBearbeiten As Button
    Friend WithEvents BtnLoeschen As Button
    Friend WithEvents BtnZeileKopieren As Button
    Friend WithEvents BtnNeueZeileLeer As Button
    Friend WithEvents BtnNeueZeileKopiert As Button
    Friend WithEvents BtnNeueZeileKatalog As Button
    Friend WithEvents BtnHoch As Button
    Friend WithEvents BtnRunter As Button
End Class
