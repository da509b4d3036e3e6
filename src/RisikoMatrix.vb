''' <summary>
''' Holds two fixed risk matrices in a shared list and resolves severity/probability codes to
''' displayable risk levels. Each matrix maps a severity letter A–E plus a probability digit 1–5
''' (for example "C3") to a risk value string, and each risk value to a Risiko carrying label,
''' description, ball bitmaps and colours. MatrixAusIdErmitteln picks a matrix by Id and falls back
''' to the first entry; RisikoAusIdErmitteln then finds a Risiko by its exact value, while
''' Matrix.RisikoErmitteln accepts either a code or a value and returns a fresh copy. Exceptions are
''' passed to Log.Error and swallowed, so callers receive a default object instead of an error.
''' </summary>
Public Class RisikoMatrix
    ''' <summary>
    ''' The numeric values equal the Id of the two list entries, so
    ''' CInt(MatrixCode.BuehnenUndStudios) selects the stage matrix via MatrixAusIdErmitteln.
    ''' </summary>
    Public Enum MatrixCode
        Standard = 1
        BuehnenUndStudios = 2
    End Enum

    ''' <summary>
    ''' In matrix 1 the value is read from a table (1 to 3), e.g. D2 -&gt; "2". In matrix 2 it is
    ''' the severity rank (A=1 … E=5) times the probability, e.g. C3 -&gt; 3*3 = "9". Its
    ''' Liste_Risiken therefore holds 0 plus exactly the products that can occur: 1–5 green, 6–10
    ''' yellow, 12–25 red. Keys and values are compared as exact text, so "09" matches nothing. The
    ''' list is a public mutable property read by every lookup.
    ''' </summary>
    Public Shared Property RisikoMatrixen As List(Of Matrix) = New List(Of Matrix) From {
        New Matrix With {.Id = 1,
            .Bezeichnung = "Super Gold Standard",
            .Liste_Schweren = New Dictionary(Of String, String) From {{"A", "Keine" & vbCrLf & "Folgen"}, {"B", "Bagatell-" & vbCrLf & "folgen"}, {"C", "Mäßig" & vbCrLf & "schwere" & vbCrLf & "Folgen"}, {"D", "Schwere" & vbCrLf & "Folgen"}, {"E", "Tödliche" & vbCrLf & "Folgen"}},
            .Liste_Wahrscheinlichkeiten = New Dictionary(Of String, String) From {{"1", "Praktisch unmöglich"}, {"2", "Vorstellbar"}, {"3", "Durchaus möglich"}, {"4", "Zu erwarten"}, {"5", "Fast gewiss"}},
            .SchwereWahrscheinlichkeit_Risikowert = New Dictionary(Of String, String) From {{"A1", "1"}, {"B1", "1"}, {"C1", "1"}, {"D1", "2"}, {"E1", "2"}, {"A2", "1"}, {"B2", "1"}, {"C2", "2"}, {"D2", "2"}, {"E2", "3"}, {"A3", "1"}, {"B3", "2"}, {"C3", "2"}, {"D3", "3"}, {"E3", "3"}, {"A4", "1"}, {"B4", "2"}, {"C4", "3"}, {"D4", "3"}, {"E4", "3"}, {"A5", "1"}, {"B5", "2"}, {"C5", "3"}, {"D5", "3"}, {"E5", "3"}},
            .Liste_Risiken = New List(Of Risiko) From {
                New Risiko With {.Wert = "0", .Masszahl = "0", .Bezeichnung = "Noch nicht bewertet", .Beschreibung = "Das Risiko wurde noch nicht bewertet", .Kugel = My.Resources.kugel_grau_klein, .KugelGross = My.Resources.kugel_grau_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Grau, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "1", .Masszahl = "1", .Bezeichnung = "Gering", .Beschreibung = "Das Risiko ist gering. Keine Maßnahmen erforderlich, prüfen ob Verbesserungen möglich sind.", .Kugel = My.Resources.kugel_gruen_klein, .KugelGross = My.Resources.kugel_gruen_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gruen, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "2", .Masszahl = "2", .Bezeichnung = "Mittel", .Beschreibung = "Das Risiko ist vorhanden. Maßnahmen zur Minderung des Risikos sind erforderlich.", .Kugel = My.Resources.kugel_gelb_klein, .KugelGross = My.Resources.kugel_gelb_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gelb, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "3", .Masszahl = "3", .Bezeichnung = "Hoch", .Beschreibung = "Das Risiko ist hoch. Maßnahmen zur Minderung des Risikos sind unverzüglich durchzuführen.", .Kugel = My.Resources.kugel_rot_klein, .KugelGross = My.Resources.kugel_rot_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Rot, Risiko.RisikoFarben.Weiss, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)}
            }
        },
        New Matrix With {.Id = 2,
            .Bezeichnung = "Bühnen und Studios",
            .Liste_Schweren = New Dictionary(Of String, String) From {{"A", "keine" & vbCrLf & "erheblichen" & vbCrLf & "Verletzungen"}, {"B", "leichte" & vbCrLf & "Verletzungen"}, {"C", "mittel-" & vbCrLf & "schwere" & vbCrLf & "Verletzungen"}, {"D", "schwere" & vbCrLf & "Verletzungen"}, {"E", "katastrophale/" & vbCrLf & "tödliche" & vbCrLf & "Verletzungen"}},
            .Liste_Wahrscheinlichkeiten = New Dictionary(Of String, String) From {{"1", "fast ausgeschlossen"}, {"2", "sehr unwahrscheinlich"}, {"3", "unwahrscheinlich"}, {"4", "wahrscheinlich"}, {"5", "sehr wahrscheinlich"}},
            .SchwereWahrscheinlichkeit_Risikowert = New Dictionary(Of String, String) From {{"A1", "1"}, {"B1", "2"}, {"C1", "3"}, {"D1", "4"}, {"E1", "5"}, {"A2", "2"}, {"B2", "4"}, {"C2", "6"}, {"D2", "8"}, {"E2", "10"}, {"A3", "3"}, {"B3", "6"}, {"C3", "9"}, {"D3", "12"}, {"E3", "15"}, {"A4", "4"}, {"B4", "8"}, {"C4", "12"}, {"D4", "16"}, {"E4", "20"}, {"A5", "5"}, {"B5", "10"}, {"C5", "15"}, {"D5", "20"}, {"E5", "25"}},
            .Liste_Risiken = New List(Of Risiko) From {
                New Risiko With {.Wert = "0", .Masszahl = "-", .Bezeichnung = "Noch nicht bewertet", .Beschreibung = "Das Risiko wurde noch nicht bewertet", .Kugel = My.Resources.kugel_grau_klein, .KugelGross = My.Resources.kugel_grau_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Grau, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "1", .Masszahl = "1", .Bezeichnung = "Gering", .Beschreibung = "Geringes Risiko. Zusätzliche Schutzmaßnahmen sind nicht zwingend erforderlich.", .Kugel = My.Resources.kugel_gruen_klein, .KugelGross = My.Resources.kugel_gruen_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gruen, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "2", .Masszahl = "2", .Bezeichnung = "Gering", .Beschreibung = "Geringes Risiko. Zusätzliche Schutzmaßnahmen sind nicht zwingend erforderlich.", .Kugel = My.Resources.kugel_gruen_klein, .KugelGross = My.Resources.kugel_gruen_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gruen, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "3", .Masszahl = "3", .Bezeichnung = "Gering", .Beschreibung = "Geringes Risiko. Zusätzliche Schutzmaßnahmen sind nicht zwingend erforderlich.", .Kugel = My.Resources.kugel_gruen_klein, .KugelGross = My.Resources.kugel_gruen_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gruen, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "4", .Masszahl = "4", .Bezeichnung = "Gering", .Beschreibung = "Geringes Risiko. Zusätzliche Schutzmaßnahmen sind nicht zwingend erforderlich.", .Kugel = My.Resources.kugel_gruen_klein, .KugelGross = My.Resources.kugel_gruen_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gruen, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "5", .Masszahl = "5", .Bezeichnung = "Gering", .Beschreibung = "Geringes Risiko. Zusätzliche Schutzmaßnahmen sind nicht zwingend erforderlich.", .Kugel = My.Resources.kugel_gruen_klein, .KugelGross = My.Resources.kugel_gruen_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gruen, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "6", .Masszahl = "6", .Bezeichnung = "Mittel", .Beschreibung = "Mittleres Risiko. Falls keine weitere Minimierung möglich ist, kann der Vorgang nur mit besonderer Sorgfalt durchgeführt werdem´n.", .Kugel = My.Resources.kugel_gelb_klein, .KugelGross = My.Resources.kugel_gelb_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gelb, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "8", .Masszahl = "8", .Bezeichnung = "Mittel", .Beschreibung = "Mittleres Risiko. Falls keine weitere Minimierung möglich ist, kann der Vorgang nur mit besonderer Sorgfalt durchgeführt werdem´n.", .Kugel = My.Resources.kugel_gelb_klein, .KugelGross = My.Resources.kugel_gelb_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gelb, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "9", .Masszahl = "9", .Bezeichnung = "Mittel", .Beschreibung = "Mittleres Risiko. Falls keine weitere Minimierung möglich ist, kann der Vorgang nur mit besonderer Sorgfalt durchgeführt werdem´n.", .Kugel = My.Resources.kugel_gelb_klein, .KugelGross = My.Resources.kugel_gelb_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gelb, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "10", .Masszahl = "10", .Bezeichnung = "Mittel", .Beschreibung = "Mittleres Risiko. Falls keine weitere Minimierung möglich ist, kann der Vorgang nur mit besonderer Sorgfalt durchgeführt werdem´n.", .Kugel = My.Resources.kugel_gelb_klein, .KugelGross = My.Resources.kugel_gelb_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Gelb, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "12", .Masszahl = "12", .Bezeichnung = "Hoch", .Beschreibung = "Hohes Risiko. Falls keine weitere Minimierung möglich ist, kann der Vorgang nicht durchgeführt werden.", .Kugel = My.Resources.kugel_rot_klein, .KugelGross = My.Resources.kugel_rot_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Rot, Risiko.RisikoFarben.Weiss, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "15", .Masszahl = "15", .Bezeichnung = "Hoch", .Beschreibung = "Hohes Risiko. Falls keine weitere Minimierung möglich ist, kann der Vorgang nicht durchgeführt werden.", .Kugel = My.Resources.kugel_rot_klein, .KugelGross = My.Resources.kugel_rot_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Rot, Risiko.RisikoFarben.Weiss, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "16", .Masszahl = "16", .Bezeichnung = "Hoch", .Beschreibung = "Hohes Risiko. Falls keine weitere Minimierung möglich ist, kann der Vorgang nicht durchgeführt werden.", .Kugel = My.Resources.kugel_rot_klein, .KugelGross = My.Resources.kugel_rot_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Rot, Risiko.RisikoFarben.Weiss, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "20", .Masszahl = "20", .Bezeichnung = "Hoch", .Beschreibung = "Hohes Risiko. Falls keine weitere Minimierung möglich ist, kann der Vorgang nicht durchgeführt werden.", .Kugel = My.Resources.kugel_rot_klein, .KugelGross = My.Resources.kugel_rot_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Rot, Risiko.RisikoFarben.Weiss, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)},
                New Risiko With {.Wert = "25", .Masszahl = "25", .Bezeichnung = "Hoch", .Beschreibung = "Hohes Risiko. Falls keine weitere Minimierung möglich ist, kann der Vorgang nicht durchgeführt werden.", .Kugel = My.Resources.kugel_rot_klein, .KugelGross = My.Resources.kugel_rot_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Rot, Risiko.RisikoFarben.Weiss, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)}
            }
        }
    }

    ''' <summary>
    ''' Index 0 is the Id 1 matrix, so reordering the list changes the fallback; an empty list makes
    ''' this throw ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared ReadOnly Property DefaultMatrix As Matrix
        Get
            Return RisikoMatrixen(0)
        End Get
    End Property

    ''' <summary>
    ''' An unknown id such as 7 logs a warning and returns DefaultMatrix. If the list is empty, the
    ''' DefaultMatrix access throws after gefundeneMatrix was already set to Nothing, so Nothing is
    ''' returned.
    ''' </summary>
    Public Shared Function MatrixAusIdErmitteln(matrixId As Integer) As Matrix
        Log.Trace("")

        ' This blank Matrix is only returned if the Where call itself throws before assigning.
        Dim gefundeneMatrix As New Matrix

        Try
            ' With duplicate Ids only the first entry in list order is reachable.
            gefundeneMatrix = RisikoMatrixen.Where(Function(r) r.Id = matrixId).FirstOrDefault

            If gefundeneMatrix Is Nothing Then
                Log.Warn("Matrix '" & matrixId & "' nicht gefunden! DefaultMatrix wird verwendet!")
                gefundeneMatrix = DefaultMatrix
            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try

        Return gefundeneMatrix
    End Function

    ''' <summary>
    ''' Overload taking an Id; it combines the matrix fallback above with the value lookup below.
    ''' </summary>
    Public Shared Function RisikoAusIdErmitteln(matrixId As Integer, risikoWert As String) As Risiko
        Log.Trace("")

        Dim ergebnis As New Risiko

        Try
            Dim gefundeneMatrix = MatrixAusIdErmitteln(matrixId)

            ' Guards the Nothing that MatrixAusIdErmitteln returns on an empty list.
            If gefundeneMatrix IsNot Nothing Then
                ergebnis = RisikoAusIdErmitteln(gefundeneMatrix, risikoWert)
            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try

        Return ergebnis
    End Function

    ''' <summary>
    ''' Matches Wert exactly, without the trimming or upper-casing that RisikoErmitteln applies. A
    ''' code like "C3" or an absent value like "7" in matrix 2 yields Nothing from FirstOrDefault. A
    ''' Nothing matrix throws, is caught, and the blank grey Risiko created above is returned. The
    ''' match is the table's own instance, so changing it changes the shared matrix.
    ''' </summary>
    Public Shared Function RisikoAusIdErmitteln(matrix As Matrix, risikoWert As String) As Risiko
        Log.Trace("")

        Dim ergebnis As New Risiko

        Try
            ergebnis = matrix.Liste_Risiken.Where(Function(r) r.Wert = risikoWert).FirstOrDefault
        Catch ex As Exception
            Log.Error(ex)
        End Try

        Return ergebnis
    End Function
End Class

Public Class Matrix
    Public Property Id As Integer = 0
    Public Property Bezeichnung As String = ""
    Public Property Liste_Risiken As New List(Of Risiko)
    Public Property Liste_Schweren As New Dictionary(Of String, String)
    Public Property Liste_Wahrscheinlichkeiten As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keys must be an upper-case letter followed by a digit, because RisikoErmitteln upper-cases
    ''' its input. Every value must appear as a Wert in Liste_Risiken, or the lookup falls back to
    ''' "not rated".
    ''' </summary>
    Public Property SchwereWahrscheinlichkeit_Risikowert As New Dictionary(Of String, String)

    ''' <summary>
    ''' Resolves in two steps: a combined code is translated to its value, and anything else is
    ''' taken as a value itself. In matrix 2, " d4 " becomes "D4", then "16", then the red "Hoch"
    ''' entry; "12" is no key and so is used directly. A Nothing input makes Trim throw; the
    ''' exception is caught and the default grey Risiko with empty Bezeichnung and Wert "0" is
    ''' returned.
    ''' </summary>
    Public Function RisikoErmitteln(angegebenerWert As String) As Risiko
        Log.Trace("")

        Dim resultat As New Risiko

        Try
            angegebenerWert = angegebenerWert.Trim.ToUpper
            ' The "0" start value is overwritten in both branches below.
            Dim risikoWert As String = "0"
            Dim gefundenesRisiko As Risiko = Nothing

            If SchwereWahrscheinlichkeit_Risikowert.ContainsKey(angegebenerWert) Then
                risikoWert = SchwereWahrscheinlichkeit_Risikowert(angegebenerWert)
            Else
                risikoWert = angegebenerWert
            End If

            ' Fields are copied into the new resultat so callers never hold the table entry
            ' itself. The Kugel bitmaps are still the same objects as in the table.
            gefundenesRisiko = Me.Liste_Risiken.Where(Function(r) r.Wert = risikoWert).FirstOrDefault

            If gefundenesRisiko IsNot Nothing Then
                resultat.Bezeichnung = gefundenesRisiko.Bezeichnung
                resultat.Beschreibung = gefundenesRisiko.Beschreibung
                resultat.Kugel = gefundenesRisiko.Kugel
                resultat.KugelGross = gefundenesRisiko.KugelGross
                ' Wert keeps the normalised input rather than the looked-up value, so "D4" gives
                ' Wert "D4" and Masszahl "16", while "12" gives Wert and Masszahl "12".
                resultat.Wert = angegebenerWert
                resultat.Masszahl = gefundenesRisiko.Masszahl
                resultat.Farben = gefundenesRisiko.Farben
            Else
                ' An unmatched value such as "7" gets the not-rated label, grey ball and Masszahl
                ' "-" from Risiko.RisikoNichtBewertet, but keeps Wert "7". Beschreibung stays
                ' empty, because RisikoNichtBewertet never sets one. The matrix 1 entry for "0"
                ' shows Masszahl "0", but this path shows "-".
                resultat.Bezeichnung = Risiko.RisikoNichtBewertet.Bezeichnung
                resultat.Beschreibung = Risiko.RisikoNichtBewertet.Beschreibung
                resultat.Kugel = Risiko.RisikoNichtBewertet.Kugel
                resultat.KugelGross = Risiko.RisikoNichtBewertet.KugelGross
                resultat.Wert = angegebenerWert
                resultat.Masszahl = Risiko.RisikoNichtBewertet.Masszahl
                resultat.Farben = Risiko.RisikoNichtBewertet.Farben
            End If
        Catch ex As Exception
            Log.Error(ex)
        End Try

        Return resultat
    End Function

    ''' <summary>
    ''' Severity must come first: ("b", " 2") gives "B2", while swapped arguments give "2B", which
    ''' is neither key nor value and so resolves to not rated. A Nothing argument throws here,
    ''' outside any Try.
    ''' </summary>
    Public Function RisikoErmitteln(schadensschwere As String, wahrscheinlichkeit As String) As Risiko
        Return RisikoErmitteln(schadensschwere.Trim.ToUpper & wahrscheinlichkeit.Trim.ToUpper)
    End Function
