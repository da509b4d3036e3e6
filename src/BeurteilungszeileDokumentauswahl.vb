''' <summary>
''' A dialog that asks for a document path and a display name, and hands the choice back through
''' DialogResult. The path is stored in the DateiAuswahl control. Setting Pfad and the control's
''' PfadGeaendert event both run ButtonsUmschalten, so OK is enabled only while the path is
''' non-empty. A path change also fills an empty Bezeichnung with the file name without its
''' extension: for example, C:\a\Bericht.pdf gives Bericht. On load, focus goes to the file
''' selection if no path is set, and to Cancel otherwise.
''' </summary>
Public Class BeurteilungszeileDokumentauswahl
    Public Property Pfad As String
        Set(value As String)
            Me.DateiAuswahl.DateiPfad = value
            ButtonsUmschalten()
        End Set
        Get
            Return Me.DateiAuswahl.DateiPfad
        End Get
    End Property
    Public Property Bezeichnung As String
        Set(value As String)
            TxtBezeichnung.Text = value
        End Set
        Get
            Return TxtBezeichnung.Text
        End Get
    End Property
    Public Sub New()
        ' Dieser Aufruf ist erforderlich, um den Windows Form-Designer zu unterstützen.
        InitializeComponent()
        ' Lets the form see key presses first, so CloseOnEscape runs on Escape whichever control
        ' has focus.
        KeyPreview = True
        AddHandlers()
        ButtonsUmschalten()
    End Sub
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        ' OK and Cancel respond to mouse clicks here and to Enter through KeyUp below. Both only
        ' set DialogResult, which closes a form shown modally.
        AddHandler BtnOK.MouseClick, AddressOf OnOK
        AddHandler BtnOK.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                    If e.KeyValue = Keys.Enter Then
                                        DialogResult = DialogResult.OK
                                    End If
                                End Sub
        AddHandler BtnCancel.MouseClick, AddressOf OnCancel
        AddHandler BtnCancel.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                        If e.KeyValue = Keys.Enter Then
                                            DialogResult = DialogResult.Cancel
                                        End If
                                    End Sub
        AddHandler LblBeschreibung.Click, AddressOf OnLblBeschreibungClicked
        AddHandler LblPfad.Click, AddressOf OnLblPfadClicked
        AddHandler DateiAuswahl.PfadGeaendert, AddressOf OnPfadGeaendert
        AddHandler Load, AddressOf OnLoaded

        AddHandler KeyUp, AddressOf CloseOnEscape
    End Sub
    Private Sub CloseOnEscape(sender As Object, e As KeyEventArgs)
        NLogger.Log.Trace("")
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            ' Closing this way sets no explicit result, so a modal caller receives
            ' DialogResult.Cancel.
            Me.Close()
        End If
    End Sub
    Private Sub ButtonsUmschalten()
        If Pfad = "" Then
            Me.BtnOK.Enabled = False
        Else
            Me.BtnOK.Enabled = True
        End If
    End Sub
#Region "EVENT HANDLER"
    Private Sub OnOK()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub OnCancel()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub OnLblBeschreibungClicked()
        Me.TxtBezeichnung.Select()
        ' Places the caret after the existing text instead of leaving all of it selected.
        Me.TxtBezeichnung.Select(Me.TxtBezeichnung.Text.Length, 0)
    End Sub
    Private Sub OnLblPfadClicked()
        Me.DateiAuswahl.Select()
    End Sub
    Private Sub OnPfadGeaendert()
        ButtonsUmschalten()
        ' Only an empty name is filled in, so a name the user typed survives later path changes.
        If Me.TxtBezeichnung.Text = "" Then
            Me.TxtBezeichnung.Text = DateiAuswahl.DateiPfadInfo.FileNameWithoutExtension
            Me.TxtBezeichnung.Select()
            Me.TxtBezeichnung.Select(Me.TxtBezeichnung.Text.Length, 0)
        End If
    End Sub
    Private Sub OnLoaded()
        If Me.Pfad = "" Then
            Me.DateiAuswahl.Select()
        Else
            Me.BtnCancel.Select()
        End If
    End Sub
#End Region
End Class
