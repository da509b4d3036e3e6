''' <summary>
''' Shows the current topic catalogs as a checkable list, lets the user preview one catalog in a
''' search form, and imports the checked ones as assessments. Initialisieren wires everything up
''' once and only reloads the list on later calls. KatalogAuswahlLaden rebuilds the bound list of
''' Id/name pairs from Katalog.Kataloge. The Key (catalog Id) links each row back to its catalog:
''' the import resolves checked Ids to Katalog objects, and the preview passes the selected Id as a
''' filter. Confirming with a mouse click or Enter on BtnWeiter imports the catalogs and then raises
''' AuswahlFertig, whatever the import result.
''' </summary>
Public Class ZusatzkatalogAuswahl
    Inherits Basiselement
#Region "Eigenschaften"
    Private Property AuswahlInitialisiert As Boolean = False
    Private Property IstInitialisiert As Boolean = False
#End Region

#Region "Events"
    Public Event AuswahlFertig(sender As Object, e As EventArgs)
#End Region

#Region "Methoden"
    ''' <summary>
    ''' Initialisiert das Element einmalig.
    ''' Indem zusätzlich der KatalogAuswahlLaden Aufruf etwaige Änderungen beim Katalogstatus nachvollzieht, wird so das Neuinitialisieren vermieden.
    ''' </summary>
    Public Sub Initialisieren()
        Log.Trace("")

        Try
            ' On the first call this runs Init, loads the list and attaches the handlers. Later
            ' calls only reload, so the handlers are never attached twice, which would run an
            ' import twice per click. IstInitialisiert is set only after all three steps finish,
            ' so an exception leaves it False and the next call repeats the full sequence.
            If Not IstInitialisiert Then
                Init()
                KatalogAuswahlLaden()
                AddHandlers()
                IstInitialisiert = True
            Else
                KatalogAuswahlLaden()
            End If
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        Log.Trace("")

        AddHandler ClbKatalogauswahl.ItemCheck, Sub()
                                                End Sub
        AddHandler ClbKatalogauswahl.SelectedIndexChanged, AddressOf ClbKatalogauswahl_SelectedIndexChanged
        AddHandler BtnKatalogAnzeigen.Click, AddressOf BtnKatalogAnzeigen_Click

        AddHandler BtnWeiter.MouseClick, AddressOf BtnWeiter_MouseClick
        ' MouseClick does not fire from the keyboard, so this handler gives Enter the same
        ' import-then-AuswahlFertig path as BtnWeiter_MouseClick.
        AddHandler BtnWeiter.KeyUp,
            Sub(sender As Object, e As KeyEventArgs)
                If e.KeyValue = Keys.Enter Then
                    GewaehlteKatalogeAlsGefbuImportieren()
                    RaiseEvent AuswahlFertig(Me, New EventArgs)
                End If
            End Sub

        AddHandler VisibleChanged, AddressOf ZusatzkatalogAuswahl_VisibleChanged

    End Sub

    ''' <summary>
    ''' Lädt die aktuellen Themenkataloge in die Auswahlliste.
    ''' </summary>
    Public Sub KatalogAuswahlLaden()
        Log.Trace("")

        Try
            ' This stays False while the list is rebound and becomes True only once the reset
            ' below has finished without an exception.
            AuswahlInitialisiert = False

            Katalog.Daten.Copy()

            Dim listeZusatzkataloge As New List(Of KeyValuePair(Of Integer, String))()

            'Alle THEMEN Kataloge, deren Status aktuell ist
            For Each kat In Katalog.Kataloge.Where(Function(kk) kk.AktivStatus = Globales.AktivStatus.Aktuell And kk.KatalogTyp = Globales.KatalogTyp.Thema).ToList()
                'Kataloge hinzufügen 
                listeZusatzkataloge.Add(New KeyValuePair(Of Integer, String)(kat.Id, kat.Bezeichnung))
            Next

            'Nach Bezeichnung Alphabetisch sortieren
            listeZusatzkataloge = listeZusatzkataloge.OrderBy(Function(d) d.Value).ToList()

            '"Value" entspricht der Bezeichnung des Katalogs.
            ClbKatalogauswahl.DisplayMember = "Value"
            '"Key" repräsentiert die Id des Katalogs.
            ClbKatalogauswahl.ValueMember = "Key"
            'der Datenquelle wird die Liste (list(of KeyValuePair (Of Integer, String))) zugewiesen.
            ClbKatalogauswahl.DataSource = New BindingSource(listeZusatzkataloge, "")

            ' On the first call from Initialisieren, the handlers are not attached yet, so this
            ' selection does not run ClbKatalogauswahl_SelectedIndexChanged. On later reloads it
            ' does, and it enables BtnKatalogAnzeigen.
            If ClbKatalogauswahl.Items.Count > 0 Then
                ClbKatalogauswahl.SelectedIndex = 0 'den ersten auswählen
            End If

            ' Every reload starts with nothing checked, so checks from an earlier showing do not
            ' carry over.
            For n As Integer = 0 To ClbKatalogauswahl.Items.Count - 1
                ClbKatalogauswahl.SetItemChecked(n, False) 'kein Eintrag gesetzt               
            Next

            AuswahlInitialisiert = True
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Die Zusatzkataloge konnten nicht geladen werden!", MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Fügt die gewählten Themenkataloge als Beurteilungen hinzu.
    ''' </summary>
    Private Function GewaehlteKatalogeAlsGefbuImportieren()
        Log.Trace("")

        Dim retval As New ReturnValue(False)
        Try
            Dim listeZusatzkataloge As New List(Of Katalog)

            'Katalog wählen
            For Each item In ClbKatalogauswahl.CheckedItems
                Dim selKatalog = CObj(item)
                Dim selKatalogInfo As KeyValuePair(Of Integer, String) = selKatalog
                ' Each checked row is matched back to its catalog by Id. For example, if rows with
                ' Ids 7 and 12 are checked and only 7 is still in Katalog.Kataloge, the import
                ' receives just that one catalog.
                Dim ausgewaehlterKatalog As Katalog = Katalog.Kataloge.Where(Function(kk) kk.Id = selKatalogInfo.Key).FirstOrDefault()
                If ausgewaehlterKatalog IsNot Nothing Then
                    listeZusatzkataloge.Add(ausgewaehlterKatalog)
                End If
            Next

            '--- Muster einfügen ---
            retval = BereichBeurteilungenMusterauswahl.KatalogeAlsGefbuImportieren(listeZusatzkataloge, Nothing)

            ' A failed ReturnValue is shown to the user here. The value is still returned, and the
            ' callers raise AuswahlFertig either way.
            If Not retval.Success Then
                AuswahlDialog.SingleUse(retval.Message, vbExclamation, "Fehler")
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Der gewählte Zusatzkatalog konnte nicht als Beurteilung eingefügt werden!", vbExclamation, "Fehler")
            retval.SetValues(False, ex.Message)
        End Try
        Return retval
    End Function

    Private Sub SelektiertenKatalogAnzeigen()
        Log.Trace("")

        Try
            Dim listeZusatzkataloge As New List(Of Integer)

            'Katalog wählen
            For Each item In ClbKatalogauswahl.SelectedItems
                Dim selKatalog = CObj(item)
                Dim selKatalogInfo As KeyValuePair(Of Integer, String) = selKatalog
                listeZusatzkataloge?.Add(selKatalogInfo.Key)
            Next

            'Katalogfenster aufrufen, um nur den gewählten Katalog anzeigen zu lassen
            Dim suchFormular As KatalogSucheFormular = CType(KatalogSucheFormular.CreateInstance(), KatalogSucheFormular)
            suchFormular.FelderZurücksetzen(True)
            suchFormular.NurAnzeigen = True
            suchFormular.KiSucheAnzeigen = False

            ' Only the first selected Id is used as the filter. This expects at least one selected
            ' row, which matches BtnKatalogAnzeigen being enabled only while SelectedIndex > -1.
            suchFormular.KatalogFilterId = listeZusatzkataloge(0)
            suchFormular.KatalogauswahlAnwenden()
            suchFormular.Filtern()

            ' When the control sits on a form, the search dialog is shown modally with that form
            ' as its owner.
            If ParentForm IsNot Nothing Then
                suchFormular.ShowDialog(ParentForm)
            Else
                suchFormular.ShowDialog()
            End If

            'Filter zurücksetzen
            suchFormular.KatalogFilterId = -1 'Nur in Formular und ohne Speichern
            suchFormular.KatalogauswahlAnwenden()
            suchFormular.SuchText = "" 'Freitext Suche
            suchFormular.Filtern() 'Filterergebis aktualisieren

        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse("Der gewählte Zusatzkatalog konnte nicht geöffnet werden!", vbExclamation, "Fehler")
        End Try
    End Sub

#End Region

#Region "EventHandler"

    Private Sub ClbKatalogauswahl_SelectedIndexChanged()
        ' The preview button is enabled only while a row is selected, because
        ' SelektiertenKatalogAnzeigen reads the first selected item.
        If ClbKatalogauswahl.SelectedIndex > -1 Then
            BtnKatalogAnzeigen.Enabled = True
        Else
            BtnKatalogAnzeigen.Enabled = False
        End If

    End Sub

    Private Sub BtnKatalogAnzeigen_Click()
        SelektiertenKatalogAnzeigen()
    End Sub

    Private Sub BtnWeiter_MouseClick()
        GewaehlteKatalogeAlsGefbuImportieren()
        RaiseEvent AuswahlFertig(Me, New EventArgs)
    End Sub

    Private Sub ZusatzkatalogAuswahl_VisibleChanged()
        If Visible Then
        End If
    End Sub

#End Region
End Class
