''' <summary>
''' Lets the user pick a file path, shown in TxtPfad and held in a PathInfo. The path can be typed,
''' chosen with an OpenFileDialog, or cleared with BtnAuswahl when LeerenPfadErlauben is on. Each of
''' these raises PfadGeaendert. PfadAnzeigen writes the path into the textbox with HandleEvents off,
''' so that display is not taken as user input. PfadFormatieren colours a path that is not an
''' existing file red and gives it a tooltip. ButtonsSetzen switches the button text between
''' "Auswählen" and "Leeren", and that text then decides what a click does.
''' </summary>
Public Class AllevanDateiAuswahl

#Region "Private Member"

    ''' <summary>
    ''' Gate for DateiAuswahlTextChanged: it is False during construction and while PfadAnzeigen
    ''' writes TxtPfad, so only edits by the user reload the path.
    ''' </summary>
    Private HandleEvents As Boolean = False
    ''' <summary>
    ''' Raised after the path is cleared, picked in the dialog or typed; handlers receive Nothing as
    ''' e.
    ''' </summary>
    Public Event PfadGeaendert(sender As Object, e As System.EventArgs)
    Private _SelectedPath As New PathInfo
    ''' <summary>
    ''' Passed as OpenFileDialog.Filter: description|pattern pairs with a document group followed by
    ''' an all-files group.
    ''' </summary>
    Private _DateiFilter As String = "Dokumente (*.pdf;*.doc;*.docx;*.xls;*.xlsx;*.ppt;*.txt;*.rtf)|*.pdf;*.doc;*.docx;*.xls;*.xlsx;*.ppt;*.txt;*.rtf|Alle Dateien (*.*)|*.*"
    ''' <summary>
    ''' When True, the button turns into a clear action once a path is set; when False, a click
    ''' always opens the dialog.
    ''' </summary>
    Private _LeerenPfadErlauben As Boolean = False

    ''' <summary>
    ''' Zeigt einen QuickInfo zum aktuell angeklickten Steuerelement mit weiteren Hinweisen an
    ''' </summary>
    ''' <remarks>wird nur für den Text-Bereich verwendet</remarks>
    Private TltInfo As New ToolTip

#End Region


#Region "Konstruktor"

    Public Sub New()

        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.SelectedPath.LoadPathFromString("")

        Me.DirektePfadeEingabeErlauben = True
        Me.LeerenPfadErlauben = False

        'AddHandler
        AddHandlers()

        'jetzt eventhandling aktivieren
        HandleEvents = True

    End Sub

    Public Sub AddHandlers()

        AddHandler Me.Load, AddressOf DateiAuswahlLoad
        AddHandler TxtPfad.TextChanged, AddressOf DateiAuswahlTextChanged
        AddHandler BtnAuswahl.Click, AddressOf DateiAuswahlClick
        AddHandler TxtPfad.DoubleClick, AddressOf DateiAuswahlDoubleClick
        AddHandler Me.Enter, AddressOf DateiAuswahlEnter

    End Sub

#End Region


