' Builds an in-memory DataSet from one assessment row, the current company and the current
' assessment, and hands it to a report for preview, printing, PDF output or template design. Each
' button handler first checks the selection (the design handler skips this check) and then calls
' BerichtDatenBereitstellenUndBinden. That method disposes and rebuilds the report list and binds
' it to freshly built tables. The handler then sets the report's mode flags and calls
' BerichteAusgeben. Preview and design produce output on the UI thread, while printing and PDF
' output use a worker thread that the handler joins. The Berichte list and the selected row are
' the state shared across these steps, so output depends on a successful binding having filled the
' list first.
Imports System.Threading

Public Class DruckdialogBeurteilungszeile
    Inherits BasisForm

#Region "Variablen"

    ''' <summary>
    ''' The single row that gets printed. BerichtDatenBereitstellenUndBinden places only this row
    ''' into its row list. It starts as an empty row and is replaced by the parameterised
    ''' constructor. AuswahlUeberpruefen refuses output when it is Nothing.
    ''' </summary>
    Public Property Beurteilungszeile As New GefaehrdungsZeile

    ''' <summary>
    ''' Rebuilt on every binding call: earlier reports are disposed and exactly one new report is
    ''' added. BerichteAusgeben outputs only index 0, so it needs this list to be non-empty.
    ''' </summary>
    Public Property Berichte As New List(Of Report)

    ''' <summary>
    ''' Set to True right after AddHandlers runs. Any later check on the same instance therefore
    ''' skips the wiring, and each button keeps a single Click handler.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Designer setup runs before handler wiring because AddHandlers attaches to the buttons that
    ''' InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        'Eine Redundanz der AddHandler-Methode verhindern
        If Not IstInitialisiert Then
            AddHandlers()

            IstInitialisiert = True
        End If

        'Design-Modus beim Testen sichtbar machen
        If JV_DEBUG_DEV Then
            ' The design button starts hidden, so Design can only be reached through the UI when
            ' the debug flag is set.
            BtnDesign.Visible = True
        End If
    End Sub

    Public Sub New(ByVal gefZeile As GefaehrdungsZeile)
        ' Chaining to the parameterless constructor means controls and handlers exist before the
        ' row is assigned. A Nothing argument leaves the form unable to output, because
        ' AuswahlUeberpruefen then stops with a prompt.
        Me.New()

        Beurteilungszeile = gefZeile
    End Sub

    Private Sub AddHandlers()
        Log.Trace("")

        Try
            ' The file-output button reuses Drucken with pdfAusgabe True, which switches it to the
            ' save-dialog and PDF path.
            AddHandler BtnDateiausgabe.Click, Sub() Drucken(True)
            AddHandler BtnDrucken.Click, Sub() Drucken()
            AddHandler BtnVorschau.Click, Sub() Vorschau()

            ' Design's parameters are unused, so Nothing is passed for both.
            AddHandler BtnDesign.Click, Sub() Design(Nothing, Nothing)

            AddHandler Me.KeyUp,
                Sub(sender As Object, e As KeyEventArgs)
                    ' Closing on Escape only needs KeyUp. Other keys fall through without any
                    ' effect.
                    If e.KeyCode = Keys.Escape Then
                        Me.Close()
                    End If
                End Sub
        Catch ex As Exception
            ' Wiring errors are only logged, so the form still opens, just with fewer working
            ' buttons.
            Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Eigene Methoden"

    Private Sub Vorschau()
        Log.Trace("")

        Try
            ' The wait cursor is restored in Finally, so validation or binding failures cannot
            ' leave it stuck.
            Cursor = Cursors.WaitCursor

            'Auswahl überprüfen
            If AuswahlUeberpruefen() = True Then

                'Daten bereitstellen und Berichte füllen. Gleichzeitig auch Vorlagen anbinden
                If BerichtDatenBereitstellenUndBinden() = True Then

                    For Each bericht As Report In Berichte
                        'Angeben, ob der Design-Modus aufgerufen werden soll
                        bericht.DesignMode = False
                        ' Preview mode with design off. The output then runs synchronously on the
                        ' UI thread, unlike in Drucken.
                        bericht.Vorschau = True
                    Next

                    'Berichte ausgeben
                    BerichteAusgeben()
                End If
            End If
        Catch ex As Exception
            Log.Error(ex)
            ' Errors from binding or output that reach this handler are both logged and shown to
            ' the user.
            AuswahlDialog.SingleUse("Fehler bei der Vorschau: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub Drucken(Optional ByVal pdfAusgabe As Boolean = False)
        Log.Trace("")

        Try
            Cursor = Cursors.WaitCursor

            'Auswahl überprüfen
            If AuswahlUeberpruefen() = True Then

                'Daten bereitstellen und Berichte füllen. Gleichzeitig auch Vorlagen anbinden
                If BerichtDatenBereitstellenUndBinden() = True Then

                    ' speichern mirrors pdfAusgabe. The save dialog therefore opens only for file
                    ' output, and plain printing skips straight to the thread.
                    Dim speichern As Boolean = pdfAusgabe
                    Dim speicherort As String = ""
                    Dim wurdeAbgebrochen As Boolean = False

                    'Informationen in die Berichte einspeisen
                    If pdfAusgabe = True Then
                        speichern = True
                        For Each bericht In Berichte
                            ' PdfAusgabe is set here and again once the target path is known. Both
                            ' assignments happen before the output thread starts.
                            bericht.PdfAusgabe = True
                        Next
                    End If

                    'Berichte abfüllen und in einem eigenen Thread öffnen
                    For Each bericht In Berichte
                        bericht.DesignMode = False
                        ' Vorschau False distinguishes direct printing from the preview path,
                        ' which sets it True.
                        bericht.Vorschau = False
                    Next

                    'Speicherort abfragen
                    If speichern = True Then

                        If speicherort = "" Then
                            Using sfd As New SaveFileDialog
                                With sfd
                                    .DefaultExt = ".pdf"
                                    .Filter = "PDF-Datei|*.pdf"
                                    .Title = "Speicherort angeben"

                                    ' The dialog's result is not checked; an empty FileName is
                                    ' what signals cancellation.
                                    .ShowDialog()

                                    If .FileName <> "" Then
                                        speicherort = .FileName
                                    Else
                                        ' On cancel, nothing is output and the method leaves
                                        ' early. The Using block still disposes the dialog, and
                                        ' Finally still restores the cursor.
                                        AuswahlDialog.SingleUse("Die Ausgabe des Berichts wurde abgebrochen.", MsgBoxStyle.Information, "Ausgabe")
                                        Exit Sub
                                    End If
                                End With
                            End Using
                        End If

                        'Speicherort an Bericht(e) übermitteln
                        For Each bericht In Berichte
                            bericht.PdfAusgabe = True
                            ' Every report in the list receives the same target path, although
                            ' only index 0 is output.
                            bericht.PdfZielpfad = speicherort
                        Next

                    End If

                    'Einen Thread erzeugen und die Berichts-Ausgabe starten. Wichtig: So wird vermieden, dass
                    'bei der Ausgabe selbst die Steuerung unserer Form blockiert wird!
                    Dim ausgabeThread As New Thread(AddressOf BerichteAusgeben)
                    ' Join holds this method until the thread has finished, so the message and
                    ' GC.Collect come only after the output.
                    ausgabeThread.Start()

                    'Abwarten, bis der Thread abgearbeitet wurde
                    ausgabeThread.Join()

                    ' The completion message appears only for file output. Plain printing ends
                    ' without a message.
                    If pdfAusgabe = True AndAlso wurdeAbgebrochen = False Then
                        'Der Ausgabe-Erfolg wird nur gemeldet, wenn keine Druckausgabe erfolgt.
                        AuswahlDialog.SingleUse("Die Ausgabe des Berichts ist abgeschlossen.", MsgBoxStyle.Information, "Ausgabe")
                    End If

                    GC.Collect()

                End If
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler bei der Ausgabe: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Output runs only when binding succeeded, and the modes are reset only after the output call
    ''' returns.
    ''' </summary>
    Private Sub Design(sender As Object, e As KeyEventArgs)
        ' Design skips AuswahlUeberpruefen, so it runs even when no checkbox is ticked. Errors are
        ' only logged, with no message to the user.
        Log.Trace("")

        Try
            'Daten bereitstellen und Berichte füllen. Gleichzeitig auch Vorlagen anbinden
            If BerichtDatenBereitstellenUndBinden() = True Then

                'Informationen in die Berichte einspeisen
                For Each bericht As Report In Berichte
                    'Eingabemodus angeben
                    bericht.DesignMode = True
                    ' Design mode is combined with preview, and output happens synchronously on
                    ' the UI thread.
                    bericht.Vorschau = True
                Next

                'Diesmal immer als Vorschau ausgeben
                BerichteAusgeben()

            End If

            'Den Desingmodus zurücksetzen
            For Each bericht As Report In Berichte
                ' The flags are reset even when binding failed. In that case the list holds
                ' whatever the failed call left in it.
                bericht.DesignMode = False
                bericht.Vorschau = False
            Next

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Hilfsmethoden"

    Private Function AuswahlUeberpruefen() As ReturnValue
        Log.Trace("")

        ' The result starts as a failure. Each Exit Try jumps past the success assignment, so only
        ' a fully passed check returns success.
        Dim rv As New ReturnValue(False)

        Try
            ' A row is required. The default property value is a new row, so this case is reached
            ' only when Nothing was assigned, for example through the constructor.
            If Beurteilungszeile Is Nothing Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zuvor eine Zeile aus, die Sie ausgeben möchten!", MsgBoxStyle.OkOnly, "Ausgabe")
                Exit Try
            End If

            ' At least one of the four output parts must be ticked. These same checkbox states are
            ' later passed to the report as the Ausgabe variables.
            If ChkBeurteilungen.Checked = False And
               ChkAnlagenBilder.Checked = False And
               ChkAnlagenDokumente.Checked = False And
               ChkAnlagenZusatzinfos.Checked = False Then
                AuswahlDialog.SingleUse("Bitte wählen Sie aus, welche Teile der Zeile sie ausgeben möchten!", MsgBoxStyle.OkOnly, "Ausgabe")
                Exit Try
            End If

            rv.Success = True
        Catch ex As Exception
            ' An exception counts as a failed check and carries its message in the return value.
            rv.SetValues(False, ex.Message)
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Überprüfen der Auswahl: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try

        Return rv
    End Function

    'Das Dataset, das dem Bericht zugrundeliegt, ausfüllen, eine Fehlermeldung im Rückgabewert übermitteln und die Vorlagen anbinden
    Private Function BerichtDatenBereitstellenUndBinden() As ReturnValue
        Log.Trace("")

        Dim rv As New ReturnValue(False)

        Try
            ' Old reports are disposed before clearing, so each call starts from exactly one new
            ' report.
            Berichte.ForEach(Sub(bericht) bericht.Dispose())
            Berichte.Clear()
            ' The report is created with preview and the print menu enabled. The calling handler
            ' then overwrites DesignMode and Vorschau before output.
            Berichte.Add(New Report With {.ReportName = "GefaehrdungsZeile_A4quer.lst", .ReportTitel = "Gefährdungszeile", .MitDruckMenu = True, .Vorschau = True})

            'DataTable definieren
            Dim DtUnternehmen As New DataTable("Unternehmen")
            DtUnternehmen.Columns.Add("UnternehmenId", GetType(Integer))
            DtUnternehmen.Columns.Add("Bezeichnung1", GetType(String))
            DtUnternehmen.Columns.Add("Bezeichnung2", GetType(String))
            DtUnternehmen.Columns.Add("Bezeichnung3", GetType(String))
            DtUnternehmen.Columns.Add("Anschrift1", GetType(String))
            DtUnternehmen.Columns.Add("Anschrift2", GetType(String))
            DtUnternehmen.Columns.Add("Anschrift3", GetType(String))
            DtUnternehmen.Columns.Add("Logo", GetType(String))
            ' WirksamkeitRisikoAnzeigen holds no stored setting. It is computed from the company's
            ' branch when the row is added below.
            DtUnternehmen.Columns.Add("WirksamkeitRisikoAnzeigen", GetType(Boolean))

            'DataTable definieren
            Dim DtBeurteilungen As New DataTable("Beurteilungen")
            DtBeurteilungen.Columns.Add("BeurteilungId", GetType(Integer))
            DtBeurteilungen.Columns.Add("UnternehmenId", GetType(Integer))
            DtBeurteilungen.Columns.Add("Bezeichnung", GetType(String))
            DtBeurteilungen.Columns.Add("ErstelltDurch", GetType(String))
            DtBeurteilungen.Columns.Add("ErgaenzendeAngaben", GetType(String))
            DtBeurteilungen.Columns.Add("Stand", GetType(String))
            DtBeurteilungen.Columns.Add("BearbeitungsStatus", GetType(String))

            'DataTable definieren
            Dim DtZeilen As New DataTable("Zeilen")
            DtZeilen.Columns.Add("ZeileId", GetType(Integer))
            DtZeilen.Columns.Add("BeurteilungId", GetType(Integer))
            ' Each WECHSEL column holds a flag set on the first row and whenever the preceding
            ' text column differs from the previous row. The report template can use it to repeat
            ' group headers only on a change.
            DtZeilen.Columns.Add("BeurteilungWECHSEL", GetType(Boolean))
            DtZeilen.Columns.Add("Arbeitsbereich", GetType(String))
            DtZeilen.Columns.Add("ArbeitsbereichWECHSEL", GetType(Boolean))
            DtZeilen.Columns.Add("Arbeitsumgebung", GetType(String))
            DtZeilen.Columns.Add("ArbeitsumgebungWECHSEL", GetType(Boolean))
            DtZeilen.Columns.Add("Teilbereich", GetType(String))
            DtZeilen.Columns.Add("TeilbereichWECHSEL", GetType(Boolean))
            DtZeilen.Columns.Add("Brotkrumen", GetType(String))
            DtZeilen.Columns.Add("BrotkrumenWECHSEL", GetType(Boolean))
            DtZeilen.Columns.Add("Gefaehrdung", GetType(String))
            DtZeilen.Columns.Add("Risiko", GetType(String))
            ' The risk graphic column stores the row's Bitmap directly, so the image travels
            ' inside the DataSet.
            DtZeilen.Columns.Add("RisikoGrafik", GetType(Bitmap))
            DtZeilen.Columns.Add("Anhaenge", GetType(String))
            DtZeilen.Columns.Add("BilderAnzahl", GetType(Integer))
            DtZeilen.Columns.Add("DokumenteAnzahl", GetType(Integer))
            DtZeilen.Columns.Add("Schutzmassnahmen", GetType(String))
            DtZeilen.Columns.Add("MassnahmeWann", GetType(Date))
            DtZeilen.Columns.Add("MassnahmeWer", GetType(String))
            DtZeilen.Columns.Add("MassnahmeWie", GetType(Boolean))
            DtZeilen.Columns.Add("WirksamkeitWann", GetType(Date))
            DtZeilen.Columns.Add("WirksamkeitWer", GetType(String))
            DtZeilen.Columns.Add("WirksamkeitWie", GetType(Boolean))
            DtZeilen.Columns.Add("WirksamkeitRisiko", GetType(String))
            DtZeilen.Columns.Add("WirksamkeitRisikoGrafik", GetType(Bitmap))
            DtZeilen.Columns.Add("Infotexte", GetType(String))
            DtZeilen.Columns.Add("InfotexteBefuellt", GetType(Boolean))

            'DataTable definieren
            Dim DtZeilenBilder As New DataTable("ZeilenBilder")
            DtZeilenBilder.Columns.Add("BildId", GetType(Integer))
            DtZeilenBilder.Columns.Add("ZeileId", GetType(Integer))
            DtZeilenBilder.Columns.Add("Bezeichnung", GetType(String))
            DtZeilenBilder.Columns.Add("Hinweise", GetType(String))
            DtZeilenBilder.Columns.Add("Pfad", GetType(String))
            ' Picture content is stored as Image. It is filled with the possibly scaled-down
            ' graphic rather than the path.
            DtZeilenBilder.Columns.Add("Inhalt", GetType(Image))

            'DataTable definieren
            Dim DtZeilenDokumente As New DataTable("ZeilenDokumente")
            DtZeilenDokumente.Columns.Add("DokumentId", GetType(Integer))
            DtZeilenDokumente.Columns.Add("ZeileId", GetType(Integer))
            DtZeilenDokumente.Columns.Add("Bezeichnung", GetType(String))
            DtZeilenDokumente.Columns.Add("Hinweise", GetType(String))
            DtZeilenDokumente.Columns.Add("Pfad", GetType(String))

            'Das Unternehmen als Kopfzeile
            DtUnternehmen.Rows.Add(AktuellesUnternehmen.Id,
                                   AktuellesUnternehmen.Bezeichnung1,
                                   AktuellesUnternehmen.Bezeichnung2,
                                   AktuellesUnternehmen.Bezeichnung3,
                                   AktuellesUnternehmen.Anschrift1,
                                   AktuellesUnternehmen.Anschrift2,
                                   AktuellesUnternehmen.Anschrift3,
                                   AktuellesUnternehmen.Logo,
                                   AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios)

            'Variablen
            For Each bericht As Report In Berichte
                ' Only the Id is passed with an explicit Text field type. The other variables rely
                ' on the ReportVariable default for their type.
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Id", AktuellesUnternehmen.Id, combit.Reporting.LlFieldType.Text))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Bezeichnung1", AktuellesUnternehmen.Bezeichnung1))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Bezeichnung2", AktuellesUnternehmen.Bezeichnung2))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Bezeichnung3", AktuellesUnternehmen.Bezeichnung3))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Anschrift1", AktuellesUnternehmen.Anschrift1))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Anschrift2", AktuellesUnternehmen.Anschrift2))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Anschrift3", AktuellesUnternehmen.Anschrift3))
                bericht.ReportVariablen.Add(New ReportVariable("Unternehmen.Logo", AktuellesUnternehmen.Logo))

                ' The cover page is always switched off for single-row output.
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.Deckblatt", False, combit.Reporting.LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.Beurteilungen", ChkBeurteilungen.Checked, combit.Reporting.LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.AnlagenBilder", ChkAnlagenBilder.Checked, combit.Reporting.LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.AnlagenDokumente", ChkAnlagenDokumente.Checked, combit.Reporting.LlFieldType.Boolean))
                bericht.ReportVariablen.Add(New ReportVariable("Ausgabe.AnlagenZusatzinfos", ChkAnlagenZusatzinfos.Checked, combit.Reporting.LlFieldType.Boolean))

                ' The print date is a fixed-format string built from today's date using the
                ' dd.MM.yyyy pattern.
                bericht.ReportVariablen.Add(New ReportVariable("AusdruckDatum", Format(Today, "dd.MM.yyyy")))
            Next

            'Pro GefaehrdungsBeurteilung die Daten in DataTable einfüllen
            Dim beurteilungen As New List(Of GefaehrdungsBeurteilung) From {AktuelleBeurteilung}

            'Die Variablen dienen nur dazu zu erkennen, ob sich der Inhalt der Spalte geändert hat. Wenn ja, wird das Flag gesetzt,
            'woraufhin dann der übergeordnete Inhalt wieder gedruckt wird (Arbeitsbereich, Arbeitsumgebungsbereich, Gefährdungsbereich,
            'Brotkrumen...)
            Dim beurteilungsWechsel As Boolean = True

            ' All change flags start True, so the first row of an assessment always carries every
            ' header.
            For Each gefBeurteilung As GefaehrdungsBeurteilung In beurteilungen

                'Am Anfang jeder Beurteilung einen Flag setzen
                beurteilungsWechsel = True

                'Wechselanzeige für die Spalten
                Dim arbeitsbereichWechsel As Boolean = True
                Dim arbeitsumgebungsbereichWechsel As Boolean = True
                Dim gefaehrdungsbereichWechsel As Boolean = True

                'Um die Änderung in der Brotkrumen-Spalte zu erkennen, muss ich den letzten Wert irgendwie speichern
                Dim arbeitsumgebungLetzte As String = ""
                Dim gefaehrdungsbereichLetzter As String = ""
                Dim teilbereichListe As New List(Of String)
                'Die "Brotkrumen"-Spalte besteht aus mehreren Spalten
                Dim brotkrumenLetzte As String = ""
                'Den Wechselanzeige-Flag immer am Anfang einer Beurteilung erstmal setzen
                Dim brotkrumenWechsel As Boolean = True

                'Die auszugebende Zeile
                Dim zeilenListe As New List(Of GefaehrdungsZeile) From {Beurteilungszeile}
                ' Both counts are taken from the one-element list, so each equals 1 here. They
                ' only steer which hint text the empty-list branch picks.
                Dim gesamtanzahl As Integer = zeilenListe.Count
                Dim sichtbareAnzahl As Integer = zeilenListe.Count

                'Der Gefährdungsbeurteilungstext wird nur einmal eingefügt, und zwar bei der allerersten Zeile, deshalb vorher diesen
                'Feldinhalt speichern
                If zeilenListe.Count > 0 Then
                    ' The assessment header row is added once per assessment, and only when there
                    ' are rows. The creator column holds a name looked up from the personnel id.
                    DtBeurteilungen.Rows.Add(gefBeurteilung.Id,
                                             AktuellesUnternehmen.Id,
                                             gefBeurteilung.Bezeichnung,
                                             Personal.PersonallisteNameZuIdErmitteln(gefBeurteilung.ErstelltDurchPersonalId),
                                             gefBeurteilung.ErgaenzendeAngaben,
                                             gefBeurteilung.Stand,
                                             gefBeurteilung.BearbeitungsstatusText)
                End If

                If zeilenListe.Count = 0 Then
                    'Wenn die Beurteilung gar nichts enthält, oder auch nur die Zeilen herausgefiltert wurden,
                    'wird eine Musterzeile eingefügt, die lediglich den Hinweis enthält, dass entweder gar keine Zeilen
                    'in der Beurteilung vorhanden sind oder aber die vorhandenen Zeilen herausgefiltert sind
                    Dim hinweisMessage As String = "Es können keine Zeilen angezeigt werden."
                    ' The hint is chosen in order: no rows at all, then only hidden rows, then
                    ' only filtered rows.
                    If gesamtanzahl = 0 Then
                        hinweisMessage = "Diese Beurteilung enthält keine Zeilen."
                    ElseIf sichtbareAnzahl = 0 Then
                        hinweisMessage = "Diese Beurteilung enthält nur ausgeblendete Zeilen."
                    Else
                        hinweisMessage = "Diese Beurteilung enthält nur Zeilen, die herausgefiltert wurden."
                    End If
                    ' The placeholder row carries just the assessment id and the hint text in
                    ' Arbeitsbereich. It then passes through the same row loop as real rows.
                    zeilenListe.Add(New GefaehrdungsZeile() With {.GefaehrdungsbeurteilungId = gefBeurteilung.Id, .Arbeitsbereich = hinweisMessage})
                End If

                'Pro Zeile die Variablen füllen
                For Each Zeile As GefaehrdungsZeile In zeilenListe

                    'Die Variablen füllen
                    If Zeile.Arbeitsbereich <> arbeitsumgebungLetzte Then arbeitsbereichWechsel = True
                    ' Each flag is only ever switched to True here. It is reset to False at the
                    ' end of each pass, so it stays True only for rows whose value differs from
                    ' the previous row.
                    If Zeile.Arbeitsumgebung <> arbeitsumgebungLetzte Then arbeitsumgebungsbereichWechsel = True 'Die Spalte für den Arbeitsumgebungsbereich
                    If Zeile.Teilbereich <> gefaehrdungsbereichLetzter Then gefaehrdungsbereichWechsel = True 'Die Spalte für den Gefährdungsbereich

                    'Den Inhalt aller Felder der Spalte "Brotkrumen" (Teilbereiche) zusammenfügen und prüfen
                    teilbereichListe.Clear()
                    ' Line breaks become spaces and one pass of double spaces collapses them. For
                    ' example, "Halle" CR LF "A" gives "Halle  A" and then "Halle A". Empty parts
                    ' are left out of the breadcrumb.
                    Dim aBre As String = Zeile.Arbeitsbereich.Replace(vbCr, " ").Replace(vbLf, " ").Replace("  ", " ").Trim
                    If aBre <> "" Then teilbereichListe.Add(aBre)
                    Dim arU As String = Zeile.Arbeitsumgebung.Replace(vbCr, " ").Replace(vbLf, " ").Replace("  ", " ").Trim
                    If arU <> "" Then teilbereichListe.Add(arU)
                    Dim gBe As String = Zeile.Teilbereich.Replace(vbCr, " ").Replace(vbLf, " ").Replace("  ", " ").Trim
                    If gBe <> "" Then teilbereichListe.Add(gBe)
                    'Der zusammengeführte Text für die "Brotkrumen"-Spalte
                    Dim brotkrumen As String = String.Join(" > ", teilbereichListe.ToArray)
                    'Nach der möglichen Anpassung den ermittelten Text mit der Vorzeile vergleichen 
                    If brotkrumen <> brotkrumenLetzte Then brotkrumenWechsel = True
                    'Der Anhänge-Spalte
                    Dim anhaenge As String = ""

                    If Zeile.GefaehrdungsBilder.Count > 0 Then
                        If anhaenge <> "" Then anhaenge &= vbCrLf
                        ' The heading count includes pictures marked for deletion, while only
                        ' unmarked pictures get an id line and a table row. For example, two
                        ' pictures with one marked give "2 Bilder:" followed by one "[id]" line.
                        anhaenge &= Zeile.GefaehrdungsBilder.Count.ToString & " " & If(Zeile.GefaehrdungsBilder.Count = 1, "Bild", "Bilder") & ":" & vbCrLf

                        For Each bild As GefaehrdungsBild In Zeile.GefaehrdungsBilder

                            If bild.LoeschenVorgemerkt = False Then

                                Dim bildGrafik As Image = bild.Grafik

                                Dim maxBreite As Integer = 800

                                ' Pictures wider than 800 or taller than 600 pixels are scaled to
                                ' fit within 800 x 600 before they are stored in the DataTable.
                                If bildGrafik.Width > maxBreite Or bildGrafik.Height > 600 Then
                                    ' Both sides use the same factor, so the aspect ratio is kept:
                                    ' a 1600 x 1200 picture gives 800 x 600; the Double results
                                    ' are rounded to Integer.
                                    Dim faktor As Double = Math.Min(maxBreite / bildGrafik.Width, 600 / bildGrafik.Height)
                                    ' Assigning the Double product to Integer rounds it. For
                                    ' example, a 1000 x 700 picture has a factor of min(0.8,
                                    ' 0.857) = 0.8 and becomes 800 x 560.
                                    Dim neueBreite As Integer = bildGrafik.Width * faktor
                                    Dim maxHoehe As Integer = bildGrafik.Height * faktor
                                    bildGrafik.Dispose()
                                    bildGrafik = ResizeImage(bild.Grafik, neueBreite, maxHoehe)
                                    ' If ResizeImage returns Nothing, the row stores the picture's
                                    ' Grafik instead of a scaled copy.
                                    If bildGrafik Is Nothing Then
                                        bildGrafik = bild.Grafik
                                    End If
                                End If

                                'Einfügen in die Bilder-Tabelle
                                DtZeilenBilder.Rows.Add(bild.Id, Zeile.Id, bild.Bezeichnung, bild.Hinweise, bild.Pfad, bildGrafik)
                                ' The attachment text lists each picture only as its bracketed id,
                                ' which matches the BildId stored in the pictures table.
                                anhaenge &= "[" & bild.Id.ToString & "]" & vbCrLf

                            End If

                        Next
                    End If

                    If Zeile.GefaehrdungsDokumente.Count > 0 Then
                        If anhaenge <> "" Then anhaenge &= vbCrLf
                        anhaenge &= Zeile.GefaehrdungsDokumente.Count.ToString & " " & If(Zeile.GefaehrdungsDokumente.Count = 1, "Weitere", "Weitere") & ":" & vbCrLf

                        For Each dokument As GefaehrdungsDokument In Zeile.GefaehrdungsDokumente
                            If dokument.LoeschenVorgemerkt = False Then
                                ' Documents go in as rows linked by ZeileId, and only those not
                                ' marked for deletion are included, as with pictures.
                                DtZeilenDokumente.Rows.Add(dokument.Id, Zeile.Id, dokument.Bezeichnung, dokument.Hinweise, dokument.Pfad)
                                anhaenge &= "[" & dokument.Id.ToString & "]" & vbCrLf
                            End If
                        Next

                    End If

                    'Zusätzliche Infos
                    If Zeile.InfotexteTEXT.Trim <> "" Then
                        ' Each section is separated from the previous one by an extra line break.
                        ' The additional-info section lists the row's own id as its reference.
                        If anhaenge <> "" Then anhaenge &= vbCrLf
                        anhaenge &= "Zusatzinfos:" & vbCrLf
                        anhaenge &= "[" & Zeile.Id.ToString & "]" & vbCrLf
                    End If

                    'Die Felder Risiko und Wirksamkeit
                    Dim risiko As String = Zeile.RisikoRisiko.Bezeichnung
                    Dim risikoWirksamkeit As String = Zeile.WirksamkeitRisikoRisiko.Bezeichnung
                    ' The stage-and-studio branch adds the numeric measure under both risk labels.
                    If AktuellesUnternehmen IsNot Nothing AndAlso AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios Then
                        risiko &= vbCrLf & Zeile.RisikoRisiko.Masszahl
                        risikoWirksamkeit &= vbCrLf & Zeile.WirksamkeitRisikoRisiko.Masszahl
                    End If
                    ' Only values longer than one character after trimming are appended in
                    ' parentheses. For example, "A" is skipped, while "B2" gives the label, a line
                    ' break and "(B2)".
                    If Zeile.RisikoRisiko.Wert.Trim.Length > 1 Then
                        risiko &= vbCrLf & "(" & Zeile.RisikoRisiko.Wert.Trim() & ")"
                    End If
                    If Zeile.WirksamkeitRisikoRisiko.Wert.Trim.Length > 1 Then
                        risikoWirksamkeit &= vbCrLf & "(" & Zeile.WirksamkeitRisikoRisiko.Wert.Trim() & ")"
                    End If
                    ' The marker for the specific method is added only to the initial risk, not to
                    ' the effectiveness risk.
                    If Zeile.RisikoBewertungsmethode = RisikoBewertungsmethode.Spezifisch Then
                        risiko &= vbCrLf & vbCrLf & "Spez. Verf."
                    End If

                    ' The positional values must follow the 28 Zeilen columns in order. The last
                    ' value is True when the trimmed additional-info text is non-empty.
                    DtZeilen.Rows.Add(Zeile.Id,
                                      Zeile.GefaehrdungsbeurteilungId,
                                      beurteilungsWechsel,
                                      Zeile.Arbeitsbereich,
                                      arbeitsbereichWechsel,
                                      Zeile.Arbeitsumgebung,
                                      arbeitsumgebungsbereichWechsel,
                                      Zeile.Teilbereich,
                                      gefaehrdungsbereichWechsel,
                                      brotkrumen,
                                      brotkrumenWechsel,
                                      Zeile.Gefaehrdung,
                                      risiko,
                                      Zeile.RisikoRisiko.KugelGross,
                                      anhaenge,
                                      Zeile.GefaehrdungsBilder.Count,
                                      Zeile.GefaehrdungsDokumente.Count,
                                      Zeile.Schutzmassnahmen,
                                      Zeile.MassnahmeWann,
                                      Zeile.MassnahmeWerPersonal.DisplayMember,
                                      Zeile.MassnahmeWie,
                                      Zeile.WirksamkeitWann,
                                      Zeile.WirksamkeitWerPersonal.DisplayMember,
                                      Zeile.WirksamkeitWie,
                                      risikoWirksamkeit,
                                      Zeile.WirksamkeitRisikoRisiko.KugelGross,
                                      Zeile.Infotexte,
                                      Not String.IsNullOrEmpty(Zeile.InfotexteTEXT.Trim))

                    '************************************************
                    'Den aktuellen Wert für die nächste Runde sichern
                    '************************************************
                    Dim arbeitsbereichLetzter As String = Zeile.Arbeitsbereich
                    ' Storing the current values lets the next pass compare against this row.
                    ' Clearing the flags afterwards means a following row with identical texts
                    ' gets False in every WECHSEL column.
                    arbeitsumgebungLetzte = Zeile.Arbeitsumgebung
                    gefaehrdungsbereichLetzter = Zeile.Teilbereich
                    'Abspeichern des Inhalts der Zeile
                    'Den Filtertext nur ausgeben, wenn sich der Text geändert hat, daher die alte Variable als Vergleich
                    'speichern.
                    arbeitsbereichWechsel = False
                    arbeitsumgebungsbereichWechsel = False
                    gefaehrdungsbereichWechsel = False
                    brotkrumenLetzte = brotkrumen
                    brotkrumenWechsel = False
                    beurteilungsWechsel = False
                Next

            Next

            'Das DataSet definieren
            Dim DsBericht As New DataSet("ReportDaten")
            ' The tables must belong to the DataSet before relations can link their columns.
            DsBericht.Tables.AddRange({DtUnternehmen, DtBeurteilungen, DtZeilen, DtZeilenBilder, DtZeilenDokumente})

            'Relationen definieren
            DsBericht.Relations.Add(New DataRelation("Unternehmen_Beurteilungen", DtUnternehmen.Columns("UnternehmenId"), DtBeurteilungen.Columns("UnternehmenId")))
            DsBericht.Relations.Add(New DataRelation("Beurteilungen_Zeilen", DtBeurteilungen.Columns("BeurteilungId"), DtZeilen.Columns("BeurteilungId")))
            DsBericht.Relations.Add(New DataRelation("Zeilen_Bilder", DtZeilen.Columns("ZeileId"), DtZeilenBilder.Columns("ZeileId")))
            DsBericht.Relations.Add(New DataRelation("Zeilen_Dokumente", DtZeilen.Columns("ZeileId"), DtZeilenDokumente.Columns("ZeileId")))

            'Die Berichte mit der Datenquelle verknüpfen
            For Each bericht As Report In Berichte
                ' Each report is bound to the same DataSet instance.
                bericht.DatenBinden(DsBericht, "")
            Next

            'Falls alles erfolgreich verlaufen ist:
            rv.SetValues(True)

        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Bereitstellen der Daten: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try

        Return rv
    End Function

    Private Sub BerichteAusgeben()
        Log.Trace("")

        ' Only the first report is output, and it receives the calling thread. This is the worker
        ' thread when called from Drucken and the UI thread when called from Vorschau or Design.
        ' An empty list makes the index access throw.
        Berichte(0).Ausgeben(Thread.CurrentThread)

    End Sub


#End Region

End Class
