<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KatalogAktionControl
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
        Me.BtnAktionsMenu = New System.Windows.Forms.Button()
        Me.BtnZeileMarkieren = New System.Windows.Forms.Button()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.BtnAktionsMenu)
        Me.PnlBasis.Controls.Add(Me.BtnZeileMarkieren)
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(61, 27)
        Me.PnlBasis.TabIndex = 0
        '
        'BtnAktionsMenu
        '
        Me.BtnAktionsMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnAktionsMenu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAktionsMenu.FlatAppearance.BorderSize = 0
        Me.BtnAktionsMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAktionsMenu.Image = My.Resources.Resources.hamburger_30x25
        Me.BtnAktionsMenu.Location = New System.Drawing.Point(31, 1)
        Me.BtnAktionsMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnAktionsMenu.Name = "BtnAktionsMenu"
        Me.BtnAktionsMenu.Size = New System.Drawing.Size(30, 25)
        Me.BtnAktionsMenu.TabIndex = 2
        Me.BtnAktionsMenu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAktionsMenu.UseVisualStyleBackColor = False
        '
        'BtnZeileMarkieren
        '
        Me.BtnZeileMarkieren.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnZeileMarkieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnZeileMarkieren.Enabled = False
        Me.BtnZeileMarkieren.FlatAppearance.BorderSize = 0
        Me.BtnZeileMarkieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnZeileMarkieren.Image = My.Resources.Resources.checkbox_unchecked
        Me.BtnZeileMarkieren.Location = New System.Drawing.Point(0, 1)
        Me.BtnZeileMarkieren.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnZeileMarkieren.Name = "BtnZeileMarkieren"
        Me.BtnZeileMarkieren.Size = New System.Drawing.Size(30, 25)
        Me.BtnZeileMarkieren.TabIndex = 1
        Me.BtnZeileMarkieren.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZeileMarkieren.UseVisualStyleBackColor = False
        '
        'KatalogAktionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "KatalogAktionControl"
        Me.Size = New System.Drawing.Size(61, 209)
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnZeileMarkieren As Button
    Friend WithEvents BtnAktionsMenu As Button
End Class
