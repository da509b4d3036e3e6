Imports System.Runtime.InteropServices

Imports GefBU_ALLEVAN.FilterAuswertung

Partial Public Class KatalogInhalte
    Inherits Basiselement

    ''' <summary>
    ''' Fills the visible grid rows from the filtered catalog, starting at a given list index, and
    ''' records in LeerInfo why the view might be empty. -2 (the default) starts at row 0. Any other
    ''' negative value keeps the current top row if scrolling has already happened, otherwise it
    ''' starts at 0. A non-negative index equal to the current top row returns without redrawing.
    ''' </summary>
    Public Sub ZeilenAnzeigen(Optional ersteAnzuzeigendeZeileIndex As Integer = -2)

        NLogger.Log.Trace("")
        ' Without a parent form the control is not placed yet, so nothing is drawn or counted.
        If Not Me.ParentForm Is Nothing Then

            Dim GeseheneGesamtzahlZeilen As Integer = 0
            Dim GeseheneGewaehlteZeilen As Integer = 0
            Dim GeseheneFilterkonformeZeilen As Integer = 0

            ' The count is used as a Boolean, so zero drawable rows skips all the work and leaves
            ' LeerInfo as it was.
            If AnzahlDarstellbarerZeilen Then

                If Globales.AktuelleKatalogversion Is Nothing Then
                    NLogger.Log.Warn("AktuelleKatalogversion Is NOTHING")
                    Exit Sub
                End If

                ' The per-column row controls do not exist yet, or no longer exist, so there is
                ' nothing to fill.
                If pnl00_ZeilenAktion.Controls.Count < 1 Then
                    NLogger.Log.Warn("PnlZeilenkopf hat (noch) keine Controls (mehr).")
                    Exit Sub
                End If

                GeseheneGesamtzahlZeilen = Globales.AktuelleKatalogversion.KatalogZeilen.Count
                ' LeerInfo is reset here on every pass. The checks below only replace it while it
                ' is still AllesOK, so an empty catalog keeps AllesLeer even in group mode.
                If GeseheneGesamtzahlZeilen > 0 Then
                    LeerInfo = LeerZustand.AllesOK
                Else
                    LeerInfo = LeerZustand.AllesLeer
                End If

                ' index der obersten zeile
                If ersteAnzuzeigendeZeileIndex >= 0 Then
                    ' Wert kann als übergeben werden
                    If ersteAnzuzeigendeZeileIndex = AktuellObersteZeileIndex Then
                        ' ist bereits aktuell
                        Exit Sub
                    End If
                Else
                    If ersteAnzuzeigendeZeileIndex = -2 Then
                        ' üblich: -2 heisst: nur Zeilen anzeigen (egal welcher Index oben, wenn der noch gültig ist).
                        ersteAnzuzeigendeZeileIndex = 0
                    Else
                        If AktuellObersteZeileIndex > -1 Then
                            ' falls schon so etwas wie ein Scrollen stattgefunden hat: bitte weiter so
                            ersteAnzuzeigendeZeileIndex = AktuellObersteZeileIndex
                        Else
                            ' falls beim ersten Aufruf:
                            ersteAnzuzeigendeZeileIndex = 0
                        End If
                    End If
                End If
                ColsContainer.SuspendLayout()
                AnzuzeigendeZeilen.Clear()
                ' hier wird festlegt, ob alle Zeilen oder nur eine Gruppe (bspw. Anlage oder Kapitel) angezeigt werden sollen.
                If AlleZeilenAngezeigt Then
                    ' immer skippen (also nie die Überschriften anzeigen), wenn nicht "alle angezeigt", sondern zwischen Kopf und Fuss in einem Block gescrollt wird.
                    AnzuzeigendeZeilen = Globales.AktuelleKatalogversion.KatalogZeilen.ToList()
                Else
                    ' Group mode keeps only rows whose MarkierungCode equals the quick filter's
                    ' selected value. GeseheneGewaehlteZeilen is counted only in this mode and
                    ' stays 0 otherwise.
                    AnzuzeigendeZeilen = Globales.AktuelleKatalogversion.KatalogZeilen.Where(Function(g) g.MarkierungCode = ZeilenSchnellfilter1.SelectedValue).ToList
                    GeseheneGewaehlteZeilen = AnzuzeigendeZeilen.Count
                End If
                ' nun noch filtern ...
                ' Übertragung in separate Liste, da NICHT KatalogZeilen via Filter verändert werden darf.
                AnzuzeigendeZeilen = KatalogFilter.KatalogZeilenFiltern(AnzuzeigendeZeilen)
                ' Count after the filter. Comparing it with the count before the filter tells an
                ' empty source apart from a fully filtered one.
                GeseheneFilterkonformeZeilen = AnzuzeigendeZeilen.Count

                If AlleZeilenAngezeigt Then
                    If GeseheneGesamtzahlZeilen = 0 Then
                        ' KatalogZeilen leer
                        If LeerInfo = LeerZustand.AllesOK Then LeerInfo = LeerZustand.AllesLeer
                    ElseIf GeseheneFilterkonformeZeilen = 0 Then
                        ' ALLE KatalogZeilen sind durch Filter ausgeblendet.
                        If LeerInfo = LeerZustand.AllesOK Then LeerInfo = LeerZustand.AllesLeerGefiltert
                    End If
                Else ' Gruppenanzeige
                    ' The group-mode states mirror the all-rows states: GewaehltLeer when the
                    ' group has no rows, and GewaehltLeerGefiltert when the filter hides all of
                    ' them.
                    If GeseheneGewaehlteZeilen = 0 Then
                        ' KatalogZeilen leer
                        If LeerInfo = LeerZustand.AllesOK Then LeerInfo = LeerZustand.GewaehltLeer
                    ElseIf GeseheneFilterkonformeZeilen = 0 Then
                        ' ALLE KatalogZeilen sind durch Filter ausgeblendet.
                        If LeerInfo = LeerZustand.AllesOK Then LeerInfo = LeerZustand.GewaehltLeerGefiltert
                    End If
                End If

                ' Buttonbar anpassen
                BtnLeerInfo.Enabled = If(BearbeitungsModus <> Globales.Bearbeitungsmodus.nur_Lesen, True, False)

                ' Bildlauf anpassen
                If Sbar.Maximum <> Zeilenhoehe * AnzuzeigendeZeilen.Count Then Sbar.Maximum = Zeilenhoehe * AnzuzeigendeZeilen.Count
                ' Maximum is row height times row count, so one large step is exactly one row. For
                ' example, 20 * 50 = 1000, and 1000 / 50 = 20. The zero branch avoids dividing by
                ' zero when nothing is left to show.
                If AnzuzeigendeZeilen.Count > 0 Then
                    Sbar.LargeChange = CInt(Sbar.Maximum / AnzuzeigendeZeilen.Count)
                Else
                    Sbar.LargeChange = 0
                End If
                ' Arrow clicks and page clicks both move by one row.
                Sbar.SmallChange = Sbar.LargeChange

                ' *******************************************
                ' hier alle Ausgaben des Katalogs definieren
                For anzeigeWerteIndex As Integer = 0 To AnzahlDarstellbarerZeilen - 1
                    ' zeilenIndex points into the filtered list, not into KatalogZeilen.
                    ' uiZeilenindex is one higher because row 0 of every column's TableLayoutPanel
                    ' is the header.
                    Dim zeilenIndex As Integer = ersteAnzuzeigendeZeileIndex + anzeigeWerteIndex
                    Dim uiZeilenindex As Integer = anzeigeWerteIndex + 1

                    ' nur auffüllen, wenn Zeilenindex <= Anzahl der Zeilen:
                    If zeilenIndex <= AnzuzeigendeZeilen.Count - 1 Then
                        Dim akZeile As KatalogZeile = AnzuzeigendeZeilen.Item(zeilenIndex)
                        ' Stores the position within the filtered list, so it changes whenever the
                        ' filter or the group changes.
                        akZeile.AnzeigeZeileIndex = zeilenIndex

                        Dim zeile As Control

                        'Aktion
                        zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.Aktion)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                        If zeile IsNot Nothing Then
                            Dim aktion As KatalogAktionControl = CType(zeile, KatalogAktionControl)
                            aktion.Tag = akZeile
                            aktion.AnzeigeAktualisieren()
                            aktion.AnzeigeUmschalten(BearbeitungsModus)
                            ' Rows with an Id of 0 or less get no action control.
                            aktion.Visible = If(akZeile.Id > 0, True, False)
                            aktion = Nothing
                        End If

                        ' A column is filled unless the user-defined view mode switches it off
                        ' with a setting of 0. In every other view mode all columns are filled.
                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0) Then
                            'Arbeitsbereichcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.Arbeitsbereich)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                zeile.Text = akZeile.Arbeitsbereich
                                zeile.Visible = True
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0) Then
                            'Arbeitsumgebungcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.Arbeitsumgebung)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                zeile.Text = akZeile.Arbeitsumgebung
                                zeile.Visible = True
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenTeilbereich = 0) Then
                            'Teilbereichcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.Teilbereich)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                zeile.Text = akZeile.Teilbereich
                                zeile.Visible = True
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenGefaehrdung = 0) Then
                            'Gefährdungcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.Gefaehrdung)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                Dim ed As RichTextBox = CType(zeile, RichTextBox)
                                Try
                                    ' If the stored value is not valid RTF, setting Rtf throws.
                                    ' The fallback first loads an empty Arial document and then
                                    ' writes the plain-text variant into it, so the cell still
                                    ' shows the hazard.
                                    ed.Rtf = akZeile.Gefaehrdung.TrimStart()
                                Catch ex As Exception
                                    ed.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                                  "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                    ed.Text = akZeile.GefaehrdungTEXT
                                End Try
                                ' Zoom is applied after the content is loaded.
                                ed.ZoomFactor = Zoomfaktor
                                ed.Visible = True
                                ed.Refresh()
                                ed = Nothing
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0) Then
                            'Schutzmassnahmencontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.Schutzmassnahmen)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                Dim ed As RichTextBox = CType(zeile, RichTextBox)
                                Try
                                    ' Same RTF fallback as the hazard column, using the plain-text
                                    ' protective measures.
                                    ed.Rtf = akZeile.Schutzmassnahmen.TrimStart()
                                Catch ex As Exception
                                    ed.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                                  "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                    ed.Text = akZeile.SchutzmassnahmenTEXT
                                End Try
                                ed.ZoomFactor = Zoomfaktor
                                ed.Visible = True
                                ed.Refresh()
                                ed = Nothing
                            End If
                        End If

                        ' hier wurde schon immer EINE(,) TextBox(,) angenommen - falsch/falsch/falsch/schlecht!
                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenInfotexte = 0) Then
                            'Infotextecontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.Infotexte)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                Dim ed As RichTextBox = CType(zeile, RichTextBox)
                                Try
                                    ' Same RTF fallback, using the plain-text info texts.
                                    ed.Rtf = akZeile.Infotexte.TrimStart()
                                Catch ex As Exception
                                    ed.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                                  "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                    ed.Text = akZeile.InfotexteTEXT
                                End Try
                                ed.ZoomFactor = Zoomfaktor
                                ed.Visible = True
                                ed.Refresh()
                                ed = Nothing
                            End If
                        End If

                        If Not (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenKommentar = 0) Then
                            'Kommentarcontrol):
                            zeile = CType(ColsContainer.Panels(CInt(ColsKatalog.Kommentar)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If zeile IsNot Nothing Then
                                With CType(zeile, TextBox)
                                    .Text = akZeile.Kommentar
                                    .Visible = True
                                    .Refresh()
                                End With
                            End If
                        End If

                        ' bei allen Zellen: Hintergrund gemäß Farbschema ...
                        For Each spaltenIndex As ColsKatalog In [Enum].GetValues(GetType(ColsKatalog))
                            ' This loop covers every column in the enum, including columns whose
                            ' filling was skipped above.
                            zeile = CType(ColsContainer.Panels(CInt(spaltenIndex)).Controls(0), TableLayoutPanel).GetControlFromPosition(0, uiZeilenindex)
                            If Not zeile Is Nothing Then
                                ' The action column always keeps the header colour, whatever the
                                ' row's hidden or selected state.
                                If spaltenIndex = ColsKatalog.Aktion Then             ' dieser einzige Header bleibt grau!
                                    zeile.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                                    zeile.ForeColor = Color.Black
                                ElseIf ColsContainer.Panels(CInt(spaltenIndex)).Visible Then
                                    If akZeile IsNot Nothing AndAlso akZeile.IstAusgeblendet Then
                                        zeile.BackColor = Globales.AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                                        zeile.ForeColor = Color.Black
                                    Else
                                        zeile.BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                        zeile.ForeColor = Color.Black
                                    End If
                                    ' Assigned after the hidden/normal colour, so a selected row
                                    ' shows the selection colour even when it is hidden.
                                    If akZeile IsNot Nothing AndAlso akZeile.AnzeigeZeileAusgewaehlt Then
                                        zeile.BackColor = Globales.AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                                        zeile.ForeColor = Color.Black
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' ist zeilenindex > anzahl der zeilen:
                        Try
                            ' Display rows beyond the end of the filtered list are hidden in every
                            ' visible column. This clears leftovers from a longer list shown
                            ' before.
                            For index As Integer = 0 To ColsContainer.Panels.Count - 1
                                If ColsContainer.Panels(index).Visible Then
                                    With CType(ColsContainer.Panels(index).Controls(0), TableLayoutPanel)
                                        ' Assumes one control per row in each column panel, so
                                        ' this index check keeps the lookup within the rows that
                                        ' exist.
                                        If uiZeilenindex < .Controls.Count Then
                                            With .GetControlFromPosition(0, uiZeilenindex)
                                                .Visible = False
                                            End With
                                        End If
                                    End With
                                End If
                            Next
                        Catch ex1 As Exception
                            ' A failure is only logged. It stops hiding cells for this display
                            ' row, but the outer loop continues with the next row.
                            NLogger.Log.Error(ex1)
                        End Try
                    End If ' If zeilenIndex <= AnzuzeigendeZeilen.Count - 1 Then
                Next
            End If

        End If 'existierende Form
    End Sub

End Class
