<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AllevanDateiAuswahl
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
        Me.TxtPfad = New GefBU_ALLEVAN.AllevanTextbox()
        Me.BtnAuswahl = New GefBU_ALLEVAN.AllevanButton()
        Me.SuspendLayout()
        '
        'TxtPfad
        '
        Me.TxtPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPfad.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPfad.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TxtPfad.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtPfad.Location = New System.Drawing.Point(0, 0)
        Me.TxtPfad.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtPfad.MaxLength = 32767
        Me.TxtPfad.Multiline = False
        Me.TxtPfad.Name = "TxtPfad"
        Me.TxtPfad.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.TxtPfad.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtPfad.ReadOnly = True
        Me.TxtPfad.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtPfad.Size = New System.Drawing.Size(155, 25)
        Me.TxtPfad.TabIndex = 0
        '
        'BtnAuswahl
        '
        Me.BtnAuswahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAuswahl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAuswahl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAuswahl.Location = New System.Drawing.Point(160, 0)
        Me.BtnAuswahl.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnAuswahl.Name = "BtnAuswahl"
        Me.BtnAuswahl.Size = New System.Drawing.Size(90, 25)
        Me.BtnAuswahl.TabIndex = 1
        Me.BtnAuswahl.Text = "Auswählen"
        Me.BtnAuswahl.UseVisualStyleBackColor = True
        '
        'AllevanDateiAuswahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.TxtPfad)
        Me.Controls.Add(Me.BtnAuswahl)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "AllevanDateiAuswahl"
        Me.Size = New System.Drawing.Size(250, 25)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents TxtPfad As AllevanTextbox
    Friend WithEvents BtnAuswahl As AllevanButton

End Class
