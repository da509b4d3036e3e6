<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BeurteilungAnhaenge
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
        components = New ComponentModel.Container()
        PicBilder = New PictureBox()
        LblBilder = New Label()
        PicDokumente = New PictureBox()
        LblDokumente = New Label()
        PnlBasis = New AllevanPanel(components)
        ToolTip1 = New ToolTip(components)
        CType(PicBilder, ComponentModel.ISupportInitialize).BeginInit()
        CType(PicDokumente, ComponentModel.ISupportInitialize).BeginInit()
        PnlBasis.SuspendLayout()
        SuspendLayout()
        ' 
        ' PicBilder
        ' 
        PicBilder.Cursor = Cursors.Arrow
        PicBilder.Image = My.Resources.Resources.icon_bild
        PicBilder.Location = New Point(0, 0)
        PicBilder.Margin = New Padding(0)
        PicBilder.Name = "PicBilder"
        PicBilder.Size = New Size(20, 25)
        PicBilder.SizeMode = PictureBoxSizeMode.CenterImage
        PicBilder.TabIndex = 10
        PicBilder.TabStop = False
        ' 
        ' LblBilder
        ' 
        LblBilder.Location = New Point(20, 0)
        LblBilder.Margin = New Padding(0)
        LblBilder.Name = "LblBilder"
        LblBilder.Size = New Size(20, 25)
        LblBilder.TabIndex = 0
        LblBilder.Text = "0"
        LblBilder.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' PicDokumente
        ' 
        PicDokumente.Cursor = Cursors.Arrow
        PicDokumente.Image = My.Resources.Resources.icon_dokument
        PicDokumente.Location = New Point(0, 25)
        PicDokumente.Margin = New Padding(0)
        PicDokumente.Name = "PicDokumente"
        PicDokumente.Size = New Size(20, 25)
        PicDokumente.SizeMode = PictureBoxSizeMode.CenterImage
        PicDokumente.TabIndex = 12
        PicDokumente.TabStop = False
        ' 
        ' LblDokumente
        ' 
        LblDokumente.Location = New Point(20, 25)
        LblDokumente.Margin = New Padding(0)
        LblDokumente.Name = "LblDokumente"
        LblDokumente.Size = New Size(20, 25)
        LblDokumente.TabIndex = 1
        LblDokumente.Text = "0"
        LblDokumente.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' PnlBasis
        ' 
        PnlBasis.BackColor = Color.Transparent
        PnlBasis.Controls.Add(LblDokumente)
        PnlBasis.Controls.Add(PicDokumente)
        PnlBasis.Controls.Add(LblBilder)
        PnlBasis.Controls.Add(PicBilder)
        PnlBasis.Dock = DockStyle.Fill
        PnlBasis.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlBasis.Location = New Point(0, 0)
        PnlBasis.Margin = New Padding(0)
        PnlBasis.MausradGesperrt = False
        PnlBasis.Name = "PnlBasis"
        PnlBasis.Size = New Size(40, 100)
        PnlBasis.TabIndex = 0
        ' 
        ' BeurteilungAnhaenge
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        BackColor = Color.Transparent
        Controls.Add(PnlBasis)
        Cursor = Cursors.Arrow
        DoubleBuffered = True
        Font = New Font("Arial", 8F)
        Margin = New Padding(0)
        Name = "BeurteilungAnhaenge"
        Size = New Size(40, 100)
        CType(PicBilder, ComponentModel.ISupportInitialize).EndInit()
        CType(PicDokumente, ComponentModel.ISupportInitialize).EndInit()
        PnlBasis.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents PicBilder As PictureBox
    Friend WithEvents LblBilder As Label
    Friend WithEvents PicDokumente As PictureBox
    Friend WithEvents LblDokumente As Label
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents ToolTip1 As ToolTip
End Class
