<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungszeileRisikoFestlegenEinfach
    Inherits Basiselement

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PnlRisikoEinfach = New GefBU_ALLEVAN.AllevanTableLayoutPanel(Me.components)
        Me.RbRisikoHoch = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.PbRisikoHoch = New System.Windows.Forms.PictureBox()
        Me.RbRisikoMittel = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.PbRisikoMittel = New System.Windows.Forms.PictureBox()
        Me.RbRisikoGering = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.PbRisikoGering = New System.Windows.Forms.PictureBox()
        Me.RbRisikoNichtBewertet = New GefBU_ALLEVAN.AllevanRadioButton()
        Me.PbRisikoNichtBewertet = New System.Windows.Forms.PictureBox()
        Me.ChkRisikobeurteilungsverfahrenSpezifisch = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.PnlRisikoEinfach.SuspendLayout()
        CType(Me.PbRisikoHoch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbRisikoMittel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbRisikoGering, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbRisikoNichtBewertet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlRisikoEinfach
        '
        Me.PnlRisikoEinfach.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlRisikoEinfach.ColumnCount = 2
        Me.PnlRisikoEinfach.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PnlRisikoEinfach.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PnlRisikoEinfach.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PnlRisikoEinfach.Controls.Add(Me.RbRisikoHoch, 1, 3)
        Me.PnlRisikoEinfach.Controls.Add(Me.PbRisikoHoch, 0, 3)
        Me.PnlRisikoEinfach.Controls.Add(Me.RbRisikoMittel, 1, 2)
        Me.PnlRisikoEinfach.Controls.Add(Me.PbRisikoMittel, 0, 2)
        Me.PnlRisikoEinfach.Controls.Add(Me.RbRisikoGering, 1, 1)
        Me.PnlRisikoEinfach.Controls.Add(Me.PbRisikoGering, 0, 1)
        Me.PnlRisikoEinfach.Controls.Add(Me.RbRisikoNichtBewertet, 1, 0)
        Me.PnlRisikoEinfach.Controls.Add(Me.PbRisikoNichtBewertet, 0, 0)
        Me.PnlRisikoEinfach.Controls.Add(Me.ChkRisikobeurteilungsverfahrenSpezifisch, 1, 4)
        Me.PnlRisikoEinfach.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlRisikoEinfach.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlRisikoEinfach.Location = New System.Drawing.Point(0, 0)
        Me.PnlRisikoEinfach.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlRisikoEinfach.Name = "PnlRisikoEinfach"
        Me.PnlRisikoEinfach.RowCount = 5
        Me.PnlRisikoEinfach.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PnlRisikoEinfach.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PnlRisikoEinfach.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PnlRisikoEinfach.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.PnlRisikoEinfach.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PnlRisikoEinfach.Size = New System.Drawing.Size(500, 200)
        Me.PnlRisikoEinfach.TabIndex = 0
        '
        'RbRisikoHoch
        '
        Me.RbRisikoHoch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbRisikoHoch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RbRisikoHoch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbRisikoHoch.Location = New System.Drawing.Point(43, 123)
        Me.RbRisikoHoch.Name = "RbRisikoHoch"
        Me.RbRisikoHoch.Size = New System.Drawing.Size(454, 34)
        Me.RbRisikoHoch.TabIndex = 3
        Me.RbRisikoHoch.TabStop = True
        Me.RbRisikoHoch.Text = "Das Risiko ist hoch. Maßnahmen zur Minderung des Risikos sind unverzüglich durchz" &
    "uführen."
        Me.RbRisikoHoch.UseVisualStyleBackColor = True
        '
        'PbRisikoHoch
        '
        Me.PbRisikoHoch.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PbRisikoHoch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PbRisikoHoch.Image = My.Resources.Resources.kugel_rot_klein
        Me.PbRisikoHoch.Location = New System.Drawing.Point(0, 120)
        Me.PbRisikoHoch.Margin = New System.Windows.Forms.Padding(0)
        Me.PbRisikoHoch.Name = "PbRisikoHoch"
        Me.PbRisikoHoch.Size = New System.Drawing.Size(40, 40)
        Me.PbRisikoHoch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PbRisikoHoch.TabIndex = 20
        Me.PbRisikoHoch.TabStop = False
        '
        'RbRisikoMittel
        '
        Me.RbRisikoMittel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbRisikoMittel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RbRisikoMittel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbRisikoMittel.Location = New System.Drawing.Point(43, 83)
        Me.RbRisikoMittel.Name = "RbRisikoMittel"
        Me.RbRisikoMittel.Size = New System.Drawing.Size(454, 34)
        Me.RbRisikoMittel.TabIndex = 2
        Me.RbRisikoMittel.TabStop = True
        Me.RbRisikoMittel.Text = "Das Risiko ist vorhanden. Maßnahmen zur Minderung des Risikos sind erforderlich."
        Me.RbRisikoMittel.UseVisualStyleBackColor = True
        '
        'PbRisikoMittel
        '
        Me.PbRisikoMittel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PbRisikoMittel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PbRisikoMittel.Image = My.Resources.Resources.kugel_gelb_klein
        Me.PbRisikoMittel.Location = New System.Drawing.Point(0, 80)
        Me.PbRisikoMittel.Margin = New System.Windows.Forms.Padding(0)
        Me.PbRisikoMittel.Name = "PbRisikoMittel"
        Me.PbRisikoMittel.Size = New System.Drawing.Size(40, 40)
        Me.PbRisikoMittel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PbRisikoMittel.TabIndex = 18
        Me.PbRisikoMittel.TabStop = False
        '
        'RbRisikoGering
        '
        Me.RbRisikoGering.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbRisikoGering.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RbRisikoGering.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbRisikoGering.Location = New System.Drawing.Point(43, 43)
        Me.RbRisikoGering.Name = "RbRisikoGering"
        Me.RbRisikoGering.Size = New System.Drawing.Size(454, 34)
        Me.RbRisikoGering.TabIndex = 1
        Me.RbRisikoGering.TabStop = True
        Me.RbRisikoGering.Text = "Das Risiko ist gering. Keine Maßnahmen erforderlich, prüfen ob Verbesserungen mög" &
    "lich sind."
        Me.RbRisikoGering.UseVisualStyleBackColor = True
        '
        'PbRisikoGering
        '
        Me.PbRisikoGering.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PbRisikoGering.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PbRisikoGering.Image = My.Resources.Resources.kugel_gruen_klein
        Me.PbRisikoGering.Location = New System.Drawing.Point(0, 40)
        Me.PbRisikoGering.Margin = New System.Windows.Forms.Padding(0)
        Me.PbRisikoGering.Name = "PbRisikoGering"
        Me.PbRisikoGering.Size = New System.Drawing.Size(40, 40)
        Me.PbRisikoGering.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PbRisikoGering.TabIndex = 16
        Me.PbRisikoGering.TabStop = False
        '
        'RbRisikoNichtBewertet
        '
        Me.RbRisikoNichtBewertet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbRisikoNichtBewertet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RbRisikoNichtBewertet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RbRisikoNichtBewertet.Location = New System.Drawing.Point(43, 3)
        Me.RbRisikoNichtBewertet.Name = "RbRisikoNichtBewertet"
        Me.RbRisikoNichtBewertet.Size = New System.Drawing.Size(454, 34)
        Me.RbRisikoNichtBewertet.TabIndex = 0
        Me.RbRisikoNichtBewertet.TabStop = True
        Me.RbRisikoNichtBewertet.Text = "Das Risiko wurde noch nicht bewertet"
        Me.RbRisikoNichtBewertet.UseVisualStyleBackColor = True
        '
        'PbRisikoNichtBewertet
        '
        Me.PbRisikoNichtBewertet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PbRisikoNichtBewertet.Image = My.Resources.Resources.kugel_grau_klein
        Me.PbRisikoNichtBewertet.Location = New System.Drawing.Point(0, 0)
        Me.PbRisikoNichtBewertet.Margin = New System.Windows.Forms.Padding(0)
        Me.PbRisikoNichtBewertet.Name = "PbRisikoNichtBewertet"
        Me.PbRisikoNichtBewertet.Size = New System.Drawing.Size(40, 40)
        Me.PbRisikoNichtBewertet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PbRisikoNichtBewertet.TabIndex = 14
        Me.PbRisikoNichtBewertet.TabStop = False
        '
        'ChkRisikobeurteilungsverfahrenSpezifisch
        '
        Me.ChkRisikobeurteilungsverfahrenSpezifisch.AutoSize = True
        Me.ChkRisikobeurteilungsverfahrenSpezifisch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkRisikobeurteilungsverfahrenSpezifisch.Location = New System.Drawing.Point(43, 163)
        Me.ChkRisikobeurteilungsverfahrenSpezifisch.Name = "ChkRisikobeurteilungsverfahrenSpezifisch"
        Me.ChkRisikobeurteilungsverfahrenSpezifisch.Padding = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.ChkRisikobeurteilungsverfahrenSpezifisch.Size = New System.Drawing.Size(446, 26)
        Me.ChkRisikobeurteilungsverfahrenSpezifisch.TabIndex = 4
        Me.ChkRisikobeurteilungsverfahrenSpezifisch.Text = "Die Risikobeurteilung erfolgt anhand eines spezifischen Verfahrens"
        Me.ChkRisikobeurteilungsverfahrenSpezifisch.UseVisualStyleBackColor = True
        '
        'BeurteilungszeileRisikoFestlegenEinfach
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlRisikoEinfach)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BeurteilungszeileRisikoFestlegenEinfach"
        Me.Size = New System.Drawing.Size(500, 200)
        Me.PnlRisikoEinfach.ResumeLayout(False)
        Me.PnlRisikoEinfach.PerformLayout()
        CType(Me.PbRisikoHoch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbRisikoMittel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbRisikoGering, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbRisikoNichtBewertet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PbRisikoNichtBewertet As PictureBox
    Friend WithEvents RbRisikoHoch As AllevanRadioButton
    Friend WithEvents PbRisikoGering As PictureBox
    Friend WithEvents RbRisikoMittel As AllevanRadioButton
    Friend WithEvents PbRisikoHoch As PictureBox
    Friend WithEvents RbRisikoGering As AllevanRadioButton
    Friend WithEvents PbRisikoMittel As PictureBox
    Public WithEvents PnlRisikoEinfach As AllevanTableLayoutPanel
    Friend WithEvents RbRisikoNichtBewertet As AllevanRadioButton
    Public WithEvents ChkRisikobeurteilungsverfahrenSpezifisch As AllevanCheckBox
End Class
