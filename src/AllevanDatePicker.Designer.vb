<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AllevanDatePicker
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dtpSelectedDate = New System.Windows.Forms.DateTimePicker()
        Me.btnSelect = New GefBU_ALLEVAN.AllevanButton
        Me.SuspendLayout()
        '
        'dtpSelectedDate
        '
        Me.dtpSelectedDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpSelectedDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpSelectedDate.CustomFormat = "dd.MM.yyyy"
        Me.dtpSelectedDate.Enabled = False
        Me.dtpSelectedDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSelectedDate.Location = New System.Drawing.Point(0, 1)
        Me.dtpSelectedDate.Margin = New System.Windows.Forms.Padding(0)
        Me.dtpSelectedDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpSelectedDate.Name = "dtpSelectedDate"
        Me.dtpSelectedDate.Size = New System.Drawing.Size(155, 23)
        Me.dtpSelectedDate.TabIndex = 0
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.Location = New System.Drawing.Point(160, 0)
        Me.btnSelect.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(90, 25)
        Me.btnSelect.TabIndex = 1
        Me.btnSelect.Text = "Auswählen"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'AllevanDatePicker
        '
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.dtpSelectedDate)
        Me.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "AllevanDatePicker"
        Me.Size = New System.Drawing.Size(250, 25)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dtpSelectedDate As DateTimePicker
    Friend WithEvents btnSelect As AllevanButton
End Class
