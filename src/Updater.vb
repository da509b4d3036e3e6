Imports System.ComponentModel
Imports System.Configuration
Imports System.Net
Imports System.Text
Imports Ical.Net

Public Class Updater
    ''' <summary>
    ''' Default download hint. UpdatePruefen overwrites it only when an update entry has no URL. So
    ''' if several updates are found and all of them carry URLs, this text is still what
    ''' MitDownloadHinweis appends.
    ''' </summary>
    Private Shared HinweisNichtVerfuegbar As String = "Um das Update zu erhalten, kontaktieren Sie den Beispiel-Verlag."

    ''' <summary>
    ''' Every shared event in this class is raised with Nothing as sender. The two Gestartet/Beendet
    ''' events also pass Nothing as their EventArgs.
    ''' </summary>
    Public Shared Event DownloadUpdateDateiDefinitionenGestartet(sender As Object, e As EventArgs)
    Public Shared Event DownloadUpdateDateiDefinitionenBeendet(sender As Object, e As EventArgs)
    Public Shared Event DownloadFortschritt(sender As Object, e As DownloadFortschrittEventArgs)
    Public Shared Event DownloadFertig(sender As Object, e As DownloadFertigEventArgs)
    ''' <summary>
    ''' Shared result list. VersionInfoLadenUndVergleichen refills it, then UpdatePruefen reads it
    ''' to build messages and UpdateLadenStarten reads it to pick the files to download.
    ''' </summary>
    Public Shared UpdateDateiDefinitionen As New List(Of UpdateDateiDefinition)

    ''' <summary>
    ''' Holds the result of the most recent UpdatePruefen call. It is replaced on every call,
    ''' whatever the outcome.
    ''' </summary>
    Public Shared UpdatePruefStatus As ReturnValue = New ReturnValue(False, "")
    ''' <summary>
    ''' Guards the AddHandler in UpdateLadenStarten. Without it, every download run would attach
    ''' DownloadAbschliessen again, and each finished download would start the installer several
    ''' times.
    ''' </summary>
    Private Shared downloadFertigRegistriert As Boolean = False
    ''' <summary>
    ''' Set by UpdatePruefen. It is filled only when updates were found; otherwise its Message and
    ''' Success are cleared on the existing object.
    ''' </summary>
    Public Shared UpdateReleaseNotes As ReturnValue = New ReturnValue(False, "")

    ''' <summary>
    ''' ConfigurationManager.IstBetaVersion selects the beta or the regular channel. The release
    ''' notes and setup URLs below make the same choice, so all three always point to the same
    ''' channel.
    ''' </summary>
    Public Shared ReadOnly Property urlUpdateInfo() As String
        Get
            If ConfigurationManager.IstBetaVersion Then
                Return "https://gedoku.beispielverlag.example/beta/version"
            Else
                Return "https://gedoku.beispielverlag.example/updates/version"
            End If
        End Get
    End Property
    Public Shared ReadOnly Property urlReleasenotes() As String
        Get
            If ConfigurationManager.IstBetaVersion Then
                Return "https://gedoku.beispielverlag.example/beta/releasenotes"
            Else
                Return "https://gedoku.beispielverlag.example/updates/releasenotes"
            End If
        End Get
    End Property
    Public Shared ReadOnly Property urlDownloadWebsite() As String
        Get
            If ConfigurationManager.IstBetaVersion Then
                Return "https://gedoku.beispielverlag.example/beta/setup"
            Else
                Return "https://gedoku.beispielverlag.example/updates/setup"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The version file names components in text, and Enum.Parse matches that text against these
    ''' names. Unbekannte is the default of a new definition and is rejected during parsing.
    ''' </summary>
    Public Enum UpdateKomponente
        Unbekannte = -1
        Programm = 0
        Katalog = 1
        Muster = 2
    End Enum

    ''' <summary>
    ''' NurVersionsnummern keeps the summary message built by VersionInfoLadenUndVergleichen. The
    ''' other two options replace it with a user-facing text, and MitDownloadHinweis also appends
    ''' the download hint.
    ''' </summary>
    Public Enum UpdatePruefoption
        NurVersionsnummern
        MitAusfuehrlichemStatus
        MitDownloadHinweis
    End Enum

    ''' <summary>
    ''' One parsed line of the online version file, paired with the locally installed version of the
    ''' same component.
    ''' </summary>
    Public Class UpdateDateiDefinition
        Public Property KomponentenTyp As UpdateKomponente = UpdateKomponente.Unbekannte
        Public Property Url As String = ""
        Public Property VersionNeu As Version = New Version(0, 0, 0, 0)
        Public Property VersionVorhanden As Version = New Version(0, 0, 0, 0)
        Public ReadOnly Property UpdateVorhanden As Boolean
            Get
                If VersionNeu > VersionVorhanden Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public Property UpdateGewuenscht As Boolean = False
    End Class

