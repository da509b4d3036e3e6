<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungAktionControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BeurteilungAktionControl))
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.BtnLesezeichen = New GefBU_ALLEVAN.AllevanLesezeichenButton()
        Me.BtnBearbeitungsstand = New System.Windows.Forms.Button()
        Me.PnlBearbeitungtsstandFüller = New System.Windows.Forms.Panel()
        Me.BtnNotiz = New System.Windows.Forms.Button()
        Me.PnlNotizFüller = New System.Windows.Forms.Panel()
        Me.BtnAktionsMenu = New System.Windows.Forms.Button()
        Me.BtnAusblendenEinblenden = New System.Windows.Forms.Button()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PnlBasis.BackColor = System.Drawing.Color.White
        Me.PnlBasis.Controls.Add(Me.BtnLesezeichen)
        Me.PnlBasis.Controls.Add(Me.BtnBearbeitungsstand)
        Me.PnlBasis.Controls.Add(Me.PnlBearbeitungtsstandFüller)
        Me.PnlBasis.Controls.Add(Me.BtnNotiz)
        Me.PnlBasis.Controls.Add(Me.PnlNotizFüller)
        Me.PnlBasis.Controls.Add(Me.BtnAktionsMenu)
        Me.PnlBasis.Controls.Add(Me.BtnAusblendenEinblenden)
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(61, 104)
        Me.PnlBasis.TabIndex = 0
        '
        'BtnLesezeichen
        '
        Me.BtnLesezeichen.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnLesezeichen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnLesezeichen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnLesezeichen.FlatAppearance.BorderSize = 0
        Me.BtnLesezeichen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLesezeichen.Location = New System.Drawing.Point(0, 27)
        Me.BtnLesezeichen.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnLesezeichen.Name = "BtnLesezeichen"
        Me.BtnLesezeichen.Size = New System.Drawing.Size(61, 25)
        Me.BtnLesezeichen.TabIndex = 30
        Me.BtnLesezeichen.UseVisualStyleBackColor = False
        '
        'BtnBearbeitungsstand
        '
        Me.BtnBearbeitungsstand.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnBearbeitungsstand.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBearbeitungsstand.FlatAppearance.BorderSize = 0
        Me.BtnBearbeitungsstand.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBearbeitungsstand.Image = CType(resources.GetObject("BtnBearbeitungsstand.Image"), System.Drawing.Image)
        Me.BtnBearbeitungsstand.Location = New System.Drawing.Point(0, 79)
        Me.BtnBearbeitungsstand.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnBearbeitungsstand.Name = "BtnBearbeitungsstand"
        Me.BtnBearbeitungsstand.Size = New System.Drawing.Size(30, 25)
        Me.BtnBearbeitungsstand.TabIndex = 51
        Me.BtnBearbeitungsstand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBearbeitungsstand.UseVisualStyleBackColor = False
        '
        'PnlBearbeitungtsstandFüller
        '
        Me.PnlBearbeitungtsstandFüller.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PnlBearbeitungtsstandFüller.Location = New System.Drawing.Point(11, 79)
        Me.PnlBearbeitungtsstandFüller.Name = "PnlBearbeitungtsstandFüller"
        Me.PnlBearbeitungtsstandFüller.Size = New System.Drawing.Size(50, 25)
        Me.PnlBearbeitungtsstandFüller.TabIndex = 50
        '
        'BtnNotiz
        '
        Me.BtnNotiz.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnNotiz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnNotiz.FlatAppearance.BorderSize = 0
        Me.BtnNotiz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnNotiz.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.actionBar_notiz_0
        Me.BtnNotiz.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnNotiz.Location = New System.Drawing.Point(0, 53)
        Me.BtnNotiz.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnNotiz.Name = "BtnNotiz"
        Me.BtnNotiz.Size = New System.Drawing.Size(30, 25)
        Me.BtnNotiz.TabIndex = 41
        Me.BtnNotiz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnNotiz.UseVisualStyleBackColor = False
        '
        'PnlNotizFüller
        '
        Me.PnlNotizFüller.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PnlNotizFüller.Location = New System.Drawing.Point(0, 53)
        Me.PnlNotizFüller.Name = "PnlNotizFüller"
        Me.PnlNotizFüller.Size = New System.Drawing.Size(61, 25)
        Me.PnlNotizFüller.TabIndex = 40
        '
        'BtnAktionsMenu
        '
        Me.BtnAktionsMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnAktionsMenu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAktionsMenu.FlatAppearance.BorderSize = 0
        Me.BtnAktionsMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAktionsMenu.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.hamburger_30x25
        Me.BtnAktionsMenu.Location = New System.Drawing.Point(31, 1)
        Me.BtnAktionsMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnAktionsMenu.Name = "BtnAktionsMenu"
        Me.BtnAktionsMenu.Size = New System.Drawing.Size(30, 25)
        Me.BtnAktionsMenu.TabIndex = 20
        Me.BtnAktionsMenu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAktionsMenu.UseVisualStyleBackColor = False
        '
        'BtnAusblendenEinblenden
        '
        Me.BtnAusblendenEinblenden.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnAusblendenEinblenden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAusblendenEinblenden.FlatAppearance.BorderSize = 0
        Me.BtnAusblendenEinblenden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAusblendenEinblenden.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.ausblenden_30x25
        Me.BtnAusblendenEinblenden.Location = New System.Drawing.Point(0, 1)
        Me.BtnAusblendenEinblenden.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnAusblendenEinblenden.Name = "BtnAusblendenEinblenden"
        Me.BtnAusblendenEinblenden.Size = New System.Drawing.Size(30, 25)
        Me.BtnAusblendenEinblenden.TabIndex = 10
        Me.BtnAusblendenEinblenden.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAusblendenEinblenden.UseVisualStyleBackColor = False
        '
        'BeurteilungAktionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BeurteilungAktionControl"
        Me.Size = New System.Drawing.Size(61, 222)
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnAusblendenEinblenden As Button
    Friend WithEvents BtnAktionsMenu As Button
    Friend WithEvents PnlNotizFüller As Panel
    Friend WithEvents BtnBearbeitungsstand As Button
    Friend WithEvents PnlBearbeitungtsstandFüller As Panel
    Friend WithEvents BtnNotiz As Button
    Friend WithEvents BtnLesezeichen As AllevanLesezeichenButton

End Class
