<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AllevanRichTextbox
    Inherits Basiselement

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.RTB = New System.Windows.Forms.RichTextBox()
        Me.KontextMenü = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.KontextMenü_Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenü_Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenü_Einfügen = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenü_EinfügenOhneFormatierung = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenü.SuspendLayout()
        Me.SuspendLayout()
        '
        'RTB
        '
        Me.RTB.AcceptsTab = True
        Me.RTB.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RTB.ContextMenuStrip = Me.KontextMenü
        Me.RTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTB.Location = New System.Drawing.Point(0, 0)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(198, 160)
        Me.RTB.TabIndex = 0
        Me.RTB.Text = ""
        '
        'KontextMenü
        '
        Me.KontextMenü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KontextMenü_Ausschneiden, Me.KontextMenü_Kopieren, Me.KontextMenü_Einfügen, Me.KontextMenü_EinfügenOhneFormatierung})
        Me.KontextMenü.Name = "KontextMenü"
        Me.KontextMenü.Size = New System.Drawing.Size(297, 114)
        '
        'KontextMenü_Ausschneiden
        '
        Me.KontextMenü_Ausschneiden.Image = My.Resources.Resources.ausschneiden_16x16_neu
        Me.KontextMenü_Ausschneiden.Name = "KontextMenü_Ausschneiden"
        Me.KontextMenü_Ausschneiden.Size = New System.Drawing.Size(296, 22)
        Me.KontextMenü_Ausschneiden.Text = "Ausschneiden (Strg+X)"
        '
        'KontextMenü_Kopieren
        '
        Me.KontextMenü_Kopieren.Image = My.Resources.Resources.kopieren_16x16_neu
        Me.KontextMenü_Kopieren.Name = "KontextMenü_Kopieren"
        Me.KontextMenü_Kopieren.Size = New System.Drawing.Size(296, 22)
        Me.KontextMenü_Kopieren.Text = "Kopieren (Strg+C)"
        '
        'KontextMenü_Einfügen
        '
        Me.KontextMenü_Einfügen.Image = My.Resources.Resources.einfuegen_mit_format_16x16
        Me.KontextMenü_Einfügen.Name = "KontextMenü_Einfügen"
        Me.KontextMenü_Einfügen.Size = New System.Drawing.Size(296, 22)
        Me.KontextMenü_Einfügen.Text = "Einfügen (Strg+V)"
        '
        'KontextMenü_EinfügenOhneFormatierung
        '
        Me.KontextMenü_EinfügenOhneFormatierung.Image = My.Resources.Resources.einfuegen_ohne_formate_16x16
        Me.KontextMenü_EinfügenOhneFormatierung.Name = "KontextMenü_EinfügenOhneFormatierung"
        Me.KontextMenü_EinfügenOhneFormatierung.Size = New System.Drawing.Size(296, 22)
        Me.KontextMenü_EinfügenOhneFormatierung.Text = "Einfügen ohne Formatierung (Strg+Alt+V)"
        '
        'AllevanRichTextbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.RTB)
        Me.Name = "AllevanRichTextbox"
        Me.Size = New System.Drawing.Size(198, 160)
        Me.KontextMenü.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents RTB As System.Windows.Forms.RichTextBox
    Friend WithEvents KontextMenü As ContextMenuStrip
    Friend WithEvents KontextMenü_Ausschneiden As ToolStripMenuItem
    Friend WithEvents KontextMenü_Kopieren As ToolStripMenuItem
    Friend WithEvents KontextMenü_Einfügen As ToolStripMenuItem
    Friend WithEvents KontextMenü_EinfügenOhneFormatierung As ToolStripMenuItem
End Class
