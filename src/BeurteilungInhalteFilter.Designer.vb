<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungInhalteFilter
    Inherits GefBU_ALLEVAN.BasisForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BtnFilterEA = New System.Windows.Forms.Button()
        Me.AllevanPanel1 = New AllevanPanel(Me.components)
        Me.AllevanPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnFilterEA
        '
        Me.BtnFilterEA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnFilterEA.FlatAppearance.BorderSize = 0
        Me.BtnFilterEA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFilterEA.Location = New System.Drawing.Point(0, 0)
        Me.BtnFilterEA.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnFilterEA.Name = "BtnFilterEA"
        Me.BtnFilterEA.Size = New System.Drawing.Size(138, 24)
        Me.BtnFilterEA.TabIndex = 0
        Me.BtnFilterEA.Text = "Filter einblenden"
        Me.BtnFilterEA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFilterEA.UseVisualStyleBackColor = True
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AllevanPanel1.Controls.Add(Me.BtnFilterEA)
        Me.AllevanPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Size = New System.Drawing.Size(140, 26)
        Me.AllevanPanel1.TabIndex = 1
        '
        'BeurteilungInhalteFilter
        '
        Me.ClientSize = New System.Drawing.Size(140, 26)
        Me.Controls.Add(Me.AllevanPanel1)
        Me.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BeurteilungInhalteFilter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.AllevanPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnFilterEA As Button
    Friend WithEvents AllevanPanel1 As AllevanPanel
End Class
