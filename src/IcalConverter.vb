' Turns a hazard line (GefaehrdungsZeile) into iCalendar appointments and e-mails for two
' deadlines: carrying out a measure (MassnahmeWann) and checking its effectiveness
' (WirksamkeitWann). Both regions follow the same chain. The _Mail function has _Datei write an
' .ics file to the temp folder. _Datei serializes the text from _String, which wraps the event
' built by _CalendarEvent, and that event takes its text from _EventDescription. GetMail then
' attaches the file and sends it through SimpleMapi. Results travel as ReturnValue objects that
' are tested directly in If statements, and their Message holds either an error text or, on
' success, the payload (iCalendar text or file path).
Imports Ical.Net.CalendarComponents
Imports Ical.Net.DataTypes
Imports Ical.Net.Serialization

Public Module IcalConverter

#Region "4.3 Mail"
    ''' <summary>
    ''' Checks subject, body and attachment before MAPI is touched, so each missing input gets its
    ''' own German message. A Nothing subject or body throws inside Trim, and the catch block
    ''' reports it as a MAPI error.
    ''' </summary>
    Public Function GetMail(subject As String, body As String, attachment As ReturnValue) As ReturnValue
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(False)

        Try


            If subject.Trim = "" Then
                result.SetValues(False, "Betreff fehlt.")
                Return result
            End If

            If body.Trim = "" Then
                result.SetValues(False, "Inhalt fehlt.")
                Return result
            End If

            ' The attachment is the ReturnValue from a _Datei call, and its success flag decides
            ' here. On failure its own message is appended, so the user sees why the file was not
            ' created.
            If Not attachment Then
                result.SetValues(False, "Anhang fehlt. " & attachment.Message)
                Return result
            End If

            Dim mapi As New Win32Mapi.SimpleMapi

            ' The file is attached before Send, so it goes out with this message.
            mapi.Attach(attachment)

            mapi.Send(subject, body, True)

            result.SetValues(True)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            result.SetValues(False, "Fehler beim Erzeugen der E-Mail (MAPI): " & ex.Message)
        End Try

        Return result

    End Function

#End Region

#Region "4.3 Maßnahme"

    ''' <summary>
    ''' Erzeugt ein ReturnValue Objekt, dessen Flag bei Erfolg auf True gesetzt wurde. Die Message des ReturnValues enthält den absoluten Pfadname einer Datei
    ''' </summary>
    ''' <param name="zeile"></param>
    ''' <returns></returns>
    Public Function GetMassnahme_Mail(zeile As GefaehrdungsZeile) As ReturnValue


        ' If zeile is Nothing, no file is made and the subject stays empty.
        ' GetMassnahme_EventDescription then catches its own exception and returns "", GetMail
        ' rejects the mail with "Betreff fehlt.", and the prefix below is added.
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(False)
        Try


            'Erzeuge Datei
            Dim datei As New ReturnValue(False)
            Dim mailSubject As String = ""
            If zeile IsNot Nothing Then

                ' The temp directory is passed as the target, so _Datei adds a generated file name
                ' there instead of using the desktop.
                datei = GetMassnahme_Datei(zeile, IO.Path.GetTempPath)
                mailSubject = "GEDOKU: Durchführung einer Maßnahme"

                If zeile.MassnahmeWann.HasValue Then

                    ' The date part follows the current culture's short date format, matching the
                    ' event summary built in GetMassnahme_CalendarEvent.
                    mailSubject &= " bis zum " & zeile.MassnahmeWann.Value.ToShortDateString
                End If
            End If

            result = GetMail(mailSubject, GetMassnahme_EventDescription(zeile), datei)

            ' Wraps GetMail's message, for example "E-Mail konnte nicht erstellt werden: Anhang
            ' fehlt. Die Maßnahme hat kein Datum."
            If Not result Then
                result.SetValues(False, "E-Mail konnte nicht erstellt werden: " & result.Message)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            result.SetValues(False, "Fehler: " & ex.Message)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' An empty dateiPfad falls back to the desktop. A path that PathInfo does not report as a file
    ''' is treated as a folder, and a generated name is appended. On success the Message holds the
    ''' full path of the written file.
    ''' </summary>
    Public Function GetMassnahme_Datei(zeile As GefaehrdungsZeile, Optional dateiPfad As String = "") As ReturnValue
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(False)

        Try


            Dim ical As ReturnValue = GetMassnahme_String(zeile)
            If ical Then
                If dateiPfad.Trim = "" Then
                    dateiPfad = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                End If

                Dim dateiPfadInfo As New PathInfo(dateiPfad)

                If Not dateiPfadInfo.IsFile Then
                    ' MassnahmeWann.Value is safe here because GetMassnahme_String has already
                    ' returned False when no date is set. For Id 42 the name is
                    ' "GEDOKU_Massnahme_42_" plus a 14-digit timestamp plus ".ics", so exporting
                    ' the same line again overwrites the same file.
                    Dim dateiName As String = "GEDOKU_Massnahme_" & zeile.Id.ToString & "_" & zeile.MassnahmeWann.Value.ToString("yyyyMMddHHmmss") & ".ics"
                    dateiPfadInfo = dateiPfadInfo.Append(dateiName)
                End If

                ' The ReturnValue is passed where a string is expected, so its conversion to
                ' String supplies the file content.
                IO.File.WriteAllText(dateiPfadInfo.FullPath, ical)
                ' The path is loaded again before the existence check, so the success flag depends
                ' on the file being present after the write.
                dateiPfadInfo.LoadPathFromString(dateiPfadInfo.FullPath)

                If dateiPfadInfo.IsExistingFile Then
                    result.SetValues(True, dateiPfadInfo.FullPath)
                Else
                    result.SetValues(False, "ICS Datei konnte nicht angelegt werden.")
                End If

            Else
                ' The failed iCalendar result is passed through unchanged, for example with "Die
                ' Maßnahme hat kein Datum."
                result = ical
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            result.SetValues(False, "Fehler beim Erstellen der Datei: " & ex.Message)
        End Try

        Return result
    End Function

    Public Function GetMassnahme_String(zeile As GefaehrdungsZeile) As ReturnValue
        NLogger.Log.Trace("")

        Dim result As New ReturnValue(False)

        Try

            ' Must come before GetMassnahme_CalendarEvent, which reads MassnahmeWann.Value without
            ' checking. Without this test a missing date would only surface as the generic "Fehler
            ' beim Erstellen des Termins."
            If Not zeile.MassnahmeWann.HasValue Then
                result.SetValues(False, "Die Maßnahme hat kein Datum.")
                Return result
            End If

            Dim myEvent As CalendarEvent = GetMassnahme_CalendarEvent(zeile)

            If myEvent Is Nothing Then
                result.SetValues(False, "Fehler beim Erstellen des Termins.")
                Return result
            End If

            ' A calendar holding just this one event is serialized by Ical.Net, and the resulting
            ' iCalendar text becomes the success Message.
            Dim calendar As New Ical.Net.Calendar()

            calendar.Events.Add(myEvent)
            Dim serializer As New CalendarSerializer()
            Dim serializedCalendar As String = serializer.SerializeToString(calendar)

            result.SetValues(True, serializedCalendar)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            result.SetValues(False, ex.Message)
        End Try

        Return result
    End Function

    Public Function GetMassnahme_CalendarEvent(zeile As GefaehrdungsZeile) As CalendarEvent
        NLogger.Log.Trace("")

        Dim result As New ReturnValue(False)

        Try
            Dim myEvent = New CalendarEvent()

            ' The appointment starts at the deadline and ends exactly one day later through
            ' DateAdd. A deadline at 00:00 therefore spans the whole day up to 00:00 of the next
            ' day.
            myEvent.Start = New CalDateTime(zeile.MassnahmeWann.Value)
            myEvent.End = New CalDateTime(DateAdd(DateInterval.Day, 1, zeile.MassnahmeWann.Value))

            ' The assessment is loaded by id. Its Brotkrumen becomes the event location, and its
            ' Uuid is used for the UID.
            Dim beurteilung As New GefaehrdungsBeurteilung(zeile.GefaehrdungsbeurteilungId)

            myEvent.Summary = "Durchführung einer Maßnahme"

            If zeile.MassnahmeWann.HasValue Then
                myEvent.Summary &= " bis zum " & zeile.MassnahmeWann.Value.ToShortDateString
            End If

            myEvent.Description = GetMassnahme_EventDescription(zeile)
            myEvent.Location = beurteilung.Brotkrumen
            ' The UID combines the upper-cased assessment Uuid, the line Id and the suffix "_M".
            ' The measure event therefore differs from the "_W" effectiveness event of the same
            ' line, while exporting the same line again yields the same UID.
            myEvent.Uid = beurteilung.Uuid.ToString().ToUpper() & "_" & zeile.Id & "_M"

            Return myEvent
        Catch ex As Exception
            NLogger.Log.Error(ex)

            ' Any failure, including a missing date or an assessment that cannot be loaded, yields
            ' Nothing. GetMassnahme_String turns that into its own error message.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds the German mail and event body from several blocks: the assessment path and name, the
    ''' hazard text, the measure deadline when set, the protective measures, and an optional block
    ''' of extra information. The blocks are separated by blank lines.
    ''' </summary>
    Public Function GetMassnahme_EventDescription(zeile As GefaehrdungsZeile) As String
        NLogger.Log.Trace("")
        Dim result As String

        Try

            result = ""

            Dim beurteilung As New GefaehrdungsBeurteilung(zeile.GefaehrdungsbeurteilungId)
            If beurteilung IsNot Nothing Then
                result &= "In der Gefährdungsbeurteilung " & vbCrLf
                result &= beurteilung.Brotkrumen & " > " & beurteilung.Bezeichnung & vbCrLf
                result &= "existieren folgende Gefährdungen: " & vbCrLf & vbCrLf 'CRLF2
            Else
                result &= "Es existieren folgende Gefährdungen: " & vbCrLf & vbCrLf 'CRLF2
            End If

            result &= zeile.GefaehrdungTEXT

            result &= vbNewLine & vbNewLine & vbNewLine

            result &= "Für diese müssen "

            If zeile.MassnahmeWann.HasValue Then
                result &= "bis zum " & zeile.MassnahmeWann.Value.ToShortDateString & " "
            End If
            result &= "folgende Maßnahmen getroffen werden: " & vbCrLf & vbCrLf   'CRLF2

            result &= zeile.SchutzmassnahmenTEXT
            ' The extra-information block is added only when InfotexteTEXT contains more than
            ' whitespace.
            If zeile.InfotexteTEXT.Trim <> "" Then

                result &= vbNewLine & vbNewLine & vbNewLine

                result &= "Beachten Sie folgende Zusatzinformationen:" & vbCrLf & vbCrLf  'CRLF2
                result &= zeile.InfotexteTEXT
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' On any exception the body is empty, so GetMail rejects the mail with "Inhalt fehlt."
            ' instead of sending a partial text.
            result = ""
        End Try

        Return result

    End Function
