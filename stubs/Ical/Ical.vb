' Stand-in for Ical.Net (not the real library): the calendar, event and date types the program fills, and a serializer writing RFC 5545 text.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text

Namespace Ical.Net
    Public Class Calendar
        Public ReadOnly Property Events As New List(Of CalendarComponents.CalendarEvent)
    End Class
End Namespace

Namespace Ical.Net.CalendarComponents
    Public Class CalendarEvent
        Public Property Uid As String = Guid.NewGuid().ToString()
        ''' <summary>
        ''' Ical.Net exposes DtStamp as a public, settable property; here it is a read-only field
        ''' fixed to the moment the event is created.
        ''' </summary>
        Friend ReadOnly DtStamp As DateTime = DateTime.UtcNow
        Public Property Start As DataTypes.CalDateTime
        Public Property [End] As DataTypes.CalDateTime
        Public Property Summary As String
        Public Property Description As String
        Public Property Location As String
    End Class
End Namespace

Namespace Ical.Net.DataTypes
    ''' <summary>
    ''' Unlike Ical.Net's CalDateTime, this one keeps no time zone id and no date-only form, so
    ''' every value is written as a DATE-TIME: Z for UTC, floating otherwise.
    ''' </summary>
    Public Class CalDateTime
        Public ReadOnly Property Value As DateTime

        Public Sub New(value As DateTime)
            Me.Value = value
        End Sub

        ''' <summary>DATE-TIME form: UTC values end in Z, all others are floating local time.</summary>
        Public Overrides Function ToString() As String
            Return Value.ToString("yyyyMMdd\THHmmss", CultureInfo.InvariantCulture) & If(Value.Kind = DateTimeKind.Utc, "Z", "")
        End Function
    End Class
End Namespace

Namespace Ical.Net.Serialization
    Public Class CalendarSerializer
        Public Function SerializeToString(calendar As Calendar) As String
            Dim sb As New StringBuilder()
            Zeile(sb, "BEGIN:VCALENDAR")
            Zeile(sb, "VERSION:2.0")
            Zeile(sb, "PRODID:-//Ical stand-in//NONSGML 1.0//EN")
            For Each ev In calendar.Events
                Zeile(sb, "BEGIN:VEVENT")
                Zeile(sb, "UID:" & Text(ev.Uid))
                Zeile(sb, "DTSTAMP:" & New DataTypes.CalDateTime(ev.DtStamp).ToString())
                If ev.Start IsNot Nothing Then Zeile(sb, "DTSTART:" & ev.Start.ToString())
                If ev.End IsNot Nothing Then Zeile(sb, "DTEND:" & ev.End.ToString())
                If ev.Summary IsNot Nothing Then Zeile(sb, "SUMMARY:" & Text(ev.Summary))
                If ev.Description IsNot Nothing Then Zeile(sb, "DESCRIPTION:" & Text(ev.Description))
                If ev.Location IsNot Nothing Then Zeile(sb, "LOCATION:" & Text(ev.Location))
                Zeile(sb, "END:VEVENT")
            Next
            Zeile(sb, "END:VCALENDAR")
            Return sb.ToString()
        End Function

        ''' <summary>TEXT escaping (RFC 5545 3.3.11).</summary>
        Private Shared Function Text(s As String) As String
            Return s.Replace("\", "\\").Replace(";", "\;").Replace(",", "\,").Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n")
        End Function

        ''' <summary>Content line with CRLF, folded after at most 75 octets of UTF-8 (RFC 5545 3.1), never inside a character.</summary>
        Private Shared Sub Zeile(sb As StringBuilder, line As String)
            Dim octets = 0
            Dim i = 0
            While i < line.Length
                Dim len = If(Char.IsHighSurrogate(line(i)) AndAlso i + 1 < line.Length, 2, 1)
                Dim n = Encoding.UTF8.GetByteCount(line.Substring(i, len))
                If octets + n > 75 Then
                    sb.Append(vbCrLf & " ")
                    octets = 1
                End If
                sb.Append(line, i, len)
                octets += n
                i += len
            End While
            sb.Append(vbCrLf)
        End Sub
    End Class
End Namespace
