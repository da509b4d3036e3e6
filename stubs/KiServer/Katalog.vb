' Stand-in for the AI service (not the real service): finds catalogue rows by the words of a text (no language model).
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>One catalogue row (newest version of its Uuid) as plain text and word stems.</summary>
Friend Class KatalogEintrag
    Public Id As Long, Uuid As Guid, KatalogUuid As Guid?, KatalogName As String
    Public Gefaehrdung As String, Schutzmassnahmen As String
    Public WorteGefahr As HashSet(Of String), WorteSchutz As HashSet(Of String)
End Class

Friend Module Katalog
    ''' <summary>The SQLite file of the SQL Server stand-in that holds table KatalogZeile.</summary>
    Public Datei As String
    Private Cache As List(Of KatalogEintrag), CacheStand As String = "", Haeufigkeit As Dictionary(Of String, Integer)
    Private ReadOnly Sperre As New Object

    Private ReadOnly Fuellwoerter As New HashSet(Of String)(("und oder der die das den dem des ein eine einer eines einem einen mit bei von fuer auf aus " &
        "ist sind im in zu zum zur an am als auch nicht wie was welche welcher welches gibt es sich kann koennen muss muessen " &
        "werden wird durch ueber unter nach vor ich wir sie man mir mich habe haben soll sollte beim dass wenn bitte gegen").Split(" "c))

    ''' <summary>Rows whose hazard and measure texts best match the words of the text, best first.</summary>
    Public Function Suchen(text As String, gewichtGefahr As Double, gewichtSchutz As Double, anzahl As Integer) As List(Of KeyValuePair(Of KatalogEintrag, Double))
        Dim eintraege As List(Of KatalogEintrag), df As Dictionary(Of String, Integer)
        SyncLock Sperre
            Laden()
            eintraege = Cache : df = Haeufigkeit
        End SyncLock
        Dim frage = Worte(text).Distinct().ToList()
        Dim idf = frage.ToDictionary(Function(w) w, Function(w) Math.Log(1 + eintraege.Count / (1.0 + If(df.ContainsKey(w), df(w), 0))))
        Dim summe = idf.Values.Sum(), gewichte = gewichtGefahr + gewichtSchutz
        Dim treffer As New List(Of KeyValuePair(Of KatalogEintrag, Double))
        If summe <= 0 OrElse gewichte <= 0 Then Return treffer
        For Each e In eintraege
            Dim g = frage.Sum(Function(w) idf(w) * Passt(w, e.WorteGefahr)) / summe
            Dim s = frage.Sum(Function(w) idf(w) * Passt(w, e.WorteSchutz)) / summe
            Dim wert = (gewichtGefahr * g + gewichtSchutz * s) / gewichte
            If wert > 0 Then treffer.Add(New KeyValuePair(Of KatalogEintrag, Double)(e, Math.Round(wert, 4)))
        Next
        Return treffer.OrderByDescending(Function(t) t.Value).ThenBy(Function(t) t.Key.Id).Take(Math.Max(anzahl, 0)).ToList()
    End Function

    ''' <summary>1 for the same word stem, 0.5 where one word holds the other (German compounds), else 0.</summary>
    Private Function Passt(wort As String, worte As HashSet(Of String)) As Double
        If worte.Contains(wort) Then Return 1
        If wort.Length >= 4 AndAlso worte.Any(Function(x) x.Length >= 4 AndAlso (x.Contains(wort) OrElse wort.Contains(x))) Then Return 0.5
        Return 0
    End Function

    ''' <summary>Reads KatalogZeile again when the file (or its write-ahead log) has changed.</summary>
    Private Sub Laden()
        If Not File.Exists(Datei) Then Throw New FileNotFoundException("Katalogdaten nicht gefunden: " & Datei)
        Dim stand = String.Join("|", {Datei, Datei & "-wal"}.Where(AddressOf File.Exists).Select(Function(f) New FileInfo(f)).Select(Function(f) $"{f.LastWriteTimeUtc.Ticks}/{f.Length}"))
        If Cache IsNot Nothing AndAlso stand = CacheStand Then Return
        Dim zeilen = Sqlite.Abfragen(Datei,
            "SELECT z.Id, z.Uuid, z.GefaehrdungTEXT, z.Gefaehrdung, z.SchutzmassnahmenTEXT, z.Schutzmassnahmen, k.Uuid, k.Bezeichnung " &
            "FROM KatalogZeile z LEFT JOIN KatalogVersion v ON v.Id = z.KatalogVersionId LEFT JOIN Katalog k ON k.Id = v.KatalogId ORDER BY z.Id DESC")
        Dim liste As New List(Of KatalogEintrag), gesehen As New HashSet(Of Guid)
        For Each z In zeilen
            Dim uuid = AlsGuid(z(1))
            If uuid Is Nothing OrElse Not gesehen.Add(uuid.Value) Then Continue For ' a Uuid repeats across versions: the newest row counts
            Dim e As New KatalogEintrag With {.Id = CLng(z(0)), .Uuid = uuid.Value, .KatalogUuid = AlsGuid(z(6)), .KatalogName = If(TryCast(z(7), String), ""),
                .Gefaehrdung = Klartext(z(2), z(3)), .Schutzmassnahmen = Klartext(z(4), z(5))}
            e.WorteGefahr = New HashSet(Of String)(Worte(e.Gefaehrdung))
            e.WorteSchutz = New HashSet(Of String)(Worte(e.Schutzmassnahmen))
            liste.Add(e)
        Next
        Dim zaehler As New Dictionary(Of String, Integer)
        For Each e In liste
            For Each w In e.WorteGefahr.Union(e.WorteSchutz)
                zaehler(w) = If(zaehler.ContainsKey(w), zaehler(w), 0) + 1
            Next
        Next
        Cache = liste : Haeufigkeit = zaehler : CacheStand = stand
        Console.WriteLine($"{Now:s} Katalog gelesen: {liste.Count} Zeilen aus {Datei}")
    End Sub

    Private Function AlsGuid(wert As Object) As Guid?
        Dim g As Guid
        If TypeOf wert Is Byte() AndAlso CType(wert, Byte()).Length = 16 Then Return New Guid(CType(wert, Byte()))
        If TypeOf wert Is String AndAlso Guid.TryParse(CStr(wert), g) Then Return g
        Return Nothing
    End Function

    ''' <summary>The plain-text column where filled, else the rich-text column stripped to its text; blanks collapsed.</summary>
    Private Function Klartext(text As Object, rtf As Object) As String
        Dim t = TryCast(text, String)
        If String.IsNullOrWhiteSpace(t) Then t = RtfText(If(TryCast(rtf, String), ""))
        Return Regex.Replace(t, "\s+", " ").Trim()
    End Function

    ''' <summary>The text of an RTF document (groups such as font and colour tables, pictures and \* destinations dropped).</summary>
    Public Function RtfText(rtf As String) As String
        If Not rtf.TrimStart().StartsWith("{\rtf") Then Return rtf
        Dim sb As New StringBuilder, stapel As New Stack(Of Boolean), auslassen = False, ucSprung = 1, sprung = 0
        Dim i = 0
        While i < rtf.Length
            Dim c = rtf(i)
            If c = "{"c Then
                stapel.Push(auslassen) : i += 1
            ElseIf c = "}"c Then
                If stapel.Count > 0 Then auslassen = stapel.Pop()
                i += 1
            ElseIf c = "\"c Then
                Dim m = Regex.Match(rtf.Substring(i, Math.Min(40, rtf.Length - i)), "^\\(?:([a-zA-Z]+)(-?\d+)? ?|'([0-9a-fA-F]{2})|(.))")
                i += Math.Max(m.Length, 1)
                If m.Groups(3).Success Then
                    ' Escapes \'hh are always read as Windows-1252, whatever code page the
                    ' document's \ansicpg names.
                    If sprung > 0 Then sprung -= 1 Else If Not auslassen Then sb.Append(Encoding.GetEncoding(1252).GetString({Byte.Parse(m.Groups(3).Value, NumberStyles.HexNumber)}))
                ElseIf m.Groups(4).Success Then
                    Dim z = m.Groups(4).Value
                    If z = "*" Then auslassen = True Else If Not auslassen AndAlso "\{}".Contains(z) Then sb.Append(z) Else If Not auslassen AndAlso z = "~" Then sb.Append(" ")
                ElseIf m.Groups(1).Success Then
                    Dim wort = m.Groups(1).Value, zahl = If(m.Groups(2).Success, Integer.Parse(m.Groups(2).Value), 0)
                    Select Case wort
                        Case "fonttbl", "colortbl", "stylesheet", "info", "pict", "object", "header", "footer", "listtable", "listoverridetable", "generator"
                            auslassen = True
                        Case "par", "line", "row", "cell", "tab"
                            If Not auslassen Then sb.Append(" ")
                        Case "uc" : ucSprung = zahl
                        Case "u"
                            If Not auslassen Then sb.Append(ChrW(If(zahl < 0, zahl + 65536, zahl)))
                            sprung = ucSprung
                    End Select
                End If
            Else
                If c <> vbCr AndAlso c <> vbLf Then
                    If sprung > 0 Then sprung -= 1 Else If Not auslassen Then sb.Append(c)
                End If
                i += 1
            End If
        End While
        Return sb.ToString()
    End Function

    ''' <summary>Lower-case word stems without umlauts, filler words and one- or two-letter words.</summary>
    Public Function Worte(text As String) As IEnumerable(Of String)
        Dim t = text.ToLowerInvariant().Replace("ä", "ae").Replace("ö", "oe").Replace("ü", "ue").Replace("ß", "ss")
        Return Regex.Split(t, "[^\p{L}\p{N}]+").Where(Function(w) w.Length > 2 AndAlso Not Fuellwoerter.Contains(w)).Select(AddressOf Stamm)
    End Function

    Private Function Stamm(w As String) As String
        For runde = 1 To 2 ' "Leitern" -> "Leiter" -> "Leit", as "Leiter" -> "Leit"
            Dim endung = {"ungen", "ung", "en", "er", "es", "e", "n", "s"}.FirstOrDefault(Function(x) w.Length - x.Length >= 4 AndAlso w.EndsWith(x))
            If endung IsNot Nothing Then w = w.Substring(0, w.Length - endung.Length)
        Next
        Return w
    End Function
End Module
