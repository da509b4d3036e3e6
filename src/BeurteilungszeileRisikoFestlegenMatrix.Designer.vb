<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BeurteilungszeileRisikoFestlegenMatrix
    Inherits Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PnlRisikoMatrix = New GefBU_ALLEVAN.AllevanTableLayoutPanel(Me.components)
        Me.W_1 = New System.Windows.Forms.Label()
        Me.W_2 = New System.Windows.Forms.Label()
        Me.W_3 = New System.Windows.Forms.Label()
        Me.W_4 = New System.Windows.Forms.Label()
        Me.W_5 = New System.Windows.Forms.Label()
        Me.S_A = New System.Windows.Forms.Label()
        Me.S_B = New System.Windows.Forms.Label()
        Me.S_C = New System.Windows.Forms.Label()
        Me.S_D = New System.Windows.Forms.Label()
        Me.S_E = New System.Windows.Forms.Label()
        Me.E5 = New System.Windows.Forms.Button()
        Me.E4 = New System.Windows.Forms.Button()
        Me.E3 = New System.Windows.Forms.Button()
        Me.E2 = New System.Windows.Forms.Button()
        Me.E1 = New System.Windows.Forms.Button()
        Me.D5 = New System.Windows.Forms.Button()
        Me.D4 = New System.Windows.Forms.Button()
        Me.D3 = New System.Windows.Forms.Button()
        Me.D2 = New System.Windows.Forms.Button()
        Me.D1 = New System.Windows.Forms.Button()
        Me.C5 = New System.Windows.Forms.Button()
        Me.C4 = New System.Windows.Forms.Button()
        Me.C3 = New System.Windows.Forms.Button()
        Me.C2 = New System.Windows.Forms.Button()
        Me.C1 = New System.Windows.Forms.Button()
        Me.B5 = New System.Windows.Forms.Button()
        Me.B4 = New System.Windows.Forms.Button()
        Me.B3 = New System.Windows.Forms.Button()
        Me.B2 = New System.Windows.Forms.Button()
        Me.B1 = New System.Windows.Forms.Button()
        Me.A5 = New System.Windows.Forms.Button()
        Me.A4 = New System.Windows.Forms.Button()
        Me.A3 = New System.Windows.Forms.Button()
        Me.A2 = New System.Windows.Forms.Button()
        Me.A1 = New System.Windows.Forms.Button()
        Me.PnlRisikomasszahl = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblKoordinate = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblRisikomasszahl = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PnlRisikoMatrix.SuspendLayout()
        Me.PnlRisikomasszahl.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlRisikoMatrix
        '
        Me.PnlRisikoMatrix.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlRisikoMatrix.ColumnCount = 6
        Me.PnlRisikoMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.PnlRisikoMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.PnlRisikoMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.PnlRisikoMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.PnlRisikoMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.PnlRisikoMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.PnlRisikoMatrix.Controls.Add(Me.W_1, 0, 1)
        Me.PnlRisikoMatrix.Controls.Add(Me.W_2, 0, 2)
        Me.PnlRisikoMatrix.Controls.Add(Me.W_3, 0, 3)
        Me.PnlRisikoMatrix.Controls.Add(Me.W_4, 0, 4)
        Me.PnlRisikoMatrix.Controls.Add(Me.W_5, 0, 5)
        Me.PnlRisikoMatrix.Controls.Add(Me.S_A, 1, 0)
        Me.PnlRisikoMatrix.Controls.Add(Me.S_B, 2, 0)
        Me.PnlRisikoMatrix.Controls.Add(Me.S_C, 3, 0)
        Me.PnlRisikoMatrix.Controls.Add(Me.S_D, 4, 0)
        Me.PnlRisikoMatrix.Controls.Add(Me.S_E, 5, 0)
        Me.PnlRisikoMatrix.Controls.Add(Me.E5, 5, 5)
        Me.PnlRisikoMatrix.Controls.Add(Me.E4, 5, 4)
        Me.PnlRisikoMatrix.Controls.Add(Me.E3, 5, 3)
        Me.PnlRisikoMatrix.Controls.Add(Me.E2, 5, 2)
        Me.PnlRisikoMatrix.Controls.Add(Me.E1, 5, 1)
        Me.PnlRisikoMatrix.Controls.Add(Me.D5, 4, 5)
        Me.PnlRisikoMatrix.Controls.Add(Me.D4, 4, 4)
        Me.PnlRisikoMatrix.Controls.Add(Me.D3, 4, 3)
        Me.PnlRisikoMatrix.Controls.Add(Me.D2, 4, 2)
        Me.PnlRisikoMatrix.Controls.Add(Me.D1, 4, 1)
        Me.PnlRisikoMatrix.Controls.Add(Me.C5, 3, 5)
        Me.PnlRisikoMatrix.Controls.Add(Me.C4, 3, 4)
        Me.PnlRisikoMatrix.Controls.Add(Me.C3, 3, 3)
        Me.PnlRisikoMatrix.Controls.Add(Me.C2, 3, 2)
        Me.PnlRisikoMatrix.Controls.Add(Me.C1, 3, 1)
        Me.PnlRisikoMatrix.Controls.Add(Me.B5, 2, 5)
        Me.PnlRisikoMatrix.Controls.Add(Me.B4, 2, 4)
        Me.PnlRisikoMatrix.Controls.Add(Me.B3, 2, 3)
        Me.PnlRisikoMatrix.Controls.Add(Me.B2, 2, 2)
        Me.PnlRisikoMatrix.Controls.Add(Me.B1, 2, 1)
        Me.PnlRisikoMatrix.Controls.Add(Me.A5, 1, 5)
        Me.PnlRisikoMatrix.Controls.Add(Me.A4, 1, 4)
        Me.PnlRisikoMatrix.Controls.Add(Me.A3, 1, 3)
        Me.PnlRisikoMatrix.Controls.Add(Me.A2, 1, 2)
        Me.PnlRisikoMatrix.Controls.Add(Me.A1, 1, 1)
        Me.PnlRisikoMatrix.Controls.Add(Me.PnlRisikomasszahl, 0, 0)
        Me.PnlRisikoMatrix.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlRisikoMatrix.Location = New System.Drawing.Point(0, 0)
        Me.PnlRisikoMatrix.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlRisikoMatrix.Name = "PnlRisikoMatrix"
        Me.PnlRisikoMatrix.RowCount = 7
        Me.PnlRisikoMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.PnlRisikoMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.PnlRisikoMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.PnlRisikoMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.PnlRisikoMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.PnlRisikoMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.PnlRisikoMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PnlRisikoMatrix.Size = New System.Drawing.Size(680, 210)
        Me.PnlRisikoMatrix.TabIndex = 0
        '
        'W_1
        '
        Me.W_1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.W_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.W_1.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.W_1.Location = New System.Drawing.Point(3, 63)
        Me.W_1.Margin = New System.Windows.Forms.Padding(3)
        Me.W_1.Name = "W_1"
        Me.W_1.Size = New System.Drawing.Size(159, 24)
        Me.W_1.TabIndex = 6
        Me.W_1.Text = "W_1 Unmöglich"
        Me.W_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'W_2
        '
        Me.W_2.AutoSize = True
        Me.W_2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.W_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.W_2.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.W_2.Location = New System.Drawing.Point(3, 93)
        Me.W_2.Margin = New System.Windows.Forms.Padding(3)
        Me.W_2.Name = "W_2"
        Me.W_2.Size = New System.Drawing.Size(159, 24)
        Me.W_2.TabIndex = 7
        Me.W_2.Text = "W_2"
        Me.W_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'W_3
        '
        Me.W_3.AutoSize = True
        Me.W_3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.W_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.W_3.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.W_3.Location = New System.Drawing.Point(3, 123)
        Me.W_3.Margin = New System.Windows.Forms.Padding(3)
        Me.W_3.Name = "W_3"
        Me.W_3.Size = New System.Drawing.Size(159, 24)
        Me.W_3.TabIndex = 8
        Me.W_3.Text = "W_3"
        Me.W_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'W_4
        '
        Me.W_4.AutoSize = True
        Me.W_4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.W_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.W_4.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.W_4.Location = New System.Drawing.Point(3, 153)
        Me.W_4.Margin = New System.Windows.Forms.Padding(3)
        Me.W_4.Name = "W_4"
        Me.W_4.Size = New System.Drawing.Size(159, 24)
        Me.W_4.TabIndex = 9
        Me.W_4.Text = "W_4"
        Me.W_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'W_5
        '
        Me.W_5.AutoSize = True
        Me.W_5.BackColor = System.Drawing.SystemColors.ControlLight
        Me.W_5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.W_5.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.W_5.Location = New System.Drawing.Point(3, 183)
        Me.W_5.Margin = New System.Windows.Forms.Padding(3)
        Me.W_5.Name = "W_5"
        Me.W_5.Size = New System.Drawing.Size(159, 24)
        Me.W_5.TabIndex = 10
        Me.W_5.Text = "W_5 Ziemlich Sicher"
        Me.W_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'S_A
        '
        Me.S_A.AutoSize = True
        Me.S_A.BackColor = System.Drawing.SystemColors.ControlLight
        Me.S_A.Dock = System.Windows.Forms.DockStyle.Fill
        Me.S_A.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.S_A.Location = New System.Drawing.Point(168, 3)
        Me.S_A.Margin = New System.Windows.Forms.Padding(3)
        Me.S_A.Name = "S_A"
        Me.S_A.Size = New System.Drawing.Size(97, 54)
        Me.S_A.TabIndex = 1
        Me.S_A.Text = "S_A" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Keine" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Folgen"
        Me.S_A.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'S_B
        '
        Me.S_B.AutoSize = True
        Me.S_B.BackColor = System.Drawing.SystemColors.ControlLight
        Me.S_B.Dock = System.Windows.Forms.DockStyle.Fill
        Me.S_B.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.S_B.Location = New System.Drawing.Point(271, 3)
        Me.S_B.Margin = New System.Windows.Forms.Padding(3)
        Me.S_B.Name = "S_B"
        Me.S_B.Size = New System.Drawing.Size(97, 54)
        Me.S_B.TabIndex = 2
        Me.S_B.Text = "S_B" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.S_B.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'S_C
        '
        Me.S_C.AutoSize = True
        Me.S_C.BackColor = System.Drawing.SystemColors.ControlLight
        Me.S_C.Dock = System.Windows.Forms.DockStyle.Fill
        Me.S_C.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.S_C.Location = New System.Drawing.Point(374, 3)
        Me.S_C.Margin = New System.Windows.Forms.Padding(3)
        Me.S_C.Name = "S_C"
        Me.S_C.Size = New System.Drawing.Size(97, 54)
        Me.S_C.TabIndex = 3
        Me.S_C.Text = "S_C" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.S_C.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'S_D
        '
        Me.S_D.AutoSize = True
        Me.S_D.BackColor = System.Drawing.SystemColors.ControlLight
        Me.S_D.Dock = System.Windows.Forms.DockStyle.Fill
        Me.S_D.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.S_D.Location = New System.Drawing.Point(477, 3)
        Me.S_D.Margin = New System.Windows.Forms.Padding(3)
        Me.S_D.Name = "S_D"
        Me.S_D.Size = New System.Drawing.Size(97, 54)
        Me.S_D.TabIndex = 4
        Me.S_D.Text = "S_D"
        Me.S_D.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'S_E
        '
        Me.S_E.AutoSize = True
        Me.S_E.BackColor = System.Drawing.SystemColors.ControlLight
        Me.S_E.Dock = System.Windows.Forms.DockStyle.Fill
        Me.S_E.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.S_E.Location = New System.Drawing.Point(580, 3)
        Me.S_E.Margin = New System.Windows.Forms.Padding(3)
        Me.S_E.Name = "S_E"
        Me.S_E.Size = New System.Drawing.Size(97, 54)
        Me.S_E.TabIndex = 5
        Me.S_E.Text = "S_E" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tödliche" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Verletzung"
        Me.S_E.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'E5
        '
        Me.E5.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(37, Byte), Integer))
        Me.E5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.E5.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.E5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.E5.ForeColor = System.Drawing.Color.White
        Me.E5.Location = New System.Drawing.Point(579, 182)
        Me.E5.Margin = New System.Windows.Forms.Padding(2)
        Me.E5.Name = "E5"
        Me.E5.Size = New System.Drawing.Size(99, 26)
        Me.E5.TabIndex = 35
        Me.E5.Text = "E5 hoch"
        Me.E5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.E5.UseVisualStyleBackColor = False
        '
        'E4
        '
        Me.E4.BackColor = System.Drawing.Color.LightBlue
        Me.E4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.E4.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.E4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.E4.ForeColor = System.Drawing.Color.Black
        Me.E4.Location = New System.Drawing.Point(579, 152)
        Me.E4.Margin = New System.Windows.Forms.Padding(2)
        Me.E4.Name = "E4"
        Me.E4.Size = New System.Drawing.Size(99, 26)
        Me.E4.TabIndex = 30
        Me.E4.Text = "E4"
        Me.E4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.E4.UseVisualStyleBackColor = False
        '
        'E3
        '
        Me.E3.BackColor = System.Drawing.Color.LightBlue
        Me.E3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.E3.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.E3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.E3.ForeColor = System.Drawing.Color.Black
        Me.E3.Location = New System.Drawing.Point(579, 122)
        Me.E3.Margin = New System.Windows.Forms.Padding(2)
        Me.E3.Name = "E3"
        Me.E3.Size = New System.Drawing.Size(99, 26)
        Me.E3.TabIndex = 25
        Me.E3.Text = "E3"
        Me.E3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.E3.UseVisualStyleBackColor = False
        '
        'E2
        '
        Me.E2.BackColor = System.Drawing.Color.LightBlue
        Me.E2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.E2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.E2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.E2.ForeColor = System.Drawing.Color.Black
        Me.E2.Location = New System.Drawing.Point(579, 92)
        Me.E2.Margin = New System.Windows.Forms.Padding(2)
        Me.E2.Name = "E2"
        Me.E2.Size = New System.Drawing.Size(99, 26)
        Me.E2.TabIndex = 20
        Me.E2.Text = "E2"
        Me.E2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.E2.UseVisualStyleBackColor = False
        '
        'E1
        '
        Me.E1.BackColor = System.Drawing.Color.LightBlue
        Me.E1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.E1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.E1.ForeColor = System.Drawing.Color.Black
        Me.E1.Location = New System.Drawing.Point(579, 62)
        Me.E1.Margin = New System.Windows.Forms.Padding(2)
        Me.E1.Name = "E1"
        Me.E1.Size = New System.Drawing.Size(99, 26)
        Me.E1.TabIndex = 15
        Me.E1.Text = "E1"
        Me.E1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.E1.UseVisualStyleBackColor = False
        '
        'D5
        '
        Me.D5.BackColor = System.Drawing.Color.LightBlue
        Me.D5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D5.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.D5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.D5.ForeColor = System.Drawing.Color.Black
        Me.D5.Location = New System.Drawing.Point(476, 182)
        Me.D5.Margin = New System.Windows.Forms.Padding(2)
        Me.D5.Name = "D5"
        Me.D5.Size = New System.Drawing.Size(99, 26)
        Me.D5.TabIndex = 34
        Me.D5.Text = "D5"
        Me.D5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.D5.UseVisualStyleBackColor = False
        '
        'D4
        '
        Me.D4.BackColor = System.Drawing.Color.LightBlue
        Me.D4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D4.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.D4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.D4.ForeColor = System.Drawing.Color.Black
        Me.D4.Location = New System.Drawing.Point(476, 152)
        Me.D4.Margin = New System.Windows.Forms.Padding(2)
        Me.D4.Name = "D4"
        Me.D4.Size = New System.Drawing.Size(99, 26)
        Me.D4.TabIndex = 29
        Me.D4.Text = "D4"
        Me.D4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.D4.UseVisualStyleBackColor = False
        '
        'D3
        '
        Me.D3.BackColor = System.Drawing.Color.LightBlue
        Me.D3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D3.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.D3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.D3.ForeColor = System.Drawing.Color.Black
        Me.D3.Location = New System.Drawing.Point(476, 122)
        Me.D3.Margin = New System.Windows.Forms.Padding(2)
        Me.D3.Name = "D3"
        Me.D3.Size = New System.Drawing.Size(99, 26)
        Me.D3.TabIndex = 24
        Me.D3.Text = "D3"
        Me.D3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.D3.UseVisualStyleBackColor = False
        '
        'D2
        '
        Me.D2.BackColor = System.Drawing.Color.LightBlue
        Me.D2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.D2.ForeColor = System.Drawing.Color.Black
        Me.D2.Location = New System.Drawing.Point(476, 92)
        Me.D2.Margin = New System.Windows.Forms.Padding(2)
        Me.D2.Name = "D2"
        Me.D2.Size = New System.Drawing.Size(99, 26)
        Me.D2.TabIndex = 19
        Me.D2.Text = "D2"
        Me.D2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.D2.UseVisualStyleBackColor = False
        '
        'D1
        '
        Me.D1.BackColor = System.Drawing.Color.LightBlue
        Me.D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.D1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.D1.ForeColor = System.Drawing.Color.Black
        Me.D1.Location = New System.Drawing.Point(476, 62)
        Me.D1.Margin = New System.Windows.Forms.Padding(2)
        Me.D1.Name = "D1"
        Me.D1.Size = New System.Drawing.Size(99, 26)
        Me.D1.TabIndex = 14
        Me.D1.Text = "D1"
        Me.D1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.D1.UseVisualStyleBackColor = False
        '
        'C5
        '
        Me.C5.BackColor = System.Drawing.Color.LightBlue
        Me.C5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C5.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.C5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.C5.ForeColor = System.Drawing.Color.Black
        Me.C5.Location = New System.Drawing.Point(373, 182)
        Me.C5.Margin = New System.Windows.Forms.Padding(2)
        Me.C5.Name = "C5"
        Me.C5.Size = New System.Drawing.Size(99, 26)
        Me.C5.TabIndex = 33
        Me.C5.Text = "C5"
        Me.C5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.C5.UseVisualStyleBackColor = False
        '
        'C4
        '
        Me.C4.BackColor = System.Drawing.Color.LightBlue
        Me.C4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C4.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.C4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.C4.ForeColor = System.Drawing.Color.Black
        Me.C4.Location = New System.Drawing.Point(373, 152)
        Me.C4.Margin = New System.Windows.Forms.Padding(2)
        Me.C4.Name = "C4"
        Me.C4.Size = New System.Drawing.Size(99, 26)
        Me.C4.TabIndex = 28
        Me.C4.Text = "C4"
        Me.C4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.C4.UseVisualStyleBackColor = False
        '
        'C3
        '
        Me.C3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.C3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.C3.ForeColor = System.Drawing.Color.Black
        Me.C3.Location = New System.Drawing.Point(373, 122)
        Me.C3.Margin = New System.Windows.Forms.Padding(2)
        Me.C3.Name = "C3"
        Me.C3.Size = New System.Drawing.Size(99, 26)
        Me.C3.TabIndex = 23
        Me.C3.Text = "C3 mittel"
        Me.C3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.C3.UseVisualStyleBackColor = False
        '
        'C2
        '
        Me.C2.BackColor = System.Drawing.Color.LightBlue
        Me.C2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.C2.ForeColor = System.Drawing.Color.Black
        Me.C2.Location = New System.Drawing.Point(373, 92)
        Me.C2.Margin = New System.Windows.Forms.Padding(2)
        Me.C2.Name = "C2"
        Me.C2.Size = New System.Drawing.Size(99, 26)
        Me.C2.TabIndex = 18
        Me.C2.Text = "C2"
        Me.C2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.C2.UseVisualStyleBackColor = False
        '
        'C1
        '
        Me.C1.BackColor = System.Drawing.Color.LightBlue
        Me.C1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.C1.ForeColor = System.Drawing.Color.Black
        Me.C1.Location = New System.Drawing.Point(373, 62)
        Me.C1.Margin = New System.Windows.Forms.Padding(2)
        Me.C1.Name = "C1"
        Me.C1.Size = New System.Drawing.Size(99, 26)
        Me.C1.TabIndex = 13
        Me.C1.Text = "C1"
        Me.C1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.C1.UseVisualStyleBackColor = False
        '
        'B5
        '
        Me.B5.BackColor = System.Drawing.Color.LightBlue
        Me.B5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B5.ForeColor = System.Drawing.Color.Black
        Me.B5.Location = New System.Drawing.Point(270, 182)
        Me.B5.Margin = New System.Windows.Forms.Padding(2)
        Me.B5.Name = "B5"
        Me.B5.Size = New System.Drawing.Size(99, 26)
        Me.B5.TabIndex = 32
        Me.B5.Text = "B5"
        Me.B5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B5.UseVisualStyleBackColor = False
        '
        'B4
        '
        Me.B4.BackColor = System.Drawing.Color.LightBlue
        Me.B4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B4.ForeColor = System.Drawing.Color.Black
        Me.B4.Location = New System.Drawing.Point(270, 152)
        Me.B4.Margin = New System.Windows.Forms.Padding(2)
        Me.B4.Name = "B4"
        Me.B4.Size = New System.Drawing.Size(99, 26)
        Me.B4.TabIndex = 27
        Me.B4.Text = "B4"
        Me.B4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B4.UseVisualStyleBackColor = False
        '
        'B3
        '
        Me.B3.BackColor = System.Drawing.Color.LightBlue
        Me.B3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B3.ForeColor = System.Drawing.Color.Black
        Me.B3.Location = New System.Drawing.Point(270, 122)
        Me.B3.Margin = New System.Windows.Forms.Padding(2)
        Me.B3.Name = "B3"
        Me.B3.Size = New System.Drawing.Size(99, 26)
        Me.B3.TabIndex = 22
        Me.B3.Text = "B3"
        Me.B3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B3.UseVisualStyleBackColor = False
        '
        'B2
        '
        Me.B2.BackColor = System.Drawing.Color.LightBlue
        Me.B2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B2.ForeColor = System.Drawing.Color.Black
        Me.B2.Location = New System.Drawing.Point(270, 92)
        Me.B2.Margin = New System.Windows.Forms.Padding(2)
        Me.B2.Name = "B2"
        Me.B2.Size = New System.Drawing.Size(99, 26)
        Me.B2.TabIndex = 17
        Me.B2.Text = "B2"
        Me.B2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B2.UseVisualStyleBackColor = False
        '
        'B1
        '
        Me.B1.BackColor = System.Drawing.Color.LightBlue
        Me.B1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B1.ForeColor = System.Drawing.Color.Black
        Me.B1.Location = New System.Drawing.Point(270, 62)
        Me.B1.Margin = New System.Windows.Forms.Padding(2)
        Me.B1.Name = "B1"
        Me.B1.Size = New System.Drawing.Size(99, 26)
        Me.B1.TabIndex = 12
        Me.B1.Text = "B1"
        Me.B1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B1.UseVisualStyleBackColor = False
        '
        'A5
        '
        Me.A5.BackColor = System.Drawing.Color.LightBlue
        Me.A5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.A5.ForeColor = System.Drawing.Color.Black
        Me.A5.Location = New System.Drawing.Point(167, 182)
        Me.A5.Margin = New System.Windows.Forms.Padding(2)
        Me.A5.Name = "A5"
        Me.A5.Size = New System.Drawing.Size(99, 26)
        Me.A5.TabIndex = 31
        Me.A5.Text = "A5"
        Me.A5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.A5.UseVisualStyleBackColor = False
        '
        'A4
        '
        Me.A4.BackColor = System.Drawing.Color.LightBlue
        Me.A4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.A4.ForeColor = System.Drawing.Color.Black
        Me.A4.Location = New System.Drawing.Point(167, 152)
        Me.A4.Margin = New System.Windows.Forms.Padding(2)
        Me.A4.Name = "A4"
        Me.A4.Size = New System.Drawing.Size(99, 26)
        Me.A4.TabIndex = 26
        Me.A4.Text = "A4"
        Me.A4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.A4.UseVisualStyleBackColor = False
        '
        'A3
        '
        Me.A3.BackColor = System.Drawing.Color.LightBlue
        Me.A3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.A3.ForeColor = System.Drawing.Color.Black
        Me.A3.Location = New System.Drawing.Point(167, 122)
        Me.A3.Margin = New System.Windows.Forms.Padding(2)
        Me.A3.Name = "A3"
        Me.A3.Size = New System.Drawing.Size(99, 26)
        Me.A3.TabIndex = 21
        Me.A3.Text = "A3"
        Me.A3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.A3.UseVisualStyleBackColor = False
        '
        'A2
        '
        Me.A2.BackColor = System.Drawing.Color.LightBlue
        Me.A2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.A2.ForeColor = System.Drawing.Color.Black
        Me.A2.Location = New System.Drawing.Point(167, 92)
        Me.A2.Margin = New System.Windows.Forms.Padding(2)
        Me.A2.Name = "A2"
        Me.A2.Size = New System.Drawing.Size(99, 26)
        Me.A2.TabIndex = 16
        Me.A2.Text = "A2"
        Me.A2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.A2.UseVisualStyleBackColor = False
        '
        'A1
        '
        Me.A1.BackColor = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.A1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.A1.ForeColor = System.Drawing.Color.Black
        Me.A1.Location = New System.Drawing.Point(167, 62)
        Me.A1.Margin = New System.Windows.Forms.Padding(2)
        Me.A1.Name = "A1"
        Me.A1.Size = New System.Drawing.Size(99, 26)
        Me.A1.TabIndex = 11
        Me.A1.Text = "A1 gering"
        Me.A1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.A1.UseVisualStyleBackColor = False
        '
        'PnlRisikomasszahl
        '
        Me.PnlRisikomasszahl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PnlRisikomasszahl.Controls.Add(Me.LblKoordinate)
        Me.PnlRisikomasszahl.Controls.Add(Me.Label2)
        Me.PnlRisikomasszahl.Controls.Add(Me.LblRisikomasszahl)
        Me.PnlRisikomasszahl.Controls.Add(Me.Label1)
        Me.PnlRisikomasszahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlRisikomasszahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlRisikomasszahl.Location = New System.Drawing.Point(3, 3)
        Me.PnlRisikomasszahl.MausradGesperrt = False
        Me.PnlRisikomasszahl.Name = "PnlRisikomasszahl"
        Me.PnlRisikomasszahl.Padding = New System.Windows.Forms.Padding(2, 6, 2, 2)
        Me.PnlRisikomasszahl.Size = New System.Drawing.Size(159, 54)
        Me.PnlRisikomasszahl.TabIndex = 0
        '
        'LblKoordinate
        '
        Me.LblKoordinate.AutoSize = True
        Me.LblKoordinate.Location = New System.Drawing.Point(122, 22)
        Me.LblKoordinate.Name = "LblKoordinate"
        Me.LblKoordinate.Size = New System.Drawing.Size(16, 16)
        Me.LblKoordinate.TabIndex = 3
        Me.LblKoordinate.Text = "#"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Koordinate:"
        '
        'LblRisikomasszahl
        '
        Me.LblRisikomasszahl.AutoSize = True
        Me.LblRisikomasszahl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblRisikomasszahl.Location = New System.Drawing.Point(122, 6)
        Me.LblRisikomasszahl.Name = "LblRisikomasszahl"
        Me.LblRisikomasszahl.Size = New System.Drawing.Size(16, 16)
        Me.LblRisikomasszahl.TabIndex = 1
        Me.LblRisikomasszahl.Text = "#"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(5, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Risikomaßzahl:"
        '
        'BeurteilungszeileRisikoFestlegenMatrix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.PnlRisikoMatrix)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BeurteilungszeileRisikoFestlegenMatrix"
        Me.Size = New System.Drawing.Size(680, 210)
        Me.PnlRisikoMatrix.ResumeLayout(False)
        Me.PnlRisikoMatrix.PerformLayout()
        Me.PnlRisikomasszahl.ResumeLayout(False)
        Me.PnlRisikomasszahl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlRisikoMatrix As AllevanTableLayoutPanel
    Friend WithEvents W_1 As Label
    Friend WithEvents W_2 As Label
    Friend WithEvents W_3 As Label
    Friend WithEvents W_4 As Label
    Friend WithEvents W_5 As Label
    Friend WithEvents S_A As Label
    Friend WithEvents S_B As Label
    Friend WithEvents S_C As Label
    Friend WithEvents S_D As Label
    Friend WithEvents S_E As Label
    Friend WithEvents A1 As Button
    Friend WithEvents B2 As Button
    Friend WithEvents B1 As Button
    Friend WithEvents A5 As Button
    Friend WithEvents A4 As Button
    Friend WithEvents A3 As Button
    Friend WithEvents A2 As Button
    Friend WithEvents C1 As Button
    Friend WithEvents B3 As Button
    Friend WithEvents E5 As Button
    Friend WithEvents E4 As Button
    Friend WithEvents E3 As Button
    Friend WithEvents E2 As Button
    Friend WithEvents E1 As Button
    Friend WithEvents D5 As Button
    Friend WithEvents D4 As Button
    Friend WithEvents D3 As Button
    Friend WithEvents D2 As Button
    Friend WithEvents D1 As Button
    Friend WithEvents C5 As Button
    Friend WithEvents C4 As Button
    Friend WithEvents C3 As Button
    Friend WithEvents C2 As Button
    Friend WithEvents B5 As Button
    Friend WithEvents B4 As Button
    Friend WithEvents PnlRisikomasszahl As AllevanPanel
    Friend WithEvents LblRisikomasszahl As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LblKoordinate As Label
    Friend WithEvents Label2 As Label
End Class
