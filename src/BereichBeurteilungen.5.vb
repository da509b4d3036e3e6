Imports System.ComponentModel
Imports Telerik.WinControls.UI

Partial Public Class BereichBeurteilungen
    Inherits Basiselement

#Region "Ereignishandler hinzufügen"

    Private Sub AddHandlers()

        '***** Events *****
        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden
        ' The filter is reapplied first; the menu button and the dialog then both take the flag
        ' from the event so all three show the same state.
        AddHandler Filter.FilterGeaendert, Sub(sender As Object, e As BereichBeurteilungenFilter.FilterGeaendertEventArgs)
                                               FilterAnwenden(False)
                                               Steuerungsmenu.FilterAktiv = e.filterGesetzt
                                               FilterDialog.IstGefiltert = e.filterGesetzt
                                           End Sub
        AddHandler FilterDialog.FilterGeaendert, Sub(sender As Object, e As BeurteilungInhalteFilter.FilterAnzeigeGeaendertEventArgs)
                                                     ' IstGefiltert True means the dialog asked for a
                                                     ' reset, so the panel filter is cleared. Otherwise
                                                     ' the panel's collapsed state follows
                                                     ' IstEingeblendet.
                                                     If e.IstGefiltert Then 'Filter wurde zurückgesetzt
                                                         Filter.FilterZuruecksetzen()
                                                     ElseIf Not e.IstEingeblendet Then
                                                         PnlFilter.Collapsed = True
                                                     Else
                                                         PnlFilter.Collapsed = False
                                                     End If
                                                 End Sub

        AddHandler Steuerungsmenu.BtnFilter.Click, AddressOf bft
        AddHandler Steuerungsmenu.BtnSchliessen.MouseClick, AddressOf bfv
        ' MouseClick reacts only to the mouse, so keyboard use is handled here; only Enter
        ' triggers the action, all other keys are ignored.
        AddHandler Steuerungsmenu.BtnSchliessen.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                           If e.KeyValue <> Keys.Enter Then Exit Sub
                                                           UnterbereichWechseln_Liste()
                                                       End Sub
        AddHandler Steuerungsmenu.BtnKopfzeile.MouseClick, AddressOf bfy
        ' Same rule as for the close button: mouse through MouseClick, keyboard only through
        ' Enter.
        AddHandler Steuerungsmenu.BtnKopfzeile.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                          If e.KeyValue <> Keys.Enter Then Exit Sub
                                                          UnterbereichWechseln_Kopfzeile()
                                                      End Sub
        AddHandler Steuerungsmenu.BtnInhalte.MouseClick, AddressOf bgb
        AddHandler Steuerungsmenu.BtnInhalte.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                        If e.KeyValue <> Keys.Enter Then Exit Sub
                                                        UnterbereichWechseln_Inhalte()
                                                    End Sub
        AddHandler Steuerungsmenu.BtnDokumente.MouseClick, AddressOf bge
        AddHandler Steuerungsmenu.BtnDokumente.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                          If e.KeyValue <> Keys.Enter Then Exit Sub
                                                          UnterbereichWechseln_Dokumente()
                                                      End Sub
        AddHandler Steuerungsmenu.BtnZoom.Click, AddressOf bgh
        AddHandler ZoomDialog.InhalteZoomGeaendert, Sub(sender As Object, e As BeurteilungInhalteZoom.InhalteZoomEventArgs)
                                                        ' The wait cursor is shown only while the content
                                                        ' rows are rescaled.
                                                        Me.Cursor = Cursors.WaitCursor
                                                        BeurteilungInhalteZeilen1.Skalieren()
                                                        Me.Cursor = Cursors.Default
                                                    End Sub
        AddHandler Steuerungsmenu.BtnAnsicht.Click, AddressOf bgk
        AddHandler AnsichtDialog.InhalteAnsichtGeaendert, Sub(sender As Object, e As InhalteAnsicht.InhalteAnsichtEventArgs)
                                                              ' The wait cursor is shown only while the column
                                                              ' layout of the content rows is switched.
                                                              Me.Cursor = Cursors.WaitCursor
                                                              BeurteilungInhalteZeilen1.SpaltenAnzeigeUmstellen(False)
                                                              Me.Cursor = Cursors.Default
                                                          End Sub
        AddHandler Me.VisibleChanged, AddressOf bgn
        AddHandler MiAnzeige_ToggleBaum.Click, AddressOf bgp
        AddHandler MiAnzeige_ToggleInfo.Click, AddressOf bgr
        AddHandler MiAnzeige_ToggleFilter.Click, AddressOf bgt
        AddHandler MiDrucken.Click, AddressOf bgv
        AddHandler MiOrganisationsstruktur.EnabledChanged, AddressOf bgx
        AddHandler MiBeurteilung.EnabledChanged, AddressOf bgz
        AddHandler MiDokumente.EnabledChanged, AddressOf bhb
        AddHandler MiAnzeige.EnabledChanged, AddressOf bhd
        AddHandler MiDrucken.EnabledChanged, AddressOf bhf
        AddHandler MsMenueBeurteilungen.EnabledChanged, AddressOf bhh
        AddHandler MiBeurteilung.DropDownOpening, AddressOf bhj

        AddHandler BeurteilungKopfzeile1.VisibleChanged, AddressOf bhl
        AddHandler BeurteilungInhalteZeilen1.VisibleChanged, AddressOf bhn

        AddHandler BtnBeurteilungenLeerInfo.MouseClick, AddressOf bhp
        ' Keyboard counterpart of the empty-list button; only Enter starts the action.
        AddHandler BtnBeurteilungenLeerInfo.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                       If e.KeyValue <> Keys.Enter Then Exit Sub
                                                       BeurteilungenLeerAktion()
                                                   End Sub
        AddHandler BtnDokumenteLeerInfo.MouseClick, AddressOf bhs
        AddHandler BtnDokumenteLeerInfo.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                   If e.KeyValue <> Keys.Enter Then Exit Sub
                                                   DokumenteLeerAktion()
                                               End Sub
        AddHandler CmsBaum.Opening, AddressOf bhu
        AddHandler CmsDgvBeurteilungenDirekt.Opening, AddressOf bhw
        AddHandler CmsDgvDokumenteDirekt.Opening, AddressOf bhy

        AddHandler MiDokumente.DropDownOpening, AddressOf bia
        AddHandler MiOrganisationsstruktur.DropDownOpening, AddressOf bic

        'Buttons der Beurteilungstelle
        AddHandler DgvBeurteilungenDirekt.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                DgvBeurteilungen_KeyShortcuts(sender, e)
            End Sub
        AddHandler DgvBeurteilungenUntergeordnet.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                DgvBeurteilungen_KeyShortcuts(sender, e)
            End Sub

        'Buttons der Dokumente
        AddHandler DgvDokumenteDirekt.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                DgvDokumente_KeyShortcuts(sender, e)
            End Sub
        AddHandler DgvDokumenteUntergeordnet.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                DgvDokumente_KeyShortcuts(sender, e)
            End Sub
        AddHandler TvBaum.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                TvBaum_KeyShortcuts(sender, e)
            End Sub

        ' Paste in the tree context menu goes to one handler covering units, assessments and
        ' documents; the main menu uses the separate paste commands below.
        AddHandler CmsBaum_Einfuegen.Click, AddressOf OeBuDokEinfuegen

        AddHandler MiOrganisationsstruktur_OeNeu.Click, AddressOf OeNeuAnlegen
        AddHandler CmsBaum_OeNeu.Click, AddressOf OeNeuAnlegen

        AddHandler MiOrganisationsstruktur_OeBearbeiten.Click, AddressOf OeUmbenennen
        AddHandler CmsBaum_OeBearbeiten.Click, AddressOf OeUmbenennen

        ' Copy, cut and move get a separate handler for each menu, while new, rename and delete
        ' share one handler across menus.
        AddHandler MiOrganisationsstruktur_OeKopieren.Click, AddressOf bij
        AddHandler CmsBaum_OeKopieren.Click, AddressOf bil

        AddHandler MiOrganisationsstruktur_OeAusschneiden.Click, AddressOf bin
        AddHandler CmsBaum_OeAusschneiden.Click, AddressOf bip

        AddHandler MiOrganisationsstruktur_OeEinfuegen.Click, AddressOf OeEinfuegen

        AddHandler MiOrganisationsstruktur_OeLoeschen.Click, AddressOf OeLoeschen
        AddHandler CmsBaum_OeLoeschen.Click, AddressOf OeLoeschen

        AddHandler MiOrganisationsstruktur_OeVerschiebenHoch.Click, AddressOf bir
        AddHandler CmsBaum_OeVerschiebenHoch.Click, AddressOf bit

        AddHandler MiOrganisationsstruktur_OeVerschiebenRunter.Click, AddressOf biv
        AddHandler CmsBaum_OeVerschiebenRunter.Click, AddressOf bix

        ' Open, copy and cut have one handler per grid and per menu; delete shares one handler for
        ' all three.
        AddHandler MiBeurteilung_Oeffnen.Click, AddressOf biz
        AddHandler CmsDgvBeurteilungenDirekt_Oeffnen.Click, AddressOf bjb
        AddHandler CmsDgvBeurteilungenUntergeordnet_Oeffnen.Click, AddressOf bjd

        AddHandler MiBeurteilung_Kopieren.Click, AddressOf bjf
        AddHandler CmsDgvBeurteilungenDirekt_Kopieren.Click, AddressOf bjh
        AddHandler CmsDgvBeurteilungenUntergeordnet_Kopieren.Click, AddressOf bjj

        AddHandler MiBeurteilung_Ausschneiden.Click, AddressOf bjl
        AddHandler CmsDgvBeurteilungenDirekt_Ausschneiden.Click, AddressOf bjn
        AddHandler CmsDgvBeurteilungenUntergeordnet_Ausschneiden.Click, AddressOf bjp

        ' New is offered from the main menu, the tree and the direct grid; the subordinate grid
        ' has no new command.
        AddHandler MiBeurteilung_Neu.Click, AddressOf BuNeuAnlegen
        AddHandler CmsBaum_BuNeu.Click, AddressOf BuNeuAnlegen
        AddHandler CmsDgvBeurteilungenDirekt_Neu.Click, AddressOf BuNeuAnlegen

        AddHandler MiBeurteilung_Einfuegen.Click, AddressOf BeurteilungEinfuegen
        AddHandler CmsDgvBeurteilungenDirekt_Einfuegen.Click, AddressOf BeurteilungEinfuegen

        AddHandler MiBeurteilung_Loeschen.Click, AddressOf BeurteilungLoeschen
        AddHandler CmsDgvBeurteilungenDirekt_Loeschen.Click, AddressOf BeurteilungLoeschen
        AddHandler CmsDgvBeurteilungenUntergeordnet_Loeschen.Click, AddressOf BeurteilungLoeschen

        AddHandler MiBeurteilung_Schliessen.Click, AddressOf bjr

        ' The lists are reloaded before the new id is opened, and edit mode is entered only after
        ' it is open. The second reload argument is passed only when the fast-connection option is
        ' set.
        AddHandler BeurteilungKopfzeile1.BeurteilungNeuAngelegt, Sub(sender As Object, e As BeurteilungBearbeitetEventArgs)
                                                                     'Beurteilungsliste, Dokumentenliste, Baum neu laden
                                                                     If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                                                                         BeurteilungenLadenUndAnzeigen(True, True)
                                                                     Else
                                                                         BeurteilungenLadenUndAnzeigen(True)
                                                                     End If

                                                                     'Neue Beurteilung öffnen und direkt in den Bearbeitungsmodus bringen
                                                                     BeurteilungOeffnen(e.BeurteilungsId)
                                                                     BeurteilungBearbeiten(Globales.Bearbeitungsmodus.Bearbeiten, True)
                                                                 End Sub

        AddHandler BeurteilungKopfzeile1.BeurteilungBearbeitet, AddressOf bju
        AddHandler BeurteilungKopfzeile1.BeurteilungGeschlossen, AddressOf bjw

        ' All content-row commands share one handler, which tells them apart by the clicked item.
        AddHandler MiBeurteilung_Inhalt_ZeileAusblenden.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileBearbeiten.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileKopieEinfuegen.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileKopieren.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileLöschen.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileVerschiebenHoch.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileVerschiebenRunter.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileNeuKatalog.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileNeuLeer.Click, AddressOf BuZeile_ImGridBearbeiten

        'Buttons der Dokumente
        AddHandler MiDokumente_Oeffnen.Click, AddressOf bjy
        AddHandler CmsDgvDokumenteDirekt_Oeffnen.Click, AddressOf bka
        AddHandler CmsDgvDokumenteUntergeordnet_Oeffnen.Click, AddressOf bkc

        AddHandler MiDokumente_Neu.Click, AddressOf DokumentNeuAnlegen
        AddHandler CmsBaum_DokNeu.Click, AddressOf DokumentNeuAnlegen
        AddHandler CmsDgvDokumenteDirekt_Neu.Click, AddressOf DokumentNeuAnlegen

        AddHandler MiDokumente_Bearbeiten.Click, AddressOf bke
        AddHandler CmsDgvDokumenteDirekt_Bearbeiten.Click, AddressOf bkg
        AddHandler CmsDgvDokumenteUntergeordnet_Bearbeiten.Click, AddressOf bki

        AddHandler MiDokumente_Kopieren.Click, AddressOf bkk
        AddHandler CmsDgvDokumenteDirekt_Kopieren.Click, AddressOf bkm
        AddHandler CmsDgvDokumenteUntergeordnet_Kopieren.Click, AddressOf bko

        AddHandler MiDokumente_Ausschneiden.Click, AddressOf bkq
        AddHandler CmsDgvDokumenteDirekt_Ausschneiden.Click, AddressOf bks
        AddHandler CmsDgvDokumenteUntergeordnet_Ausschneiden.Click, AddressOf bku

        AddHandler MiDokumente_Einfuegen.Click, AddressOf DokumentEinfuegen
        AddHandler CmsDgvDokumenteDirekt_Einfuegen.Click, AddressOf DokumentEinfuegen

        AddHandler MiDokumente_Loeschen.Click, AddressOf DokumentLoeschen
        AddHandler CmsDgvDokumenteDirekt_Loeschen.Click, AddressOf DokumentLoeschen
        AddHandler CmsDgvDokumenteUntergeordnet_Loeschen.Click, AddressOf DokumentLoeschen

        ' This menu item uses the same switch as the documents button, including the
        ' unsaved-changes prompt.
        AddHandler MiDokumente_ListeAnzeigen.Click, AddressOf UnterbereichWechseln_Dokumente

    End Sub

