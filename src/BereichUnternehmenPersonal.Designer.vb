<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BereichUnternehmenPersonal
    Inherits Basiselement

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BereichUnternehmenPersonal))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PnlBasis = New GefBU_ALLEVAN.AllevanPanel(Me.components)
        Me.LblErlauterung = New System.Windows.Forms.Label()
        Me.LblPersonallisteLeer = New System.Windows.Forms.Label()
        Me.LblPersonalInfo = New System.Windows.Forms.Label()
        Me.BtnCancel = New GefBU_ALLEVAN.AllevanButton()
        Me.BtnOK = New GefBU_ALLEVAN.AllevanButton()
        Me.DgvPersonalListe = New GefBU_ALLEVAN.AllevanDataGridView()
        Me.ColId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColAnrede = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColTitel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFunktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColErsteller = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColVerantwortlicher = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColWirksamkeit = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColDelete = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.PnlBasis.SuspendLayout()
        CType(Me.DgvPersonalListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlBasis
        '
        Me.PnlBasis.AutoScroll = True
        Me.PnlBasis.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PnlBasis.Controls.Add(Me.LblErlauterung)
        Me.PnlBasis.Controls.Add(Me.LblPersonallisteLeer)
        Me.PnlBasis.Controls.Add(Me.LblPersonalInfo)
        Me.PnlBasis.Controls.Add(Me.BtnCancel)
        Me.PnlBasis.Controls.Add(Me.BtnOK)
        Me.PnlBasis.Controls.Add(Me.DgvPersonalListe)
        Me.PnlBasis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBasis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlBasis.Location = New System.Drawing.Point(0, 0)
        Me.PnlBasis.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.PnlBasis.MausradGesperrt = False
        Me.PnlBasis.Name = "PnlBasis"
        Me.PnlBasis.Size = New System.Drawing.Size(1100, 278)
        Me.PnlBasis.TabIndex = 8
        '
        'LblErlauterung
        '
        Me.LblErlauterung.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblErlauterung.AutoSize = True
        Me.LblErlauterung.Location = New System.Drawing.Point(10, 211)
        Me.LblErlauterung.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.LblErlauterung.Name = "LblErlauterung"
        Me.LblErlauterung.Size = New System.Drawing.Size(676, 64)
        Me.LblErlauterung.TabIndex = 94
        Me.LblErlauterung.Text = resources.GetString("LblErlauterung.Text")
        Me.LblErlauterung.Visible = False
        '
        'LblPersonallisteLeer
        '
        Me.LblPersonallisteLeer.AutoSize = True
        Me.LblPersonallisteLeer.BackColor = System.Drawing.SystemColors.Window
        Me.LblPersonallisteLeer.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic)
        Me.LblPersonallisteLeer.Location = New System.Drawing.Point(258, 94)
        Me.LblPersonallisteLeer.Name = "LblPersonallisteLeer"
        Me.LblPersonallisteLeer.Size = New System.Drawing.Size(387, 16)
        Me.LblPersonallisteLeer.TabIndex = 21
        Me.LblPersonallisteLeer.Text = "Es ist noch kein Personal für dieses Unternehmen angelegt."
        '
        'LblPersonalInfo
        '
        Me.LblPersonalInfo.AutoSize = True
        Me.LblPersonalInfo.Location = New System.Drawing.Point(10, 20)
        Me.LblPersonalInfo.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.LblPersonalInfo.Name = "LblPersonalInfo"
        Me.LblPersonalInfo.Size = New System.Drawing.Size(572, 16)
        Me.LblPersonalInfo.TabIndex = 10
        Me.LblPersonalInfo.Text = "Tragen Sie Personen, die mit der Gefährdungsbeurteilung befasst sind, in die Tab" &
    "elle ein."
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.Location = New System.Drawing.Point(757, 215)
        Me.BtnCancel.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 27)
        Me.BtnCancel.TabIndex = 93
        Me.BtnCancel.Text = "Abbrechen"
        Me.BtnCancel.UseVisualStyleBackColor = True
        Me.BtnCancel.Visible = False
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOK.Location = New System.Drawing.Point(890, 215)
        Me.BtnOK.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(200, 27)
        Me.BtnOK.TabIndex = 92
        Me.BtnOK.Text = "Speichern / Aktualisieren"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'DgvPersonalListe
        '
        Me.DgvPersonalListe.AllowMultiRowDrag = False
        Me.DgvPersonalListe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DgvPersonalListe.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DgvPersonalListe.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvPersonalListe.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColId, Me.ColStatus, Me.ColAnrede, Me.ColTitel, Me.ColVorname, Me.ColNachname, Me.ColFunktion, Me.ColErsteller, Me.ColVerantwortlicher, Me.ColWirksamkeit, Me.ColDelete})
        Me.DgvPersonalListe.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DgvPersonalListe.EnableHeadersVisualStyles = False
        Me.DgvPersonalListe.Location = New System.Drawing.Point(13, 39)
        Me.DgvPersonalListe.MinimumSize = New System.Drawing.Size(1077, 160)
        Me.DgvPersonalListe.MultiSelect = False
        Me.DgvPersonalListe.Name = "DgvPersonalListe"
        Me.DgvPersonalListe.RowHeadersVisible = False
        Me.DgvPersonalListe.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DgvPersonalListe.Size = New System.Drawing.Size(1077, 160)
        Me.DgvPersonalListe.TabIndex = 20
        '
        'ColId
        '
        Me.ColId.HeaderText = "Id"
        Me.ColId.Name = "ColId"
        Me.ColId.Visible = False
        '
        'ColStatus
        '
        Me.ColStatus.HeaderText = "Status"
        Me.ColStatus.Name = "ColStatus"
        Me.ColStatus.Visible = False
        '
        'ColAnrede
        '
        Me.ColAnrede.HeaderText = "Anrede"
        Me.ColAnrede.MinimumWidth = 100
        Me.ColAnrede.Name = "ColAnrede"
        Me.ColAnrede.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColAnrede.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ColTitel
        '
        Me.ColTitel.HeaderText = "Titel"
        Me.ColTitel.MinimumWidth = 100
        Me.ColTitel.Name = "ColTitel"
        '
        'ColVorname
        '
        Me.ColVorname.HeaderText = "Vorname"
        Me.ColVorname.MinimumWidth = 195
        Me.ColVorname.Name = "ColVorname"
        Me.ColVorname.Width = 195
        '
        'ColNachname
        '
        Me.ColNachname.HeaderText = "Nachname*"
        Me.ColNachname.MinimumWidth = 245
        Me.ColNachname.Name = "ColNachname"
        Me.ColNachname.Width = 245
        '
        'ColFunktion
        '
        Me.ColFunktion.HeaderText = "Funktion"
        Me.ColFunktion.MinimumWidth = 250
        Me.ColFunktion.Name = "ColFunktion"
        Me.ColFunktion.Width = 250
        '
        'ColErsteller
        '
        Me.ColErsteller.HeaderText = "E¹"
        Me.ColErsteller.MinimumWidth = 28
        Me.ColErsteller.Name = "ColErsteller"
        Me.ColErsteller.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColErsteller.ToolTipText = "Erstellt Beurteilungen"
        Me.ColErsteller.Width = 28
        '
        'ColVerantwortlicher
        '
        Me.ColVerantwortlicher.HeaderText = "S²"
        Me.ColVerantwortlicher.MinimumWidth = 28
        Me.ColVerantwortlicher.Name = "ColVerantwortlicher"
        Me.ColVerantwortlicher.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColVerantwortlicher.ToolTipText = "Setzt Schutzmaßnahmen um"
        Me.ColVerantwortlicher.Width = 28
        '
        'ColWirksamkeit
        '
        Me.ColWirksamkeit.HeaderText = "W³"
        Me.ColWirksamkeit.MinimumWidth = 28
        Me.ColWirksamkeit.Name = "ColWirksamkeit"
        Me.ColWirksamkeit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColWirksamkeit.ToolTipText = "Kontrolliert die Wirksamkeit von Schutzmaßnahmen"
        Me.ColWirksamkeit.Width = 28
        '
        'ColDelete
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.ColDelete.DefaultCellStyle = DataGridViewCellStyle2
        Me.ColDelete.HeaderText = ""
        Me.ColDelete.Name = "ColDelete"
        Me.ColDelete.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColDelete.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColDelete.Text = "Löschen"
        Me.ColDelete.UseColumnTextForButtonValue = True
        '
        'BereichUnternehmenPersonal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.Controls.Add(Me.PnlBasis)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "BereichUnternehmenPersonal"
        Me.Size = New System.Drawing.Size(1100, 278)
        Me.PnlBasis.ResumeLayout(False)
        Me.PnlBasis.PerformLayout()
        CType(Me.DgvPersonalListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

End Sub

    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents LblPersonalInfo As Label
    Friend WithEvents LblPersonallisteLeer As Label
    Friend WithEvents BtnCancel As GefBU_ALLEVAN.AllevanButton
    Friend WithEvents BtnOK As GefBU_ALLEVAN.AllevanButton
    Friend WithEvents DgvPersonalListe As GefBU_ALLEVAN.AllevanDataGridView
    Friend WithEvents LblErlauterung As Label
    Friend DataGridViewCellStyle1 As DataGridViewCellStyle
    Friend WithEvents ColId As DataGridViewTextBoxColumn
    Friend WithEvents ColStatus As DataGridViewTextBoxColumn
    Friend WithEvents ColAnrede As DataGridViewComboBoxColumn
    Friend WithEvents ColTitel As DataGridViewTextBoxColumn
    Friend WithEvents ColVorname As DataGridViewTextBoxColumn
    Friend WithEvents ColNachname As DataGridViewTextBoxColumn
    Friend WithEvents ColFunktion As DataGridViewTextBoxColumn
    Friend WithEvents ColErsteller As DataGridViewCheckBoxColumn
    Friend WithEvents ColVerantwortlicher As DataGridViewCheckBoxColumn
    Friend WithEvents ColWirksamkeit As DataGridViewCheckBoxColumn
    Friend WithEvents ColDelete As DataGridViewButtonColumn
End Class
