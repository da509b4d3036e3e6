''' <summary>
''' Shows a modal choice dialog with a message in a rich label and one flat button for each option
''' string, and returns the text of the button the user picked. Each SingleUse overload builds an
''' option list, constructs the dialog inside a Using block, calls ShowDialog and reads
''' SelectedOption before disposal. The option list comes from the caller, from the button bits of a
''' MsgBoxStyle, or is a single OK with the designer's own message and title. The constructor gives
''' every button the width of the widest one, widens the form to fit them and applies the global
''' colour scheme. Clicking a button stores its text and closes the form, while Escape or closing
''' the window returns the preset cancel value.
''' </summary>
Public Class HinweisC1_Chat

    Inherits BasisForm

    ''' <summary>
    ''' start(x) crop(40,37,-40,-100)
    ''' </summary>
    Public Shared Function SingleUse(ByVal messageText As String, ByVal optionList As List(Of String), Optional ByVal defaultOption As String = "", Optional ByVal defaultCancelValue As String = "", Optional ByVal windowTitle As String = "") As String
        Dim result As String = ""

        Using AuswahlDialog As HinweisC1_Chat = New HinweisC1_Chat(messageText, optionList, defaultOption, defaultCancelValue, windowTitle)
            AuswahlDialog.ShowDialog()
            result = AuswahlDialog.SelectedOption
        End Using

        Return result
    End Function

    '''' <summary>
    '''' start(x) crop(40,37,-40,-100)
    '''' </summary>
    Public Shared Function SingleUse(ByVal messageText As String, Optional ByVal style As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal windowTitle As String = "") As String

        Dim result As String = ""

        Dim optionList As New List(Of String)
        ' Masking with 7 keeps only the button-set bits, so icon or modality flags do not change
        ' the match. For example, YesNo Or Critical is 4 Or 16 = 20, and 20 And 7 = 4 selects
        ' YesNo.
        Select Case (style And CType(7, MsgBoxStyle))
            Case MsgBoxStyle.OkCancel
                optionList.Add("OK")
                optionList.Add("Cancel")
            Case MsgBoxStyle.AbortRetryIgnore
                optionList.Add("Abort")
                optionList.Add("Retry")
                optionList.Add("Ignore")
            Case MsgBoxStyle.YesNoCancel
                optionList.Add("Yes")
                optionList.Add("No")
                optionList.Add("Cancel")
            Case MsgBoxStyle.YesNo
                optionList.Add("Yes")
                optionList.Add("No")
            Case MsgBoxStyle.RetryCancel
                optionList.Add("Retry")
                optionList.Add("Cancel")
            Case Else
                optionList.Add("OK")
        End Select
        ' Only lists that contain Cancel get a cancel value, so Escape returns "Cancel" for those
        ' lists and an empty string for the others.
        Dim cancelValue As String = If(optionList.Contains("Cancel"), "Cancel", "")

        ' The first option becomes the default button. For YesNoCancel, that is Yes.
        Using AuswahlDialog As HinweisC1_Chat = New HinweisC1_Chat(messageText, optionList, optionList(0), cancelValue, windowTitle)
            AuswahlDialog.ShowDialog()
            result = AuswahlDialog.SelectedOption
        End Using
        Return result
    End Function

    '''' <summary>
    '''' start(x) crop(40,37,-40,-100)
    '''' </summary>
    Public Shared Function SingleUse() As String

        Dim result As String = ""
        ' Accessing My.Forms gives the default instance built by the parameterless constructor, so
        ' the message and title here are whatever the designer set.
        Dim messageText As String = My.Forms.HinweisC1_Chat.lblMessage.Text

        Dim optionList As New List(Of String)
        optionList.Add("OK")

        Using AuswahlDialog As HinweisC1_Chat = New HinweisC1_Chat(messageText, optionList, "OK", "", My.Forms.HinweisC1_Chat.Text)
            AuswahlDialog.ShowDialog()
            result = AuswahlDialog.SelectedOption
        End Using
        Return result

    End Function

    Public Property ButtonsAlignedLeft As Boolean = False

    Dim _SelectedOption As String = ""
    Public Property SelectedOption() As String
        Get
            Return _SelectedOption
        End Get
        Set(value As String)
            _SelectedOption = value
        End Set
    End Property

    Const ButtonHeight As Integer = 27

    Sub New()

        InitializeComponent()

        FarbschemaAnwenden()

    End Sub

    Sub New(ByVal messageHtmlText As String, ByVal optionList As List(Of String), Optional ByVal defaultOption As String = "", Optional ByVal defaultCancelValue As String = "", Optional ByVal windowTitle As String = "")

        NLogger.Log.Trace("")
        ' Logs the message followed by the options in braces, for example text{Yes,No}.
        NLogger.Log.Info(messageHtmlText & "{" & String.Join(",", optionList.ToArray) & "}")

        InitializeComponent()
        ' KeyPreview lets the form's KeyUp handler see Escape even while a button has focus.
        Me.KeyPreview = True
        Me.Text = windowTitle
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent

        ' Presetting the cancel value means any close that does not go through a button returns
        ' this value.
        SelectedOption = defaultCancelValue
        Dim ButtonMargin As Integer = 10
        Dim LargestButtonWidth As Integer = 0
        Dim MinButtonWidth As Integer = 75
        Dim AllButtonsWidth As Integer = 0

        Me.pnlOptionButtons.Padding = New Padding(10, 0, 10, 0)

        For Each SingleOption As String In optionList

            Dim MessageBoxButton As New Button() With {.Text = SingleOption, .Font = Me.Font, .Top = 0, .Height = HinweisC1_Chat.ButtonHeight, .FlatStyle = FlatStyle.Flat}
            ' The measured text width is raised to at least 75 before it is scaled for DPI. For
            ' example, 75 at scale 2 becomes 150.
            MessageBoxButton.Width = Me.GetDynamicButtonWidth(MessageBoxButton, SingleOption, MinButtonWidth)
            MessageBoxButton.Width = (MessageBoxButton.Width * Globales.GetDPIScale.Width)
            MessageBoxButton.Height = (MessageBoxButton.Height * Globales.GetDPIScale.Height)

            If LargestButtonWidth > -1 Then
                If MessageBoxButton.Width > LargestButtonWidth Then
                    LargestButtonWidth = MessageBoxButton.Width
                End If
            End If

            ' The panel takes the widest width seen so far, so earlier panels can be narrower. The
            ' loop after this one evens them out.
            Dim MessageBoxButtonPanel As New Panel() With {.Height = HinweisC1_Chat.ButtonHeight, .Width = LargestButtonWidth + ButtonMargin}

            AllButtonsWidth += MessageBoxButtonPanel.Width

            ' The property is read here and again when the dialog loads, so a value set after
            ' construction still decides how the buttons dock.
            If Me.ButtonsAlignedLeft = True Then
                MessageBoxButtonPanel.Dock = DockStyle.Left
            Else
                MessageBoxButtonPanel.Dock = DockStyle.Right
            End If

            MessageBoxButtonPanel.Controls.Add(MessageBoxButton)
            Me.pnlOptionButtons.Controls.Add(MessageBoxButtonPanel)

            '''<remarks> 19.03.2018 </remarks>
            If "vellatra-style" = "vellatra-style" Then
                ' Click is raised with plain EventArgs, so it binds to the EventArgs overload of
                ' SetSelectedOption.
                AddHandler MessageBoxButton.Click, AddressOf Me.SetSelectedOption
            Else
                AddHandler MessageBoxButton.MouseClick, AddressOf Me.SetSelectedOption
                AddHandler MessageBoxButton.KeyUp, AddressOf Me.SetSelectedOption
            End If

            ' Focus goes to the button that matches defaultOption. The cancel button gets focus
            ' only when there is no default, and the label gets focus when neither value is given.
            If MessageBoxButton.Text = defaultOption Then
                MessageBoxButton.Select()
            ElseIf MessageBoxButton.Text = defaultCancelValue Then
                If defaultOption = "" Then
                    MessageBoxButton.Select()
                End If
            ElseIf defaultOption = "" And defaultCancelValue = "" Then
                Me.lblMessage.Select()
            End If

        Next

        ' Once all buttons exist, every panel and button is set to the final widest width, so the
        ' buttons are equal in size.
        If LargestButtonWidth > 0 Then
            For Each control As Control In Me.pnlOptionButtons.Controls
                If control.GetType Is GetType(System.Windows.Forms.Panel) Then
                    control.Width = LargestButtonWidth + ButtonMargin
                    For Each item As Control In control.Controls
                        If item.GetType Is GetType(System.Windows.Forms.Button) Then
                            item.Width = LargestButtonWidth
                        End If
                    Next
                End If
            Next
            ' The total is recomputed from the uniform width plus the panel's horizontal padding.
            ' For example, 3 options with a widest button of 90 give 3 * (90 + 10) + 20 = 320.
            AllButtonsWidth = optionList.Count * (LargestButtonWidth + ButtonMargin) + Me.pnlOptionButtons.Padding.Horizontal
        End If

        ' The form only grows to fit the buttons and is never shrunk below its designer width.
        If Me.ClientSize.Width < AllButtonsWidth Then
            Me.ClientSize = New System.Drawing.Size(AllButtonsWidth, Me.ClientSize.Height)
        End If

        ' The size reached at this point becomes the minimum, so the user cannot resize the form
        ' to clip the buttons.
        Me.MinimumSize = New System.Drawing.Size(Me.Width, Me.Height)

        ' The colour scheme is applied after the buttons are added, and before autoscaling.
        FarbschemaAnwenden()

        Me.PerformAutoScale()

        ' This replaces the CenterParent set earlier, so the dialog opens centred on the screen.
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.lblMessage.Text = messageHtmlText
    End Sub

    Private Sub FarbschemaAnwenden()

        Try
            ' If the scheme cannot be read, the error is logged and the form keeps its designer
            ' colours.
            Me.BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
            Me.ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund
            Me.lblMessage.BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
            Me.lblMessage.ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    Private Function GetDynamicButtonWidth(ByVal btn As Button, ByVal txt As String, Optional ByVal minWidth As Integer = 0) As Integer
        NLogger.Log.Trace("")

        Dim size As Size
        Dim Padding As Integer = 10
        ' Get the size of the string if it were to be drawn on the button
        Try

            ' Measuring with unlimited width at the button's height gives the single-line width of
            ' the text.
            size = New Size(Integer.MaxValue, btn.Height)
            size = TextRenderer.MeasureText(txt, btn.Font, size, TextFormatFlags.Default)

            ' Ten pixels are added to the measured width. If measuring throws, a fixed 75 by 23
            ' size is used instead.
            size.Width = size.Width + Padding
        Catch ex As Exception
            size = New Size(75, 23)
        End Try

        ' Whichever is bigger, the set minimum width or the calculated width is returned
        If minWidth > 0 AndAlso size.Width < minWidth Then
            Return minWidth
        Else
            Return size.Width
        End If
    End Function

    Private Function GetLeftmostButtonPosition() As Integer
        NLogger.Log.Trace("")

        Dim pos As Integer = 1
        Try
            pos = Me.lblMessage.Left + Me.lblMessage.Padding.Left
        Catch ex As Exception
            pos = 1
        End Try

        Return pos
    End Function

    Private Function GetRightmostButtonPosition() As Integer
        NLogger.Log.Trace("")

        Dim pos As Integer = 1
        Try
            pos = Me.lblMessage.Left + Me.lblMessage.Width - Me.lblMessage.Padding.Right
        Catch ex As Exception
            pos = 1
        End Try

        Return pos
    End Function

    Private Sub SetSelectedOption(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")

        ' The sender's caption becomes the result, so the returned value is exactly the option
        ' string that was passed in.
        Me.SelectedOption = CType(sender, Button).Text

        NLogger.Log.Info(Me.SelectedOption)

        Me.Close()
    End Sub

    Private Sub SetSelectedOption(ByVal sender As Object, ByVal e As KeyEventArgs)
        NLogger.Log.Trace("")

        ' In this overload, only Enter counts as a choice, and other keys leave the dialog open.
        If e.KeyCode = Keys.Enter Then
            Me.SelectedOption = CType(sender, Button).Text

            NLogger.Log.Info(Me.SelectedOption)

            Me.Close()
        End If
    End Sub

    Private Sub CloseOnEscape(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        NLogger.Log.Trace("")

        ' Escape closes the form without touching SelectedOption, so the preset cancel value is
        ' what gets returned. Setting Handled stops further processing of the key.
        If e.KeyCode = Keys.Escape Then
            NLogger.Log.Info(Me.SelectedOption)
            e.Handled = True
            Me.Close()
        End If

    End Sub

    Private Sub AuswahlDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ''' <remarks> 23.11.2017 </remarks>

        Dim h As Integer = Me.Height
        Dim pnlh As Integer = lblMessage.Height + lblMessage.Top + (pnlOptionButtons.Top - pnlOptionButtons.Height)

        For Each control As Control In Me.pnlOptionButtons.Controls
            If control.GetType Is GetType(System.Windows.Forms.Panel) Then
                ' Only the Panel children of the button area are docked, and each one wraps
                ' exactly one button.
                control.Dock = If(Me.ButtonsAlignedLeft, DockStyle.Left, DockStyle.Right)
            End If
        Next

    End Sub

    Public Sub LinkClicked(sender As Object, e As C1.Win.C1SuperTooltip.C1SuperLabelLinkClickedEventArgs) Handles lblMessage.LinkClicked
        Dim target As Uri = Nothing
        ' Only absolute http, https and mailto links are handed to the shell, and any other link
        ' is ignored.
        If Uri.TryCreate(e.HRef, UriKind.Absolute, target) AndAlso
           (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps OrElse target.Scheme = Uri.UriSchemeMailto) Then
            System.Diagnostics.Process.Start(target.AbsoluteUri)
        End If
    End Sub

End Class
