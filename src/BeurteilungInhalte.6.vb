Partial Public Class BeurteilungInhalte
    Inherits Basiselement

#Region "Attribute"
    'Binden der Informationen zu den Zellen und GefaehrdungsZeilen
    Protected Friend Property AnzuzeigendeZeilen As List(Of GefaehrdungsZeile)
#End Region

#Region "Methoden"

    ''' <summary>
    ''' A value of 0 or more starts at that list index. The default -2 starts at the top. Any other
    ''' negative value keeps the current top row, or starts at 0 if there is none yet.
    ''' </summary>
    Public Sub ZeilenAnzeigen(Optional ersteAnzuzeigendeZeileIndex As Integer = -2)
        NLogger.Log.Trace("")

        Try
            If Me.ParentForm Is Nothing Then
                Exit Sub
            End If

            ' Every exit after this point, early ones included, passes through the Finally block,
            ' which restores the cursor.
            Me.ParentForm.Cursor = Cursors.WaitCursor

            Dim AnzahlZeilen As Integer = 0
            Dim AnzahlZeilenVorgabe As Integer = 0
            Dim AnzahlZeilenGefiltert As Integer = 0

            'Die Anzahl darstellbarer Zeilen muss > 0 sein
            If Me.AnzahlDarstellbarerZeilen = 0 Then
                ' With no displayable rows there are no cells to fill.
                Exit Sub
            End If

            'Der Kopf der Zeilen muss generiert sein und Controls enthalten
            If Globales.AktuelleBeurteilung Is Nothing Then
                NLogger.Log.Warn("AktuelleBeurteilung Is NOTHING")
                Exit Sub
            End If
            ' Every column access below reads child controls by position, so an empty panel ends
            ' the refresh here.
            If Me.pnl00_ZeilenAktion.Controls.Count < 1 Then
                NLogger.Log.Warn("PnlZeilenkopf hat (noch) keine Controls (mehr).")
                Exit Sub
            End If

            'Die vorhandenen Zeilenanzahl ermitteln und Leerinfo entsprechend belegen
            AnzahlZeilen = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Count
            ' This first state comes from the total row count. The checks further down replace it
            ' only while it is still AllesOK. So with no rows at all it stays AllesLeer, even when
            ' hidden rows are excluded.
            If AnzahlZeilen > 0 Then
                LeerInfo = LeerZustand.AllesOK
            Else
                LeerInfo = LeerZustand.AllesLeer
            End If

            'Die absolut oberste Zeile anzeigen
            If ersteAnzuzeigendeZeileIndex >= 0 Then
                ' This leaves before the rows are redrawn, but LeerInfo has already been updated
                ' above. The Finally block still resets the cursor.
                If ersteAnzuzeigendeZeileIndex = Me.AktuellObersteZeileIndex Then
                    'Wenn keine Änderung des "aktuellen" ersten Indexes anliegt, dann die Routine verlassen und ggf. Leerlauf vermeiden
                    Exit Sub
                End If
            ElseIf ersteAnzuzeigendeZeileIndex = -2 Then
                'Eine absolut oberste Zeile wird angezeigt
                ersteAnzuzeigendeZeileIndex = 0
            Else
                'Die aktuell oberste Zeile bleibt bestehen, alle anzuzeigenden Zeilen werden markiert
                If Me.AktuellObersteZeileIndex > -1 Then
                    ersteAnzuzeigendeZeileIndex = Me.AktuellObersteZeileIndex
                Else
                    ersteAnzuzeigendeZeileIndex = 0
                End If
            End If

            'Die Spalten Layoutpanel aussetzen, um eine Darstellung zu verhindern
            Me.ColsContainer.SuspendLayout()

            'Die anzuzeigenden Zeilen vorbereiten 
            Me.AnzuzeigendeZeilen.Clear()
            If Me.AlleZeilenAngezeigt Then
                ' This list includes rows marked as hidden. They are coloured as inactive further
                ' down.
                Me.AnzuzeigendeZeilen = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.ToList
            Else
                Me.AnzuzeigendeZeilen = Globales.AktuelleBeurteilung.GefaehrdungsZeilen.Where(Function(g) g.IstAusgeblendet = False).ToList
                ' This count is set only when hidden rows are excluded, and it is read only in
                ' that case.
                AnzahlZeilenVorgabe = Me.AnzuzeigendeZeilen.Count
            End If

            'Die anzuzeigenden Zeilen bei Bedarf noch Filtern
            Me.AnzuzeigendeZeilen = FilterAuswertung.BeurteilungsFilter.ZeilenFiltern(Me.AnzuzeigendeZeilen)
            ' This count is taken after the filter. It decides between the plain empty states and
            ' the "filtered" empty states below.
            AnzahlZeilenGefiltert = Me.AnzuzeigendeZeilen.Count

            'Falls keine Zeilen vorhanden sind den Leerinfostatus auf Leer setzen
            If Me.AlleZeilenAngezeigt Then
                If AnzahlZeilen = 0 Then
                    If Me.LeerInfo = LeerZustand.AllesOK Then
                        Me.LeerInfo = LeerZustand.AllesLeer
                    End If
                Else
                    If AnzahlZeilenGefiltert = 0 Then
                        If Me.LeerInfo = LeerZustand.AllesOK Then
                            Me.LeerInfo = LeerZustand.AllesLeerGefiltert
                        End If
                    End If
                End If
            Else
                If AnzahlZeilenVorgabe = 0 Then
                    If Me.LeerInfo = LeerZustand.AllesOK Then
                        Me.LeerInfo = LeerZustand.GewaehltLeer
                    End If
                Else
                    If AnzahlZeilenGefiltert = 0 Then
                        If Me.LeerInfo = LeerZustand.AllesOK Then
                            Me.LeerInfo = LeerZustand.GewaehltLeerGefiltert
                        End If
                    End If
                End If
            End If

            'Die LeerInfo Schaltfläche aktivieren oder deaktivieren
            Me.BtnLeerInfo.Enabled = (Not Me.BearbeitungsModus = Globales.Bearbeitungsmodus.Anzeigen)

            'Die Scrollbar entsprechend anpassen
            If Me.Sbar.Maximum <> Me.Zeilenhoehe * Me.AnzuzeigendeZeilen.Count Then
                ' The scrollbar range is measured in row heights, not in rows.
                Me.Sbar.Maximum = Me.Zeilenhoehe * Me.AnzuzeigendeZeilen.Count
            End If

            If Me.AnzuzeigendeZeilen.Count > 0 Then
                ' Maximum was just set to Zeilenhoehe times the row count, so this division always
                ' gives exactly Zeilenhoehe, and one scroll step moves one row. For example, a
                ' height of 40 and 25 rows gives a Maximum of 1000 and a LargeChange of 1000 / 25
                ' = 40.
                Me.Sbar.LargeChange = Me.Sbar.Maximum / Me.AnzuzeigendeZeilen.Count
            Else
                ' With no rows the Maximum is 0 as well, and this branch avoids dividing by zero.
                Me.Sbar.LargeChange = 0
            End If

            Me.Sbar.SmallChange = Me.Sbar.LargeChange

            'Die entsprechenden Zeilen darstellen
            For iRow = 0 To (Me.AnzahlDarstellbarerZeilen - 1)
                Dim ZeilenIndex As Integer = ersteAnzuzeigendeZeileIndex + iRow
                ' Data cells start at row 1 of each column's TableLayoutPanel. Row 0 is never
                ' filled here.
                Dim Zeilennummer As Integer = iRow + 1

                ' Display rows past the end of the list are hidden in the Else branch, not left
                ' with old content.
                If ZeilenIndex <= (Me.AnzuzeigendeZeilen.Count - 1) Then
                    'Die Informationen zur Gefaehrdungszeile designmäßig verknüpfen bzw. weitergeben
                    Dim Zeile As GefaehrdungsZeile = Me.AnzuzeigendeZeilen.Item(ZeilenIndex)
                    ' This is the index in the filtered display list, not in GefaehrdungsZeilen.
                    Zeile.AnzeigeZeileIndex = ZeilenIndex

                    ' The first control of each column panel must be a TableLayoutPanel. Any other
                    ' type throws and ends up in the outer Catch.
                    Dim ActControl As Control = CType(Me.ColsContainer.Panels.Item(Cols.ZeilenAktion).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                    If ActControl IsNot Nothing Then
                        Dim ZeilenAktionControl As BeurteilungAktionControl = CType(ActControl, BeurteilungAktionControl)
                        ZeilenAktionControl.Tag = Zeile
                        ZeilenAktionControl.AnzeigeAktualisieren()
                        ZeilenAktionControl.AnzeigeUmschalten(Me.BearbeitungsModus)
                        ' Rows with an Id of 0 or less get no visible action control.
                        If Zeile.Id > 0 Then
                            ZeilenAktionControl.Visible = True
                        Else
                            ZeilenAktionControl.Visible = False
                        End If
                        ZeilenAktionControl = Nothing
                    End If

                    ' In user-defined mode, a column switched off with 0 is skipped. In every
                    ' other view mode, the first four columns are always filled.
                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then
                        'Als ausgeblendet signalisierte Spalten müssen nicht aktualisiert werden
                    Else
                        Dim ActTextBox As Control = CType(Me.ColsContainer.Panels.Item(Cols.Arbeitsbereich).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActTextBox IsNot Nothing Then
                            Dim WertTextbox As TextBox = CType(ActTextBox, TextBox)
                            WertTextbox.Text = Zeile.Arbeitsbereich
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                        End If
                    End If

                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then
                        'Als ausgeblendet signalisierte Spalten müssen nicht aktualisiert werden
                    Else
                        Dim ActTextbox As Control = CType(Me.ColsContainer.Panels.Item(Cols.Arbeitsumgebung).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActTextbox IsNot Nothing Then
                            Dim WertTextbox As TextBox = CType(ActTextbox, TextBox)
                            WertTextbox.Text = Zeile.Arbeitsumgebung
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                        End If
                    End If

                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then
                        'Als ausgeblendet signalisierte Spalten müssen nicht aktualisiert werden
                    Else
                        Dim ActTextbox As Control = CType(Me.ColsContainer.Panels.Item(Cols.Teilbereich).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActTextbox IsNot Nothing Then
                            Dim WertTextbox As TextBox = CType(ActTextbox, TextBox)
                            WertTextbox.Text = Zeile.Teilbereich
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                        End If
                    End If

                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then
                        'Als ausgeblendet signalisierte Spalten müssen nicht aktualisiert werden
                    Else
                        Dim ActRichtTextBox As Control = CType(Me.ColsContainer.Panels.Item(Cols.Gefaehrdung).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActRichtTextBox IsNot Nothing Then
                            Dim WertTextbox As RichTextBox = CType(ActRichtTextBox, RichTextBox)
                            Try
                                ' A null value or text that is not valid RTF throws here. The
                                ' fallback then loads an empty Arial document at \fs18, which is 9
                                ' pt because the unit is half-points, and puts the plain text into
                                ' it.
                                WertTextbox.Rtf = Zeile.Gefaehrdung.TrimStart()
                            Catch ex As Exception
                                WertTextbox.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf & "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                WertTextbox.Text = Zeile.GefaehrdungTEXT
                            End Try
                            ' The zoom is set after the content is loaded.
                            WertTextbox.ZoomFactor = Me.Zoomfaktor
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                            WertTextbox = Nothing
                        End If
                    End If

                    ' In Redaktion mode, the attachments and risk cells are never filled.
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        'Im Redaktionsmodul keine Anhaenge und kein Risiko darstellen
                    Else
                        ' Unlike the first four columns, this one is filled only in the full view,
                        ' or in user-defined mode with a setting above 0.
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenAnhaenge > 0) Then
                            Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.Anhaenge).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                            If ActControl2 IsNot Nothing Then
                                Dim WertControl As BeurteilungAnhaenge = CType(ActControl2, BeurteilungAnhaenge)
                                ' The counts and the lists are both passed on, taken from the same
                                ' collections.
                                WertControl.AnzahlBilder = Zeile.GefaehrdungsBilder.Count
                                WertControl.AnzahlDokumente = Zeile.GefaehrdungsDokumente.Count
                                WertControl.Bilder = Zeile.GefaehrdungsBilder
                                WertControl.Dokumente = Zeile.GefaehrdungsDokumente
                                WertControl.Visible = True
                                WertControl.Refresh()
                            End If
                        End If

                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenRisiko > 0) Then
                            Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.Risiko).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                            If ActControl2 IsNot Nothing Then
                                Dim WertControl As BeurteilungRisiko = CType(ActControl2, BeurteilungRisiko)
                                WertControl.AnzuzeigendesRisiko = Zeile.RisikoRisiko
                                WertControl.AnzuzeigendeBewertungsmethode = Zeile.RisikoBewertungsmethode
                                WertControl.Visible = True
                                WertControl.Refresh()
                            End If
                        End If
                    End If

                    If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenSchutzmassnahmen > 0) Then
                        Dim ActRichtTextBox As Control = CType(Me.ColsContainer.Panels.Item(Cols.Schutzmassnahmen).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActRichtTextBox IsNot Nothing Then
                            Dim WertTextbox As RichTextBox = CType(ActRichtTextBox, RichTextBox)
                            Try
                                WertTextbox.Rtf = Zeile.Schutzmassnahmen.TrimStart()
                            Catch ex As Exception
                                ' This is the same fallback as for Gefaehrdung: an empty Arial 9
                                ' pt RTF document, followed by the plain-text version.
                                WertTextbox.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf & "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf & "}" & vbCrLf & vbNullChar
                                WertTextbox.Text = Zeile.SchutzmassnahmenTEXT
                            End Try
                            WertTextbox.ZoomFactor = Me.Zoomfaktor
                            WertTextbox.Visible = True
                            WertTextbox.Refresh()
                            WertTextbox = Nothing
                        End If
                    End If

                    'Die Moduldetails im Redaktionsmodul nicht anzeigen
                    If Not Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        ' The implementation and effectiveness cells are also skipped in Redaktion
                        ' mode.
                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenDurchfuehrung > 0) Then
                            Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.Durchfuehrung).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                            If ActControl2 IsNot Nothing Then
                                Dim WertLabel As Label = CType(ActControl2, Label)
                                Dim TextString As String

                                TextString = "Verantwortlich: " & vbNewLine
                                If Zeile.MassnahmeWer.HasValue Then
                                    TextString += Personal.PersonallisteNameZuIdErmitteln(Zeile.MassnahmeWer)
                                Else
                                    'nichts anzeigen
                                End If

                                TextString += vbNewLine & vbNewLine & "Bis: " & vbNewLine
                                If Zeile.MassnahmeWann.HasValue Then
                                    ' Dates use a fixed day.month.year format, whatever the
                                    ' current culture.
                                    TextString += Zeile.MassnahmeWann.Value.ToString("dd.MM.yyyy")
                                Else
                                    'nichts anzeigen
                                End If

                                TextString += vbNewLine & vbNewLine & "Durchgeführt: " & vbNewLine
                                If Zeile.MassnahmeWie Then
                                    TextString += "Ja"
                                Else
                                    TextString += "Nein"
                                End If

                                WertLabel.Text = TextString
                                WertLabel.Visible = True
                                WertLabel.Refresh()
                            End If
                        End If

                        If ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Vollständig Or (ConfigurationManager.SpaltenAnsichtmodus = Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert And ConfigurationManager.SpalteAnzeigenWirksamkeit > 0) Then
                            Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.Wirksamkeit).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                            If ActControl2 IsNot Nothing Then
                                Dim WertControl As BeurteilungRisikoNachMassnahme = CType(ActControl2, BeurteilungRisikoNachMassnahme)
                                Dim TextString As String

                                TextString = "Beurteilt von: " & vbNewLine
                                If Zeile.WirksamkeitWer.HasValue Then
                                    TextString += Personal.PersonallisteNameZuIdErmitteln(Zeile.WirksamkeitWer)
                                Else
                                    'nichts anzeigen
                                End If
                                TextString += vbNewLine & vbNewLine & "Am: " & vbNewLine
                                If Zeile.WirksamkeitWann.HasValue Then
                                    TextString += Zeile.WirksamkeitWann.Value.ToString("dd.MM.yyyy")
                                Else
                                    'nichts anzeigen
                                End If

                                ' Only the BuehnenUndStudios branch shows the risk-after-measure
                                ' panel. That branch shows the risk instead of the "Wirksam" line.
                                If Globales.AktuellesUnternehmen IsNot Nothing _
                                   AndAlso Globales.AktuellesUnternehmen.Branche = Globales.Branche.BuehnenUndStudios Then
                                    WertControl.PnlRisikoNachMassnahme.Visible = True
                                    WertControl.AnzuzeigendesRisiko = Zeile.WirksamkeitRisikoRisiko
                                    WertControl.AnzuzeigenderTextWerWann = TextString
                                Else
                                    WertControl.PnlRisikoNachMassnahme.Visible = False
                                    TextString += vbNewLine & vbNewLine & "Wirksam: " & vbNewLine
                                    ' A missing value counts as planned, not as "Nein".
                                    If Not Zeile.WirksamkeitWie.HasValue Then
                                        TextString += "Geplant"
                                    Else
                                        If Zeile.WirksamkeitWie = True Then
                                            TextString += "Ja"
                                        Else
                                            TextString += "Nein"
                                        End If
                                    End If
                                    WertControl.AnzuzeigenderTextWerWann = TextString
                                End If

                                WertControl.Visible = True
                                WertControl.Refresh()
                                WertControl = Nothing
                            End If
                        End If
                    End If

                    ' The comment column is filled only in Redaktion mode, the opposite of
                    ' attachments, risk, implementation and effectiveness.
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Cols.Kommentar).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActControl2 IsNot Nothing Then
                            ActControl2.Text = Zeile.Kommentar
                            ActControl2.Visible = True
                            ActControl2.Refresh()
                        End If
                    End If

                    'Den Hintergrund aller Spalten ermitteln und anpassen
                    For Each Spalte As Cols In [Enum].GetValues(GetType(Cols))
                        ' Panels are indexed by the Cols values, both here and in every column
                        ' access above. The enum order must match the order of the panels in
                        ' ColsContainer.
                        Dim ActControl2 As Control = CType(Me.ColsContainer.Panels.Item(Spalte).Controls.Item(0), TableLayoutPanel).GetControlFromPosition(0, Zeilennummer)
                        If ActControl2 IsNot Nothing Then
                            ' The action column always gets the header colour, whether its panel
                            ' is visible or not, and whether the row is hidden or selected.
                            If Spalte = Cols.ZeilenAktion Then
                                'in der Spalte ZeilenAktion gibt es ein spezielles UserControl ohne die Hintergruenge usw. diesem Spalten-Panel wird TabellenKopf zugeordnet
                                ActControl2.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
                                ActControl2.ForeColor = Color.Black
                            Else
                                ' Cells in hidden column panels keep their colours.
                                If Me.ColsContainer.Panels.Item(Spalte).Visible Then
                                    If Not Zeile Is Nothing AndAlso Zeile.IstAusgeblendet Then
                                        ActControl2.BackColor = Globales.AngewendetesFarbschema.TabellenZeileInaktiv.Hintergrund
                                        ActControl2.ForeColor = Color.Black
                                    Else
                                        ActControl2.BackColor = Globales.AngewendetesFarbschema.TabellenZeileNormal.Hintergrund
                                        ActControl2.ForeColor = Color.Black
                                    End If
                                    ' The selected colour is applied last, so it overrides both
                                    ' the inactive and the normal colour.
                                    If Not Zeile Is Nothing AndAlso Zeile.AnzeigeZeileAusgewaehlt Then
                                        ActControl2.BackColor = Globales.AngewendetesFarbschema.TabellenZeileAusgewaehlt.Hintergrund
                                        ActControl2.ForeColor = Color.Black
                                    End If
                                End If
                            End If
                        End If
                    Next
                Else
                    'Die nicht benötigte Zeile in den Spalten ausblenden
                    Try
                        For iCol = 0 To (Me.ColsContainer.Panels.Count - 1)
                            If Me.ColsContainer.Panels.Item(iCol).Visible Then
                                Dim ActTableCol As TableLayoutPanel = CType(Me.ColsContainer.Panels.Item(iCol).Controls.Item(0), TableLayoutPanel)
                                ' The cell is hidden only if the panel has more child controls
                                ' than the row number, so panels with fewer cells are left alone.
                                If Zeilennummer < ActTableCol.Controls.Count Then
                                    ActTableCol.GetControlFromPosition(0, Zeilennummer).Visible = False
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        ' An error while hiding is only logged. It skips the remaining columns of
                        ' this row, and the loop goes on with the next row.
                        NLogger.Log.Error(ex)
                    End Try
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Any other error stops the rest of the refresh and is shown to the user.
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Zeilen: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        Finally
            ' ParentForm can be Nothing here, because the first early exit also passes through
            ' this block.
            If Not Me.ParentForm Is Nothing Then
                Me.ParentForm.Cursor = Cursors.Default
            Else
                NLogger.Log.Debug("System.NullReferenceException  verhindert")
            End If
        End Try
    End Sub

#End Region

End Class
