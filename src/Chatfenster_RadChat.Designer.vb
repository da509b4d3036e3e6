<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Chatfenster_RadChat
    Inherits BasisForm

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
        Me.components = New System.ComponentModel.Container()
        Me.TTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadChat1 = New Telerik.WinControls.UI.RadChat()
        Me.AllevanStandard1 = New Themes.ALLEVANStandard()
        Me.KiLogin1 = New GefBU_ALLEVAN.KiLogin()
        CType(Me.RadChat1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadChat1
        '
        Me.RadChat1.AutoAddUserMessages = False
        Me.RadChat1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadChat1.Location = New System.Drawing.Point(0, 0)
        Me.RadChat1.Name = "RadChat1"
        Me.RadChat1.Size = New System.Drawing.Size(784, 561)
        Me.RadChat1.TabIndex = 0
        Me.RadChat1.Text = "RadChat1"
        Me.RadChat1.ThemeName = "ALLEVANStandard"
        Me.RadChat1.TimeSeparatorInterval = System.TimeSpan.Parse("1.00:00:00")
        '
        'KiLogin1
        '
        Me.KiLogin1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.KiLogin1.Cursor = System.Windows.Forms.Cursors.Default
        Me.KiLogin1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KiLogin1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KiLogin1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.KiLogin1.IstFürSuche = False
        Me.KiLogin1.Location = New System.Drawing.Point(0, 0)
        Me.KiLogin1.LoginOfflineDummyVerwenden = False
        Me.KiLogin1.Margin = New System.Windows.Forms.Padding(0)
        Me.KiLogin1.Name = "KiLogin1"
        Me.KiLogin1.Size = New System.Drawing.Size(784, 561)
        Me.KiLogin1.TabIndex = 1
        '
        'Chatfenster_RadChat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.KiLogin1)
        Me.Controls.Add(Me.RadChat1)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "Chatfenster_RadChat"
        Me.Text = "KI-Chat"
        CType(Me.RadChat1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TTip As ToolTip
    Friend WithEvents RadChat1 As Telerik.WinControls.UI.RadChat
    Friend WithEvents AllevanStandard1 As Themes.ALLEVANStandard
    Friend WithEvents KiLogin1 As KiLogin
End Class
