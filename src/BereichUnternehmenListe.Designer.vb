<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichUnternehmenListe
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
        Me.BtnNeuesUnternehmen = New GefBU_ALLEVAN.AllevanMoshButton()
        Me.LblUnternehmenslisteLeer = New System.Windows.Forms.Label()
        Me.UnternehmensLinkListe = New GefBU_ALLEVAN.LinkLabelList()
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.AutoScrollMinSize = New System.Drawing.Size(663, 240)
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BtnNeuesUnternehmen)
        Me.PnlBasis.Controls.Add(Me.LblUnternehmenslisteLeer)
        Me.PnlBasis.Controls.Add(Me.UnternehmensLinkListe)
        Me.PnlBasis.Controls.Add(Me.LblUeberschrift)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(663, 240)
        Me.PnlBasis.TabIndex = 8
        '
        'BtnNeuesUnternehmen
        '
        Me.BtnNeuesUnternehmen.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnNeuesUnternehmen.BackgroundImage = My.Resources.Resources.unternehmen_neu_196x197_grau
        Me.BtnNeuesUnternehmen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.BtnNeuesUnternehmen.BackgroundImageMouseoverImage = My.Resources.Resources.unternehmen_neu_196x197_weiss
        Me.BtnNeuesUnternehmen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnNeuesUnternehmen.FlatAppearance.BorderSize = 0
        Me.BtnNeuesUnternehmen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnNeuesUnternehmen.Location = New System.Drawing.Point(433, 46)
        Me.BtnNeuesUnternehmen.Name = "BtnNeuesUnternehmen"
        Me.BtnNeuesUnternehmen.Size = New System.Drawing.Size(180, 180)
        Me.BtnNeuesUnternehmen.TabIndex = 40
        Me.BtnNeuesUnternehmen.Text = "Neues Unternehmen"
        Me.BtnNeuesUnternehmen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnNeuesUnternehmen.UseVisualStyleBackColor = False
        '
        'LblUnternehmenslisteLeer
        '
        Me.LblUnternehmenslisteLeer.AutoSize = True
        Me.LblUnternehmenslisteLeer.BackColor = System.Drawing.SystemColors.Window
        Me.LblUnternehmenslisteLeer.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.LblUnternehmenslisteLeer.Location = New System.Drawing.Point(17, 50)
        Me.LblUnternehmenslisteLeer.Name = "LblUnternehmenslisteLeer"
        Me.LblUnternehmenslisteLeer.Size = New System.Drawing.Size(261, 16)
        Me.LblUnternehmenslisteLeer.TabIndex = 38
        Me.LblUnternehmenslisteLeer.Text = "Es ist noch kein Unternehmen angelegt."
        '
        'UnternehmensLinkListe
        '
        Me.UnternehmensLinkListe.AutoScroll = True
        Me.UnternehmensLinkListe.BackColor = System.Drawing.SystemColors.Window
        Me.UnternehmensLinkListe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnternehmensLinkListe.ElementAbstand = 5
        Me.UnternehmensLinkListe.Elemente = Nothing
        Me.UnternehmensLinkListe.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.UnternehmensLinkListe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UnternehmensLinkListe.Location = New System.Drawing.Point(13, 46)
        Me.UnternehmensLinkListe.Margin = New System.Windows.Forms.Padding(0)
        Me.UnternehmensLinkListe.Name = "UnternehmensLinkListe"
        Me.UnternehmensLinkListe.Padding = New System.Windows.Forms.Padding(5)
        Me.UnternehmensLinkListe.Size = New System.Drawing.Size(400, 180)
        Me.UnternehmensLinkListe.TabIndex = 25
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Location = New System.Drawing.Point(10, 20)
        Me.LblUeberschrift.Margin = New System.Windows.Forms.Padding(0)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.Size = New System.Drawing.Size(237, 16)
        Me.LblUeberschrift.TabIndex = 24
        Me.LblUeberschrift.Text = "Unternehmen öffnen und bearbeiten"
        Me.LblUeberschrift.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BereichUnternehmenListe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "BereichUnternehmenListe"
        Me.Size = New System.Drawing.Size(663, 240)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents LblUnternehmenslisteLeer As Label
    Friend WithEvents UnternehmensLinkListe As LinkLabelList
    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents BtnNeuesUnternehmen As AllevanMoshButton
End Class
