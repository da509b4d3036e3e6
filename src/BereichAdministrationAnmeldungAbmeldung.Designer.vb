<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BereichAdministrationAnmeldungAbmeldung
    Inherits GefBU_ALLEVAN.Basiselement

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
        BereichAdministrationAnmeldung1 = New BereichAdministrationAnmeldung()
        SuspendLayout()
        ' 
        ' BereichAdministrationAnmeldung1
        ' 
        BereichAdministrationAnmeldung1.AutoScroll = True
        BereichAdministrationAnmeldung1.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        BereichAdministrationAnmeldung1.DatenGeaendert = False
        BereichAdministrationAnmeldung1.Dock = DockStyle.Fill
        BereichAdministrationAnmeldung1.Font = New Font("Arial", 10F)
        BereichAdministrationAnmeldung1.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        BereichAdministrationAnmeldung1.Location = New Point(0, 0)
        BereichAdministrationAnmeldung1.Margin = New Padding(7, 6, 7, 6)
        BereichAdministrationAnmeldung1.Name = "BereichAdministrationAnmeldung1"
        BereichAdministrationAnmeldung1.Size = New Size(654, 220)
        BereichAdministrationAnmeldung1.TabIndex = 95
        ' 
        ' BereichAdministrationAnmeldungAbmeldung
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScroll = True
        BackColor = SystemColors.Window
        Controls.Add(BereichAdministrationAnmeldung1)
        DoubleBuffered = True
        Margin = New Padding(4)
        Name = "BereichAdministrationAnmeldungAbmeldung"
        Size = New Size(654, 220)
        ResumeLayout(False)
    End Sub
    Friend WithEvents BereichAdministrationAnmeldung1 As BereichAdministrationAnmeldung

End Class
