' Stand-in for combit List & Label (not the real library): a minimal PDF writer for the text lines of an export.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Namespace combit.Reporting

    ''' <summary>Writes text lines in Helvetica (WinAnsiEncoding) on landscape A4 pages, with page numbers and a correct xref table.</summary>
    Friend Module PdfDatei
        Private Const Breite As Integer = 842, Hoehe As Integer = 595, Rand As Integer = 40, Schrift As Integer = 9, Abstand As Integer = 11
        Private ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)

        Public Sub Schreiben(datei As String, zeilen As List(Of String))
            Dim jeSeite = (Hoehe - 2 * Rand) \ Abstand + 1
            Dim seiten = Math.Max(1, (zeilen.Count + jeSeite - 1) \ jeSeite)
            ' Objects: 1 catalog, 2 page tree, 3 font, then page and content stream for each page.
            Dim offsets As New List(Of Long)
            Using ms As New MemoryStream()
                Dim schreibe = Sub(t As String)
                                   Dim b = Ansi.GetBytes(t)
                                   ms.Write(b, 0, b.Length)
                               End Sub
                Dim objekt = Sub(inhalt As String)
                                 offsets.Add(ms.Position)
                                 schreibe(offsets.Count & " 0 obj" & vbLf & inhalt & vbLf & "endobj" & vbLf)
                             End Sub

                schreibe("%PDF-1.4" & vbLf & "%" & ChrW(226) & ChrW(227) & ChrW(207) & ChrW(211) & vbLf)
                objekt("<< /Type /Catalog /Pages 2 0 R >>")
                Dim kinder = String.Join(" ", Enumerable.Range(0, seiten).Select(Function(i) (4 + 2 * i) & " 0 R"))
                objekt("<< /Type /Pages /Kids [" & kinder & "] /Count " & seiten & " >>")
                objekt("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")
                For s = 0 To seiten - 1
                    objekt("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & Breite & " " & Hoehe & "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * s) & " 0 R >>")
                    Dim text As New StringBuilder()
                    text.Append("BT /F1 " & Schrift & " Tf " & Abstand & " TL " & Rand & " " & (Hoehe - Rand) & " Td" & vbLf)
                    For Each z In zeilen.Skip(s * jeSeite).Take(jeSeite)
                        text.Append("(" & Literal(z) & ") Tj T*" & vbLf)
                    Next
                    text.Append("ET" & vbLf & "BT /F1 8 Tf " & (Breite - Rand - 60) & " " & (Rand \ 2) & " Td (Seite " & (s + 1) & " von " & seiten & ") Tj ET" & vbLf)
                    Dim laenge = Ansi.GetByteCount(text.ToString())
                    objekt("<< /Length " & laenge & " >>" & vbLf & "stream" & vbLf & text.ToString() & "endstream")
                Next

                Dim xref = ms.Position
                schreibe("xref" & vbLf & "0 " & (offsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each o In offsets
                    schreibe(o.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                schreibe("trailer" & vbLf & "<< /Size " & (offsets.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
                File.WriteAllBytes(datei, ms.ToArray())
            End Using
        End Sub

        Private Function Literal(z As String) As String
            Return z.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)").Replace(vbTab, " ")
        End Function
    End Module

End Namespace
