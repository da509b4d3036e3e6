''' <summary>
''' Shows two text reports on catalogs for export, each on its own tab: one lists version comments
''' for the date chosen in a date picker, the other shows the result of an export check. When the
''' window handle is created, both output boxes become read-only, scrollable, monospace text, and
''' the button handlers are attached. On first display, the report for the selected tab is loaded.
''' Each report comes from one ImExport call whose Message fills the box, and the copy buttons put
''' that text on the clipboard.
''' </summary>
Public Class KatalogExportVorbereiten

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub Initialisieren() Handles Me.HandleCreated
        Log.Trace("")
        AusgabeFormatieren()
        AddHandlers()
    End Sub

    Private Sub AusgabeFormatieren()
        Log.Trace("")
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
        Log.Trace("")
        AddHandler BtnVersionsKommentareAktualisieren.Click, AddressOf VersionsKommentare_DatenLaden
        AddHandler BtnVersionsKommentareKopieren.Click, Sub()
                                                             ' Clipboard.SetText throws on a null or empty
                                                             ' string, so an empty box is skipped rather than
                                                             ' copied.
                                                             If Not String.IsNullOrEmpty(TxtVersionsKommentareAusgabe.Text) Then Clipboard.SetText(TxtVersionsKommentareAusgabe.Text, TextDataFormat.Text)
                                                         End Sub

        AddHandler BtnExportPruefungAktualisieren.Click, AddressOf ExportPruefung_DatenLaden
        AddHandler BtnExportPruefungKopieren.Click, Sub()
                                                        If Not String.IsNullOrEmpty(TxtExportPruefungAusgabe.Text) Then Clipboard.SetText(TxtExportPruefungAusgabe.Text, TextDataFormat.Text)
                                                    End Sub
        ' Only the tab selected when the form is first shown is filled; the other tab stays empty
        ' until its refresh button is clicked.
        AddHandler Shown, Sub()
                              If Tabs.SelectedTab.Equals(TabExportPruefen) Then
                                  ' Tab "Export pruefen"
                                  ExportPruefung_DatenLaden()
                              Else
                                  ' Tab "Versions-Kommentare ausgeben"
                                  VersionsKommentare_DatenLaden()
                              End If
                          End Sub
    End Sub

    Public Sub VersionsKommentare_DatenLaden()
        Log.Trace("")
        Try
            Cursor = Cursors.WaitCursor
            Dim RetVal As ReturnValue = ImExport.KatalogeZumExportKommentare(DtpVersionsKommentareGeandertAm.SelectedDate)
            ' Only the returned Message is displayed; any other content of RetVal is ignored here.
            TxtVersionsKommentareAusgabe.Text = RetVal.Message
        Catch ex As Exception
            Log.Error(ex)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub ExportPruefung_DatenLaden()
        Log.Trace("")
        Try
            Cursor = Cursors.WaitCursor
            Dim RetVal As ReturnValue = ImExport.KatalogeZumExportPruefen()
            TxtExportPruefungAusgabe.Text = RetVal.Message
        Catch ex As Exception
            Log.Error(ex)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
