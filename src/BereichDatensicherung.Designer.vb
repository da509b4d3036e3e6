<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichDatensicherung
    Inherits Basiselement

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.BtnWiederherstellen = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnSichern = New GefBU_ALLEVAN.AllevanButton()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BtnWiederherstellen)
        Me.PnlBasis.Controls.Add(Me.BtnSichern)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.PnlBasis.Size = New System.Drawing.Size(735, 550)
        Me.PnlBasis.TabIndex = 0
        '
        'BtnWiederherstellen
        '
        Me.BtnWiederherstellen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnWiederherstellen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWiederherstellen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnWiederherstellen.Location = New System.Drawing.Point(10, 59)
        Me.BtnWiederherstellen.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnWiederherstellen.Name = "BtnWiederherstellen"
        Me.BtnWiederherstellen.Size = New System.Drawing.Size(250, 27)
        Me.BtnWiederherstellen.TabIndex = 7
        Me.BtnWiederherstellen.Text = "Datensicherung wiederherstellen"
        Me.BtnWiederherstellen.UseVisualStyleBackColor = False
        '
        'BtnSichern
        '
        Me.BtnSichern.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSichern.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSichern.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSichern.Location = New System.Drawing.Point(10, 20)
        Me.BtnSichern.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.BtnSichern.Name = "BtnSichern"
        Me.BtnSichern.Size = New System.Drawing.Size(250, 27)
        Me.BtnSichern.TabIndex = 6
        Me.BtnSichern.Text = "Datensicherung erstellen"
        Me.BtnSichern.UseVisualStyleBackColor = False
        '
        'BereichDatensicherung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Name = "BereichDatensicherung"
        Me.Size = New System.Drawing.Size(735, 550)
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnWiederherstellen As AllevanButton
    Friend WithEvents BtnSichern As AllevanButton

End Class
