<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Chatfenster_WebWrapper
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
        Me.components = New System.ComponentModel.Container()
        Me.TTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.dgvLogMenu = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.dgvLogMenuItemKopieren = New Telerik.WinControls.UI.RadMenuItem()
        Me.AllevanStandard1 = New Themes.ALLEVANStandard()
        Me.PnlContent = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.WebView = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.AddressBar = New GefBU_ALLEVAN.AllevanTextbox()
        Me.KiLogin1 = New GefBU_ALLEVAN.KiLogin()
        Me.PnlContent.SuspendLayout()
        CType(Me.WebView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvLogMenu
        '
        Me.dgvLogMenu.Items.AddRange(New Telerik.WinControls.RadItem() {Me.dgvLogMenuItemKopieren})
        '
        'dgvLogMenuItemKopieren
        '
        Me.dgvLogMenuItemKopieren.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.dgvLogMenuItemKopieren.Image = My.Resources.Resources.kopieren_16x16_neu
        Me.dgvLogMenuItemKopieren.Name = "dgvLogMenuItemKopieren"
        Me.dgvLogMenuItemKopieren.Padding = New System.Windows.Forms.Padding(2)
        Me.dgvLogMenuItemKopieren.Text = "Kopieren"
        '
        'PnlContent
        '
        Me.PnlContent.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlContent.Controls.Add(Me.WebView)
        Me.PnlContent.Controls.Add(Me.AddressBar)
        Me.PnlContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlContent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlContent.Location = New System.Drawing.Point(0, 0)
        Me.PnlContent.MausradGesperrt = False
        Me.PnlContent.Name = "PnlContent"
        Me.PnlContent.Size = New System.Drawing.Size(1234, 811)
        Me.PnlContent.TabIndex = 2
        '
        'WebView
        '
        Me.WebView.AllowExternalDrop = True
        Me.WebView.CreationProperties = Nothing
        Me.WebView.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebView.Location = New System.Drawing.Point(0, 20)
        Me.WebView.Name = "WebView"
        Me.WebView.Size = New System.Drawing.Size(1234, 791)
        Me.WebView.TabIndex = 0
        Me.WebView.ZoomFactor = 1.0R
        '
        'AddressBar
        '
        Me.AddressBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AddressBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.AddressBar.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AddressBar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AddressBar.Location = New System.Drawing.Point(0, 0)
        Me.AddressBar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.AddressBar.MaxLength = 32767
        Me.AddressBar.Multiline = False
        Me.AddressBar.Name = "AddressBar"
        Me.AddressBar.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.AddressBar.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.AddressBar.ReadOnly = False
        Me.AddressBar.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.AddressBar.Size = New System.Drawing.Size(1234, 20)
        Me.AddressBar.TabIndex = 1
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
        Me.KiLogin1.Size = New System.Drawing.Size(1234, 811)
        Me.KiLogin1.TabIndex = 4
        '
        'Chatfenster_WebWrapper
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1234, 811)
        Me.Controls.Add(Me.PnlContent)
        Me.Controls.Add(Me.KiLogin1)
        Me.MinimumSize = New System.Drawing.Size(1250, 850)
        Me.Name = "Chatfenster_WebWrapper"
        Me.Text = "KI-Chat"
        Me.PnlContent.ResumeLayout(False)
        CType(Me.WebView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TTip As ToolTip
    Friend WithEvents dgvLogMenuItemKopieren As Telerik.WinControls.UI.RadMenuItem
    Protected Friend WithEvents dgvLogMenu As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents AllevanStandard1 As Themes.ALLEVANStandard
    Friend WithEvents PnlContent As AllevanPanel
    Friend WithEvents KiLogin1 As KiLogin
    Friend WithEvents AddressBar As AllevanTextbox
    Friend WithEvents WebView As Microsoft.Web.WebView2.WinForms.WebView2
End Class
