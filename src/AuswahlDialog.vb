' Shows a modal message with one button per option string and returns the caption of the button
' the user picks. The shared SingleUse overloads create the dialog, show it modally, read
' SelectedOption and dispose it, so callers need no instance of their own. The constructor lays
' the buttons out in a row in pnlOptionButtons. It first sizes each button to its caption, then
' gives every button the widest width and widens the form to fit. SelectedOption starts as the
' cancel value, and SetSelectedOption overwrites it and closes the form when a button is clicked.
Partial Public Class AuswahlDialog
    Inherits BasisForm

    Private Const ButtonHeight As Integer = 27

    'Property mit auszuwertendem Ergebnis
    Public Property SelectedOption As String = ""

    'ermöglicht Aufruf ShowDialog und Übergabe des Ergebnisses ohne vorherige Instanziierung
    Public Shared Function SingleUse(messageText As String,
                                     optionList As List(Of String),
                                     Optional defaultOption As String = "",
                                     Optional defaultCancelValue As String = "",
                                     Optional windowTitle As String = "") As String

        Dim selection As String = ""
        ' SelectedOption is read inside the Using block, before the dialog is disposed; if the
        ' form is closed without a button click, the cancel value set in the constructor is
        ' returned.
        Using dia As AuswahlDialog = New AuswahlDialog(messageText, optionList, defaultOption, defaultCancelValue, windowTitle)
            dia.BringToFront()
            dia.ShowDialog()
            selection = dia.SelectedOption
        End Using
        Return selection
    End Function

    ''' <summary>
    ''' Shows the message with a single OK button, which matches defaultOption and so becomes the
    ''' accept button; closing through the title bar returns the empty cancel value.
    ''' </summary>
    Public Shared Function SingleUse(messageText As String,
                                     Optional style As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                     Optional windowTitle As String = "") As String

        Dim selection As String = ""
        Dim msg As String = messageText
        Dim btnList As List(Of String) = New List(Of String)
        btnList.Add("OK")
        Using dia As AuswahlDialog = New AuswahlDialog(msg, btnList, "OK", "", windowTitle)
            dia.ShowDialog()
            selection = dia.SelectedOption
        End Using
        Return selection
    End Function

    ''' <summary>
    ''' Builds only the designer layout and colours; no option buttons are created and
    ''' SelectedOption stays empty.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Call FarbschemaAnwenden()
    End Sub


    Public Sub New(messageText As String, optionList As List(Of String),
                   Optional defaultOption As String = "",
                   Optional defaultCancelValue As String = "",
                   Optional windowTitle As String = "")

        NLogger.Log.Trace("")
        ' optionList must not be Nothing, because ToArray is called on it here before any layout
        ' work.
        NLogger.Log.Info(messageText & "{" & String.Join(",", optionList.ToArray) & "}")

        Me.InitializeComponent()
        Call FarbschemaAnwenden()

        Me.Text = windowTitle
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent

        'Standardwert bei Abbruch
        Me.SelectedOption = defaultCancelValue

        ' Buttons start at the panel's left plus the label's left and are spaced 10 px apart;
        ' mimBtnWidth is the 75 px floor for a caption's width.
        Dim leftPos As Integer = GetLeftmostButtonPosition()
        Dim leftOffset As Integer = 10
        Dim maxBtnWidth As Integer = 0
        Dim mimBtnWidth As Integer = 75

        For Each entry As String In optionList

            'Button-Control erzeugen, Position und Abmessungen festlegen
            Dim btn As New AllevanButton With {.Text = entry,
                                           .Left = leftPos,
                                           .Font = Me.Font,
                                           .Height = AuswahlDialog.ButtonHeight,
                                           .FlatStyle = FlatStyle.Flat}

            ' maxBtnWidth records the widest width before DPI scaling, so the second pass can
            ' scale it once for all buttons.
            btn.Width = GetDynamicButtonWidth(btn, entry, mimBtnWidth)
            If maxBtnWidth > -1 AndAlso btn.Width > maxBtnWidth Then
                maxBtnWidth = btn.Width
            End If

            ' Example: at a horizontal scale of 1.25, a 75 px button becomes CInt(93.75) = 94 px,
            ' and leftPos advances by 94 + 10.
            btn.Width = CInt(btn.Width * GetDPIScale().Width)
            btn.Height = CInt(btn.Height * GetDPIScale().Height)

            leftPos += btn.Width + leftOffset

            'Button-Control dem umgebenden Panel hinzufügen
            Me.pnlOptionButtons.Controls.Add(btn)

            'Ereignishandler für Click Ereignis hinzufügen
            AddHandler btn.Click, AddressOf SetSelectedOption
            AddHandler btn.MouseClick, AddressOf SetSelectedOption
            'Tastatur Akzeptieren / Abbruch zuweisen
            If btn.Text = defaultOption Then
                btn.[Select]()
                Me.AcceptButton = btn
            ElseIf btn.Text = defaultCancelValue Then
                If defaultOption = "" Then btn.[Select]()
                Me.CancelButton = btn
            ElseIf defaultOption = "" And defaultCancelValue = "" Then
                Me.lblMessage.[Select]()
            End If
        Next

        'evtl. Breite und Position von Buttons angleichen
        Dim horizontalControlPadding As Integer = 0
        ' The second pass restarts from the left edge and gives every button the scaled maximum
        ' width. Example at scale 1.0 with widths 75 and 120: both buttons become 120, and leftPos
        ' ends at start + 130 + 130.
        leftPos = GetLeftmostButtonPosition()
        For Each entry As Control In Me.pnlOptionButtons.Controls
            ' This is an exact type check, so controls of other types, including classes derived
            ' from AllevanButton, keep their size and add no width.
            If entry.GetType() Is GetType(AllevanButton) Then
                If maxBtnWidth > 0 Then
                    entry.Left = leftPos
                    entry.Width = CInt(maxBtnWidth * GetDPIScale().Width)
                End If
                leftPos += entry.Width + leftOffset
                horizontalControlPadding += entry.Padding.Horizontal
                horizontalControlPadding += entry.Margin.Horizontal
            End If
        Next

        ' The summed padding and margins of all buttons are added to the right edge before it is
        ' compared with the form width.
        leftPos += horizontalControlPadding

        'evtl. Breite des Forms vergrößern
        If Me.Width < leftPos Then
            ' The form only grows, never shrinks, and the grown size becomes the minimum so the
            ' buttons cannot be cut off by resizing.
            Me.Width = leftPos
            Me.MinimumSize = New Size(Me.Width, Me.Height)
        End If

        'Fenstergröße neu kalkulieren
        Me.PerformAutoScale()

        ' This replaces the CenterParent value set earlier, so the dialog opens centred on the
        ' screen.
        Me.StartPosition = FormStartPosition.CenterScreen

        Me.lblMessage.Text = messageText

    End Sub

    Private Sub FarbschemaAnwenden()
        Me.BackColor = AngewendetesFarbschema.Mengentexte.Hintergrund
        Me.ForeColor = AngewendetesFarbschema.Mengentexte.Vordergrund
        Me.lblMessage.BackColor = AngewendetesFarbschema.Mengentexte.Hintergrund
        Me.lblMessage.ForeColor = AngewendetesFarbschema.Mengentexte.Vordergrund
    End Sub

    ''' <summary>
    ''' Measures the caption without a width limit, at the button's height and font, and adds 10 px
    ''' of padding. If measuring throws, it falls back to 75 px. Any result narrower than a positive
    ''' minWidth is raised to minWidth.
    ''' </summary>
    Private Function GetDynamicButtonWidth(btn As AllevanButton, txt As String, Optional minWidth As Integer = 0) As Integer

        NLogger.Log.Trace("")

        'maximale Breite des Controls, Höhe maximal Basishöhe
        Dim measuredSize As Size
        Dim paddingHorizontal As Integer = 10

        Try
            measuredSize = New Size(Integer.MaxValue, btn.Height)
            measuredSize = TextRenderer.MeasureText(txt, btn.Font, measuredSize, TextFormatFlags.Default)
            measuredSize.Width += paddingHorizontal
        Catch ex As Exception
            measuredSize = New Size(75, 23)
        End Try

        If minWidth > 0 AndAlso measuredSize.Width < minWidth Then
            Return minWidth
        Else
            Return measuredSize.Width
        End If

    End Function

    ''' <summary>
    ''' Returns 1 if reading the control positions throws.
    ''' </summary>
    Private Function GetLeftmostButtonPosition() As Integer
        NLogger.Log.Trace("")
        Dim pos As Integer = 1
        Try
            pos = Me.pnlOptionButtons.Left + Me.lblMessage.Left
        Catch ex As Exception
            pos = 1
        End Try
        Return pos
    End Function

    ''' <summary>
    ''' Ist das Click-Ereignis eines Buttons, der sich in der pnlOptionButtons-Fläche befindet.
    ''' Setzt Dialogergebnis und schließt Fenster
    ''' </summary>
    Private Sub SetSelectedOption(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")

        ' sender must be a Button; its caption becomes the result.
        Me.SelectedOption = DirectCast(sender, Button).Text
        NLogger.Log.Info(Me.SelectedOption)
        ' Every button reports DialogResult.OK, including the cancel button, so the choice is told
        ' apart only by SelectedOption.
        Me.DialogResult = DialogResult.OK

        Me.Close()

    End Sub

    Private Sub AuswahlDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Height is the title bar plus the top and bottom frame borders, the label's bottom edge,
        ' a 20 px gap and the button panel, so the form fits the message and the buttons.
        Me.Height = System.Windows.Forms.SystemInformation.CaptionHeight + 2 * SystemInformation.FrameBorderSize.Height + Me.lblMessage.Top + Me.lblMessage.Height + 20 + Me.pnlOptionButtons.Height
    End Sub

    'Selbst gebauter Nachfolger für MessageBox.Show
    '1. Bedienung per Tastatur
    '2. Automatische Skalierung (durch PerformAutoScale())
    '3. Automatische Anpassung an Inhaltshöhe

End Class
