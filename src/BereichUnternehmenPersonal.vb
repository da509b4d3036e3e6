' Shows the current company's personnel in an editable grid and writes changes back through
' Personal objects. A hidden status column drives the process: edit events mark rows NEW or EDIT,
' DeleteRow marks rows DELETE, and the validation step marks rows ABORT. PersonalListeSpeichern
' checks the required fields first, then handles each marked row and refreshes the personnel lists
' in the main window's BereichBeurteilungen1. PersonalListeAnzeigen rebuilds the grid from
' Personal.PersonalListeGefiltert while HandleEvents is False, so filling the grid neither sets
' statuses nor counts as a change. DatenGeaendert records unsaved edits, and AnzeigeUmschalten
' decides from the user's rights whether anything can be edited.
Imports System.ComponentModel

Public Class BereichUnternehmenPersonal

#Region "Properties"
    ''' <summary>
    ''' Set only through DatenAendern, so it changes only while HandleEvents is True. It is cleared
    ''' after a successful save and at the end of every redisplay.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Guards the one-time setup in Initialisieren, so Init and AnredenLaden run once and the
    ''' lambda handlers are never attached twice.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False
    ''' <summary>
    ''' False while PersonalListeAnzeigen fills the grid, so the edit handlers and DatenAendern
    ''' ignore events raised by Clear, Add and Sort. UserAddedRow, CellContentClick and
    ''' UserDeletingRow do not check it.
    ''' </summary>
    Private Property HandleEvents As Boolean = False

#End Region

#Region "Methoden"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Hands the designer's AutoScrollMinSize to CtlExtender as soon as the controls exist.
        CtlExtender.SetOriginalAutoScrollMinSize(Me, Me.AutoScrollMinSize)

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Can be called repeatedly: the list and the rights are refreshed on every call.
    ''' IstInitialisiert is set only after AddHandlers succeeds, so an exception in the first run
    ''' repeats the whole setup next time.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try
            If Not IstInitialisiert Then
                Init()
                ' The Anrede combo column needs its data source before PersonalListeAnzeigen
                ' writes integer Anrede values into its cells.
                AnredenLaden()
            End If

            'Personalliste anzeigen
            PersonalListeAnzeigen()

            AnzeigeUmschalten()

            If Not IstInitialisiert Then
                ' Handlers are attached after the first display, so that initial fill does not
                ' also fire the VisibleChanged reload.
                AddHandlers()
                IstInitialisiert = True
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        ' Every time the control becomes visible, the list is reloaded from the database and the
        ' grid is rebuilt, which discards grid edits that were not saved.
        AddHandler Me.VisibleChanged, Sub(sender As Object, e As EventArgs)
                                          If Visible Then
                                              Personal.PersonalListeLadenAusDb()
                                              PersonalListeAnzeigen()
                                          End If
                                      End Sub

        ' A mouse click on OK and Enter released on OK both save the whole list. On failure the
        ' save path has already shown its own dialog, so only success is reported here.
        AddHandler BtnOK.MouseClick, Sub(sender As Object, e As MouseEventArgs)
                                         Dim rv As ReturnValue = PersonalListeSpeichern()
                                         If rv = True Then
                                             PersonalListeAnzeigen()
                                             AuswahlDialog.SingleUse(rv.Message, MsgBoxStyle.Information, "Speichern")
                                         End If
                                     End Sub
        AddHandler BtnOK.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                    If e.KeyValue = Keys.Enter Then
                                        Dim rv As ReturnValue = PersonalListeSpeichern()
                                        If rv = True Then
                                            PersonalListeAnzeigen()
                                            AuswahlDialog.SingleUse(rv.Message, MsgBoxStyle.Information, "Speichern")
                                        End If
                                    End If
                                End Sub
    End Sub

    ''' <summary>
    ''' Because this is ignored while HandleEvents is False, PersonalListeAnzeigen must re-enable
    ''' events before it resets the flag.
    ''' </summary>
    Public Sub DatenAendern(aendern As Boolean)
        NLogger.Log.Trace("")
        'Benutzer
        If HandleEvents Then DatenGeaendert = aendern
    End Sub

    ''' <summary>
    ''' After Rows.Clear, row 0 is the grid's input row. It gets the same defaults as a row the user
    ''' adds: Anrede 0, all three role checkboxes on, and the delete button text. A missing row only
    ''' logs the exception.
    ''' </summary>
    Private Sub DgvPersonalListe_ErsteZeileInitialisieren()
        Try
            DgvPersonalListe.Rows(0).Cells(ColAnrede.Name).Value = 0
            DgvPersonalListe.Rows(0).Cells(ColErsteller.Name).Value = True
            DgvPersonalListe.Rows(0).Cells(ColVerantwortlicher.Name).Value = True
            DgvPersonalListe.Rows(0).Cells(ColWirksamkeit.Name).Value = True
            DirectCast(DgvPersonalListe.Rows(0).Cells(ColDelete.Name), DataGridViewButtonCell).Value = "Löschen"
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A count of 1 means only the input row is left, so no persons exist and the empty-list label
    ''' is brought in front of the grid.
    ''' </summary>
    Private Sub DgvPersonalListe_LeerHinweisAnzeigen()
        Try
            'Falls keine Personen vorhanden - Hinweis anzeigen
            If DgvPersonalListe.Rows.Count = 1 Then
                LblPersonallisteLeer.BringToFront()
                LblPersonallisteLeer.Visible = True
            Else
                LblPersonallisteLeer.Visible = False
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Text of the cell when its edit began, with Nothing and DBNull stored as "". CellEndEdit
    ''' compares against it, and a successful save resets it.
    ''' </summary>
    Private LastCellValue As String = ""
    ''' <summary>
    ''' Sets the row status on the first edit of an unchanged row. The input row and an ABORT row
    ''' become NEW, so an aborted row is validated and inserted again. Any other row becomes EDIT.
    ''' The cell's old text is remembered here at the start of every edit.
    ''' </summary>
    Private Sub DgvPersonalListe_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DgvPersonalListe.CellBeginEdit
        NLogger.Log.Trace("")
        If HandleEvents Then
            ' Nothing is tested before ToString is called. A row that is already NEW, EDIT or
            ' DELETE keeps its status here.
            If DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value Is Nothing OrElse
               DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value.ToString.Trim = "" OrElse
               DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value.ToString.Trim.ToUpper = "ABORT" Then
                'Neuer Datensatz
                If DgvPersonalListe.Rows(e.RowIndex).IsNewRow = True Or
                    IstDBNull(DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value, "").ToString.Trim.ToUpper = "ABORT" Then
                    DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value = "NEW"

                    ' An input row or an aborted row may have no Anrede yet; 0 matches the default
                    ' used for new rows.
                    If DgvPersonalListe.Rows(e.RowIndex).Cells(ColAnrede.Index).Value Is Nothing Then
                        DgvPersonalListe.Rows(e.RowIndex).Cells(ColAnrede.Index).Value = 0
                    End If
                Else
                    DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value = "EDIT"
                End If
            End If
            LastCellValue = IstDBNull(DgvPersonalListe.Item(e.ColumnIndex, e.RowIndex).Value, "").ToString
        End If
    End Sub

    ''' <summary>
    ''' Example: Vorname changes from "Anna" to "Ana", so "Anna" differs from "Ana" and
    ''' DatenGeaendert becomes True. Retyping "Anna" sets the status to EDIT but flags no change.
    ''' </summary>
    Private Sub DgvPersonalListe_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DgvPersonalListe.CellEndEdit
        NLogger.Log.Trace("")
        If HandleEvents Then
            ' A row whose status is still empty after an edit is marked EDIT so the save loop
            ' writes it; a row without Id is new (Mono drops the NEW set while it was the input row).
            If IstDBNull(DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value, "").ToString.Trim = "" Then
                DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value = If(DgvPersonalListe.Rows(e.RowIndex).Cells(ColId.Index).Value Is Nothing, "NEW", "EDIT")
            End If

            'Es von Änderung der Daten ausgehen, falls irgendein Wert geändert wurde 
            If LastCellValue <> IstDBNull(DgvPersonalListe.Item(e.ColumnIndex, e.RowIndex).Value, "").ToString Then
                ' A change is flagged whenever the value differs from the remembered one, also for
                ' a cell that started empty.
                DatenAendern(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving any row that has a non-empty status saves the entire list, not only that row, so
    ''' several pending rows can be written on one row change.
    ''' </summary>
    Private Sub DgvPersonalListe_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DgvPersonalListe.RowValidating
        'Zeile kann noch im Edit-Status verlassen werden 
        'Es muss nicht zwingend gespeichert werden 
        'Erst beim Speichern wird der Validation-Error erzeugt 
        NLogger.Log.Trace("")
        If HandleEvents Then

            'Doch Abbruch erzwingen falls Status Abbruch vorliegt -> nicht gefüllter Pflichtfeld-Datensätze
            If DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value IsNot Nothing AndAlso
                   DgvPersonalListe.Rows(e.RowIndex).Cells(ColStatus.Index).Value.ToString.Trim <> "" Then
                ' If the user answers OK in the required-field prompt, or any save step fails, the
                ' result is False, so the row is kept and the cursor goes to its Nachname cell.
                ' Choosing not to save marks rows ABORT, and the save then succeeds without them.
                If PersonalListeSpeichern() = False Then
                    'Mit False kann die Zeile nicht verlassen werden 
                    e.Cancel = True
                    'Fokus in noch ungültige Zelle setzen 
                    Try
                        DgvPersonalListe.CurrentCell = DgvPersonalListe.Rows(e.RowIndex).Cells(ColNachname.Index)
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handling this event keeps the grid's default data-error dialog from appearing; the error is
    ''' only logged.
    ''' </summary>
    Private Sub DgvBenutzerListe_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DgvPersonalListe.DataError
        NLogger.Log.Error(e.ToString)
    End Sub

    ''' <summary>
    ''' Defaults are applied only while the status is still empty, because CellBeginEdit may already
    ''' have marked the row NEW and given it an Anrede.
    ''' </summary>
    Private Sub DgvPersonalListe_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DgvPersonalListe.UserAddedRow
        NLogger.Log.Trace("")
        If IstDBNull(DgvPersonalListe.Rows(e.Row.Index).Cells(ColStatus.Index).Value, "").ToString.Trim = "" Then
            'Neuer Datensatz
            DgvPersonalListe.Rows(e.Row.Index).Cells(ColStatus.Index).Value = "NEW"
            DgvPersonalListe.Rows(e.Row.Index).Cells(ColAnrede.Index).Value = 0

            DgvPersonalListe.Rows(e.Row.Index).Cells(ColErsteller.Index).Value = True
            DgvPersonalListe.Rows(e.Row.Index).Cells(ColVerantwortlicher.Index).Value = True
            DgvPersonalListe.Rows(e.Row.Index).Cells(ColWirksamkeit.Index).Value = True
            DirectCast(DgvPersonalListe.Rows(e.Row.Index).Cells(ColDelete.Index), DataGridViewButtonCell).Value = "Löschen"
            ' The change is flagged as soon as the row appears, before any text is committed.
            DatenAendern(True)
            DgvPersonalListe_LeerHinweisAnzeigen()
        End If
    End Sub

    ''' <summary>
    ''' A click on a header cell passes RowIndex -1, and a click on the input row's button is also
    ''' possible; DeleteRow ignores both.
    ''' </summary>
    Private Sub DgvPersonalListe_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvPersonalListe.CellContentClick
        If e.ColumnIndex = ColDelete.Index Then
            Dim meldung As String = "Sind Sie sicher, dass Sie diese Person löschen wollen?"
            ' AuswahlDialog returns the caption of the chosen button, and only the exact text "Ja"
            ' leads to a deletion.
            Dim antwort As String = AuswahlDialog.SingleUse(meldung, New List(Of String)({"Ja", "Abbrechen"}), "Ja", "Abbrechen", "Löschen")
            If antwort = "Ja" Then
                DeleteRow(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when the user removes a row through the grid itself, and asks the same question as the
    ''' delete button.
    ''' </summary>
    Private Sub DgvPersonalListe_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DgvPersonalListe.UserDeletingRow
        '*** 2.5.0
        '*** Nachfrage beim Löschen über den Button mit Mülltonne
        Dim meldung As String = "Sind Sie sicher, dass Sie diese Person löschen wollen?"
        Dim antwort As String = AuswahlDialog.SingleUse(meldung, New List(Of String)({"Ja", "Abbrechen"}), "Ja", "Abbrechen", "Löschen")
        If antwort = "Ja" Then
            DeleteRow(e.Row.Index)
            ' DeleteRow saves and redisplays the grid itself, so the grid must not remove a row.
            e.Cancel = True
        Else
            e.Cancel = True 'Benutzer abbrechen lassen
        End If
    End Sub

    ''' <summary>
    ''' A NEW row that was never saved only has its status cleared, so the save skips it and the
    ''' redisplay from the database drops it. Any other row is marked DELETE. If the save fails, for
    ''' example over another row's empty Nachname, the grid is not rebuilt and the DELETE mark
    ''' stays.
    ''' </summary>
    Private Sub DeleteRow(rowIndex As Integer)
        NLogger.Log.Trace("")
        ' Rejects the header index -1 and the input row, which has nothing to delete.
        If rowIndex > -1 AndAlso Not DgvPersonalListe.Rows(rowIndex).IsNewRow Then
            If IstDBNull(DgvPersonalListe.Rows(rowIndex).Cells(ColStatus.Index).Value, "").ToString.Trim.ToUpper = "NEW" Then
                'Neu angelegt, aber noch nicht gespeichert -> KEIN Löschbefehl ausführen
                DgvPersonalListe.Rows(rowIndex).Cells(ColStatus.Index).Value = ""
            Else
                DgvPersonalListe.Rows(rowIndex).Cells(ColStatus.Index).Value = "DELETE"
                DatenAendern(True)
            End If

            If PersonalListeSpeichern() = True Then
                PersonalListeAnzeigen()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The only required field is Nachname, and it is checked only on visible rows with status EDIT
    ''' or NEW. The input row counts only once a Nachname value exists. Example: rows 2 and 3 are
    ''' NEW with empty Nachname; answering "Datensatz nicht speichern" at row 2 marks both ABORT
    ''' with one prompt, the result is success, and the save skips both.
    ''' </summary>
    Private Function PflichtfelderPruefen() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")

        Try

            ' With no company loaded, the check fails, and Exit Try leads straight to Return with
            ' the failure.
            If AktuellesUnternehmen Is Nothing Then
                rv.SetValues(False, "Kein Unternehmen geladen.")
                AuswahlDialog.SingleUse(rv.Message, MsgBoxStyle.Exclamation, "Fehler")
                Exit Try
            End If
            Dim abortAbgearbeitet As Boolean = False
            For Each Row As DataGridViewRow In DgvPersonalListe.Rows
                If Not Row.IsNewRow OrElse Row.Cells(ColNachname.Index).Value IsNot Nothing Then
                    If (Row.Visible And (IstDBNull(Row.Cells(ColStatus.Index).Value, "").ToString.Trim.ToUpper = "EDIT" Or
                    IstDBNull(Row.Cells(ColStatus.Index).Value, "").ToString.Trim.ToUpper = "NEW")) And
                   IstDBNull(Row.Cells(ColNachname.Index).Value, "").ToString.Trim = "" Then
                        rv.SetValues(False, "Nicht alle Pflichtfelder sind gefüllt. Bitte ergänzen Sie den Nachnamen.")
                        If rv.Success = False Then
                            If Not abortAbgearbeitet Then
                                'Eingabe erforderlich oder Abbruch?
                                Dim meldung As String = rv.Message
                                Dim abfrage As New List(Of String)({"OK", "Datensatz nicht speichern"})
                                ' Any answer other than "OK" is treated as not saving the record.
                                Dim antwort As String = AuswahlDialog.SingleUse(meldung, abfrage, "Eingabe erforderlich", "", "")
                                If antwort = "OK" Then
                                    'gelangt an die Feldeingabe direkt 
                                    Return rv
                                Else
                                    'markiert alle falschen Datensätze als ABORT - und muss nur einmal gemacht werden, da diese schon über die falsche Zeile weggehen 
                                    Row.Cells(ColStatus.Index).Value = "ABORT"
                                    rv.Success = True
                                    abortAbgearbeitet = True
                                End If
                            Else
                                ' After the first decision not to save, later rows with a missing
                                ' Nachname are marked ABORT without asking again.
                                Row.Cells(ColStatus.Index).Value = "ABORT"
                                rv.Success = True
                            End If
                        End If
                    End If
                End If
            Next

            ' Reached only if no prompt was answered with OK, so rows marked ABORT do not stop the
            ' save.
            rv.SetValues(True, "")

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' An exception becomes a failed result carrying its message, so callers see False and
            ' do not redisplay.
            rv.SetValues(False, ex.Message)
        End Try

        Return rv
    End Function

    ''' <summary>
    ''' Geänderte Personaldaten der Tabelle in der Datenbank speichern 
    ''' </summary>
    Public Function PersonalListeSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")

        Try
            ' The validation may already have set rows to ABORT; the status switch below matches
            ' none of these, so they are skipped.
            rv = PflichtfelderPruefen()
            If rv = False Then
                Exit Try
            End If

            ' Rows are handled top to bottom, and the first failure stops the loop. Rows before it
            ' are already written and their status cleared, while later rows keep their status, so
            ' the next save continues with them.
            For Each Row As DataGridViewRow In DgvPersonalListe.Rows
                If Not Row.IsNewRow OrElse Row.Cells(ColNachname.Index).Value IsNot Nothing Then
                    ' Empty and ABORT statuses match no case, so unchanged and discarded rows are
                    ' not touched.
                    Select Case IstDBNull(Row.Cells(ColStatus.Index).Value, "").ToString.Trim.ToUpper
                        Case "NEW"
                            'Neuanlage eines Personaldatensatzes
                            Dim nP As New Personal
                            nP.Titel = CStr(IstDBNull(Row.Cells(ColTitel.Index).Value, ""))
                            ' Empty cells fall back to defaults through IstDBNull: "" for text,
                            ' Anrede 0, and False for the role checkboxes.
                            nP.AnredeCode = CInt(IstDBNull(Row.Cells(ColAnrede.Index).Value, 0))
                            nP.Vorname = CStr(IstDBNull(Row.Cells(ColVorname.Index).Value, ""))
                            nP.Nachname = CStr(IstDBNull(Row.Cells(ColNachname.Index).Value, ""))
                            nP.Funktion = CStr(IstDBNull(Row.Cells(ColFunktion.Index).Value, ""))
                            'Aufgabenverteilung
                            nP.IstErsteller = CBool(IstDBNull(Row.Cells(ColErsteller.Index).Value, False))
                            nP.IstVerantwortlicher = CBool(IstDBNull(Row.Cells(ColVerantwortlicher.Index).Value, False))
                            nP.IstPruefer = CBool(IstDBNull(Row.Cells(ColWirksamkeit.Index).Value, False))

                            ' PflichtfelderPruefen has already failed the save when no company is
                            ' loaded, so AktuellesUnternehmen is set here.
                            nP.UnternehmensId = AktuellesUnternehmen.Id
                            If nP IsNot Nothing Then
                                rv = nP.SpeichernInDB()
                                If rv = True Then
                                    ' The database Id is written back and the status cleared, so a
                                    ' later edit of this row goes down the EDIT path instead of
                                    ' inserting again.
                                    Row.Cells(ColId.Index).Value = nP.Id
                                    Row.Cells(ColStatus.Index).Value = ""
                                    ' After an insert, the person list and the personnel and
                                    ' creator selections in BereichBeurteilungen1 are reloaded so
                                    ' they include the new person.
                                    Personal.PersonalListeLadenAusDb() 'Neue Werte aus DB ziehen
                                    My.Forms.Hauptfenster.BereichBeurteilungen1.Filter.FilterPersonalLaden(False) 'Liste neuladen
                                    My.Forms.Hauptfenster.BereichBeurteilungen1.BeurteilungKopfzeile1.ErstellerAuswahlLaden() 'Liste neuladen

                                Else
                                    'Personal konnte nicht hinzugefügt werden 
                                    AuswahlDialog.SingleUse("Die neue Person konnte nicht gespeichert werden: " & vbCrLf & rv.Message, MsgBoxStyle.Exclamation, "Fehler")
                                    Exit Try
                                End If
                            Else
                                'Personal konnte nicht erstellt werden
                                AuswahlDialog.SingleUse("Die neue Person konnte nicht erstellt werden.", MsgBoxStyle.Exclamation, "Fehler")
                                Exit Try
                            End If

                        Case "EDIT"
                            'Update eines bestehenden Personaldatensatzes
                            Dim uP = Personal.PersonalListeGefiltert(-1, True).Where(Function(pp) pp.Id = CInt(Row.Cells(ColId.Index).Value)).FirstOrDefault
                            If uP IsNot Nothing Then
                                uP.Titel = CStr(IstDBNull(Row.Cells(ColTitel.Index).Value, ""))
                                uP.AnredeCode = CInt(IstDBNull(Row.Cells(ColAnrede.Index).Value, 0))
                                uP.Vorname = CStr(IstDBNull(Row.Cells(ColVorname.Index).Value, ""))
                                uP.Nachname = CStr(IstDBNull(Row.Cells(ColNachname.Index).Value, ""))
                                uP.Funktion = CStr(IstDBNull(Row.Cells(ColFunktion.Index).Value, ""))
                                'Aufgabenverteilung
                                uP.IstErsteller = CBool(IstDBNull(Row.Cells(ColErsteller.Index).Value, False))
                                uP.IstVerantwortlicher = CBool(IstDBNull(Row.Cells(ColVerantwortlicher.Index).Value, False))
                                uP.IstPruefer = CBool(IstDBNull(Row.Cells(ColWirksamkeit.Index).Value, False))

                                rv = uP.SpeichernInDB()
                                If rv = True Then
                                    Row.Cells(ColStatus.Index).Value = ""
                                    ' The person list is reloaded from the database after an
                                    ' update only when ProduktFassung is Netzwerk.
                                    If ProgrammVerwaltung.ProduktFassung = ProduktFassung.Netzwerk Then
                                        Personal.PersonalListeLadenAusDb() 'Neue Werte aus DB ziehen
                                    End If
                                    My.Forms.Hauptfenster.BereichBeurteilungen1.Filter.FilterPersonalLaden(False) 'Liste neuladen
                                    My.Forms.Hauptfenster.BereichBeurteilungen1.BeurteilungKopfzeile1.ErstellerAuswahlLaden() 'Liste neuladen
                                    'Hier darf etwaig noch in der Beurteilung-Liste Status geändert werden, deswegen immer aktualisieren 
                                    My.Forms.Hauptfenster.BereichBeurteilungen1.BeurteilungenLadenUndAnzeigen(False, False)

                                Else
                                    'Personal konnte nicht gespeichert werden 
                                    AuswahlDialog.SingleUse("Die Person konnte nicht gespeichert werden: " & vbCrLf & rv.Message, MsgBoxStyle.Exclamation, "Fehler")
                                    Exit Try
                                End If
                            Else
                                'Personal konnte nicht gefunden werden
                                AuswahlDialog.SingleUse("Die Person konnte nicht gespeichert werden.", MsgBoxStyle.Exclamation, "Fehler")
                                Exit Try
                            End If

                        Case "DELETE"
                            'Entfernen eines bestehenden Personaldatensatzes
                            Dim dP = Personal.PersonalListeGefiltert(-1, True).Where(Function(pp) pp.Id = CInt(Row.Cells(ColId.Index).Value)).FirstOrDefault
                            If dP IsNot Nothing Then
                                ' The lists are reloaded whether or not the delete succeeded; only
                                ' afterwards does a failure stop the loop.
                                rv = dP.LoeschenInDB()
                                Personal.PersonalListeLadenAusDb() 'Neue Werte aus DB ziehen
                                'Liste neuladen
                                My.Forms.Hauptfenster.BereichBeurteilungen1.Filter.FilterPersonalLaden(False)
                                My.Forms.Hauptfenster.BereichBeurteilungen1.BeurteilungKopfzeile1.ErstellerAuswahlLaden() 'Liste neuladen
                                If rv = False Then
                                    'Personal konnte nicht entfernt werden 
                                    AuswahlDialog.SingleUse("Die Person konnte nicht gelöscht werden: " & vbCrLf & rv.Message, MsgBoxStyle.Exclamation, "Fehler")
                                    Exit Try
                                End If
                            Else
                                'Personal konnte nicht entfernt werden
                                AuswahlDialog.SingleUse("Die Person konnte nicht gelöscht werden.", MsgBoxStyle.Exclamation, "Fehler")
                                Exit Try
                            End If
                    End Select
                End If
            Next

            ' The OK handlers show this message after a successful save.
            rv.SetValues(True, "Die Personalliste wurde gespeichert und aktualisiert.")

        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try

        ' Only a full success clears the remembered cell text and the change flag; after a
        ' failure, DatenGeaendert stays as it was.
        If rv = True Then
            LastCellValue = ""
            DatenAendern(False)
        End If

        Return rv
    End Function

    Public Sub PersonalListeAnzeigen()
        NLogger.Log.Trace("")

        Try
            ' Events are muted for the whole rebuild, and Finally switches them back on even after
            ' an error.
            HandleEvents = False
            DgvPersonalListe.AutoGenerateColumns = False
            ' The edited cell is left first (its rows are cleared anyway): Mono cannot commit an Anrede
            ' edit and its Rows.Clear keeps the removed cell as current cell, which a later click trips on.
            DgvPersonalListe.CancelEdit()
            DgvPersonalListe.CurrentCell = Nothing
            DgvPersonalListe.Rows.Clear()
            'Erste Zeile initialiseren 
            DgvPersonalListe_ErsteZeileInitialisieren()

            ' The grid is filled from the same PersonalListeGefiltert(-1, True) call that the EDIT
            ' and DELETE lookups use, so every Id shown can be found again when saving.
            For Each Pers As Personal In Personal.PersonalListeGefiltert(-1, True)
                Dim PersRow As New DataGridViewRow
                PersRow.CreateCells(DgvPersonalListe)
                PersRow.Cells(ColId.Index).Value = Pers.Id
                PersRow.Cells(ColStatus.Index).Value = ""
                Dim anredeWert As Anrede
                ' Codes that cannot be parsed or are not defined in Anrede become Anrede.Keine.
                ' Example: code 99 parses to 99, IsDefined returns False, and the cell receives
                ' CInt(Anrede.Keine).
                If [Enum].TryParse(Pers.AnredeCode.ToString(), anredeWert) Then
                    If Not [Enum].IsDefined(GetType(Anrede), anredeWert) Then
                        anredeWert = Anrede.Keine
                    End If
                Else
                    anredeWert = Anrede.Keine
                End If
                ' An integer cell type matches the integer Value member of the combo's dictionary
                ' items.
                PersRow.Cells(ColAnrede.Index).ValueType = GetType(Integer)
                PersRow.Cells(ColAnrede.Index).Value = CInt(anredeWert)
                PersRow.Cells(ColTitel.Index).Value = Pers.Titel
                PersRow.Cells(ColVorname.Index).Value = Pers.Vorname
                PersRow.Cells(ColNachname.Index).Value = Pers.Nachname
                PersRow.Cells(ColFunktion.Index).Value = Pers.Funktion
                PersRow.Cells(ColErsteller.Index).Value = Pers.IstErsteller
                PersRow.Cells(ColVerantwortlicher.Index).Value = Pers.IstVerantwortlicher
                PersRow.Cells(ColWirksamkeit.Index).Value = Pers.IstPruefer
                ' Mono reads a button cell's value through its grid, so the text is set once the row is in the grid.
                DgvPersonalListe.Rows.Add(PersRow)
                PersRow.Cells(ColDelete.Index).Value = "Löschen"
            Next

            ' Rows are sorted by Nachname after they are all added, so the display order does not
            ' depend on the list order.
            DgvPersonalListe.Sort(ColNachname, System.ComponentModel.ListSortDirection.Ascending)

            DgvPersonalListe_LeerHinweisAnzeigen()

            AnzeigeUmschalten()

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Personalliste: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            ' Events must be on again before DatenAendern(False), or the reset of the change flag
            ' would be ignored.
            HandleEvents = True
            DatenAendern(False)
        End Try
    End Sub

    Public Sub AnredenLaden()
        NLogger.Log.Trace("")

        Try
            ' Maps each description to its Anrede code. Two entries with the same description
            ' would make Add throw, and that error is logged and shown.
            Dim dict As New Dictionary(Of String, Integer)
            For Each anredeEintrag As Anrede In Anreden
                dict.Add(ToDescription(anredeEintrag), CInt(anredeEintrag))
            Next
            DirectCast(DgvPersonalListe.Columns.Item(ColAnrede.Name), DataGridViewComboBoxColumn).DisplayMember = "Key"
            DirectCast(DgvPersonalListe.Columns.Item(ColAnrede.Name), DataGridViewComboBoxColumn).ValueMember = "Value"
            ' A BindingSource over a Dictionary lists KeyValuePair items, so the combo shows Key,
            ' the description, and stores Value, the integer code.
            DirectCast(DgvPersonalListe.Columns.Item(ColAnrede.Name), DataGridViewComboBoxColumn).DataSource = New BindingSource(dict, Nothing)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Anreden: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Enables the grid and buttons only for SuperUser or Schreiben rights. With no user the right is
    ''' Keine. A template company (IstMuster) is read-only unless the mode is Redaktion. With no
    ''' company loaded, everything stays disabled.
    ''' </summary>
    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")

        Dim ber = BenutzerBerechtigung.Keine
        If AktuellerBenutzer IsNot Nothing Then ber = AktuellerBenutzer.Berechtigung

        If AktuellesUnternehmen IsNot Nothing Then
            'AktuellesUnternehmen.IstMuster=True -> Wenn Musterdatenbank geöffnet ist
            If AktuellesUnternehmen.IstMuster And Not AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                'Kein Bearbeiten von Personen der Unternehmensmusterdatenbank 
                ber = BenutzerBerechtigung.Lesen
            End If
        Else
            ber = BenutzerBerechtigung.Keine
        End If

        ' Everything starts disabled, so any right other than SuperUser or Schreiben, including
        ' Lesen, leaves the grid and both buttons read-only.
        BtnOK.Enabled = False
        BtnCancel.Enabled = False
        DgvPersonalListe.Enabled = False

        If ber = BenutzerBerechtigung.SuperUser OrElse
           ber = BenutzerBerechtigung.Schreiben Then
            BtnOK.Enabled = True
            BtnCancel.Enabled = True
            DgvPersonalListe.Enabled = True
        End If
    End Sub
#End Region

End Class
