<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KatalogZeilenSchnellfilter
    Inherits System.Windows.Forms.UserControl

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Lbl_Header_Zeilenauswahl = New System.Windows.Forms.Label()
        Me.CboZeilenmarkierung = New AllevanComboBox()
        Me.SuspendLayout()
        '
        'Lbl_Header_Zeilenauswahl
        '
        Me.Lbl_Header_Zeilenauswahl.BackColor = System.Drawing.Color.FromArgb(240, 240, 240)
        Me.Lbl_Header_Zeilenauswahl.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Lbl_Header_Zeilenauswahl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Lbl_Header_Zeilenauswahl.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Header_Zeilenauswahl.Location = New System.Drawing.Point(0, 0)
        Me.Lbl_Header_Zeilenauswahl.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl_Header_Zeilenauswahl.Name = "Lbl_Header_Zeilenauswahl"
        Me.Lbl_Header_Zeilenauswahl.Size = New System.Drawing.Size(50, 24)
        Me.Lbl_Header_Zeilenauswahl.TabIndex = 11
        Me.Lbl_Header_Zeilenauswahl.Text = "Zeilen:"
        Me.Lbl_Header_Zeilenauswahl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'CboZeilenmarkierung
        '
        Me.CboZeilenmarkierung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboZeilenmarkierung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CboZeilenmarkierung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboZeilenmarkierung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboZeilenmarkierung.FormattingEnabled = True
        Me.CboZeilenmarkierung.Location = New System.Drawing.Point(1, 27)
        Me.CboZeilenmarkierung.Name = "CboZeilenmarkierung"
        Me.CboZeilenmarkierung.Size = New System.Drawing.Size(40, 21)
        Me.CboZeilenmarkierung.TabIndex = 14
        '
        'KatalogZeilenSchnellfilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Lbl_Header_Zeilenauswahl)
        Me.Controls.Add(Me.CboZeilenmarkierung)
        Me.Name = "KatalogZeilenSchnellfilter"
        Me.Size = New System.Drawing.Size(50, 50)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CboZeilenmarkierung As AllevanComboBox
    Friend WithEvents Lbl_Header_Zeilenauswahl As System.Windows.Forms.Label
End Class
