<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungszeileRisikoFestlegen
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
        Me.RisikoFestlegenMatrix1 = New GefBU_ALLEVAN.BeurteilungszeileRisikoFestlegenMatrix()
        Me.RisikoFestlegenEinfach1 = New GefBU_ALLEVAN.BeurteilungszeileRisikoFestlegenEinfach()
        Me.TabRisikoFestlegen = New System.Windows.Forms.TabControl()
        Me.TabRisikoFestlegenEinfach = New System.Windows.Forms.TabPage()
        Me.PbInfoSpezVerfahren = New System.Windows.Forms.PictureBox()
        Me.TabRisikoFestlegenMatrix = New System.Windows.Forms.TabPage()
        Me.TabRisikoFestlegenEinfachWirksamkeit = New System.Windows.Forms.TabPage()
        Me.RisikoFestlegenEinfachWirksamkeit1 = New GefBU_ALLEVAN.BeurteilungszeileRisikoFestlegenEinfach()
        Me.TabRisikoFestlegenMatrixWirksamkeit = New System.Windows.Forms.TabPage()
        Me.RisikoFestlegenMatrixWirksamkeit1 = New GefBU_ALLEVAN.BeurteilungszeileRisikoFestlegenMatrix()
        Me.TabRisikoFestlegen.SuspendLayout()
        Me.TabRisikoFestlegenEinfach.SuspendLayout()
        CType(Me.PbInfoSpezVerfahren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabRisikoFestlegenMatrix.SuspendLayout()
        Me.TabRisikoFestlegenEinfachWirksamkeit.SuspendLayout()
        Me.TabRisikoFestlegenMatrixWirksamkeit.SuspendLayout()
        Me.SuspendLayout()
        '
        'RisikoFestlegenMatrix1
        '
        Me.RisikoFestlegenMatrix1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.RisikoFestlegenMatrix1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RisikoFestlegenMatrix1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RisikoFestlegenMatrix1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RisikoFestlegenMatrix1.Location = New System.Drawing.Point(0, 0)
        Me.RisikoFestlegenMatrix1.Margin = New System.Windows.Forms.Padding(0)
        Me.RisikoFestlegenMatrix1.Name = "RisikoFestlegenMatrix1"
        Me.RisikoFestlegenMatrix1.Size = New System.Drawing.Size(680, 211)
        Me.RisikoFestlegenMatrix1.TabIndex = 4
        '
        'RisikoFestlegenEinfach1
        '
        Me.RisikoFestlegenEinfach1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.RisikoFestlegenEinfach1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RisikoFestlegenEinfach1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RisikoFestlegenEinfach1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RisikoFestlegenEinfach1.Location = New System.Drawing.Point(3, 3)
        Me.RisikoFestlegenEinfach1.Margin = New System.Windows.Forms.Padding(0)
        Me.RisikoFestlegenEinfach1.Name = "RisikoFestlegenEinfach1"
        Me.RisikoFestlegenEinfach1.Size = New System.Drawing.Size(674, 205)
        Me.RisikoFestlegenEinfach1.TabIndex = 0
        '
        'TabRisikoFestlegen
        '
        Me.TabRisikoFestlegen.Controls.Add(Me.TabRisikoFestlegenEinfach)
        Me.TabRisikoFestlegen.Controls.Add(Me.TabRisikoFestlegenMatrix)
        Me.TabRisikoFestlegen.Controls.Add(Me.TabRisikoFestlegenEinfachWirksamkeit)
        Me.TabRisikoFestlegen.Controls.Add(Me.TabRisikoFestlegenMatrixWirksamkeit)
        Me.TabRisikoFestlegen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabRisikoFestlegen.Location = New System.Drawing.Point(0, 0)
        Me.TabRisikoFestlegen.Name = "TabRisikoFestlegen"
        Me.TabRisikoFestlegen.SelectedIndex = 0
        Me.TabRisikoFestlegen.Size = New System.Drawing.Size(688, 240)
        Me.TabRisikoFestlegen.TabIndex = 0
        '
        'TabRisikoFestlegenEinfach
        '
        Me.TabRisikoFestlegenEinfach.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TabRisikoFestlegenEinfach.Controls.Add(Me.PbInfoSpezVerfahren)
        Me.TabRisikoFestlegenEinfach.Controls.Add(Me.RisikoFestlegenEinfach1)
        Me.TabRisikoFestlegenEinfach.Location = New System.Drawing.Point(4, 25)
        Me.TabRisikoFestlegenEinfach.Margin = New System.Windows.Forms.Padding(0)
        Me.TabRisikoFestlegenEinfach.Name = "TabRisikoFestlegenEinfach"
        Me.TabRisikoFestlegenEinfach.Padding = New System.Windows.Forms.Padding(3)
        Me.TabRisikoFestlegenEinfach.Size = New System.Drawing.Size(680, 211)
        Me.TabRisikoFestlegenEinfach.TabIndex = 0
        Me.TabRisikoFestlegenEinfach.Text = "Einfache Angabe"
        '
        'PbInfoSpezVerfahren
        '
        Me.PbInfoSpezVerfahren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PbInfoSpezVerfahren.Image = Global.GefBU_ALLEVAN.My.Resources.Resources.info
        Me.PbInfoSpezVerfahren.Location = New System.Drawing.Point(490, 167)
        Me.PbInfoSpezVerfahren.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.PbInfoSpezVerfahren.Name = "PbInfoSpezVerfahren"
        Me.PbInfoSpezVerfahren.Size = New System.Drawing.Size(35, 37)
        Me.PbInfoSpezVerfahren.TabIndex = 68
        Me.PbInfoSpezVerfahren.TabStop = False
        '
        'TabRisikoFestlegenMatrix
        '
        Me.TabRisikoFestlegenMatrix.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TabRisikoFestlegenMatrix.Controls.Add(Me.RisikoFestlegenMatrix1)
        Me.TabRisikoFestlegenMatrix.Location = New System.Drawing.Point(4, 25)
        Me.TabRisikoFestlegenMatrix.Margin = New System.Windows.Forms.Padding(0)
        Me.TabRisikoFestlegenMatrix.Name = "TabRisikoFestlegenMatrix"
        Me.TabRisikoFestlegenMatrix.Size = New System.Drawing.Size(680, 211)
        Me.TabRisikoFestlegenMatrix.TabIndex = 1
        Me.TabRisikoFestlegenMatrix.Text = "Risikomatrix"
        '
        'TabRisikoFestlegenEinfachWirksamkeit
        '
        Me.TabRisikoFestlegenEinfachWirksamkeit.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TabRisikoFestlegenEinfachWirksamkeit.Controls.Add(Me.RisikoFestlegenEinfachWirksamkeit1)
        Me.TabRisikoFestlegenEinfachWirksamkeit.Location = New System.Drawing.Point(4, 25)
        Me.TabRisikoFestlegenEinfachWirksamkeit.Margin = New System.Windows.Forms.Padding(0)
        Me.TabRisikoFestlegenEinfachWirksamkeit.Name = "TabRisikoFestlegenEinfachWirksamkeit"
        Me.TabRisikoFestlegenEinfachWirksamkeit.Padding = New System.Windows.Forms.Padding(3)
        Me.TabRisikoFestlegenEinfachWirksamkeit.Size = New System.Drawing.Size(680, 211)
        Me.TabRisikoFestlegenEinfachWirksamkeit.TabIndex = 2
        Me.TabRisikoFestlegenEinfachWirksamkeit.Text = "Wirksamkeitskontrolle"
        '
        'RisikoFestlegenEinfachWirksamkeit1
        '
        Me.RisikoFestlegenEinfachWirksamkeit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.RisikoFestlegenEinfachWirksamkeit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RisikoFestlegenEinfachWirksamkeit1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RisikoFestlegenEinfachWirksamkeit1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RisikoFestlegenEinfachWirksamkeit1.Location = New System.Drawing.Point(3, 3)
        Me.RisikoFestlegenEinfachWirksamkeit1.Margin = New System.Windows.Forms.Padding(0)
        Me.RisikoFestlegenEinfachWirksamkeit1.Name = "RisikoFestlegenEinfachWirksamkeit1"
        Me.RisikoFestlegenEinfachWirksamkeit1.Size = New System.Drawing.Size(674, 205)
        Me.RisikoFestlegenEinfachWirksamkeit1.TabIndex = 3
        '
        'TabRisikoFestlegenMatrixWirksamkeit
        '
        Me.TabRisikoFestlegenMatrixWirksamkeit.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TabRisikoFestlegenMatrixWirksamkeit.Controls.Add(Me.RisikoFestlegenMatrixWirksamkeit1)
        Me.TabRisikoFestlegenMatrixWirksamkeit.Location = New System.Drawing.Point(4, 25)
        Me.TabRisikoFestlegenMatrixWirksamkeit.Margin = New System.Windows.Forms.Padding(0)
        Me.TabRisikoFestlegenMatrixWirksamkeit.Name = "TabRisikoFestlegenMatrixWirksamkeit"
        Me.TabRisikoFestlegenMatrixWirksamkeit.Size = New System.Drawing.Size(680, 211)
        Me.TabRisikoFestlegenMatrixWirksamkeit.TabIndex = 3
        Me.TabRisikoFestlegenMatrixWirksamkeit.Text = "Wirksamkeitskontrolle Risikomatrix"
        '
        'RisikoFestlegenMatrixWirksamkeit1
        '
        Me.RisikoFestlegenMatrixWirksamkeit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.RisikoFestlegenMatrixWirksamkeit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RisikoFestlegenMatrixWirksamkeit1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.RisikoFestlegenMatrixWirksamkeit1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RisikoFestlegenMatrixWirksamkeit1.Location = New System.Drawing.Point(0, 0)
        Me.RisikoFestlegenMatrixWirksamkeit1.Margin = New System.Windows.Forms.Padding(0)
        Me.RisikoFestlegenMatrixWirksamkeit1.Name = "RisikoFestlegenMatrixWirksamkeit1"
        Me.RisikoFestlegenMatrixWirksamkeit1.Size = New System.Drawing.Size(680, 211)
        Me.RisikoFestlegenMatrixWirksamkeit1.TabIndex = 4
        '
        'BeurteilungszeileRisikoFestlegen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.TabRisikoFestlegen)
        Me.Name = "BeurteilungszeileRisikoFestlegen"
        Me.Size = New System.Drawing.Size(688, 240)
        Me.TabRisikoFestlegen.ResumeLayout(False)
        Me.TabRisikoFestlegenEinfach.ResumeLayout(False)
        CType(Me.PbInfoSpezVerfahren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabRisikoFestlegenMatrix.ResumeLayout(False)
        Me.TabRisikoFestlegenEinfachWirksamkeit.ResumeLayout(False)
        Me.TabRisikoFestlegenMatrixWirksamkeit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RisikoFestlegenEinfach1 As BeurteilungszeileRisikoFestlegenEinfach
    Friend WithEvents RisikoFestlegenMatrix1 As BeurteilungszeileRisikoFestlegenMatrix
    Friend WithEvents TabRisikoFestlegen As TabControl
    Friend WithEvents TabRisikoFestlegenEinfach As TabPage
    Friend WithEvents TabRisikoFestlegenMatrix As TabPage
    Friend WithEvents TabRisikoFestlegenEinfachWirksamkeit As TabPage
    Friend WithEvents RisikoFestlegenEinfachWirksamkeit1 As BeurteilungszeileRisikoFestlegenEinfach
    Friend WithEvents TabRisikoFestlegenMatrixWirksamkeit As TabPage
    Friend WithEvents RisikoFestlegenMatrixWirksamkeit1 As BeurteilungszeileRisikoFestlegenMatrix
    Friend WithEvents PbInfoSpezVerfahren As PictureBox
End Class
