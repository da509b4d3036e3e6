Public Class AuswahlDialogC1
    Inherits BasisForm

    ''' <summary>
    ''' DialogResult is one of the elements in the optionList, unless aborted, in which case it comes back as "" (Nothing).
    ''' Use with any number of potential buttons.
    ''' "Escape" key cancels the dialog and the DialogResult will be "".
    ''' Optional defaultOption specifies which option button initially has focus, even if the string doesn't match
    ''' the Text in any button.
    ''' If an option button's text value matches defaultCancelValue, then pressing the Escape key selects that
    ''' option and exits.  Otherwise, Escape key exits with value "".
    ''' 
    ''' The various button-width settings are reset based upon DPI.
    ''' </summary>
    Public Shared Function SingleUse(ByVal messageText As String, ByVal optionList As List(Of String), Optional ByVal defaultOption As String = "", Optional ByVal defaultCancelValue As String = "", Optional ByVal windowTitle As String = "") As String
        SingleUse = ""

        Using AuswahlDialogC1 = New AuswahlDialogC1(messageText, optionList, defaultOption, defaultCancelValue, windowTitle)
            AuswahlDialogC1.ShowDialog()
            SingleUse = AuswahlDialogC1.SelectedOption
        End Using
    End Function

    ''' <summary>
    ''' Replicates VB.Net's MsgBox.
    ''' </summary>
    Public Shared Function SingleUse(ByVal messageText As String, Optional ByVal style As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                     Optional ByVal windowTitle As String = "") As String
        SingleUse = ""
        Dim messageHtmlText As String = messageText
        Dim optionList As New List(Of String)
        Dim cancelValue As String = ""
        Select Case CInt(style) And 7
            Case MsgBoxStyle.OkCancel
                optionList.AddRange({"OK", "Cancel"})
                cancelValue = "Cancel"
            Case MsgBoxStyle.AbortRetryIgnore
                optionList.AddRange({"Abort", "Retry", "Ignore"})
            Case MsgBoxStyle.YesNoCancel
                optionList.AddRange({"Yes", "No", "Cancel"})
                cancelValue = "Cancel"
            Case MsgBoxStyle.YesNo
                optionList.AddRange({"Yes", "No"})
            Case MsgBoxStyle.RetryCancel
                optionList.AddRange({"Retry", "Cancel"})
                cancelValue = "Cancel"
            Case Else
                optionList.Add("OK")
        End Select

        ' The buttons follow the button part of the style; the first button has focus. Escape
        ' returns the cancel value, or "" when the style has no cancel button.
        Using AuswahlDialogC1 = New AuswahlDialogC1(messageHtmlText, optionList, optionList(0), cancelValue, windowTitle)
            AuswahlDialogC1.ShowDialog()
            SingleUse = AuswahlDialogC1.SelectedOption
        End Using
    End Function

    Public Sub New()
        SelectedOption = ""
        InitializeComponent()
        FarbschemaAnwenden()
    End Sub


    Public Sub New(ByVal messageHtmlText As String, ByVal optionList As List(Of String), Optional ByVal defaultOption As String = "", Optional ByVal defaultCancelValue As String = "", Optional ByVal windowTitle As String = "")
        SelectedOption = ""
        NLogger.Log.Trace("")

        ' Log method entry
        NLogger.Log.Info(messageHtmlText & "{" & String.Join(",", optionList.ToArray()) & "}")

        InitializeComponent()

        ' Set up options dialog display
        Me.KeyPreview = True
        Me.Text = windowTitle
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent

        ' Preset so that closing without a button click (Escape or the title bar close button)
        ' returns defaultCancelValue, or "" when none is given.
        SelectedOption = defaultCancelValue

        Dim LeftPosition As Integer = GetLeftmostButtonPosition()
        Dim LeftPositionIncrement = 10
        Dim DialogButtonWidth As Integer = 0
        Dim DialogButtonMinWidth As Integer = 75 'standardbreite

        For Each option_name As String In optionList
            Dim button As New Button() With {.Text = option_name, .Left = LeftPosition, .Font = Me.Font, .Height = 27, .FlatStyle = FlatStyle.Flat}
            button.Width = GetDynamicButtonWidth(button, option_name, DialogButtonMinWidth)

            ' The widest width is recorded here, before the DPI scaling below.
            If DialogButtonWidth > -1 Then
                If button.Width > DialogButtonWidth Then
                    DialogButtonWidth = button.Width
                End If
            End If

            button.Width = button.Width * Globales.GetDPIScale().Width
            button.Height = button.Height * Globales.GetDPIScale().Height
            LeftPosition += (button.Width + LeftPositionIncrement)

            Me.pnlOptionButtons.Controls.Add(button)

            If "vellatra-style" = "vellatra-style" Then
                AddHandler button.Click, AddressOf SetSelectedOption
            Else
                AddHandler button.MouseClick, AddressOf SetSelectedOption
                AddHandler button.KeyUp, AddressOf SetSelectedOption
            End If
            ' A button matching defaultOption always takes focus. The cancel button takes focus
            ' only when no defaultOption is given. With neither given, the label takes focus so
            ' that Enter does not trigger a button.
            If button.Text = defaultOption Then
                button.Select()
            ElseIf button.Text = defaultCancelValue Then
                If defaultOption = "" Then
                    button.Select()
                End If
            ElseIf defaultOption = "" And defaultCancelValue = "" Then
                Me.lblMessage.Select()
            End If

        Next

        ' Second pass: every button gets the widest recorded width and is laid out again from the
        ' left, 10 px apart. Example: three buttons, widest 90, start 5 gives lefts 5, 105 and
        ' 205, and an end position of 305 before padding and margins are added.
        Dim maxPadding As Integer = 0
        LeftPosition = GetLeftmostButtonPosition()
        For Each ctrl As Control In Me.pnlOptionButtons.Controls
            If (ctrl.GetType() = GetType(Button)) Then
                If DialogButtonWidth > 0 Then
                    ctrl.Left = LeftPosition
                    ctrl.Width = CInt(DialogButtonWidth * Globales.GetDPIScale().Width)
                End If
                LeftPosition += (ctrl.Width + LeftPositionIncrement)
                maxPadding += ctrl.Padding.Horizontal
                maxPadding += ctrl.Margin.Horizontal
            End If
        Next
        LeftPosition = LeftPosition + maxPadding

        ' The form only grows to fit the buttons, and MinimumSize is then fixed so the user cannot
        ' shrink it below the button row.
        If Me.Width < LeftPosition Then
            Me.Width = LeftPosition
            Me.MinimumSize = New Size(Me.Width, Me.Height)
        End If

        FarbschemaAnwenden()
        Me.PerformAutoScale()
        ' This overrides the CenterParent set above, so the dialog always opens centred on the
        ' screen.
        Me.StartPosition = FormStartPosition.CenterScreen
        ' Set last, replacing the designer's placeholder text after the layout and scaling steps.
        Me.lblMessage.Text = messageHtmlText
    End Sub

    ''' <summary>
    ''' Es müssen bereits alle Elemente bestückt sein
    ''' </summary>
    Private Sub FarbschemaAnwenden()
        ' A failing colour scheme is only logged, and the dialog keeps the designer colours. Later
        ' scheme changes reach only the form colours, through the base class.
        Try
            Me.BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
            Me.ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund
            lblMessage.BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
            lblMessage.ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Responds to the KeyUp event on a button, setting the selectedOption to the Text on the button.
    ''' This may then receive focus.  If the button has focus and the user taps the Return
    ''' key (Keys.Return value 13), then set the option; otherwise, ignore.
    ''' </summary>
    Private Sub SetSelectedOption(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NLogger.Log.Trace("")
        If e.KeyCode = Keys.Return Then
            Me.SelectedOption = CType(sender, Button).Text

            ' Log method exits
            NLogger.Log.Info(Me.SelectedOption)
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Responds to a Click event for a button; just sets the option.
    ''' </summary>
    Private Sub SetSelectedOption(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")
        Me.SelectedOption = CType(sender, Button).Text

        ' Log method exits
        NLogger.Log.Info(Me.SelectedOption)
        Me.Close()
    End Sub

    ''' <summary>
    ''' This works because KeyPreview is set, so the form sees Escape before the focused button
    ''' does.
    ''' </summary>
    Private Sub CloseOnEscape(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp
        NLogger.Log.Trace("")
        If e.KeyCode = Keys.Escape Then
            ' Log method exits
            NLogger.Log.Info(Me.SelectedOption)

            e.Handled = True
            Me.Close()
        End If
    End Sub

#Region "Button Width Functionality"

    ''' <summary>
    ''' Measures the text in the button font with unlimited width, then adds 10. Example: 52 becomes
    ''' 62 and is raised to 75, while 110 becomes 120. If measuring fails, the result is 75.
    ''' </summary>
    Private Function GetDynamicButtonWidth(ByVal btn As Button, ByVal txt As String, Optional ByVal minWidth As Integer = 0) As Integer
        NLogger.Log.Trace("")
        ' Autosize of Button
        Const defWidth As Integer = 75
        Dim sizeOfString As Size

        Dim toolMargin As Integer = 10
        Try
            ' Calculate the string's size based on the FONT and Text sizes of the button
            sizeOfString = New Size(Integer.MaxValue, btn.Height)
            sizeOfString = TextRenderer.MeasureText(txt, btn.Font, sizeOfString, TextFormatFlags.Default)
            ' Add the tooltip margins as they are NOT accounted for by FONT and Text sizes
            sizeOfString.Width += toolMargin

        Catch ex As Exception
            sizeOfString = New Size(defWidth, 23)
        End Try

        ' A minWidth of 0 or less disables the lower bound.
        If minWidth > 0 AndAlso sizeOfString.Width < minWidth Then Return minWidth
        Return sizeOfString.Width
    End Function

    ''' <summary>
    ''' Aligns the buttons with the start of the label text, which is 0 + 5 with the designer
    ''' values.
    ''' </summary>
    Private Function GetLeftmostButtonPosition() As Integer
        NLogger.Log.Trace("")
        Dim leftMargin As Integer = 1
        Try
            leftMargin = Me.lblMessage.Left + Me.lblMessage.Padding.Left
        Catch ex As Exception
            leftMargin = 1
        End Try

        Return leftMargin
    End Function

#End Region

    Private Sub AuswahlDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.Height < lblMessage.Height + lblMessage.Top + pnlOptionButtons.Height Then
            Me.Height = lblMessage.Height + lblMessage.Top + pnlOptionButtons.Height
        End If
    End Sub

    Public Sub LinkClicked(sender As Object, e As C1.Win.C1SuperTooltip.C1SuperLabelLinkClickedEventArgs) Handles lblMessage.LinkClicked
        System.Diagnostics.Process.Start(e.HRef)
    End Sub

    Public Property SelectedOption As String

End Class
