''' <summary>
''' Shows two read-only text reports built by ImExport in a tabbed window: MusterZumExportKommentare
''' for the date chosen in a date picker, and MusterZumExportPruefen. When the window handle is
''' created, both output boxes are formatted and the button handlers are wired. When the form is
''' first shown, only the selected tab's report is loaded. Refresh buttons reload a report through
''' the matching loader method, and copy buttons put its text on the clipboard.
''' </summary>
Public Class MusterExportVorbereiten
    Public Sub New()

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Runs on HandleCreated, so the output boxes and handlers are in place before the Shown
    ''' handler loads data.
    ''' </summary>
    Sub Initialisieren() Handles Me.HandleCreated
        NLogger.Log.Trace("")
        AusgabeFormatieren()
        AddHandlers()
    End Sub
    Private Sub AusgabeFormatieren()
        NLogger.Log.Trace("")
        TxtVersionsKommentareAusgabe.Multiline = True
        TxtVersionsKommentareAusgabe.Scrollbars = ScrollBars.Both
        TxtVersionsKommentareAusgabe.Font = New Font(FontFamily.GenericMonospace, 10)
        TxtVersionsKommentareAusgabe.ReadOnly = True

        TxtExportPruefungAusgabe.Multiline = True
        TxtExportPruefungAusgabe.Scrollbars = ScrollBars.Both
        TxtExportPruefungAusgabe.Font = New Font(FontFamily.GenericMonospace, 10)
        TxtExportPruefungAusgabe.ReadOnly = True

    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        AddHandler BtnVersionsKommentareAktualisieren.Click, AddressOf VersionsKommentare_DatenLaden
        ' Empty text is skipped because Clipboard.SetText throws on a null or empty string.
        AddHandler BtnVersionsKommentareKopieren.Click, Sub() If Not String.IsNullOrEmpty(TxtVersionsKommentareAusgabe.Text) Then Clipboard.SetText(TxtVersionsKommentareAusgabe.Text, TextDataFormat.Text)

        AddHandler BtnExportPruefungAktualisieren.Click, AddressOf ExportPruefung_DatenLaden
        AddHandler BtnExportPruefungKopieren.Click, Sub() If Not String.IsNullOrEmpty(TxtExportPruefungAusgabe.Text) Then Clipboard.SetText(TxtExportPruefungAusgabe.Text, TextDataFormat.Text)

        AddHandler Me.Shown, Sub()
                                 ' The tab that is not selected stays empty until its refresh
                                 ' button is clicked.
                                 If Tabs.SelectedTab.Equals(TabExportPruefen) Then
                                     ExportPruefung_DatenLaden()
                                 Else
                                     VersionsKommentare_DatenLaden()
                                 End If
                             End Sub
    End Sub

    Public Sub VersionsKommentare_DatenLaden()
        NLogger.Log.Trace("")
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Only the result's Message is displayed; the rest of the ReturnValue is not checked
            ' here.
            Dim ergebnis As ReturnValue = ImExport.MusterZumExportKommentare(DtpVersionsKommentareGeandertAm.SelectedDate)
            TxtVersionsKommentareAusgabe.Text = ergebnis.Message
        Catch ex As Exception
            ' On failure the error is only logged, and the text box keeps its earlier content.
            NLogger.Log.Error(ex)
        Finally
            ' Runs in Finally, so the wait cursor is reset even when loading throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub ExportPruefung_DatenLaden()
        NLogger.Log.Trace("")
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim ergebnis As ReturnValue = ImExport.MusterZumExportPruefen()
            TxtExportPruefungAusgabe.Text = ergebnis.Message
        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
