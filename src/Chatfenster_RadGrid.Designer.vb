<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Chatfenster_RadGrid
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
        components = New ComponentModel.Container()
        Dim GridViewImageColumn1 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewImageColumn2 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.TTip = New ToolTip(components)
        Me.btnSendMessage = New GefBU_ALLEVAN.AllevanButton()
        Me.txtMessage = New GefBU_ALLEVAN.AllevanTextbox()
        Me.dgvLogMenu = New Telerik.WinControls.UI.RadContextMenu(components)
        Me.dgvLogMenuItemKopieren = New Telerik.WinControls.UI.RadMenuItem()
        Me.AllevanStandard1 = New Themes.ALLEVANStandard()
        Me.PnlContent = New GefBU_ALLEVAN.AllevanPanel(components)
        Me.dgvLog = New Telerik.WinControls.UI.RadGridView()
        Me.KiLogin1 = New GefBU_ALLEVAN.KiLogin()
        Me.PnlContent.SuspendLayout()
        CType(Me.dgvLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLog.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSendMessage
        '
        Me.btnSendMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSendMessage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSendMessage.Image = My.Resources.KI_Chat_SendePfeil
        Me.btnSendMessage.Location = New System.Drawing.Point(738, 496)
        Me.btnSendMessage.Name = "btnSendMessage"
        Me.btnSendMessage.Size = New System.Drawing.Size(34, 56)
        Me.btnSendMessage.TabIndex = 2
        Me.btnSendMessage.UseVisualStyleBackColor = True
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.AutoScroll = True
        Me.txtMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.txtMessage.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtMessage.Location = New System.Drawing.Point(12, 496)
        Me.txtMessage.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtMessage.MaxLength = 32767
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Padding = New System.Windows.Forms.Padding(2)
        Me.txtMessage.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtMessage.ReadOnly = False
        Me.txtMessage.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(718, 56)
        Me.txtMessage.TabIndex = 1
        '
        'dgvLogMenu
        '
        Me.dgvLogMenu.Items.AddRange(New Telerik.WinControls.RadItem() {Me.dgvLogMenuItemKopieren})
        '
        'dgvLogMenuItemKopieren
        '
        Me.dgvLogMenuItemKopieren.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.dgvLogMenuItemKopieren.Image = My.Resources.kopieren_16x16_neu
        Me.dgvLogMenuItemKopieren.Name = "dgvLogMenuItemKopieren"
        Me.dgvLogMenuItemKopieren.Padding = New System.Windows.Forms.Padding(2)
        Me.dgvLogMenuItemKopieren.Text = "Kopieren"
        '
        'PnlContent
        '
        Me.PnlContent.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlContent.Controls.Add(Me.dgvLog)
        Me.PnlContent.Controls.Add(Me.btnSendMessage)
        Me.PnlContent.Controls.Add(Me.txtMessage)
        Me.PnlContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlContent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlContent.Location = New System.Drawing.Point(0, 0)
        Me.PnlContent.MausradGesperrt = False
        Me.PnlContent.Name = "PnlContent"
        Me.PnlContent.Size = New System.Drawing.Size(784, 561)
        Me.PnlContent.TabIndex = 2
        '
        'dgvLog
        '
        Me.dgvLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLog.AutoSizeRows = True
        Me.dgvLog.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvLog.Location = New System.Drawing.Point(12, 12)
        Me.dgvLog.MasterTemplate.AllowAddNewRow = False
        Me.dgvLog.MasterTemplate.AllowColumnReorder = False
        Me.dgvLog.MasterTemplate.AllowColumnResize = False
        Me.dgvLog.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgvLog.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled
        GridViewImageColumn1.HeaderText = "colBotIcon"
        GridViewImageColumn1.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        GridViewImageColumn1.MaxWidth = 100
        GridViewImageColumn1.MinWidth = 100
        GridViewImageColumn1.Name = "colBotIcon"
        GridViewImageColumn1.Width = 100
        GridViewTextBoxColumn1.DisableHTMLRendering = False
        GridViewTextBoxColumn1.HeaderText = "colMessageText"
        GridViewTextBoxColumn1.Name = "colMessageText"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.Width = 561
        GridViewTextBoxColumn1.WrapText = True
        GridViewImageColumn2.HeaderText = "colUserIcon"
        GridViewImageColumn2.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        GridViewImageColumn2.MaxWidth = 100
        GridViewImageColumn2.MinWidth = 100
        GridViewImageColumn2.Name = "colUserIcon"
        GridViewImageColumn2.Width = 100
        Me.dgvLog.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewImageColumn1, GridViewTextBoxColumn1, GridViewImageColumn2})
        Me.dgvLog.MasterTemplate.ShowColumnHeaders = False
        Me.dgvLog.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgvLog.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.dgvLog.Name = "dgvLog"
        Me.dgvLog.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.dgvLog.ShowGroupPanel = False
        Me.dgvLog.Size = New System.Drawing.Size(760, 478)
        Me.dgvLog.TabIndex = 3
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
        Me.KiLogin1.TabIndex = 4
        '
        'Chatfenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.PnlContent)
        Me.Controls.Add(Me.KiLogin1)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "Chatfenster"
        Me.Text = "KI-Chat"
        Me.PnlContent.ResumeLayout(False)
        CType(Me.dgvLog.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TTip As ToolTip
    Friend WithEvents btnSendMessage As AllevanButton
    Friend WithEvents dgvLogMenuItemKopieren As Telerik.WinControls.UI.RadMenuItem
    Protected Friend WithEvents dgvLogMenu As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents dgvLog As Telerik.WinControls.UI.RadGridView
    Friend WithEvents AllevanStandard1 As Themes.ALLEVANStandard
    Friend WithEvents PnlContent As AllevanPanel
    Friend WithEvents txtMessage As AllevanTextbox
    Friend WithEvents KiLogin1 As KiLogin
End Class
