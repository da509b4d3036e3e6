<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatenbankInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatenbankInfo))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtLocalDB = New GefBU_ALLEVAN.AllevanTextbox()
        Me.TxtInstanz = New GefBU_ALLEVAN.AllevanTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New GefBU_ALLEVAN.AllevanButton()
        Me.TxtInstanzInfo = New GefBU_ALLEVAN.AllevanTextbox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Gefundene SQL Server Instanzen:"
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(11, 38)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(785, 181)
        Me.DataGridView1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 238)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "LocalDB-Instanzen:"
        '
        'TxtLocalDB
        '
        Me.TxtLocalDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLocalDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtLocalDB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtLocalDB.Location = New System.Drawing.Point(20, 269)
        Me.TxtLocalDB.Margin = New System.Windows.Forms.Padding(5)
        Me.TxtLocalDB.MaxLength = 32767
        Me.TxtLocalDB.Multiline = True
        Me.TxtLocalDB.Name = "TxtLocalDB"
        Me.TxtLocalDB.Padding = New System.Windows.Forms.Padding(1)
        Me.TxtLocalDB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtLocalDB.ReadOnly = True
        Me.TxtLocalDB.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtLocalDB.Size = New System.Drawing.Size(768, 167)
        Me.TxtLocalDB.TabIndex = 3
        '
        'TxtInstanz
        '
        Me.TxtInstanz.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtInstanz.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtInstanz.Location = New System.Drawing.Point(447, 448)
        Me.TxtInstanz.MaxLength = 32767
        Me.TxtInstanz.Multiline = False
        Me.TxtInstanz.Name = "TxtInstanz"
        Me.TxtInstanz.Padding = New System.Windows.Forms.Padding(1)
        Me.TxtInstanz.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtInstanz.ReadOnly = False
        Me.TxtInstanz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.TxtInstanz.Size = New System.Drawing.Size(186, 33)
        Me.TxtInstanz.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 451)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(236, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Info über folgende Instanz anzeigen:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(639, 448)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(135, 33)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtInstanzInfo
        '
        Me.TxtInstanzInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtInstanzInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TxtInstanzInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TxtInstanzInfo.Location = New System.Drawing.Point(20, 489)
        Me.TxtInstanzInfo.Margin = New System.Windows.Forms.Padding(5)
        Me.TxtInstanzInfo.MaxLength = 32767
        Me.TxtInstanzInfo.Multiline = True
        Me.TxtInstanzInfo.Name = "TxtInstanzInfo"
        Me.TxtInstanzInfo.Padding = New System.Windows.Forms.Padding(1)
        Me.TxtInstanzInfo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtInstanzInfo.ReadOnly = True
        Me.TxtInstanzInfo.Scrollbars = System.Windows.Forms.ScrollBars.Both
        Me.TxtInstanzInfo.Size = New System.Drawing.Size(768, 167)
        Me.TxtInstanzInfo.TabIndex = 7
        '
        'DatenbankInfo
        '
        Me.ClientSize = New System.Drawing.Size(809, 662)
        Me.Controls.Add(Me.TxtInstanzInfo)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtInstanz)
        Me.Controls.Add(Me.TxtLocalDB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3)
        Me.Name = "DatenbankInfo"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtLocalDB As AllevanTextbox
    Friend WithEvents TxtInstanz As AllevanTextbox
    Friend WithEvents Label3 As Label
    Friend WithEvents Button1 As AllevanButton
    Friend WithEvents TxtInstanzInfo As AllevanTextbox
End Class
