<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungInhalteZoom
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
        Me.LblZoomfaktor = New System.Windows.Forms.Label()
        Me.TbZoomfaktor = New System.Windows.Forms.TrackBar()
        Me.RbDarstellungEingepasst = New AllevanRadioButton()
        Me.RbDarstellungSkaliert = New AllevanRadioButton()
        Me.AllevanPanel1 = New AllevanPanel(Me.components)
        CType(Me.TbZoomfaktor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AllevanPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblZoomfaktor
        '
        Me.LblZoomfaktor.AutoSize = True
        Me.LblZoomfaktor.Location = New System.Drawing.Point(52, 52)
        Me.LblZoomfaktor.Name = "LblZoomfaktor"
        Me.LblZoomfaktor.Size = New System.Drawing.Size(44, 16)
        Me.LblZoomfaktor.TabIndex = 4
        Me.LblZoomfaktor.Text = "100%"
        '
        'TbZoomfaktor
        '
        Me.TbZoomfaktor.LargeChange = 10
        Me.TbZoomfaktor.Location = New System.Drawing.Point(102, 30)
        Me.TbZoomfaktor.Maximum = 200
        Me.TbZoomfaktor.Minimum = 50
        Me.TbZoomfaktor.Name = "TbZoomfaktor"
        Me.TbZoomfaktor.Size = New System.Drawing.Size(142, 45)
        Me.TbZoomfaktor.SmallChange = 5
        Me.TbZoomfaktor.TabIndex = 3
        Me.TbZoomfaktor.TickFrequency = 10
        Me.TbZoomfaktor.Value = 100
        '
        'RbDarstellungEingepasst
        '
        Me.RbDarstellungEingepasst.AutoSize = True
        Me.RbDarstellungEingepasst.Checked = True
        Me.RbDarstellungEingepasst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbDarstellungEingepasst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbDarstellungEingepasst.Location = New System.Drawing.Point(5, 5)
        Me.RbDarstellungEingepasst.Name = "RbDarstellungEingepasst"
        Me.RbDarstellungEingepasst.Size = New System.Drawing.Size(94, 20)
        Me.RbDarstellungEingepasst.TabIndex = 1
        Me.RbDarstellungEingepasst.TabStop = True
        Me.RbDarstellungEingepasst.Text = "eingepasst"
        Me.RbDarstellungEingepasst.UseVisualStyleBackColor = True
        '
        'RbDarstellungSkaliert
        '
        Me.RbDarstellungSkaliert.AutoSize = True
        Me.RbDarstellungSkaliert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbDarstellungSkaliert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbDarstellungSkaliert.Location = New System.Drawing.Point(5, 30)
        Me.RbDarstellungSkaliert.Name = "RbDarstellungSkaliert"
        Me.RbDarstellungSkaliert.Size = New System.Drawing.Size(100, 20)
        Me.RbDarstellungSkaliert.TabIndex = 2
        Me.RbDarstellungSkaliert.Text = "Skaliert auf:"
        Me.RbDarstellungSkaliert.UseVisualStyleBackColor = True
        '
        'AllevanPanel1
        '
        Me.AllevanPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.AllevanPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AllevanPanel1.Controls.Add(Me.TbZoomfaktor)
        Me.AllevanPanel1.Controls.Add(Me.LblZoomfaktor)
        Me.AllevanPanel1.Controls.Add(Me.RbDarstellungSkaliert)
        Me.AllevanPanel1.Controls.Add(Me.RbDarstellungEingepasst)
        Me.AllevanPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllevanPanel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AllevanPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AllevanPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.AllevanPanel1.MausradGesperrt = False
        Me.AllevanPanel1.Name = "AllevanPanel1"
        Me.AllevanPanel1.Size = New System.Drawing.Size(250, 81)
        Me.AllevanPanel1.TabIndex = 0
        '
        'BeurteilungInhalteZoom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(250, 81)
        Me.Controls.Add(Me.AllevanPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BeurteilungInhalteZoom"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        CType(Me.TbZoomfaktor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AllevanPanel1.ResumeLayout(False)
        Me.AllevanPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LblZoomfaktor As Label
    Friend WithEvents TbZoomfaktor As TrackBar
    Friend WithEvents RbDarstellungEingepasst As AllevanRadioButton
    Friend WithEvents RbDarstellungSkaliert As AllevanRadioButton
    Friend WithEvents AllevanPanel1 As AllevanPanel
End Class
