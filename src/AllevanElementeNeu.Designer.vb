<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AllevanBildAuswahl
    Inherits Basiselement
    'Element überschreibt dispose, um die Komponentenliste zu bereinigen.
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
        Me.PicBild = New System.Windows.Forms.PictureBox()
        Me.BtnBildInfo = New GefBU_ALLEVAN.AllevanButton()
        CType(Me.PicBild, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicBild
        '
        Me.PicBild.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicBild.Location = New System.Drawing.Point(2, 2)
        Me.PicBild.Margin = New System.Windows.Forms.Padding(0)
        Me.PicBild.Name = "PicBild"
        Me.PicBild.Size = New System.Drawing.Size(130, 130)
        Me.PicBild.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicBild.TabIndex = 110
        Me.PicBild.TabStop = False
        Me.PicBild.WaitOnLoad = True
        '
        'BtnBildInfo
        '
        Me.BtnBildInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBildInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBildInfo.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.BtnBildInfo.Location = New System.Drawing.Point(0, 0)
        Me.BtnBildInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnBildInfo.Name = "BtnBildInfo"
        Me.BtnBildInfo.Size = New System.Drawing.Size(134, 134)
        Me.BtnBildInfo.TabIndex = 111
        Me.BtnBildInfo.Text = "Klicken Sie hier um ein Bild auszuwählen."
        Me.BtnBildInfo.UseVisualStyleBackColor = True
        '
        'AllevanBildAuswahl
        '
        Me.Controls.Add(Me.BtnBildInfo)
        Me.Controls.Add(Me.PicBild)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "AllevanBildAuswahl"
        Me.Size = New System.Drawing.Size(134, 134)
        CType(Me.PicBild, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PicBild As PictureBox
    Friend WithEvents BtnBildInfo As AllevanButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AllevanNumericUpDown
    Inherits System.Windows.Forms.NumericUpDown

    'Das Steuerelement überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Das Bearbeiten ist mit dem Komponenten-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AllevanMoshButton
    Inherits System.Windows.Forms.Button

    'Das Steuerelement überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Das Bearbeiten ist mit dem Komponenten-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
