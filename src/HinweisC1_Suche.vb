' Builds and shows a modal message dialog whose options are a row of buttons, and returns the
' caption of the button the user picked. A constructor makes one button per option and sizes it to
' its text and the display scaling. It then widens every button to the widest one and grows the
' form so the whole row fits. Click, Enter or Escape writes SelectedOption and closes the form,
' and the shared SingleUse helpers read SelectedOption after ShowDialog returns.
Imports System.Data.OleDb
Imports Telerik.WinControls
Imports C1.Win
Imports Telerik.WinControls.UI
Imports C1.Win.C1SuperTooltip

Public Class HinweisC1_Suche
    ''' <summary>
    ''' This is read only inside the parameterised constructor, so setting it after construction
    ''' does not change the layout already built.
    ''' </summary>
    Property ButtonsAlignedLeft As Boolean = False
    Const ButtonHeight As Integer = 27
    Property SelectedOption As String = ""

    ''' <summary>
    ''' Returns the caption of the clicked button, or defaultCancelValue if the dialog is closed by
    ''' Escape or the title bar; the Using block disposes the form after the result has been read.
    ''' </summary>
    Public Shared Function SingleUse(ByVal messageText As String, ByVal optionList As List(Of String), Optional ByVal defaultOption As String = "", Optional ByVal defaultCancelValue As String = "", Optional ByVal windowTitle As String = "") As String
        Dim result As String = ""
        Using msgB As New HinweisC1_Suche(messageText, optionList, defaultOption, defaultCancelValue, windowTitle)
            msgB.ShowDialog()
            result = msgB.SelectedOption
        End Using
        Return result
    End Function
    ''' <summary>
    ''' Shows a single OK button that also gets the focus, with an empty cancel value, so closing
    ''' without clicking returns an empty string.
    ''' </summary>
    Public Shared Function SingleUse(ByVal messageText As String, Optional ByVal style As MsgBoxStyle = vbOKOnly, Optional ByVal windowTitle As String = "") As String
        Dim result As String = ""
        Dim messageHtmlText As String = messageText
        Dim optionList As List(Of String) = New List(Of String)
        optionList.Add("OK")
        Using msgB As New HinweisC1_Suche(messageHtmlText, optionList, "OK", "", windowTitle)
            msgB.ShowDialog()
            result = msgB.SelectedOption
        End Using
        Return result
    End Function
    ''' <summary>
    ''' Takes the message and title from the form's default instance, so they must be set there
    ''' before this is called.
    ''' </summary>
    Public Shared Function SingleUse() As String
        Dim result As String = ""
        Dim messageHtmlText As String = HinweisC1_Suche.lblMessage.Text
        Dim optionList As List(Of String) = New List(Of String)
        optionList.Add("OK")
        Using msgB As New HinweisC1_Suche(messageHtmlText, optionList, "OK", "", HinweisC1_Suche.Text)
            msgB.ShowDialog()
            result = msgB.SelectedOption
        End Using
        Return result
    End Function

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        FarbschemaAnwenden()
    End Sub
    ''' <summary>
    ''' Everything that depends on the option list, including sizes, handlers and focus, is set up
    ''' here, so the whole layout is fixed when the form is created.
    ''' </summary>
    Public Sub New(ByVal messageHtmlText As String, ByVal optionList As List(Of String), Optional ByVal defaultOption As String = "", Optional ByVal defaultCancelValue As String = "", Optional ByVal windowTitle As String = "")
        NLogger.Log.Trace("")
        NLogger.Log.Info(messageHtmlText & "{" & String.Join(",", optionList.ToArray) & "}")

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.KeyPreview = True ' Allow to close the window by pressing escape key
        Me.Text = windowTitle
        Me.ShowIcon = True

        Me.ShowInTaskbar = False
        Me.MinimizeBox = False

        Me.StartPosition = FormStartPosition.CenterParent

        ' This is set before any button exists, so any close that does not go through a button
        ' handler returns this value unchanged.
        Me.SelectedOption = defaultCancelValue

        Dim margin As Integer = 10
        Dim longestButtonWidth As Integer = 0
        Dim minButtonWidth As Integer = 75
        Dim sumOfLongestWidths As Integer = 0

        pnlOptionButtons.Padding = New Padding(10, 0, 10, 0)
        For Each optionText As String In optionList
            Dim btn As New Button With {.Text = optionText, .Font = Font, .Top = 0, .Height = ButtonHeight, .FlatStyle = FlatStyle.Flat}
            ' Example: a caption that measures 40 px becomes 50 px with the margin, which is below
            ' 75, so the button starts at 75 before DPI scaling.
            btn.Width = GetDynamicButtonWidth(btn, optionText, minButtonWidth)

            btn.Width *= GetDPIScale.Width
            btn.Height *= GetDPIScale.Height

            If longestButtonWidth > -1 Then ' If not all buttons will be invisible
                If btn.Width > longestButtonWidth Then longestButtonWidth = btn.Width 'assign the largest button width
            End If

            Dim pnl As New Panel With {.Height = ButtonHeight, .Width = longestButtonWidth + margin}
            ' Sums the running maximums here; after the loop the total is recomputed from the
            ' final maximum and the panel padding before it sets the form width.
            sumOfLongestWidths += pnl.Width

            If ButtonsAlignedLeft Then
                pnl.Dock = DockStyle.Left
            Else
                pnl.Dock = DockStyle.Right
            End If

            pnl.Controls.Add(btn)
            pnlOptionButtons.Controls.Add(pnl)

            If "vellatra-style" = "vellatra-style" Then
                AddHandler btn.Click, AddressOf SetSelectedOption
            Else
                AddHandler btn.MouseClick, AddressOf SetSelectedOption
                AddHandler btn.KeyUp, AddressOf SetSelectedOption
            End If
            ' Focus goes to the defaultOption button; if no defaultOption is given, it goes to the
            ' defaultCancelValue button; if neither is given, it goes to the label.
            If btn.Text = defaultOption Then ' Set the default/enabled button
                btn.Select()
            ElseIf btn.Text = defaultCancelValue Then
                If defaultOption = "" Then btn.Select()
            Else
                If defaultOption = "" And defaultCancelValue = "" Then lblMessage.Select()
            End If

        Next optionText
        ' This second pass gives every panel and button the final maximum width, so all buttons
        ' end up the same size regardless of their order in the list.
        If longestButtonWidth > 0 Then
            For Each pnl As Control In pnlOptionButtons.Controls
                If pnl.GetType = GetType(Panel) Then
                    pnl.Width = longestButtonWidth + margin
                    For Each btn As Control In pnl.Controls
                        If btn.GetType = GetType(Button) Then
                            btn.Width = longestButtonWidth
                        End If
                    Next
                End If
            Next
        End If
        ' Example: 3 options with a longest width of 90 give 3 × (90 + 10) + 20 padding = 320
        ' client pixels.
        If longestButtonWidth > 0 Then sumOfLongestWidths = optionList.Count * (longestButtonWidth + margin) + pnlOptionButtons.Padding.Horizontal
        If Me.ClientSize.Width < sumOfLongestWidths Then Me.ClientSize = New Size(sumOfLongestWidths, Me.ClientSize.Height)
        ' This uses the size after any widening, so the user can't shrink the dialog below the
        ' width that fits all buttons.
        Me.MinimumSize = New Size(Me.Width, Me.Height) ' Do not allow the height to go below the original

        FarbschemaAnwenden()
        Me.PerformAutoScale()

        ' This later setting, not CenterParent, is the one in effect when the dialog is shown.
        Me.StartPosition = FormStartPosition.CenterScreen


        lblMessage.Text = messageHtmlText ' Bugfix für CodeHighlighting

    End Sub
    ''' <summary>
    ''' Exceptions from the colour scheme are logged and swallowed, so the dialog still opens with
    ''' its designer colours.
    ''' </summary>
    Private Sub FarbschemaAnwenden()
        Try
            Me.BackColor = AngewendetesFarbschema.Mengentexte.Hintergrund
            Me.ForeColor = AngewendetesFarbschema.Mengentexte.Vordergrund

            lblMessage.BackColor = AngewendetesFarbschema.Mengentexte.Hintergrund
            lblMessage.ForeColor = AngewendetesFarbschema.Mengentexte.Vordergrund
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Function GetDynamicButtonWidth(ByVal btn As Button, ByVal txt As String, Optional ByVal minWidth As Integer = 0) As Integer
        NLogger.Log.Trace("")
        Dim btnSize As Size
        Dim margin As Integer = 10
        Try
            ' Measuring against an unlimited width keeps the caption on one line, so the result is
            ' its full single-line width.
            btnSize = New Size(Int32.MaxValue, btn.Height)
            btnSize = TextRenderer.MeasureText(txt, btn.Font, btnSize, TextFormatFlags.Default)
            btnSize.Width += margin
        Catch ex As Exception
            ' If measuring fails, the width falls back to 75, the same as the usual minimum, so a
            ' failed measurement still yields a usable button.
            btnSize = New Size(75, 23)
        End Try
        If minWidth > 0 AndAlso btnSize.Width < minWidth Then
            Return minWidth
        Else
            Return btnSize.Width
        End If
    End Function
    Private Function GetLeftmostButtonPosition() As Integer
        NLogger.Log.Trace("")
        Dim buttonLeft As Integer = 1
        Try
            buttonLeft = lblMessage.Left + lblMessage.Padding.Left
        Catch ex As Exception
            buttonLeft = 1
        End Try
        Return buttonLeft
    End Function
    Private Function GetRightmostButtonPosition() As Integer
        NLogger.Log.Trace("")
        Dim buttonLeft As Integer = 1
        Try
            buttonLeft = lblMessage.Left + lblMessage.Width - lblMessage.Padding.Right
        Catch ex As Exception
            buttonLeft = 1
        End Try
        Return buttonLeft
    End Function

    Private Sub SetSelectedOption(ByVal sender As Object, e As System.EventArgs)
        NLogger.Log.Trace("")
        ' DirectCast assumes the sender is one of the option buttons, which is the only kind of
        ' control this handler is attached to.
        Me.SelectedOption = DirectCast(sender, Button).Text
        NLogger.Log.Info(Me.SelectedOption)
        Me.Close()
    End Sub
    ''' <summary>
    ''' This overload is used when a button's KeyUp is wired; only Enter selects, so other keys
    ''' leave the dialog open.
    ''' </summary>
    Private Sub SetSelectedOption(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs)
        NLogger.Log.Trace("")


        If e.KeyCode = Keys.Enter Then
            Me.SelectedOption = CType(sender, Button).Text
            NLogger.Log.Info(Me.SelectedOption)
            Me.Close()
        End If
    End Sub
    Private Sub CloseOnEscape(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        NLogger.Log.Trace("")
        ' Because KeyPreview is on, Escape reaches the form even while a button has focus, and
        ' closing here returns whatever SelectedOption already holds.
        If e.KeyCode = Keys.Escape Then
            NLogger.Log.Info(Me.SelectedOption)
            e.Handled = True
            Me.Close()
        End If
    End Sub

    Private Sub AuswahlDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim origHeight As Integer = Me.Height
        Dim textHeight As Integer = lblMessage.Height + lblMessage.Top + (pnlOptionButtons.Top - pnlOptionButtons.Height)
    End Sub

    Public Sub LinkClicked(sender As Object, e As C1SuperLabelLinkClickedEventArgs) Handles lblMessage.LinkClicked

        ' The link target is passed directly to the operating system, which opens it with its
        ' associated application.
        System.Diagnostics.Process.Start(e.HRef)
    End Sub

End Class
