<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichBeurteilungenMusterauswahl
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
        Me.components = New ComponentModel.Container()
        Me.PnlBasis = New AllevanPanel(Me.components)
        Me.ZusatzkatalogAuswahl = New GefBU_ALLEVAN.ZusatzkatalogAuswahl()
        Me.MusterAuswahl = New AllevanPanel(Me.components)
        Me.LblMusterAuswahlAnleitung = New System.Windows.Forms.Label()
        Me.BtnMusterAusBranchenkatalog = New AllevanButton()
        Me.LblWeiterInfo = New System.Windows.Forms.Label()
        Me.BtnWeiter = New AllevanButton()
        Me.CboBranchenMuster = New AllevanComboBox()
        Me.CboBranchen = New AllevanComboBox()
        Me.LblMusterAuswahlHinweis = New System.Windows.Forms.Label()
        Me.PnlBasis.SuspendLayout()
        Me.MusterAuswahl.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.ZusatzkatalogAuswahl)
        Me.PnlBasis.Controls.Add(Me.MusterAuswahl)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(850, 500)
        Me.PnlBasis.TabIndex = 1
        '
        'ZusatzkatalogAuswahl
        '
        Me.ZusatzkatalogAuswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZusatzkatalogAuswahl.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ZusatzkatalogAuswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ZusatzkatalogAuswahl.Location = New System.Drawing.Point(0, 0)
        Me.ZusatzkatalogAuswahl.Margin = New System.Windows.Forms.Padding(0)
        Me.ZusatzkatalogAuswahl.Name = "ZusatzkatalogAuswahl"
        Me.ZusatzkatalogAuswahl.Size = New System.Drawing.Size(847, 281)
        Me.ZusatzkatalogAuswahl.TabIndex = 30
        '
        'MusterAuswahl
        '
        Me.MusterAuswahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.MusterAuswahl.Controls.Add(Me.BtnMusterAusBranchenkatalog)
        Me.MusterAuswahl.Controls.Add(Me.BtnWeiter)
        Me.MusterAuswahl.Controls.Add(Me.LblWeiterInfo)
        Me.MusterAuswahl.Controls.Add(Me.LblMusterAuswahlHinweis)
        Me.MusterAuswahl.Controls.Add(Me.CboBranchenMuster)
        Me.MusterAuswahl.Controls.Add(Me.CboBranchen)
        Me.MusterAuswahl.Controls.Add(Me.LblMusterAuswahlAnleitung)
        Me.MusterAuswahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MusterAuswahl.Location = New System.Drawing.Point(0, 0)
        Me.MusterAuswahl.MausradGesperrt = False
        Me.MusterAuswahl.Name = "MusterAuswahl"
        Me.MusterAuswahl.Size = New System.Drawing.Size(847, 284)
        Me.MusterAuswahl.TabIndex = 20
        '
        'LblMusterAuswahlAnleitung
        '
        Me.LblMusterAuswahlAnleitung.AutoSize = True
        Me.LblMusterAuswahlAnleitung.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblMusterAuswahlAnleitung.Location = New System.Drawing.Point(10, 10)
        Me.LblMusterAuswahlAnleitung.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.LblMusterAuswahlAnleitung.Name = "LblMusterAuswahlAnleitung"
        Me.LblMusterAuswahlAnleitung.Size = New System.Drawing.Size(351, 16)
        Me.LblMusterAuswahlAnleitung.TabIndex = 21
        Me.LblMusterAuswahlAnleitung.Text = "Bitte wählen Sie hier die Branche Ihres Unternehmens:"
        '
        'BtnMusterAusBranchenkatalog
        '
        Me.BtnMusterAusBranchenkatalog.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnMusterAusBranchenkatalog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMusterAusBranchenkatalog.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnMusterAusBranchenkatalog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMusterAusBranchenkatalog.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.BtnMusterAusBranchenkatalog.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnMusterAusBranchenkatalog.Location = New System.Drawing.Point(3, 207)
        Me.BtnMusterAusBranchenkatalog.Name = "BtnMusterAusBranchenkatalog"
        Me.BtnMusterAusBranchenkatalog.Size = New System.Drawing.Size(250, 74)
        Me.BtnMusterAusBranchenkatalog.TabIndex = 27
        Me.BtnMusterAusBranchenkatalog.TabStop = False
        Me.BtnMusterAusBranchenkatalog.Text = "[JV_DEBUG_DEV] " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Muster aus Branchenkatalog " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "erstellen"
        Me.BtnMusterAusBranchenkatalog.UseVisualStyleBackColor = False
        Me.BtnMusterAusBranchenkatalog.Visible = False
        '
        'LblWeiterInfo
        '
        Me.LblWeiterInfo.AutoSize = True
        Me.LblWeiterInfo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.LblWeiterInfo.Location = New System.Drawing.Point(431, 158)
        Me.LblWeiterInfo.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.LblWeiterInfo.Name = "LblWeiterInfo"
        Me.LblWeiterInfo.Size = New System.Drawing.Size(385, 16)
        Me.LblWeiterInfo.TabIndex = 25
        Me.LblWeiterInfo.Text = "Die Organisationsstruktur kann jederzeit angepasst werden."
        '
        'BtnWeiter
        '
        Me.BtnWeiter.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnWeiter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnWeiter.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.BtnWeiter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWeiter.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.BtnWeiter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnWeiter.Location = New System.Drawing.Point(434, 105)
        Me.BtnWeiter.Name = "BtnWeiter"
        Me.BtnWeiter.Size = New System.Drawing.Size(158, 31)
        Me.BtnWeiter.TabIndex = 26
        Me.BtnWeiter.Text = "Weiter"
        Me.BtnWeiter.UseVisualStyleBackColor = False
        '
        'CboBranchenMuster
        '
        Me.CboBranchenMuster.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranchenMuster.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboBranchenMuster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranchenMuster.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboBranchenMuster.FormattingEnabled = True
        Me.CboBranchenMuster.Location = New System.Drawing.Point(10, 108)
        Me.CboBranchenMuster.Margin = New System.Windows.Forms.Padding(6, 2, 2, 2)
        Me.CboBranchenMuster.Name = "CboBranchenMuster"
        Me.CboBranchenMuster.Size = New System.Drawing.Size(399, 24)
        Me.CboBranchenMuster.TabIndex = 23
        '
        'CboBranchen
        '
        Me.CboBranchen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranchen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboBranchen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranchen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboBranchen.FormattingEnabled = True
        Me.CboBranchen.Location = New System.Drawing.Point(10, 64)
        Me.CboBranchen.Margin = New System.Windows.Forms.Padding(6, 2, 2, 2)
        Me.CboBranchen.Name = "CboBranchen"
        Me.CboBranchen.Size = New System.Drawing.Size(399, 24)
        Me.CboBranchen.TabIndex = 22
        '
        'LblMusterAuswahlHinweis
        '
        Me.LblMusterAuswahlHinweis.AutoSize = True
        Me.LblMusterAuswahlHinweis.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.LblMusterAuswahlHinweis.Location = New System.Drawing.Point(10, 34)
        Me.LblMusterAuswahlHinweis.Name = "LblMusterAuswahlHinweis"
        Me.LblMusterAuswahlHinweis.Size = New System.Drawing.Size(326, 16)
        Me.LblMusterAuswahlHinweis.TabIndex = 24
        Me.LblMusterAuswahlHinweis.Text = "Hinweis: Weitere Branchen befinden sich in Arbeit."
        '
        'BereichBeurteilungenMusterauswahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BereichBeurteilungenMusterauswahl"
        Me.Size = New System.Drawing.Size(850, 500)
        Me.PnlBasis.ResumeLayout(False)
        Me.MusterAuswahl.ResumeLayout(False)
        Me.MusterAuswahl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnMusterAusBranchenkatalog As AllevanButton
    Friend WithEvents MusterAuswahl As AllevanPanel
    Friend WithEvents ZusatzkatalogAuswahl As ZusatzkatalogAuswahl
    Friend WithEvents LblMusterAuswahlAnleitung As Label
    Friend WithEvents LblWeiterInfo As Label
    Friend WithEvents BtnWeiter As AllevanButton
    Friend WithEvents CboBranchenMuster As AllevanComboBox
    Friend WithEvents CboBranchen As AllevanComboBox
    Friend WithEvents LblMusterAuswahlHinweis As Label
End Class
