<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeurteilungRisikoNachMassnahme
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
        components = New ComponentModel.Container()
        LblBewertung = New Label()
        PicRisiko = New PictureBox()
        PnlBasis = New AllevanPanel(components)
        LblWerWann = New Label()
        PnlRisikoNachMassnahme = New AllevanPanel(components)
        CType(PicRisiko, ComponentModel.ISupportInitialize).BeginInit()
        PnlBasis.SuspendLayout()
        PnlRisikoNachMassnahme.SuspendLayout()
        SuspendLayout()
        ' 
        ' LblBewertung
        ' 
        LblBewertung.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        LblBewertung.Location = New Point(25, 0)
        LblBewertung.Margin = New Padding(1, 0, 1, 0)
        LblBewertung.Name = "LblBewertung"
        LblBewertung.Size = New Size(172, 60)
        LblBewertung.TabIndex = 0
        LblBewertung.Text = "noch nicht bewertet"
        ' 
        ' PicRisiko
        ' 
        PicRisiko.Cursor = Cursors.Default
        PicRisiko.Image = My.Resources.Resources.kugel_grau_klein
        PicRisiko.Location = New Point(0, 0)
        PicRisiko.Margin = New Padding(0)
        PicRisiko.Name = "PicRisiko"
        PicRisiko.Padding = New Padding(2, 2, 0, 0)
        PicRisiko.Size = New Size(22, 22)
        PicRisiko.SizeMode = PictureBoxSizeMode.CenterImage
        PicRisiko.TabIndex = 1
        PicRisiko.TabStop = False
        ' 
        ' PnlBasis
        ' 
        PnlBasis.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlBasis.Controls.Add(LblWerWann)
        PnlBasis.Controls.Add(PnlRisikoNachMassnahme)
        PnlBasis.Cursor = Cursors.Default
        PnlBasis.Dock = DockStyle.Fill
        PnlBasis.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlBasis.Location = New Point(0, 0)
        PnlBasis.Margin = New Padding(0)
        PnlBasis.MausradGesperrt = False
        PnlBasis.Name = "PnlBasis"
        PnlBasis.Size = New Size(198, 209)
        PnlBasis.TabIndex = 2
        ' 
        ' LblWerWann
        ' 
        LblWerWann.Dock = DockStyle.Fill
        LblWerWann.Location = New Point(0, 0)
        LblWerWann.Margin = New Padding(1, 0, 1, 0)
        LblWerWann.Name = "LblWerWann"
        LblWerWann.Size = New Size(198, 147)
        LblWerWann.TabIndex = 2
        LblWerWann.Text = "WerWann"
        ' 
        ' PnlRisikoNachMassnahme
        ' 
        PnlRisikoNachMassnahme.BackColor = Color.Transparent
        PnlRisikoNachMassnahme.Controls.Add(PicRisiko)
        PnlRisikoNachMassnahme.Controls.Add(LblBewertung)
        PnlRisikoNachMassnahme.Dock = DockStyle.Bottom
        PnlRisikoNachMassnahme.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlRisikoNachMassnahme.Location = New Point(0, 147)
        PnlRisikoNachMassnahme.MausradGesperrt = False
        PnlRisikoNachMassnahme.Name = "PnlRisikoNachMassnahme"
        PnlRisikoNachMassnahme.Size = New Size(198, 62)
        PnlRisikoNachMassnahme.TabIndex = 3
        ' 
        ' BeurteilungRisikoNachMassnahme
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        Controls.Add(PnlBasis)
        Cursor = Cursors.Default
        DoubleBuffered = True
        Margin = New Padding(0)
        Name = "BeurteilungRisikoNachMassnahme"
        Size = New Size(198, 209)
        CType(PicRisiko, ComponentModel.ISupportInitialize).EndInit()
        PnlBasis.ResumeLayout(False)
        PnlRisikoNachMassnahme.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents LblBewertung As Label
    Friend WithEvents PicRisiko As PictureBox
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents LblWerWann As Label
    Friend WithEvents PnlRisikoNachMassnahme As AllevanPanel
End Class
