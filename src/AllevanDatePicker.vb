''' <summary>
''' ALLEVAN DatePicker 
''' </summary>
Public Class AllevanDatePicker

    ''' <summary> Tritt auf, wenn SelectedDate verändert wurde. </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Event SelectedDateChanged(sender As Object, e As EventArgs)

    ''' <summary> Wenn DateTimePicker ein aktuelles Datum enthält -> True. Andernfalls False. </summary>
    Private Property DateIsEmpty As Boolean
        Get
            Return _DateIsEmpty
        End Get
        Set(value As Boolean)
            _DateIsEmpty = value
            ' Raised on every assignment, even when the value is unchanged, so each toggle or
            ' SelectedDate set notifies listeners.
            RaiseEvent SelectedDateChanged(Me, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Starts True, so a new control reports no date until one is chosen or assigned.
    ''' </summary>
    Private _DateIsEmpty As Boolean = True

    ''' <summary> gibt das ausgewählte Datum zurück oder legt es fest. 
    ''' Bei Übergabe von Nothing wird DateIsEmpty auf True gesetzt, 
    ''' andernfalls auf False. </summary>
    Public Property SelectedDate As Date?
        Get
            If DateIsEmpty Then Return Nothing
            ' Only the date part is returned; a picker value with a time of 14:30 yields that day
            ' at 00:00.
            Return dtpSelectedDate.Value.Date
        End Get
        Set(value As Date?)
            ' Assigning the picker value can raise ValueChanged, and setting DateIsEmpty raises
            ' SelectedDateChanged again, so one assignment may notify twice.
            If value.HasValue = False Then
                dtpSelectedDate.Value = Today
                DateIsEmpty = True
            Else
                dtpSelectedDate.Value = value
                DateIsEmpty = False
            End If
            ' Brings the button caption and the picker's enabled state in line with the new empty
            ' flag.
            EnableDatetimePicker()
        End Set
    End Property

    <DebuggerStepThrough>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' A change of colour scheme shows up on the next repaint.
        If m.Msg = WM_PAINT Then
            Me.BackColor = AngewendetesFarbschema.Mengentexte.Hintergrund
            Me.ForeColor = AngewendetesFarbschema.Mengentexte.Vordergrund
        End If
        MyBase.WndProc(m)
    End Sub

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        NLogger.Log.Trace("")

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If DesignMode = False Then
            FormatSelectedDate()
        End If
        AddHandlers()
    End Sub

    Private Sub AllevanDatePicker_Load(sender As Object, e As EventArgs) Handles Me.Load
        EnableDatetimePicker()
    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        ' A click on the control's own surface toggles just like a click on the button.
        AddHandler MouseClick, AddressOf btnSelect_MouseClick
        AddHandler btnSelect.MouseClick, AddressOf btnSelect_MouseClick
        AddHandler btnSelect.KeyUp, AddressOf btnSelect_KeyUp
        AddHandler dtpSelectedDate.ValueChanged, AddressOf dtpSelectedDate_ValueChanged
    End Sub

    Private Sub FormatSelectedDate()
        NLogger.Log.Trace("")
        ' Shows a two-digit day and month and a four-digit year, separated by dots.
        dtpSelectedDate.Format = DateTimePickerFormat.Custom
        dtpSelectedDate.CustomFormat = "dd.MM.yyyy"
    End Sub

    Private Sub EnableDatetimePicker()
        NLogger.Log.Trace("")
        ' The caption names the action the button performs next: choosing a date while empty,
        ' clearing it while set.
        If DateIsEmpty Then
            btnSelect.Text = "Auswählen"
            dtpSelectedDate.Enabled = False
        Else
            btnSelect.Text = "Leeren"
            dtpSelectedDate.Enabled = True
        End If
    End Sub

    Private Sub SwitchDatetimePicker()
        NLogger.Log.Trace("")
        If DateIsEmpty Then
            ' Going from empty to set keeps whatever value the picker already holds, and no
            ' confirmation is asked.
            DateIsEmpty = False
        Else
            Dim aw As String = AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie das Datum leeren wollen?",
                                                       New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Datum leeren?")
            ' Only the exact answer "Ja" clears the date; any other result leaves it untouched.
            If aw = "Ja" Then
                ' The value changes before DateIsEmpty, so ValueChanged listeners that read
                ' SelectedDate still see a date; the DateIsEmpty assignment then notifies again in
                ' the cleared state.
                dtpSelectedDate.Value = Now
                dtpSelectedDate.Enabled = False
                DateIsEmpty = True
            End If
        End If
    End Sub

    Private Sub btnSelect_MouseClick(sender As Object, e As MouseEventArgs)
        SwitchDatetimePicker()
        EnableDatetimePicker()
    End Sub

    Private Sub btnSelect_KeyUp(sender As Object, e As KeyEventArgs)
        ' Only the Return key toggles; other keys released on the button are ignored.
        If e.KeyValue = Keys.Return Then
            SwitchDatetimePicker()
            EnableDatetimePicker()
        End If
    End Sub

    Private Sub dtpSelectedDate_ValueChanged(sender As Object, e As EventArgs)
        ' Passes Nothing as EventArgs, so handlers must not rely on e.
        RaiseEvent SelectedDateChanged(Me, Nothing)
    End Sub
End Class
