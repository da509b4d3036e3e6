<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichHilfeDebug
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
        Me.btnJvDebugDev = New System.Windows.Forms.Button()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.btnJvDebugDev)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(870, 663)
        Me.PnlBasis.TabIndex = 0
        '
        'btnJvDebugDev
        '
        Me.btnJvDebugDev.Location = New System.Drawing.Point(33, 32)
        Me.btnJvDebugDev.Name = "btnJvDebugDev"
        Me.btnJvDebugDev.Size = New System.Drawing.Size(239, 23)
        Me.btnJvDebugDev.TabIndex = 5
        Me.btnJvDebugDev.Text = "DO IT"
        Me.btnJvDebugDev.UseVisualStyleBackColor = True
        '
        'BereichHilfeDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScroll = True
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BereichHilfeDebug"
        Me.Size = New System.Drawing.Size(870, 663)
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlBasis As GefBU_ALLEVAN.AllevanPanel
    Friend WithEvents btnJvDebugDev As Button
End Class
