Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HinweisMitNichtMehrAnzeigen
    Inherits BasisForm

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
        Me.ChkNichtMehrAnzeigen = New GefBU_ALLEVAN.AllevanCheckBox()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.lblMessage = New GefBU_ALLEVAN.GrowLabel()
        Me.PnlBottom = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlTop = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.PnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChkNichtMehrAnzeigen
        '
        Me.ChkNichtMehrAnzeigen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkNichtMehrAnzeigen.AutoSize = True
        Me.ChkNichtMehrAnzeigen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkNichtMehrAnzeigen.Location = New System.Drawing.Point(15, 13)
        Me.ChkNichtMehrAnzeigen.Name = "ChkNichtMehrAnzeigen"
        Me.ChkNichtMehrAnzeigen.Size = New System.Drawing.Size(319, 20)
        Me.ChkNichtMehrAnzeigen.TabIndex = 12
        Me.ChkNichtMehrAnzeigen.Text = "Diesen Hinweis in Zukunft nicht mehr anzeigen"
        Me.ChkNichtMehrAnzeigen.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.Location = New System.Drawing.Point(371, 36)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 27)
        Me.BtnOK.TabIndex = 13
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(0, 10)
        Me.lblMessage.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.lblMessage.Size = New System.Drawing.Size(458, 80)
        Me.lblMessage.TabIndex = 14
        Me.lblMessage.Text = "Die gewählten Zeilen wurden eingefügt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bi" &
    "tte beachten Sie:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sie müssen die Inhalte der soeben kopierten Vorlagen noch an di" &
    "e individuellen Gegebenheiten in Ihrem Unternehmen anpassen!"
        '
        'PnlBottom
        '
        Me.PnlBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBottom.Controls.Add(Me.ChkNichtMehrAnzeigen)
        Me.PnlBottom.Controls.Add(Me.BtnOK)
        Me.PnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlBottom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBottom.Location = New System.Drawing.Point(0, 93)
        Me.PnlBottom.MausradGesperrt = False
        Me.PnlBottom.Name = "PnlBottom"
        Me.PnlBottom.Size = New System.Drawing.Size(458, 74)
        Me.PnlBottom.TabIndex = 15
        '
        'PnlTop
        '
        Me.PnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlTop.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop.MausradGesperrt = False
        Me.PnlTop.Name = "PnlTop"
        Me.PnlTop.Size = New System.Drawing.Size(458, 10)
        Me.PnlTop.TabIndex = 16
        '
        'HinweisMitNichtMehrAnzeigen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(458, 167)
        Me.Controls.Add(Me.PnlTop)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.PnlBottom)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HinweisMitNichtMehrAnzeigen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hinweis"
        Me.PnlBottom.ResumeLayout(False)
        Me.PnlBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ChkNichtMehrAnzeigen As AllevanCheckBox
    Friend WithEvents BtnOK As AllevanButton
    Friend WithEvents lblMessage As GrowLabel
    Friend WithEvents PnlBottom As AllevanPanel
    Friend WithEvents PnlTop As AllevanPanel
End Class