End Class

#Region "Risiko"
''' <summary>
''' A plain data holder with public fields. Its defaults (Wert "0", grey bitmaps, Masszahl "-")
''' describe a not-yet-rated risk, which is what a bare New Risiko returned from a failed lookup
''' shows.
''' </summary>
Public Class Risiko

    Public Class RisikoFarben
        ''' <summary>
        ''' Green, yellow and red are explicit RGB values; grey, black and white use the framework's
        ''' named colours.
        ''' </summary>
        Public Shared ReadOnly Gruen As Color = Color.FromArgb(175, 230, 0)
        Public Shared ReadOnly Gelb As Color = Color.FromArgb(255, 204, 0)
        Public Shared ReadOnly Rot As Color = Color.FromArgb(219, 27, 37)
        Public Shared ReadOnly Grau As Color = Color.LightGray
        Public Shared ReadOnly Schwarz As Color = Color.Black
        Public Shared ReadOnly Weiss As Color = Color.White
    End Class

    ''' <summary>
    ''' Holds either a table value such as "9" or, on objects built by RisikoErmitteln, the caller's
    ''' normalised code such as "C3".
    ''' </summary>
    Public Wert As String = "0"
    Public Bezeichnung As String = ""
    Public Beschreibung As String = ""
    Public Kugel As Bitmap = My.Resources.kugel_grau_klein
    Public KugelGross As Bitmap = My.Resources.kugel_grau_gross
    Public Masszahl As String = "-"
    Public Farben As New Farbkombination

    ''' <summary>
    ''' RisikoErmitteln reads this shared, settable instance on every fallback, so replacing or
    ''' editing it changes every later not-rated result.
    ''' </summary>
    Public Shared Property RisikoNichtBewertet As New Risiko With {.Wert = "0", .Masszahl = "-", .Bezeichnung = "Noch nicht bewertet", .Kugel = My.Resources.kugel_grau_klein, .KugelGross = My.Resources.kugel_grau_gross, .Farben = New Farbkombination(Risiko.RisikoFarben.Grau, Risiko.RisikoFarben.Schwarz, Risiko.RisikoFarben.Schwarz, FontStyle.Regular)}

End Class
#End Region
