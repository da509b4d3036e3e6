' Holds a developer panel whose public JV_DEBUG_ routines repair, generate or export data in the
' database. Initialisieren must run first: on the first call it sets the panel up, on later calls
' it reloads, and each time it shows the special button only when Globales.JV_DEBUG_DEV is set.
' Most routines walk the loaded company, the catalogs or the current catalog version, change
' objects and persist them one by one through SpeichernInDB. Most failures are logged through
' NLogger and swallowed, not passed on to the caller.
Imports System.IO
Imports System.Text
Public Class BereichHilfeDebug
    Inherits Basiselement

    ''' <summary>
    ''' Changed only through DatenAendern, and both DatenLaden and DatenSpeichern reset it to False.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Makes Init and AddHandlers run once per instance, so handlers are not attached twice.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

#Region "Initialisieren und Handlers und Daten"
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            ' The first call sets the panel up, and every later call reloads the data instead.
            If IstInitialisiert = False Then
                Init()
                AddHandlers()
                ' Set only after Init and AddHandlers succeed, so if either throws, the next call
                ' tries the setup again.
                IstInitialisiert = True
            Else

            DatenLaden()
            End If

            ' The button is hidden again on every call, so a change to Globales.JV_DEBUG_DEV shows
            ' up at the next Initialisieren.
            btnJvDebugDev.Visible = False
            If Globales.JV_DEBUG_DEV Then
                btnJvDebugDev.Text = "NICHT drücken"
                btnJvDebugDev.Visible = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")
    End Sub

    ''' <summary>
    ''' Single point where the change flag is written.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        DatenGeaendert = aendern
    End Sub

    Public Sub DatenLaden()
        NLogger.Log.Trace("")

        DatenAendern(False)

    End Sub

    ''' <summary>
    ''' Only resets the change flag; any exception shows an error dialog instead of being logged.
    ''' </summary>
    Public Sub DatenSpeichern()
        NLogger.Log.Trace("")

        Try
            DatenAendern(False)
        Catch ex As Exception
            AuswahlDialog.SingleUse("Fehler beim Speichern der Einstellungen: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
#End Region


    Private Sub btnJvDebugDev_Click(sender As Object, e As EventArgs) Handles btnJvDebugDev.Click
        ' Checks the flag again, so a visible button still does nothing when the developer flag is
        ' off.
        If JV_DEBUG_DEV = False Then
            Exit Sub
        End If

        ' SingleUse returns the text of the chosen option, and only the exact text "Ja, wirklich"
        ' continues; "Nein" is both default and cancel value.
        If AuswahlDialog.SingleUse("Sind Sie wirklich ganz ganz sicher, dass Sie das möchten? Wirklich?!", New List(Of String) From {"Ja, wirklich", "Nein"}, "Nein", "Nein", "Spezialfunktion") = "Ja, wirklich" Then

            Try
                ' Compares the exact runtime type, so a subclass of Button would not match, and
                ' then checks the control name.
                If sender.GetType = GetType(Button) Then
                    If CType(sender, Button).Name = btnJvDebugDev.Name Then

                        ' Writes the name of every manifest resource embedded in the running
                        ' assembly to the console.
                        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
                        Dim resNames As String() = myAssembly.GetManifestResourceNames()
                        For Each resName As String In resNames
                            Console.WriteLine(resName)
                        Next resName
                    End If
                End If

                ' This confirmation also appears when the sender checks did not match.
                AuswahlDialog.SingleUse("Fertig! Wissen Sie eigentlich was Sie gerade getan haben?", MsgBoxStyle.OkOnly, "")
            Catch ex As Exception
                AuswahlDialog.SingleUse(ex.Message, MsgBoxStyle.OkOnly, "")
                NLogger.Log.Error(ex)
            End Try

        End If

    End Sub

    Public Sub JV_DEBUG_iCalErzeugen()
        ' Exits on an empty list, because the dialog below reads element 0 to prefill the ID
        ' field.
        If AktuellesUnternehmen.Gefaehrdungsbeurteilungen.Count <= 0 Then
            Exit Sub
        End If
        Dim EDG As New EingabeDialog("Gefbu ID", New List(Of String) From {"OK", "Abbrech"}, "", "", "", CStr(AktuellesUnternehmen.Gefaehrdungsbeurteilungen(0).Id))
        EDG.ShowDialog()
        ' IsNumeric runs before CInt, so non-numeric input is ignored rather than throwing; for
        ' example "42" loads the assessment with Id 42.
        If EDG.SelectedOption = "OK" And IsNumeric(EDG.InputValue) Then
            Dim pGefBu As New GefaehrdungsBeurteilung(CInt(EDG.InputValue))
            ' A positive Id is the sign that the record was found, and only then is row 0 of it
            ' converted.
            If pGefBu IsNot Nothing And pGefBu.Id > 0 Then
                If pGefBu.GefaehrdungsZeilen.Count > 0 Then

                    ' Writes the first row to the system temp folder and shows only the Message of
                    ' the result.
                    MsgBox(IcalConverter.GetMassnahme_Datei(pGefBu.GefaehrdungsZeilen(0), Path.GetTempPath).Message)

                End If
            End If
        End If
    End Sub

    Public Sub JV_DEBUG_AlleOEsInAktuellesUnternehmenDurchgehen()
        ' Checked here because the recursive routine below does not check its argument.
        If AktuellesUnternehmen Is Nothing Then
            AuswahlDialog.SingleUse("Kein AktuellesUnternehmen geladen", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        JV_DEBUG_AlleOEsDurchgehen(AktuellesUnternehmen)
    End Sub

    ''' <summary>
    ''' Durchläuft ab dieser OE und darunter alle OEs und speichert deren Objekte
    ''' </summary>
    Public Sub JV_DEBUG_AlleOEsDurchgehen(Optional oe As Organisationseinheit = Nothing)
        ' Saves depth-first: first this unit, then its assessments, then each child unit through
        ' recursion. The Try sits inside each call, so an error in one child's subtree is logged
        ' and stops only that subtree, and the parent loop goes on with the next sibling. Called
        ' without an argument, the Nothing value throws on the first line and is only logged.
        Try
            oe.SpeichernInDB(False)
            If oe.Gefaehrdungsbeurteilungen.Any Then
                For Each gef As GefaehrdungsBeurteilung In oe.Gefaehrdungsbeurteilungen
                    gef.SpeichernInDB(False)
                Next
            End If
            If oe.Organisationseinheiten.Any Then
                For Each orga As Organisationseinheit In oe.Organisationseinheiten
                    JV_DEBUG_AlleOEsDurchgehen(orga)
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub JV_DEBUG_TestUnternehmenAnlegen()


        Try
            ' These values give 10 first-level units, each with 10 children, each with 10 leaves:
            ' 1,110 units, each with 1 assessment of 100 rows, so 111,000 rows. The hierarchy
            ' always has three levels below the company; ANZAHL_EBENEN sets how wide the first
            ' level is, not how deep the tree goes.
            Dim ANZAHL_EBENEN As Integer = 10
            Dim ANZAHL_OES_PRO_EBENE As Integer = 10
            Dim ANZAHL_ENDKNOTEN_PRO_OE As Integer = 10
            Dim ANZAHL_GEFBUS_PRO_OE As Integer = 1
            Dim ANZAHL_ZEILEN_PRO_GEFBU As Integer = 100

            Dim UN As New Organisationseinheit
            UN.Bezeichnung1 = "TEST-UNTERNEHMEN " & Now.ToString
            UN.OrganisationsTyp = Organisationstyp.Unternehmen
            ' Each child is built only when its parent's save returned a true value, because the
            ' child uses the Id the parent gets on saving.
            If CBool(UN.SpeichernInDB(False)) Then
                For e = 1 To ANZAHL_EBENEN
                    Dim OE As New Organisationseinheit
                    OE.Bezeichnung1 = "OE " & e
                    OE.OrganisationsTyp = Organisationstyp.Organisationseinheit
                    ' Every unit points to the root company through OrgIdUnternehmen and to its
                    ' direct parent through OrgIdVater.
                    OE.OrgIdUnternehmen = UN.Id
                    OE.PositionInEbene = e
                    OE.OrgIdVater = UN.Id

                    If CBool(OE.SpeichernInDB(False)) Then
                        For g = 1 To ANZAHL_GEFBUS_PRO_OE
                            Dim GEFBU As New GefaehrdungsBeurteilung
                            ' Names come from loop counters, so they repeat across branches, for
                            ' example "BU 1" under every first-level unit 1.
                            GEFBU.Bezeichnung = "BU " & e
                            GEFBU.OrgId = OE.Id
                            If CBool(GEFBU.SpeichernInDB(False)) Then
                                For z = 1 To ANZAHL_ZEILEN_PRO_GEFBU
                                    Dim ZEI As New GefaehrdungsZeile
                                    ZEI.Arbeitsbereich = z.ToString
                                    ZEI.GefaehrdungsbeurteilungId = GEFBU.Id
                                    ZEI.SpeichernInDB(False)
                                Next
                            End If
                        Next

                        ' Second level: ten children per first-level unit, with names such as "OE
                        ' 3-7".
                        For s = 1 To ANZAHL_OES_PRO_EBENE
                            Dim OE2 As New Organisationseinheit
                            OE2.Bezeichnung1 = "OE " & e & "-" & s
                            OE2.OrganisationsTyp = Organisationstyp.Organisationseinheit
                            OE2.OrgIdUnternehmen = UN.Id
                            OE2.PositionInEbene = s
                            OE2.OrgIdVater = OE.Id

                            If CBool(OE2.SpeichernInDB(False)) Then
                                For gg = 1 To ANZAHL_GEFBUS_PRO_OE
                                    Dim GEFBU2 As New GefaehrdungsBeurteilung
                                    GEFBU2.Bezeichnung = "BU " & s
                                    GEFBU2.OrgId = OE2.Id
                                    If CBool(GEFBU2.SpeichernInDB(False)) Then
                                        For z = 1 To ANZAHL_ZEILEN_PRO_GEFBU
                                            Dim ZEI As New GefaehrdungsZeile
                                            ZEI.Arbeitsbereich = z.ToString
                                            ZEI.GefaehrdungsbeurteilungId = GEFBU2.Id
                                            ZEI.SpeichernInDB(False)
                                        Next
                                    End If
                                Next


                                ' Leaf level under each second-level unit, with names such as "OE
                                ' 3-7 - 2".
                                For K = 1 To ANZAHL_ENDKNOTEN_PRO_OE
                                    Dim OE3 As New Organisationseinheit
                                    OE3.Bezeichnung1 = "OE " & e & "-" & s & " - " & K
                                    OE3.OrganisationsTyp = Organisationstyp.Organisationseinheit
                                    OE3.OrgIdUnternehmen = UN.Id
                                    OE3.PositionInEbene = K
                                    OE3.OrgIdVater = OE2.Id

                                    If CBool(OE3.SpeichernInDB(False)) Then
                                        For gggg = 1 To ANZAHL_GEFBUS_PRO_OE
                                            Dim GEFBU3 As New GefaehrdungsBeurteilung
                                            GEFBU3.Bezeichnung = "BU " & K
                                            GEFBU3.OrgId = OE3.Id
                                            If CBool(GEFBU3.SpeichernInDB(False)) Then
                                                For z = 1 To ANZAHL_ZEILEN_PRO_GEFBU
                                                    Dim ZEI As New GefaehrdungsZeile
                                                    ZEI.Arbeitsbereich = z.ToString
                                                    ZEI.GefaehrdungsbeurteilungId = GEFBU3.Id
                                                    ZEI.SpeichernInDB(False)
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next

                    End If
                Next

            End If

        Catch ex2 As Exception
            ' Any exception ends the whole generation, and records saved up to that point stay in
            ' the database.
            NLogger.Log.Error(ex2)
        End Try


    End Sub

    Public Sub JV_DEBUG_KatalogeDuplizieren()
        Try

            ' Writes 100 saved copies of each catalog and reloads the catalog list only once,
            ' after all copies are written.
            For Each key As Katalog In Katalog.Kataloge

                For a = 1 To 100
                    Dim cp As Katalog = key.Copy(True, True)
                    ' For a catalog named "Lager" at a = 3 the copy becomes "3. Kopie von Lager".
                    cp.Bezeichnung = a & ". Kopie von " & cp.Bezeichnung
                    cp.SpeichernInDB(True)
                Next
            Next
            Katalog.DatenLaden(True)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub JV_DEBUG_RtfFixenGefBus()
        Try
            If AktuellesUnternehmen Is Nothing Then
                Exit Sub
            End If
            For Each gefbu As GefaehrdungsBeurteilung In AktuellesUnternehmen.Gefaehrdungsbeurteilungen
                For Each Zeile As GefaehrdungsZeile In gefbu.GefaehrdungsZeilen
                    ' Trims and adds exactly one CRLF, so "  Text  " becomes "Text" & vbCrLf; a
                    ' second run gives the same result because Trim removes the old CRLF first.
                    ' Texts that are only whitespace stay unchanged, but every row is saved either
                    ' way.
                    If Zeile.Gefaehrdung.Trim <> "" Then
                        Zeile.Gefaehrdung = Zeile.Gefaehrdung.Trim & vbCrLf
                    End If
                    If Zeile.Schutzmassnahmen.Trim <> "" Then
                        Zeile.Schutzmassnahmen = Zeile.Schutzmassnahmen.Trim & vbCrLf
                    End If
                    Zeile.SpeichernInDB(False)
                Next
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites every row of the current catalog version so its three rich texts use Arial 10 in
    ''' black, then saves each row.
    ''' </summary>
    Public Sub JV_DEBUG_RtfFixenKatalogversion()
        Try
            If AktuelleKatalogversion Is Nothing Then
                Exit Sub
            End If

            ' Rows are loaded explicitly before the loop, so the version's row list is filled.
            AktuelleKatalogversion.KatalogZeilenLaden()

            ' One rich text box per text column, reused for every row.
            Dim rtb As New AllevanRichTextbox
            Dim rtb2 As New AllevanRichTextbox
            Dim rtb3 As New AllevanRichTextbox
            Dim Standard_Schriftart As New Font("Arial", 10, FontStyle.Regular)
            Dim Standard_Schriftfarbe As New Color
            Standard_Schriftfarbe = Color.Black

            For Each Zeile As KatalogZeile In AktuelleKatalogversion.KatalogZeilen


                Try
                    ' TrimStart drops leading whitespace before the RTF header. If the stored
                    ' value cannot be loaded as rich text, a minimal Arial document with one empty
                    ' paragraph is used, and the plain text column fills it.
                    rtb.RichText = Zeile.Gefaehrdung.TrimStart
                Catch ex As Exception
                    rtb.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                    "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf &
                    "}" & vbCrLf & vbNullChar
                    rtb.NurText = Zeile.GefaehrdungTEXT
                End Try
                Try
                    rtb2.RichText = Zeile.Schutzmassnahmen.TrimStart
                Catch ex As Exception
                    rtb2.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                    "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf &
                    "}" & vbCrLf & vbNullChar
                    rtb2.NurText = Zeile.SchutzmassnahmenTEXT
                End Try
                Try
                    rtb3.RichText = Zeile.Infotexte.TrimStart
                Catch ex As Exception
                    rtb3.RichText = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                    "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf &
                    "}" & vbCrLf & vbNullChar
                    rtb3.NurText = Zeile.InfotexteTEXT
                End Try

                'setze Schriftart und Farbe initial
                rtb.RTB.SelectAll()
                ' Sets the control font as well as the selection font, so text without its own
                ' formatting also ends up in Arial 10.
                rtb.RTB.Font = Standard_Schriftart
                rtb.RTB.SelectionFont = Standard_Schriftart
                rtb.RTB.SelectionColor = Standard_Schriftfarbe
                rtb2.RTB.SelectAll()
                rtb2.RTB.Font = Standard_Schriftart
                rtb2.RTB.SelectionFont = Standard_Schriftart
                rtb2.RTB.SelectionColor = Standard_Schriftfarbe
                rtb3.RTB.SelectAll()
                rtb3.RTB.Font = Standard_Schriftart
                rtb3.RTB.SelectionFont = Standard_Schriftart
                rtb3.RTB.SelectionColor = Standard_Schriftfarbe


                ' Writes back both the formatted and the plain version, so the two columns stay in
                ' step.
                Zeile.Gefaehrdung = rtb.RichText
                Zeile.GefaehrdungTEXT = rtb.NurText
                Zeile.Schutzmassnahmen = rtb2.RichText
                Zeile.SchutzmassnahmenTEXT = rtb2.NurText

                Zeile.Infotexte = rtb3.RichText
                Zeile.InfotexteTEXT = rtb3.NurText

                Zeile.SpeichernInDB(False)
            Next

            ' The boxes and the font are shared by all rows and are released once, after the loop.
            rtb.Dispose()
            rtb2.Dispose()
            rtb3.Dispose()
            Standard_Schriftart.Dispose()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a plain-text export of every current catalog and its current versions: area headings,
    ''' hazards, measures and optional additional information.
    ''' </summary>
    Public Sub JV_DEBUG_SPEZIALUFTRAG_Kataloge_nach_Text()
        Dim sb As New Text.StringBuilder

        'SPEZIALUFTRAG
        For Each kat As Katalog In Katalog.ListeLadenAusDB(-1)
            If kat.AktivStatus = AktivStatus.Aktuell Then
                sb.AppendLine("KATALOG """ & kat.Bezeichnung & """")
                sb.AppendLine()
                For Each Katver As KatalogVersion In kat.KatalogVersionen
                    If Katver.AktivStatus = AktivStatus.Aktuell Then
                        Dim selArbereich As String = ""
                        Dim selArbUmg As String = ""
                        Dim arbArbBereich As New List(Of String)
                        ' Heading text resets for each version, so each version starts its own
                        ' area headings.
                        For Each Zeile As KatalogZeile In Katver.KatalogZeilen
                            arbArbBereich.Clear()
                            ' Empty parts are left out of the joined path, so "Lager", "" and
                            ' "Regal" give "Lager / Regal".
                            If Zeile.Arbeitsbereich.Trim <> "" Then
                                arbArbBereich.Add(Zeile.Arbeitsbereich.Trim)
                            End If
                            If Zeile.Arbeitsumgebung.Trim <> "" Then
                                arbArbBereich.Add(Zeile.Arbeitsumgebung.Trim)
                            End If
                            If Zeile.Teilbereich.Trim <> "" Then
                                arbArbBereich.Add(Zeile.Teilbereich.Trim)
                            End If
                            selArbUmg = String.Join(" / ", arbArbBereich.ToArray())
                            ' A heading is written only when the path differs from the previous
                            ' row's, so rows in a row with the same area share one heading. A
                            ' first row with all three parts empty gives "", which equals the
                            ' initial value, so no heading is written.
                            If selArbUmg <> selArbereich Then
                                sb.AppendLine("ARBEITSBEREICH / ARBEITSUMGEBUNG / TEILBEREICH:")
                                sb.AppendLine(selArbUmg)
                                sb.AppendLine()
                                selArbereich = selArbUmg
                            End If
                            sb.AppendLine("GEFÄHRDUNG / BELASTUNG:")
                            sb.AppendLine(Zeile.GefaehrdungTEXT)
                            sb.AppendLine()
                            sb.AppendLine("SCHUTZMAßNAHMEN:")
                            sb.AppendLine(Zeile.SchutzmassnahmenTEXT)
                            sb.AppendLine()
                            ' The additional-information block appears only when its plain text is
                            ' not blank, while hazard and measures are always written.
                            If Zeile.InfotexteTEXT.Trim <> "" Then
                                sb.AppendLine("ZUSATZINFORMATIONEN / ANMERKUNGEN / HYPERLINKS:")
                                sb.AppendLine(Zeile.InfotexteTEXT)
                                sb.AppendLine()
                            End If
                            sb.AppendLine()

                        Next
                    End If

                Next
                sb.AppendLine()
                sb.AppendLine()
            End If
        Next
        ' One file per day at a fixed folder; a second run on the same day overwrites it. With no
        ' Try here, a missing folder throws to the caller.
        File.WriteAllText("D:\tmp\GEDOKU_Kataloge_" & Now.ToString("yyyyMMdd") & ".txt", sb.ToString)

    End Sub


End Class