#End Region

#Region "Methoden"

    Public Function DatenLaden() As ReturnValue
        NLogger.Log.Trace()
        Dim RV As New ReturnValue(True)
        Try

            ' Only pending header edits are discarded here. The result is success unless
            ' discarding throws.
            If BeurteilungKopfzeile1.DatenGeaendert Then
                BeurteilungKopfzeile1.BearbeitungAbbrechen()
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV.SetValues(False, ex.Message)
        End Try
        Return RV
    End Function


    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace()
        Dim RV As New ReturnValue(True)
        Try

            ' Nothing is saved when the header is unchanged, and the result stays success.
            ' Otherwise the save result is passed on, including a refused save.
            If BeurteilungKopfzeile1.DatenGeaendert Then
                RV = BeurteilungKopfzeile1.Speichern
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV.SetValues(False, ex.Message)
        End Try
        Return RV
    End Function


    Public Sub AktuellesUnternehmenAnzeigen()
        NLogger.Log.Trace()
        Try

            ' IstGeladen stays False while the filter is reset and the tree rebuilt, and turns
            ' True before the lists load. Errors are only logged; a failure before this flag is
            ' set leaves it False.
            IstGeladen = False

            'Filter zurücksetzen
            FilterZuruecksetzen()

            'Baum neu laden
            BaumLaden()
            BaumAusklappen()

            IstGeladen = True

            'Beurteilungsliste laden und anzeigen
            BeurteilungenLadenUndAnzeigen()

            'Dokumentenliste laden und anzeigen
            DokumenteLadenUndAnzeigen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub


    Private Sub BeurteilungenLeerAktion()

        ' With nothing present a new assessment is created. An empty result caused by an open
        ' filter collapses the filter panel. Other states do nothing.
        Select Case BeurteilungenLeerInfo
            Case LeerZustand.AllesLeer
                BuNeuAnlegen()
            Case LeerZustand.EingeblendetLeerGefiltert
                PnlFilter.Collapsed = True
            Case Else
        End Select
    End Sub


    Private Sub DokumenteLeerAktion()

        ' Both the fully empty and the filtered-empty state create a new document; the filter
        ' panel is not touched.
        Select Case DokumenteLeerInfo
            Case LeerZustand.AllesLeer
                DokumentNeuAnlegen()

            Case LeerZustand.EingeblendetLeerGefiltert
                DokumentNeuAnlegen()
            Case Else

        End Select
    End Sub


    Private Sub UnterbereichWechseln_Liste()
        ' The answer is read only after the modal dialog has closed.
        Dim antwort As String
        Select Case AktiverUnterbereich
            Case BeurteilungListe.Name
            Case BeurteilungKopfzeile1.Name
                If BeurteilungKopfzeile1.DatenGeaendert Then
                    Dim AuDia As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                                             New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"},
                                                             "Speichern", "Abbrechen", "Speichern?") With {.Owner = Me.ParentForm}
                    AuDia.ShowDialog()

                    Dim RV As New ReturnValue(True)
                    antwort = AuDia.SelectedOption
                    ' Only Speichern, Verwerfen and Abbrechen are offered; the extra "Ja" and
                    ' "Nein" labels lead to the same branches. Any other SelectedOption matches no
                    ' case, so the assessment is neither saved nor closed.
                    Select Case antwort
                        Case "Ja", "Speichern"
                            'Funktion beenden, wenn Speichern unter Verwendung der Pflichtfeldkontrolle verweigert wurde
                            RV = BeurteilungKopfzeile1.Speichern
                            If RV = True Then BeurteilungSchliessen() Else Exit Sub
                        Case "Nein", "Verwerfen"
                            BeurteilungKopfzeile1.BearbeitungAbbrechen()
                            BeurteilungSchliessen()
                        Case "Abbrechen"
                            'Funktion beenden
                            Exit Sub
                    End Select
                Else
                    BeurteilungSchliessen()
                End If

            Case BeurteilungInhalteZeilen1.Name
                BeurteilungSchliessen()
            Case DokumenteListe.Name
                BeurteilungSchliessen()
            Case Else
                BeurteilungSchliessen()
        End Select
    End Sub


    Private Sub UnterbereichWechseln_Kopfzeile()
        ' From the list or the documents view the selected assessment is opened on its header
        ' (False). From the content rows only the visible area changes. An unknown area closes the
        ' assessment.
        Select Case AktiverUnterbereich
            Case BeurteilungListe.Name
                BeurteilungOeffnenUndBearbeiten(False)
            Case BeurteilungKopfzeile1.Name
            Case BeurteilungInhalteZeilen1.Name
                AktiverUnterbereich = BeurteilungKopfzeile1.Name
            Case DokumenteListe.Name
                BeurteilungOeffnenUndBearbeiten(False)
            Case Else
                BeurteilungSchliessen()
        End Select
    End Sub


    Private Sub UnterbereichWechseln_Inhalte()
        ' From the list or the documents view the selected assessment is opened on its content
        ' rows (True).
        Select Case AktiverUnterbereich
            Case BeurteilungListe.Name
                BeurteilungOeffnenUndBearbeiten(True)
            Case BeurteilungKopfzeile1.Name
                If BeurteilungKopfzeile1.DatenGeaendert Then
                    Dim AuDia As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                                             New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"},
                                                             "Speichern", "Abbrechen", "Speichern?") With {.Owner = Me.ParentForm}
                    AuDia.ShowDialog()

                    Dim RV As New ReturnValue(True)
                    Dim antwort As String = AuDia.SelectedOption
                    Select Case antwort
                        ' The switch to the content rows happens only after a successful save; a
                        ' refused save keeps the header in front.
                        Case "Ja", "Speichern"
                            RV = BeurteilungKopfzeile1.Speichern
                            If RV = True Then AktiverUnterbereich = BeurteilungInhalteZeilen1.Name Else Exit Sub
                        Case "Nein", "Verwerfen"
                            BeurteilungKopfzeile1.BearbeitungAbbrechen()
                        Case "Abbrechen"
                            Exit Sub
                    End Select
                Else
                    AktiverUnterbereich = BeurteilungInhalteZeilen1.Name
                End If

            Case BeurteilungInhalteZeilen1.Name
            Case DokumenteListe.Name
                BeurteilungOeffnenUndBearbeiten(True)
            Case Else
                BeurteilungSchliessen()
        End Select
    End Sub

    Private Sub UnterbereichWechseln_Dokumente()
        Select Case AktiverUnterbereich
            Case BeurteilungListe.Name
                AktiverUnterbereich = DokumenteListe.Name
            Case BeurteilungKopfzeile1.Name
                If BeurteilungKopfzeile1.DatenGeaendert Then
                    Dim AuDia As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                                             New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"},
                                                             "Speichern", "Abbrechen", "Speichern?") With {.Owner = Me.ParentForm}
                    AuDia.ShowDialog()

                    Dim RV As New ReturnValue(True)
                    Dim antwort As String = AuDia.SelectedOption
                    Select Case antwort
                        ' The switch to the documents list happens only after a successful save; a
                        ' refused save keeps the header in front.
                        Case "Ja", "Speichern"
                            RV = BeurteilungKopfzeile1.Speichern
                            If RV = True Then AktiverUnterbereich = DokumenteListe.Name Else Exit Sub
                        Case "Nein", "Verwerfen"
                            BeurteilungKopfzeile1.BearbeitungAbbrechen()
                        Case "Abbrechen"
                            Exit Sub
                    End Select
                Else
                    AktiverUnterbereich = DokumenteListe.Name
                End If

            ' The assessment is closed first; setting the area afterwards makes the documents list
            ' the final view, whatever closing leaves active.
            Case BeurteilungInhalteZeilen1.Name
                BeurteilungSchliessen()
                AktiverUnterbereich = DokumenteListe.Name
            Case DokumenteListe.Name
            Case Else
                BeurteilungSchliessen()
        End Select
    End Sub

#End Region

#Region "Steuerelementeigenschaften"


    Private Sub TvBaum_Validating(sender As Object, e As CancelEventArgs) Handles TvBaum.Validating

    End Sub


    Private Sub TvBaum_Resize(sender As Object, e As EventArgs) Handles TvBaum.Resize
        ' The hint label stays 6 pixels narrower than the tree, e.g. a 200-pixel tree gives a
        ' 194-pixel label.
        LblHinweisBaum.Width = TvBaum.Width - 6
    End Sub

#End Region

#Region "Hilfsfunktionen"

    Private Sub KnotenSelektieren(Optional ByRef knoten As TreeNode = Nothing)
        NLogger.Log.Trace()
        Try
            ' The previous highlight is cleared first so only one node keeps the highlight
            ' colours.
            KnotenEntfaerben()
            ' Without an argument the current selection is kept and only recoloured. If no node is
            ' selected, the resulting exception is only logged.
            If Not knoten Is Nothing Then
                TvBaum.SelectedNode = knoten
            End If
            TvBaum.SelectedNode.BackColor = SystemColors.Highlight
            TvBaum.SelectedNode.ForeColor = SystemColors.HighlightText
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

End Class
