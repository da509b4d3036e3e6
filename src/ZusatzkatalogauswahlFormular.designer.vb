<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZusatzkatalogauswahlFormular
    Inherits GefBU_ALLEVAN.BasisForm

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
        Me.BereichBeurteilungenZusatzkatalogauswahl1 = New GefBU_ALLEVAN.ZusatzkatalogAuswahl()
        Me.SuspendLayout()
        '
        'BereichBeurteilungenZusatzkatalogauswahl1
        '
        Me.BereichBeurteilungenZusatzkatalogauswahl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BereichBeurteilungenZusatzkatalogauswahl1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.BereichBeurteilungenZusatzkatalogauswahl1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BereichBeurteilungenZusatzkatalogauswahl1.Location = New System.Drawing.Point(9, 9)
        Me.BereichBeurteilungenZusatzkatalogauswahl1.Margin = New System.Windows.Forms.Padding(0)
        Me.BereichBeurteilungenZusatzkatalogauswahl1.Name = "BereichBeurteilungenZusatzkatalogauswahl1"
        Me.BereichBeurteilungenZusatzkatalogauswahl1.Size = New System.Drawing.Size(780, 228)
        Me.BereichBeurteilungenZusatzkatalogauswahl1.TabIndex = 0
        '
        'ZusatzkatalogauswahlFormular
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(799, 242)
        Me.Controls.Add(Me.BereichBeurteilungenZusatzkatalogauswahl1)
        Me.Name = "ZusatzkatalogauswahlFormular"
        Me.Text = "Zusätzliche Kataloge auswählen"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BereichBeurteilungenZusatzkatalogauswahl1 As ZusatzkatalogAuswahl
End Class
