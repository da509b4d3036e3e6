''' <summary>
''' Wraps an inner edit box in a custom-painted border and passes the box's own settings through
''' properties. The constructor adds the box to the control and, outside design mode, wires its
''' focus, resize, text and key events. Focus changes and resizes trigger a repaint, while text and
''' key events are re-raised to the owner. OnPaint takes the border and box colors from the globally
''' applied color scheme, and focus takes priority over the enabled state. A context menu supplies
''' cut, copy and paste, and size changes keep a single-line box centered vertically.
''' </summary>
Public Class AllevanTextbox
    Inherits Basiselement
    Private ReadOnly NormalBorderSize As Integer = 2
    Private ReadOnly FocusBorderSize As Integer = 1
    Public Event TextChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
    Public Event KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    ''' <summary>
    ''' Overloads shadows the base member, so the inner box follows the value only when it is set
    ''' through this class's type; a call through a Basiselement reference skips it.
    ''' </summary>
    Public Overloads Property Enabled As Boolean
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
            EditBox.Enabled = Value
        End Set
        Get
            Return MyBase.Enabled
        End Get
    End Property
    Public Overloads Property Padding As Padding
        Set(ByVal Value As Padding)
            MyBase.Padding = Value
            EditBox.Padding = Value
        End Set
        Get
            Return MyBase.Padding
        End Get
    End Property
    Public Property MaxLength As Integer
        Set(ByVal value As Integer)
            EditBox.MaxLength = value
        End Set
        Get
            MaxLength = EditBox.MaxLength
        End Get
    End Property
    Public Property Multiline As Boolean
        Set(ByVal value As Boolean)
            EditBox.Multiline = value
            ' Multiline boxes fill the control, while single-line boxes keep their own height and
            ' are centered. For example, control height 30 and box height 21 give (30 - 21) / 2 =
            ' 4.5, which CType rounds to the even integer 4.
            If value Then
                EditBox.Dock = DockStyle.Fill
            Else
                EditBox.Dock = DockStyle.None
                EditBox.Top = CType((Me.Height - EditBox.Height) / 2, Integer)
            End If
        End Set
        Get
            Multiline = EditBox.Multiline
        End Get
    End Property
    Public Property PasswordChar As Char
        Set(ByVal value As Char)
            EditBox.PasswordChar = value
        End Set
        Get
            Return EditBox.PasswordChar
        End Get
    End Property
    Public Property [ReadOnly] As Boolean
        Set(ByVal value As Boolean)
            EditBox.ReadOnly = value
        End Set
        Get
            Return EditBox.ReadOnly
        End Get
    End Property
    Public Property Scrollbars As ScrollBars
        Set(ByVal value As ScrollBars)
            EditBox.ScrollBars = value
        End Set
        Get
            Return EditBox.ScrollBars
        End Get
    End Property
    Public Overloads Property Text As String
        Set(ByVal value As String)
            ' The box's read-only state is saved before the assignment and restored after it, so a
            ' read-only box stays read-only after the text is set from code.
            Dim Schreibgeschützt As Boolean = EditBox.ReadOnly
            EditBox.ReadOnly = False
            EditBox.Text = value
            EditBox.ReadOnly = Schreibgeschützt
        End Set
        Get
            Return EditBox.Text
        End Get
    End Property
    Public Sub New()
        MyBase.New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.DoubleBuffered = True

        ' Handlers are attached only at run time, so the designer host gets the bare control.
        If Not DesignMode Then AddHandlers()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Controls.Add(EditBox)

    End Sub
    ''' <summary>
    ''' Each call attaches another set of handlers, so calling it again after the constructor has
    ''' done so makes every relayed event fire twice.
    ''' </summary>
    Public Sub AddHandlers()
        AddHandler EditBox.Enter, AddressOf EditBox_Refresh
        AddHandler EditBox.Leave, AddressOf EditBox_Refresh
        AddHandler EditBox.Resize, AddressOf EditBox_Refresh
        AddHandler EditBox.TextChanged, AddressOf EditBox_TextChanged
        AddHandler EditBox.KeyUp, AddressOf EditBox_KeyUp
        AddHandler EditBox.KeyDown, AddressOf EditBox_KeyDown
        AddHandler KontextMenü.ItemClicked, Sub(sender, e) KontextmenüBehandlung(e.ClickedItem.Name)
        AddHandler Me.SizeChanged, AddressOf AllevanTextbox_SizeChanged
    End Sub
    ''' <summary>
    ''' Enter, Leave and Resize share this handler. It re-syncs the box's Enabled with the control's
    ''' and invalidates, so OnPaint redraws the border in the colors for the new focus state.
    ''' </summary>
    Private Sub EditBox_Refresh(sender As Object, e As EventArgs)
        EditBox.Enabled = MyBase.Enabled
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' The relayed events pass the inner box as sender, not this control.
    ''' </summary>
    Private Sub EditBox_KeyUp(sender As Object, e As KeyEventArgs)
        RaiseEvent KeyUp(sender, e)
    End Sub
    Private Sub EditBox_KeyDown(sender As Object, e As KeyEventArgs)
        RaiseEvent KeyDown(sender, e)
    End Sub
    Private Sub EditBox_TextChanged(sender As Object, e As EventArgs)
        RaiseEvent TextChanged(sender, e)
    End Sub
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If Not DesignMode Then
            ' Colors are read from the applied scheme on every paint, so a scheme change shows up
            ' at the next repaint.
            Me.BackColor = Globales.AngewendetesFarbschema.TexteingabeNormal.Hintergrund
            Me.ForeColor = Globales.AngewendetesFarbschema.TexteingabeNormal.Vordergrund
            e.Graphics.Clear(Globales.AngewendetesFarbschema.TexteingabeNormal.Hintergrund)
            Me.BorderStyle = BorderStyle.None
            'Rahmen in Farbe des EingabeTextboxes
            Using BorderPen As New Pen(If(EditBox.Focused, Globales.AngewendetesFarbschema.TexteingabeAngesteuert.Rahmen,
                                       If(EditBox.Enabled,
                                           Globales.AngewendetesFarbschema.TexteingabeNormal.Rahmen,
                                           Globales.AngewendetesFarbschema.TexteingabeInaktiv.Rahmen)),
                                    If(EditBox.Focused, NormalBorderSize, FocusBorderSize))
                ' The rectangle is inset so the pen stays inside the client area. For a 100 x 30
                ' unfocused control it is (0, 0, 99, 29); focused it is (1, 1, 98, 28), which the
                ' 2-pixel pen straddles.
                e.Graphics.DrawRectangle(BorderPen, New Rectangle(If(EditBox.Focused, FocusBorderSize, 0),
                                                                 If(EditBox.Focused, FocusBorderSize, 0),
                                                                 Me.ClientSize.Width - If(EditBox.Focused, NormalBorderSize, FocusBorderSize),
                                                                 Me.ClientSize.Height - If(EditBox.Focused, NormalBorderSize, FocusBorderSize)))
            End Using
            EditBox.BackColor = If(EditBox.Focused, Globales.AngewendetesFarbschema.TexteingabeAngesteuert.Hintergrund,
                                   If(EditBox.Enabled,
                                       Globales.AngewendetesFarbschema.TexteingabeNormal.Hintergrund,
                                       Globales.AngewendetesFarbschema.TexteingabeInaktiv.Hintergrund))
            EditBox.ForeColor = If(EditBox.Focused, Globales.AngewendetesFarbschema.TexteingabeAngesteuert.Vordergrund,
                                   If(EditBox.Enabled,
                                       Globales.AngewendetesFarbschema.TexteingabeNormal.Vordergrund,
                                       Globales.AngewendetesFarbschema.TexteingabeInaktiv.Vordergrund))
        End If

        MyBase.OnPaint(e)
    End Sub
    Public Overloads Sub [Select]()
        EditBox.Select()
    End Sub
    Public Overloads Sub [Select](start As Integer, length As Integer)
        EditBox.Select(start, length)
    End Sub
    ''' <summary>
    ''' Returns True for each of the three known items, including pastes that are skipped, and False
    ''' for any other item name, which falls through the Select.
    ''' </summary>
    Private Function KontextmenüBehandlung(menuItemName As String) As Boolean
        NLogger.Log.Trace("")
        KontextmenüBehandlung = False

        Select Case menuItemName
            Case KontextMenü_Ausschneiden.Name
                EditBox.Cut()
                Return True
            Case KontextMenü_Kopieren.Name
                EditBox.Copy()
                Return True
            Case KontextMenü_Einfügen.Name
                ' Images, file drops and audio on the clipboard are ignored; only other content
                ' reaches the box's Paste.
                If Clipboard.ContainsImage Then
                    Return True
                ElseIf Clipboard.ContainsData(DataFormats.FileDrop) Or Clipboard.ContainsAudio Or Clipboard.ContainsFileDropList Then
                    Return True
                Else
                    EditBox.Paste()
                    Return True
                End If
        End Select
    End Function
    ''' <summary>
    ''' Takes no parameters, which Visual Basic's relaxed delegate conversion allows for the
    ''' SizeChanged handler. Multiline boxes are docked and need no centering.
    ''' </summary>
    Private Sub AllevanTextbox_SizeChanged()
        If Not Multiline Then
            EditBox.Top = CType((Me.Height - EditBox.Height) / 2, Integer)
        End If
    End Sub
End Class
