<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AllevanTextbox
    Inherits GefBU_ALLEVAN.Basiselement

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
        Me.EditBox = New System.Windows.Forms.TextBox()
        Me.KontextMenü = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.KontextMenü_Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenü_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenü_Einfügen = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenü.SuspendLayout()
        Me.SuspendLayout()
        '
        'EditBox
        '
        Me.EditBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EditBox.ContextMenuStrip = Me.KontextMenü
        Me.EditBox.Location = New System.Drawing.Point(5, 2)
        Me.EditBox.Name = "EditBox"
        Me.EditBox.Size = New System.Drawing.Size(93, 16)
        Me.EditBox.TabIndex = 0
        '
        'KontextMenü
        '
        Me.KontextMenü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KontextMenü_Ausschneiden, Me.KontextMenü_Kopieren, Me.KontextMenü_Einfügen})
        Me.KontextMenü.Name = "KontextMenü"
        Me.KontextMenü.Size = New System.Drawing.Size(196, 70)
        '
        'KontextMenü_Ausschneiden
        '
        Me.KontextMenü_Ausschneiden.Image = My.Resources.Resources.ausschneiden_16x16_neu
        Me.KontextMenü_Ausschneiden.Name = "KontextMenü_Ausschneiden"
        Me.KontextMenü_Ausschneiden.Size = New System.Drawing.Size(195, 22)
        Me.KontextMenü_Ausschneiden.Text = "Ausschneiden (Strg+X)"
        '
        'KontextMenü_Kopieren
        '
        Me.KontextMenü_Kopieren.Image = My.Resources.Resources.kopieren_16x16_neu
        Me.KontextMenü_Kopieren.Name = "KontextMenü_Kopieren"
        Me.KontextMenü_Kopieren.Size = New System.Drawing.Size(195, 22)
        Me.KontextMenü_Kopieren.Text = "Kopieren (Strg+C)"
        '
        'KontextMenü_Einfügen
        '
        Me.KontextMenü_Einfügen.Image = My.Resources.Resources.einfuegen_ohne_formate_16x16
        Me.KontextMenü_Einfügen.Name = "KontextMenü_Einfügen"
        Me.KontextMenü_Einfügen.Size = New System.Drawing.Size(195, 22)
        Me.KontextMenü_Einfügen.Text = "Einfügen (Strg+V)"
        '
        'AllevanTextbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.EditBox)
        Me.Name = "AllevanTextbox"
        Me.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.Size = New System.Drawing.Size(100, 20)
        Me.KontextMenü.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents EditBox As TextBox
    Friend WithEvents KontextMenü As ContextMenuStrip
    Friend WithEvents KontextMenü_Ausschneiden As ToolStripMenuItem
    Friend WithEvents KontextMenü_Kopieren As ToolStripMenuItem
    Friend WithEvents KontextMenü_Einfügen As ToolStripMenuItem
End Class