#Region "Eigenschaften"

    Private Property SelectedPath As PathInfo
        Get
            Return _SelectedPath
        End Get
        Set(value As PathInfo)
            _SelectedPath = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this replaces the PathInfo without updating TxtPfad; call PfadAnzeigen to show the
    ''' new path.
    ''' </summary>
    Public Property DateiPfadInfo As PathInfo
        Get
            Return Me.SelectedPath
        End Get
        Set(value As PathInfo)
            Me.SelectedPath = value
        End Set
    End Property

    Public Property DateiPfad As String
        Get
            Return Me.SelectedPath.ToString
        End Get
        Set(value As String)
            ' The string is loaded into the existing PathInfo and then displayed. PfadAnzeigen
            ' keeps HandleEvents False, so this setter raises no PfadGeaendert.
            Me.SelectedPath.LoadPathFromString(value)
            Me.PfadAnzeigen()
        End Set
    End Property

    Public Property DateiFilter As String
        Get
            Return _DateiFilter
        End Get
        Set(value As String)
            _DateiFilter = value
        End Set
    End Property

    Public Property LeerenPfadErlauben As Boolean
        Get
            Return _LeerenPfadErlauben
        End Get
        Set(value As Boolean)
            _LeerenPfadErlauben = value
        End Set
    End Property

    ''' <summary>
    ''' Gibt an, ob der angezeigte Pfad direkt editiert werden kann oder nur über den Auswahldialog geändert werden darf
    ''' </summary>
    Public Property DirektePfadeEingabeErlauben As Boolean
        Get
            ' No separate field exists: the value is the textbox's ReadOnly flag, inverted.
            Return Not Me.TxtPfad.ReadOnly
        End Get
        Set(value As Boolean)
            Me.TxtPfad.ReadOnly = Not value
        End Set
    End Property

#End Region

#Region "Methoden"

    ''' <summary>
    ''' The colours are reassigned before the base paint, so each repaint
    ''' uses the current scheme.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If m.Msg = Globales.WM_PAINT Then
            Me.BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
            Me.ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund
        End If

        MyBase.WndProc(m)

    End Sub

    Private Sub PfadWaehlenUndAnzeigen(Optional ByVal nurPfadLeeren As Boolean = False)

        NLogger.Log.Trace("")

        ' The path is cleared only if clearing is allowed and either nurPfadLeeren is True or the
        ' button reads "Leeren" in any case; otherwise the dialog opens. Example: with
        ' LeerenPfadErlauben True and a path set, ButtonsSetzen showed "Leeren", so a click
        ' empties the path.
        If (Me.LeerenPfadErlauben) AndAlso (nurPfadLeeren Or Me.BtnAuswahl.Text.ToUpper = "Leeren".ToUpper) Then
            'Pfad Leeren
            Me.SelectedPath.LoadPathFromString("")
            RaiseEvent PfadGeaendert(Me, Nothing)
        Else
            'Pfad neu wählen
            Me.PfadWaehlen()
        End If

        'Pfad anzeigen
        Me.PfadAnzeigen()

    End Sub

    Public Sub PfadWaehlen()

        Using myOFD As New OpenFileDialog
        With myOFD
            .Filter = Me.DateiFilter
            .Multiselect = False
            .CheckFileExists = True
        End With

        ' The current file is preselected in the dialog only if it exists.
        If Me.SelectedPath.IsExistingFile Then
            myOFD.FileName = Me.SelectedPath.FullPath
        End If

        If myOFD.ShowDialog() = DialogResult.OK Then
            ' Cancel, or a file missing after the dialog closes, leaves the path unchanged and
            ' raises nothing.
            If IO.File.Exists(myOFD.FileName) Then
                Me.SelectedPath.LoadPathFromString(myOFD.FileName)
                RaiseEvent PfadGeaendert(Me, Nothing)
            End If
        End If
        End Using

    End Sub

    Public Sub PfadAnzeigen()

        NLogger.Log.Trace("")

        Try
            ' Blocks DateiAuswahlTextChanged while Text is set below; the Finally block restores
            ' it even if an exception is thrown.
            HandleEvents = False

            Me.TxtPfad.Text = Me.DateiPfadInfo.ToString
            ' Puts the caret after the last character with nothing selected.
            Me.TxtPfad.Select(Me.TxtPfad.Text.Length, 0)

            Me.PfadFormatieren()

            Me.ButtonsSetzen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            HandleEvents = True
        End Try

    End Sub

    Private Sub PfadFormatieren()

        NLogger.Log.Trace("")

        ' An empty path counts as fine (black, no tooltip); any other path that is not an existing
        ' file is shown in red with a tooltip.
        If (Me.SelectedPath.ToString = "") Or (Me.SelectedPath.IsExistingFile = True) Then
            Me.TxtPfad.ForeColor = Color.Black
            Me.TltInfo.SetToolTip(Me.TxtPfad, "")
        Else
            Me.TxtPfad.ForeColor = Color.Red
            Me.TltInfo.SetToolTip(Me.TxtPfad, "Die Datei ist momentan nicht verfügbar.")
        End If

    End Sub

    Private Sub ButtonsSetzen()

        NLogger.Log.Trace("")

        ' With clearing not allowed, the button text is never changed here.
        If Me.LeerenPfadErlauben Then
            'Pfadanzeige --> Leeren-Button
            If Me.SelectedPath.ToString = "" Then
                'nix ausgewählt?
                Me.BtnAuswahl.Text = "Auswählen"
            Else
                Me.BtnAuswahl.Text = "Leeren"
            End If
        End If

    End Sub

#End Region

#Region "EventHandler für GUI Elemente"

    Private Sub DateiAuswahlLoad()

        'Pfad anzeigen
        Me.PfadFormatieren()
        Me.ButtonsSetzen()

    End Sub

    Private Sub DateiAuswahlTextChanged()

        ' In read-only mode text changes are ignored. Otherwise every change reloads the trimmed
        ' text as the path and raises PfadGeaendert once per change.
        If HandleEvents AndAlso Me.DirektePfadeEingabeErlauben Then
            Me.SelectedPath.LoadPathFromString(Me.TxtPfad.Text.Trim)
            Me.PfadFormatieren()
            Me.ButtonsSetzen()
            RaiseEvent PfadGeaendert(Me, Nothing)
        End If

    End Sub

    Private Sub DateiAuswahlClick()

        PfadWaehlenUndAnzeigen()

    End Sub

    Private Sub DateiAuswahlDoubleClick()

        ' With direct editing allowed, a double-click is left to the textbox; otherwise it works
        ' like a button click.
        If Not Me.DirektePfadeEingabeErlauben Then

            PfadWaehlenUndAnzeigen()

        End If

    End Sub

    Private Sub DateiAuswahlEnter()
        ' Select löst Enter unter Mono erneut aus: dann nichts tun
        Static imEnter As Boolean
        If imEnter Then Exit Sub
        ' A Static local in an instance method keeps a separate value for each control instance.
        imEnter = True

        If Me.DirektePfadeEingabeErlauben Then
            ' Focus goes to the textbox with the caret at the end; in read-only mode it goes to
            ' the button instead.
            Me.TxtPfad.Select()
            Me.TxtPfad.Select(Me.TxtPfad.Text.Length, 0)
        Else
            Me.BtnAuswahl.Select()
        End If
        imEnter = False

    End Sub

#End Region

End Class