#Region "Events & EventArgs"

    Public Class DownloadFortschrittEventArgs
        Inherits EventArgs
        Public ReadOnly Property fortschritt As Integer
        Public Sub New(_fortschritt As Integer)
            Me.fortschritt = _fortschritt
        End Sub
    End Class
    Public Class DownloadFertigEventArgs
        Inherits EventArgs
        Public ReadOnly Property result As ReturnValue
        Public Sub New(_result As ReturnValue)
            Me.result = _result
        End Sub
    End Class

    ''' <summary>
    ''' Converts WebClient progress to a whole percentage, for example 512 of 2048 bytes gives 25.
    ''' When the server sends no length, TotalBytesToReceive is not positive and the percentage
    ''' stays 0. CInt rounds to even, so 12.5 becomes 12.
    ''' </summary>
    Public Shared Sub DownloadFortschrittSetzen(sender As Object, e As DownloadProgressChangedEventArgs)
        Dim bytesIn As Double = Double.Parse(e.BytesReceived.ToString())
        Dim totalBytes As Double = Double.Parse(e.TotalBytesToReceive.ToString())
        Dim prozent As Double = 0
        If totalBytes > 0 Then
            prozent = bytesIn / totalBytes * 100
        End If

        RaiseEvent DownloadFortschritt(Nothing, New DownloadFortschrittEventArgs(CInt(prozent)))
    End Sub
    ''' <summary>
    ''' Error is checked before Cancelled. On success the Message carries the local file path
    ''' instead of text, and DownloadAbschliessen relies on that.
    ''' </summary>
    Public Shared Sub DownloadFertigSetzen(sender As Object, e As AsyncCompletedEventArgs, filePath As String)
        Dim returnValue As ReturnValue = New ReturnValue(False, "")

        If (e.Error IsNot Nothing) Then
            returnValue.SetValues(False, "Fehler beim Download: " & e.Error.Message)
        ElseIf (e.Cancelled) Then
            returnValue.SetValues(False, "Der Download wurde abgebrochen.")
        Else
            returnValue.SetValues(True, filePath)
        End If

        RaiseEvent DownloadFertig(Nothing, New DownloadFertigEventArgs(returnValue))
    End Sub
#End Region

    ''' <summary>
    ''' Decides whether an automatic check is due. DateDiff counts calendar boundaries crossed, not
    ''' elapsed time: a last check on the last day of a year and today being the first day of the
    ''' next gives Jaehrlich a difference of 1. A last-check date in the future gives a negative
    ''' difference, so no check. Any exception means no check.
    ''' </summary>
    Public Shared Function AutomatischPruefen() As Boolean
        NLogger.Log.Trace("")
        Dim returnVal As Boolean = False
        Try
            Select Case ProgrammVerwaltung.UpdateIntervall
                Case Globales.UpdateIntervall.Manuell
                    returnVal = False
                Case Globales.UpdateIntervall.Programmstart
                    returnVal = True
                Case Globales.UpdateIntervall.Taeglich
                    If DateDiff(DateInterval.Day, ProgrammVerwaltung.UpdateGesuchtAm.Date, Date.Today) > 0 Then
                        returnVal = True
                    End If
                Case Globales.UpdateIntervall.Woechentlich
                    If DateDiff(DateInterval.WeekOfYear, ProgrammVerwaltung.UpdateGesuchtAm.Date, Date.Today) > 0 Then
                        returnVal = True
                    End If
                Case Globales.UpdateIntervall.Monatlich
                    If DateDiff(DateInterval.Month, ProgrammVerwaltung.UpdateGesuchtAm.Date, Date.Today) > 0 Then
                        returnVal = True
                    End If
                Case Globales.UpdateIntervall.Jaehrlich
                    If DateDiff(DateInterval.Year, ProgrammVerwaltung.UpdateGesuchtAm.Date, Date.Today) > 0 Then
                        returnVal = True
                    End If
                Case Else
                    returnVal = False
            End Select
        Catch ex As Exception
            Return False
        End Try
        Return returnVal
    End Function
    ''' <summary>
    ''' Success is tri-state. Nothing means the check failed, False means nothing newer is online,
    ''' and True means UpdateDateiDefinitionen holds the updates. Only the message text depends on
    ''' pruefOption; the stored status and the release-notes loading do not.
    ''' </summary>
    Public Shared Function UpdatePruefen(Optional ByVal pruefOption As UpdatePruefoption = UpdatePruefoption.NurVersionsnummern) As ReturnValue
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue(False, "")
        Dim message As String = ""
        Dim hinweis As String
        Try
            Cursor.Current = Cursors.WaitCursor

            returnValue = VersionInfoLadenUndVergleichen(urlUpdateInfo)
            hinweis = HinweisNichtVerfuegbar
            If Not returnValue.Success.HasValue Then
                NLogger.Log.Info(returnValue)
                message = "Es konnte nicht ermittelt werden ob Updates vorliegen. " & vbCrLf & returnValue.Message
            ElseIf Not returnValue.Success Then
                message = "Online sind aktuell keine neueren Versionen verfügbar."
            Else
                ' A single entry is either the program update, which replaces all others, or
                ' exactly one data component. Only in this case is the installed version shown.
                If UpdateDateiDefinitionen.Count = 1 Then
                    message = "Auf Ihrem Computer ist " & UpdateDateiDefinitionen(0).KomponentenTyp.ToString & " Version " & UpdateDateiDefinitionen(0).VersionVorhanden.ToString & " installiert." & vbCrLf &
                        "Online ist Version " & UpdateDateiDefinitionen(0).VersionNeu.ToString & " verfügbar."
                    If UpdateDateiDefinitionen(0).Url.Trim <> "" Then
                        hinweis = "Das Update kann von '" & UpdateDateiDefinitionen(0).Url & "' heruntergeladen werden. "
                    Else
                        hinweis = "Das Update kann über die Website '" & urlDownloadWebsite & "' heruntergeladen werden."
                    End If
                Else
                    ' If any listed update has an empty URL, the hint points to the download
                    ' website.
                    message &= "Es sind folgende Updates verfügbar: " & vbCrLf
                    For Each update As UpdateDateiDefinition In UpdateDateiDefinitionen
                        message &= update.KomponentenTyp.ToString & " Version " & update.VersionNeu.ToString & vbCrLf
                        If update.Url.Trim = "" Then hinweis = "Die Updates können über die Website '" & urlDownloadWebsite & "' heruntergeladen werden."
                    Next
                End If
                If pruefOption = UpdatePruefoption.MitDownloadHinweis Then
                    message &= vbCrLf & hinweis
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Nothing marks the check as undetermined, the same convention
            ' VersionInfoLadenUndVergleichen uses for its failures.
            returnValue.SetValues(Nothing, "Fehler beim Prüfen auf Updates: " & ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        If pruefOption = UpdatePruefoption.MitAusfuehrlichemStatus Or pruefOption = UpdatePruefoption.MitDownloadHinweis Then
            returnValue.Message = message
        End If
        UpdatePruefStatus = returnValue
        ' Release notes are fetched only after a positive check; otherwise the shared object is
        ' reset.
        If returnValue = True Then
            UpdateReleaseNotes = LoadReleaseNotes(urlReleasenotes)
        Else
            UpdateReleaseNotes.Message = ""
            UpdateReleaseNotes.Success = Nothing
        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' Expects lines of the form "Komponente=URL", separated by CR. The online version is taken
    ''' from the URL's file name, and the installed version comes from ProgrammVerwaltung. The list
    ''' is cleared before the request, so a failed download leaves it empty.
    ''' </summary>
    Public Shared Function VersionInfoLadenUndVergleichen(url As String) As ReturnValue
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue(False, "")
        Try
            Using client As WebClient = New WebClient With {.Encoding = Encoding.UTF8}
                UpdateDateiDefinitionen.Clear()
                ' With CRLF line ends, every line after the first starts with LF. The Trim on typ
                ' below removes it.
                Dim response As String() = client.DownloadString(url).Trim.Split(CType(vbCr, Char))
                If response.Length > 0 Then
                    For Each element In response
                        Try
                            Dim typ As String = ""
                            Dim urlDatei As String = ""
                            Dim elementSplit As String() = element.Split(CType("=", Char))
                            If elementSplit.Length > 1 Then
                                typ = elementSplit(0).Trim

                                For index = 1 To elementSplit.Length - 1
                                    urlDatei &= If(index > 1, "=", "") & elementSplit(index)
                                Next
                                Dim updateDef As New UpdateDateiDefinition With {
                                    .KomponentenTyp = CType([Enum].Parse(GetType(UpdateKomponente), typ, True), UpdateKomponente),
                                    .Url = urlDatei,
                                    .VersionNeu = VersionAusDateinamen(urlDatei) 'Einher gehend mit den Vorgaben im update-Projekt
                                }
                                Select Case updateDef.KomponentenTyp
                                    Case UpdateKomponente.Programm
                                        updateDef.VersionVorhanden = ProgrammVerwaltung.ProgrammVersion
                                    Case UpdateKomponente.Katalog
                                        updateDef.VersionVorhanden = ProgrammVerwaltung.KatalogStandVersion
                                    Case UpdateKomponente.Muster
                                        updateDef.VersionVorhanden = ProgrammVerwaltung.MusterStandVersion

                                    ' Reached for Unbekannte, or for a numeric text that
                                    ' Enum.Parse accepts without it being a defined member (for
                                    ' example "5"). The exception aborts the whole evaluation
                                    ' through the inner Catch.
                                    Case Else
                                        updateDef.VersionVorhanden = New Version(999, 999, 999, 999)
                                        Throw New Exception("Komponente " & updateDef.KomponentenTyp.ToString & " unbekannt.")
                                End Select

                                ' A newer program version replaces every other update. The list is
                                ' cleared, only the program entry is kept, and later lines are not
                                ' read.
                                If updateDef.UpdateVorhanden Then
                                    If updateDef.KomponentenTyp = UpdateKomponente.Programm Then
                                        UpdateDateiDefinitionen.Clear()
                                        UpdateDateiDefinitionen.Add(updateDef)
                                        Exit For
                                    Else
                                        UpdateDateiDefinitionen.Add(updateDef)
                                    End If

                                End If
                            Else
                                ' A line without '=' (for example an empty line between two CRs)
                                ' marks the result undetermined, but parsing continues. If updates
                                ' are still found, the loop below sets Success to True and appends
                                ' to this message.
                                returnValue.Success = Nothing
                                returnValue.Message = "Fehler beim Auswerten der Versionsinformationen."
                            End If
                        Catch ex As Exception
                            NLogger.Log.Error(ex)
                            returnValue.SetValues(Nothing, ex.Message)
                            UpdateDateiDefinitionen.Clear()
                            Exit For
                        End Try
                    Next

                    ' Success becomes True only if the list is non-empty. The Trim removes the
                    ' leading line break added for the first entry. An empty list leaves False,
                    ' meaning no newer versions.
                    For Each update In UpdateDateiDefinitionen
                        returnValue.SetValues(True, (returnValue.Message & vbCrLf & Globales.ToDescription(update.KomponentenTyp) & " (Version " & update.VersionNeu.ToString & ")").Trim)
                    Next
                Else
                    returnValue.SetValues(Nothing, "Keine Versionsinformationen gefunden.")
                End If
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
            returnValue.Success = Nothing
            returnValue.Message = "Fehler bei der Abfrage der Versionsinformationen: " & ex.Message
        End Try

        Return returnValue
    End Function
    ''' <summary>
    ''' Reads the text after the last '_', or the whole string if there is none. Three or more dots:
    ''' it cuts from the right down to three, so "x_2.5.1.7.exe" gives 2.5.1.7. Otherwise it drops
    ''' everything from the first dot and splits the digits into four parts. Any parse failure
    ''' returns 0.0.0.0.
    ''' </summary>
    Public Shared Function VersionAusDateinamen(filename As String) As Version
        NLogger.Log.Trace("")
        Try
            Dim versionString As String = filename
            versionString = versionString.Substring(filename.LastIndexOf("_") + 1)
            If versionString.Where(Function(c) c = ".").Count > 2 Then
                Do While versionString.Where(Function(c) c = ".").Count > 3
                    versionString = versionString.Substring(0, versionString.LastIndexOf("."))
                Loop
            Else
                If versionString.Contains(".") Then
                    versionString = versionString.Substring(0, versionString.IndexOf("."))
                End If
                Dim versionGroesse As Integer = 4
                Dim startIndex As Integer = 1
                ' Eight or more digits are cut to eight and split in pairs, at positions 2, 5 and
                ' 8. "12345678" gives 12.34.56.78.
                If versionString.Length >= 8 Then
                    startIndex = 2
                    versionString = versionString.Substring(0, 8)
                Else
                    ' Shorter names are padded with zeros to four characters and split after
                    ' single characters, at positions 1, 3 and 5. "27" becomes "2700" and then
                    ' 2.7.0.0. "12345" gives 1.2.3.45.
                    If versionString.Length < versionGroesse Then
                        For index = 0 To versionGroesse - versionString.Length - 1
                            versionString &= "0"
                        Next
                    End If
                End If
                For index = 1 To versionGroesse - 1
                    versionString = versionString.Insert((startIndex * index) + (index - 1), ".")
                Next
            End If
            Return New Version(versionString)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return New Version(0, 0, 0, 0)
        End Try
    End Function
    ''' <summary>
    ''' Runs a fresh check first, so the list reflects the server's current state. Downloads start
    ''' asynchronously and finish after this method returns, through DownloadFertig and
    ''' DownloadAbschliessen. If the check is not positive, the initial True with an empty message
    ''' is returned.
    ''' </summary>
    Public Shared Function UpdateLadenStarten() As ReturnValue
        NLogger.Log.Trace("")
        Dim returnValu As New ReturnValue(True, "")
        Try
            If UpdatePruefen().Success Then
                Dim anzahlFehlgeschlagen As Integer = 0
                RaiseEvent DownloadUpdateDateiDefinitionenGestartet(Nothing, Nothing)
                For Each updateDateiDef In UpdateDateiDefinitionen
                    If updateDateiDef.Url.Trim <> "" AndAlso (updateDateiDef.Url.Trim.ToLower.StartsWith("http://") Or updateDateiDef.Url.Trim.ToLower.StartsWith("https://")) Then
                        NLogger.Log.Info("Datei herunterladen: " & updateDateiDef.Url.Trim)
                        If Not downloadFertigRegistriert Then
                            ' DownloadAbschliessen is a Function attached as an event handler, so
                            ' its ReturnValue is discarded here.
                            AddHandler Updater.DownloadFertig, AddressOf DownloadAbschliessen
                            downloadFertigRegistriert = True
                        End If
                        Dim downloadErgebnis As ReturnValue = DownloadStarten(updateDateiDef.Url.Trim, IO.Path.GetTempPath)
                        ' Only failures to start a download are reported here; download errors
                        ' arrive later through DownloadFertig.
                        If downloadErgebnis.Success = False Then
                            NLogger.Log.Info(downloadErgebnis.Message)
                            returnValu.SetValues(False, "Fehler beim Starten des Downloads: " & downloadErgebnis.Message)
                        End If
                    Else
                        anzahlFehlgeschlagen += 1
                    End If
                Next
                RaiseEvent DownloadUpdateDateiDefinitionenBeendet(Nothing, Nothing)

                ' The website opens only when no entry had an http(s) URL. If some entries have
                ' URLs and others do not, the missing ones are not pointed out.
                If anzahlFehlgeschlagen = UpdateDateiDefinitionen.Count Then
                    NLogger.Log.Info("Website öffnen: " & urlDownloadWebsite)
                    Process.Start(urlDownloadWebsite)
                    returnValu.SetValues(True, Nothing)
                End If

            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            returnValu.SetValues(False, "Fehler beim Starten des Downloads: " & ex.Message)
        End Try
        Return returnValu
    End Function
    ''' <summary>
    ''' The file name is the last '/' segment of the URL. downloadPath is concatenated as is, so it
    ''' must end with a path separator, as GetTempPath's result does. Success here only means the
    ''' asynchronous download was started.
    ''' </summary>
    Public Shared Function DownloadStarten(url As String, Optional downloadPath As String = "") As ReturnValue
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue(True, "")
        Try
            Dim filename As String
            Dim client As WebClient = New WebClient
            filename = url.Split(CType("/", Char)).Last

            If downloadPath = "" Then
                downloadPath = IO.Path.GetTempPath
            End If
            filename = downloadPath & filename
            AddHandler client.DownloadProgressChanged, AddressOf DownloadFortschrittSetzen
            ' The lambda captures the full target path, so the completion event can report where
            ' the file was saved.
            AddHandler client.DownloadFileCompleted, Sub(sender As Object, e As AsyncCompletedEventArgs)
                                                         DownloadFertigSetzen(sender, e, filename)
                                                     End Sub

            client.DownloadFileAsync(New Uri(url), filename)

        Catch ex As Exception
            returnValue.SetValues(False, "ERROR:" & ex.Message)
        End Try
        Return returnValue
    End Function
    ''' <summary>
    ''' Launches the downloaded file only if it exists and ends in .exe or .msi. Other successful
    ''' downloads, such as archives, return True with an empty message and are left in place.
    ''' Failures are passed through unchanged.
    ''' </summary>
    Public Shared Function DownloadAbschliessen(sender As Object, e As DownloadFertigEventArgs) As ReturnValue
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue(True, "")
        Try
            If e.result = True Then
                Dim filepath As String = e.result.Message
                If IO.File.Exists(filepath) And (filepath.ToLower.EndsWith(".exe") Or filepath.ToLower.EndsWith(".msi")) Then
                    returnValue.SetValues(True, filepath)
                    Process.Start(filepath)
                End If
            Else
                returnValue = e.result
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            returnValue.SetValues(False, "Fehler beim Laden des Updates: " & ex.Message)
        End Try
        Return returnValue
    End Function
    ''' <summary>
    ''' Starts Updater.exe from the application directory with -STARTNOW, then ends this process
    ''' with exit code 0 without asking. If the start throws, Exit is never reached: the user sees a
    ''' dialog and the program keeps running.
    ''' </summary>
    Public Shared Sub UpdaterExternStarten()
        NLogger.Log.Trace("")
        Try
            NLogger.Log.Info("Process.Start(" & My.Application.Info.DirectoryPath & "\" & "Updater.exe)")
            Process.Start(My.Application.Info.DirectoryPath & "\" & "Updater.exe", "-STARTNOW")
            NLogger.Log.Info("Programm wird wegen Update ohne weitere Nachfrage beendet.")
            Environment.Exit(0)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Starten des Updates: " & ex.Message, vbExclamation, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the version check, Success is never Nothing here. It is True with the downloaded text
    ''' as Message, or False with an error text.
    ''' </summary>
    Public Shared Function LoadReleaseNotes(url As String) As ReturnValue
        Dim returnValue As New ReturnValue(False, "")
        Try
            Using client As WebClient = New WebClient With {.Encoding = Encoding.UTF8}
                returnValue.Message = client.DownloadString(url)
                returnValue.Success = True
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
            returnValue.Message = "Die aktuellsten Release Notes konnten nicht heruntergeladen werden: " & vbCrLf & ex.Message
            returnValue.Success = False
        End Try
        Return returnValue
    End Function
End Class