#End Region

#Region "4.4 Wirksamkeitskontrolle"

    ''' <summary>
    ''' Erzeugt ein ReturnValue Objekt, dessen Flag bei Erfolg auf True gesetzt wurde. Die Message des ReturnValues enthält den absoluten Pfadname einer Datei
    ''' </summary>
    ''' <param name="zeile"></param>
    ''' <returns></returns>
    Public Function GetWirksamkeit_Mail(zeile As GefaehrdungsZeile) As ReturnValue


        ' Same flow as GetMassnahme_Mail, but it keys on WirksamkeitWann and uses the
        ' effectiveness variants of file, subject and body.
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(False)
        Try


            'Erzeuge Datei
            Dim datei As New ReturnValue(False)
            Dim mailSubject As String = ""
            If zeile IsNot Nothing Then

                datei = GetWirksamkeit_Datei(zeile, IO.Path.GetTempPath)
                mailSubject = "GEDOKU: Durchführung einer Wirksamkeitskontrolle"

                If zeile.WirksamkeitWann.HasValue Then

                    mailSubject &= " bis zum " & zeile.WirksamkeitWann.Value.ToShortDateString
                End If
            End If

            result = GetMail(mailSubject, GetWirksamkeit_EventDescription(zeile), datei)

            If Not result Then
                result.SetValues(False, "E-Mail konnte nicht erstellt werden: " & result.Message)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            result.SetValues(False, "Fehler: " & ex.Message)
        End Try

        Return result

    End Function

    Public Function GetWirksamkeit_Datei(zeile As GefaehrdungsZeile, Optional dateiPfad As String = "") As ReturnValue
        NLogger.Log.Trace("")
        Dim result As New ReturnValue(False)

        Try


            Dim ical As ReturnValue = GetWirksamkeit_String(zeile)
            If ical Then
                If dateiPfad.Trim = "" Then
                    dateiPfad = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                End If

                Dim dateiPfadInfo As New PathInfo(dateiPfad)

                If Not dateiPfadInfo.IsFile Then
                    ' Safe for the same reason as in the measure version: GetWirksamkeit_String
                    ' already rejects a missing WirksamkeitWann. The "Wirksamkeit" prefix keeps
                    ' this file apart from the measure file of the same line.
                    Dim dateiName As String = "GEDOKU_Wirksamkeit_" & zeile.Id.ToString & "_" & zeile.WirksamkeitWann.Value.ToString("yyyyMMddHHmmss") & ".ics"
                    dateiPfadInfo = dateiPfadInfo.Append(dateiName)
                End If

                IO.File.WriteAllText(dateiPfadInfo.FullPath, ical)
                dateiPfadInfo.LoadPathFromString(dateiPfadInfo.FullPath)

                If dateiPfadInfo.IsExistingFile Then
                    result.SetValues(True, dateiPfadInfo.FullPath)
                Else
                    result.SetValues(False, "ICS Datei konnte nicht angelegt werden.")
                End If

            Else
                result = ical
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            result.SetValues(False, "Fehler beim Erstellen der Datei: " & ex.Message)
        End Try

        Return result
    End Function

    Public Function GetWirksamkeit_String(zeile As GefaehrdungsZeile) As ReturnValue
        NLogger.Log.Trace("")

        Dim result As New ReturnValue(False)

        Try

            ' Must come before GetWirksamkeit_CalendarEvent, which reads WirksamkeitWann.Value
            ' without checking.
            If Not zeile.WirksamkeitWann.HasValue Then
                result.SetValues(False, "Die Wirksamkeitskontrolle hat kein Datum.")
                Return result
            End If

            Dim myEvent As CalendarEvent = GetWirksamkeit_CalendarEvent(zeile)

            If myEvent Is Nothing Then
                result.SetValues(False, "Fehler beim Erstellen des Termins.")
                Return result
            End If

            Dim calendar As New Ical.Net.Calendar()

            calendar.Events.Add(myEvent)
            Dim serializer As New CalendarSerializer()
            Dim serializedCalendar As String = serializer.SerializeToString(calendar)

            result.SetValues(True, serializedCalendar)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            result.SetValues(False, ex.Message)
        End Try

        Return result
    End Function

    Public Function GetWirksamkeit_CalendarEvent(zeile As GefaehrdungsZeile) As CalendarEvent
        NLogger.Log.Trace("")

        Try
            Dim myEvent = New CalendarEvent()

            myEvent.Start = New CalDateTime(zeile.WirksamkeitWann.Value)
            ' As with measures, the event spans one day starting at the effectiveness deadline.
            myEvent.End = New CalDateTime(DateAdd(DateInterval.Day, 1, zeile.WirksamkeitWann.Value))

            Dim beurteilung As New GefaehrdungsBeurteilung(zeile.GefaehrdungsbeurteilungId)

            myEvent.Summary = "Durchführung einer Wirksamkeitskontrolle"

            If zeile.WirksamkeitWann.HasValue Then
                myEvent.Summary &= " bis zum " & zeile.WirksamkeitWann.Value.ToShortDateString
            End If

            myEvent.Description = GetWirksamkeit_EventDescription(zeile)
            myEvent.Location = beurteilung.Brotkrumen
            ' The suffix "_W" keeps this UID distinct from the measure event of the same line and
            ' assessment.
            myEvent.Uid = beurteilung.Uuid.ToString().ToUpper() & "_" & zeile.Id & "_W"

            Return myEvent
        Catch ex As Exception
            NLogger.Log.Error(ex)

            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' The wording depends on MassnahmeWie. When it is True, the measures are described as already
    ''' taken ("zum" date), and the reader is only asked to check effectiveness. Otherwise they are
    ''' described as due ("bis zum" date), and the reader is asked to check both execution and
    ''' effectiveness. Both dates are optional in the text.
    ''' </summary>
    Public Function GetWirksamkeit_EventDescription(zeile As GefaehrdungsZeile) As String
        NLogger.Log.Trace("")
        Dim result As String

        Try

            result = ""

            Dim beurteilung As New GefaehrdungsBeurteilung(zeile.GefaehrdungsbeurteilungId)
            If beurteilung IsNot Nothing Then
                result &= "In der Gefährdungsbeurteilung " & vbCrLf
                result &= beurteilung.Brotkrumen & " > " & beurteilung.Bezeichnung & vbCrLf
                result &= "existieren folgende Gefährdungen: " & vbCrLf & vbCrLf 'CRLF2
            Else
                result &= "Es existieren folgende Gefährdungen: " & vbCrLf & vbCrLf 'CRLF2
            End If

            result &= zeile.GefaehrdungTEXT

            result &= vbNewLine & vbNewLine & vbNewLine
            ' Only the measure date (MassnahmeWann) appears in this paragraph. The effectiveness
            ' deadline appears in the closing request below.
            If zeile.MassnahmeWie Then
                result &= "Für diese wurden "
                If zeile.MassnahmeWann.HasValue Then
                    result &= "zum " & zeile.MassnahmeWann.Value.ToShortDateString & " "
                End If
                result &= "folgende Maßnahmen getroffen: " & vbCrLf & vbCrLf  'CRLF2
            Else
                result &= "Für diese hätten "
                If zeile.MassnahmeWann.HasValue Then
                    result &= "bis zum " & zeile.MassnahmeWann.Value.ToShortDateString & " "
                End If
                result &= "folgende Maßnahmen getroffen werden sollen: " & vbCrLf & vbCrLf  'CRLF2
            End If

            result &= zeile.SchutzmassnahmenTEXT

            result &= vbNewLine & vbNewLine & vbNewLine

            result &= "Es soll "
            If zeile.WirksamkeitWann.HasValue Then
                result &= "bis zum " & zeile.WirksamkeitWann.Value.ToShortDateString & " "
            End If
            If zeile.MassnahmeWie Then
                result &= "geprüft werden, ob die Maßnahmen wirksam sind."
            Else
                result &= "geprüft werden, ob die Maßnahmen durchgeführt wurden und wirksam sind."
            End If
            If zeile.InfotexteTEXT.Trim <> "" Then

                result &= vbNewLine & vbNewLine & vbNewLine

                result &= "Beachten Sie folgende Zusatzinformationen:" & vbCrLf & vbCrLf  'CRLF2
                result &= zeile.InfotexteTEXT
            End If

        Catch ex As Exception
            ' An exception leaves an empty body, which GetMail then rejects with "Inhalt fehlt."
            NLogger.Log.Error(ex)
            result = ""
        End Try

        Return result

    End Function
#End Region

End Module
