<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BeurteilungRisiko
    Inherits Basiselement

    'Basiselement überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Me.LblBewertung = New System.Windows.Forms.Label()
        Me.PicRisiko = New System.Windows.Forms.PictureBox()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        CType(Me.PicRisiko, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlBasis.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblBewertung
        '
        Me.LblBewertung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblBewertung.Location = New System.Drawing.Point(0, 20)
        Me.LblBewertung.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.LblBewertung.Name = "LblBewertung"
        Me.LblBewertung.Size = New System.Drawing.Size(70, 80)
        Me.LblBewertung.TabIndex = 0
        Me.LblBewertung.Text = "noch nicht bewertet"
        Me.LblBewertung.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PicRisiko
        '
        Me.PicRisiko.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicRisiko.Dock = System.Windows.Forms.DockStyle.Top
        Me.PicRisiko.Image = My.Resources.Resources.kugel_grau_klein
        Me.PicRisiko.Location = New System.Drawing.Point(0, 0)
        Me.PicRisiko.Margin = New System.Windows.Forms.Padding(0)
        Me.PicRisiko.Name = "PicRisiko"
        Me.PicRisiko.Size = New System.Drawing.Size(70, 20)
        Me.PicRisiko.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicRisiko.TabIndex = 1
        Me.PicRisiko.TabStop = False
        '
        'PnlBasis
        '
        Me.PnlBasis.BackColor = System.Drawing.Color.Transparent
        Me.PnlBasis.Controls.Add(Me.LblBewertung)
        Me.PnlBasis.Controls.Add(Me.PicRisiko)
        Me.PnlBasis.Cursor = System.Windows.Forms.Cursors.Default
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(70, 100)
        Me.PnlBasis.TabIndex = 2
        '
        'BeurteilungRisiko
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PnlBasis)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BeurteilungRisiko"
        Me.Size = New System.Drawing.Size(70, 100)
        CType(Me.PicRisiko, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlBasis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblBewertung As Label
    Friend WithEvents PicRisiko As PictureBox
    Friend WithEvents PnlBasis As AllevanPanel
End Class
