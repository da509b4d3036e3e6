' Stand-in for Win32Mapi.SimpleMapi (not the real library): writes the message as a MIME .eml file in the temp folder and hands it to the desktop's mail handler.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Namespace Win32Mapi
    Public Class SimpleMapi
        Private ReadOnly _anhaenge As New List(Of String)

        Public Sub Attach(path As String)
            _anhaenge.Add(path)
        End Sub

        ''' <summary>Writes the .eml and returns its path. With showDialog the file is opened with xdg-open
        ''' (or the shell on Windows); where that is not possible a message box names the file.</summary>
        Public Function Send(subject As String, body As String, showDialog As Boolean) As String
            Dim grenze = "----=_Teil_" & Guid.NewGuid().ToString("N")
            Dim sb As New StringBuilder()
            sb.Append("MIME-Version: 1.0" & vbCrLf)
            sb.Append("Date: " & DateTime.Now.ToString("ddd, dd MMM yyyy HH:mm:ss ", Globalization.CultureInfo.InvariantCulture) & DateTime.Now.ToString("zzz").Replace(":", "") & vbCrLf)
            sb.Append("Subject: " & Kopf(subject) & vbCrLf)
            sb.Append("X-Unsent: 1" & vbCrLf)
            sb.Append("Content-Type: multipart/mixed; boundary=""" & grenze & """" & vbCrLf & vbCrLf)
            sb.Append("--" & grenze & vbCrLf)
            sb.Append("Content-Type: text/plain; charset=utf-8" & vbCrLf)
            sb.Append("Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf)
            sb.Append(Base64(Encoding.UTF8.GetBytes(If(body, "").Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))))
            For Each anhang In _anhaenge
                Dim name = Path.GetFileName(anhang)
                Dim typ = If(name.EndsWith(".ics", StringComparison.OrdinalIgnoreCase), "text/calendar; charset=utf-8", "application/octet-stream")
                sb.Append("--" & grenze & vbCrLf)
                sb.Append("Content-Type: " & typ & "; name=""" & Kopf(name) & """" & vbCrLf)
                sb.Append("Content-Disposition: attachment; filename=""" & Kopf(name) & """" & vbCrLf)
                sb.Append("Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf)
                sb.Append(Base64(File.ReadAllBytes(anhang)))
            Next
            sb.Append("--" & grenze & "--" & vbCrLf)

            Dim datei = Path.Combine(Path.GetTempPath(), "Mail_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") & ".eml")
            File.WriteAllText(datei, sb.ToString(), New UTF8Encoding(False))
            Trace.WriteLine("SimpleMapi: E-Mail geschrieben nach " & datei)

            If showDialog AndAlso Not Oeffnen(datei) Then
                Windows.Forms.MessageBox.Show("Die E-Mail wurde als Datei gespeichert:" & vbCrLf & datei, subject)
            End If
            Return datei
        End Function

        Private Shared Function Oeffnen(datei As String) As Boolean
            Try
                If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                    Process.Start(New ProcessStartInfo(datei) With {.UseShellExecute = True})
                    Return True
                End If
                For Each ordner In If(Environment.GetEnvironmentVariable("PATH"), "").Split(Path.PathSeparator)
                    Dim xdg = Path.Combine(ordner, "xdg-open")
                    If ordner <> "" AndAlso File.Exists(xdg) Then
                        Process.Start(New ProcessStartInfo(xdg, """" & datei & """") With {.UseShellExecute = False})
                        Return True
                    End If
                Next
            Catch ex As Exception
                Trace.WriteLine("SimpleMapi: " & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>RFC 2047 encoded word for non-ASCII header text.</summary>
        Private Shared Function Kopf(s As String) As String
            s = If(s, "").Replace(vbCr, " ").Replace(vbLf, " ")
            For Each c In s
                If AscW(c) > 126 Then Return "=?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(s)) & "?="
            Next
            Return s
        End Function

        Private Shared Function Base64(daten As Byte()) As String
            Return Convert.ToBase64String(daten, Base64FormattingOptions.InsertLineBreaks) & vbCrLf
        End Function
    End Class
End Namespace
