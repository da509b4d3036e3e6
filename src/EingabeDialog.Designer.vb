Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EingabeDialog
    Inherits GefBU_ALLEVAN.AuswahlDialog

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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txtInput = New GefBU_ALLEVAN.AllevanTextbox()
        Me.SuspendLayout()
        '
        'txtInput
        '
        Me.txtInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtInput.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtInput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtInput.Location = New System.Drawing.Point(12, 35)
        Me.txtInput.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtInput.MaxLength = 32767
        Me.txtInput.Multiline = False
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtInput.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtInput.ReadOnly = False
        Me.txtInput.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtInput.Size = New System.Drawing.Size(360, 23)
        Me.txtInput.TabIndex = 6
        '
        'EingabeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ClientSize = New System.Drawing.Size(384, 246)
        Me.Controls.Add(Me.txtInput)
        Me.MaximizeBox = False
        Me.Name = "EingabeDialog"
        Me.Text = "Input_Dialog"
        Me.Controls.SetChildIndex(Me.txtInput, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtInput As AllevanTextbox
End Class
