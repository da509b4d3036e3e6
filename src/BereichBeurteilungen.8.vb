Imports System.ComponentModel
Imports System.Web

Imports Telerik.WinControls.UI

Partial Public Class BereichBeurteilungen
   Inherits Basiselement

#Region "    ----------   Kontextmenüs   ----------"
   Public Property IstGeladen As Boolean
   Public Property AktiverUnterbereich As String


#Region "    ----------   ----------   MenuPunkte der ContextMenüs der Beurteilungsinhalt-Zeilen"
   ''' <summary>
   ''' Runs only while the content sub-area is active. Items are matched by control Name, so
   ''' renaming a menu item means its case no longer fires.
   ''' </summary>
   Private Sub BuZeile_ImGridBearbeiten(sender As Object, e As EventArgs)
      NLogger.Log.Trace("")
      Try
         If AktiverUnterbereich <> BeurteilungInhalteZeilen1.Name Then
            Exit Sub
         End If
         Dim markierteZeile As GefaehrdungsZeile = Nothing
         ' markierteZeile stays Nothing when the content control is hidden.
         If BeurteilungInhalteZeilen1.Visible Then markierteZeile = BeurteilungInhalteZeilen1.MarkierteZeileErmitteln(False)

         ' Exact type comparison, so a subclass of ToolStripMenuItem is logged and ignored.
         If sender.GetType.Equals(GetType(ToolStripMenuItem)) Then
            Select Case CType(sender, ToolStripMenuItem).Name
               Case MiBeurteilung_Inhalt_ZeileNeuKatalog.Name
                  BeurteilungInhalteZeilen1.ZeileNeuAusKatalog(New ZeileNeuAngelegtEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileNeuLeer.Name
                  BeurteilungInhalteZeilen1.ZeileNeuAnlegen(Me, New ZeileNeuAngelegtEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileKopieEinfuegen.Name
                  BeurteilungInhalteZeilen1.ZeileKopieEinfuegen(Me, New ZeileBearbeitenEventArgs(markierteZeile))
            End Select
         Else
            NLogger.Log.Warn("sender ist kein ToolStripMenuItem")
         End If

         ' The first three items have already run by this point, with markierteZeile possibly
         ' Nothing. A missing row or an Id of 0 or less stops only the items below, which all act
         ' on an existing row.
         If markierteZeile Is Nothing OrElse markierteZeile.Id <= 0 Then
            NLogger.Log.Warn("markierteZeile ist nicht vorhanden")
            Exit Sub
         End If

         If sender.GetType.Equals(GetType(ToolStripMenuItem)) Then
            Select Case CType(sender, ToolStripMenuItem).Name
               Case MiBeurteilung_Inhalt_ZeileAusblenden.Name
                  BeurteilungInhalteZeilen1.ZeileAusblendenEinblenden(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileBearbeiten.Name
                  BeurteilungInhalteZeilen1.ZeileBearbeiten(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileKopieren.Name
                  BeurteilungInhalteZeilen1.ZeileKopieren(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileLöschen.Name
                  BeurteilungInhalteZeilen1.ZeileLoeschen(Me, New ZeileBearbeitenEventArgs(markierteZeile), False)

               Case MiBeurteilung_Inhalt_ZeileVerschiebenHoch.Name
                  BeurteilungInhalteZeilen1.ZeileVerschiebenHoch(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileVerschiebenRunter.Name
                  BeurteilungInhalteZeilen1.ZeileVerschiebenRunter(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case Else
                  NLogger.Log.Warn("ToolStripMenuItem '" & CType(sender, ToolStripMenuItem).Name & "' nicht bekannt.")
            End Select
         Else
            NLogger.Log.Warn("sender ist kein ToolStripMenuItem")
         End If
      Catch ex As Exception
         NLogger.Log.Error(ex)
      End Try
   End Sub

#End Region

#End Region

#Region "    ----------   ----------   BeurteilungImGridSuchen/Auswahlbeibehalten nach Neuladen/Vorauswahl   ----------"
   ''' <summary>
   ''' Returns an empty list when no grid is active. On an exception, for example a cell CInt cannot
   ''' convert, the error is logged and the IDs collected so far are returned.
   ''' </summary>
   Private ReadOnly Property AusgewaehlteBeurteilungenIds() As List(Of Integer)
      Get
         NLogger.Log.Trace("")
         Dim beurteilungIds As New List(Of Integer)
         Try
            If _AktivesBeurteilungsDataGridView IsNot Nothing Then
               Select Case _AktivesBeurteilungsDataGridView.Name
                  Case DgvBeurteilungenDirekt.Name
                     For Each row As DataGridViewRow In DgvBeurteilungenDirekt.SelectedRows
                        beurteilungIds.Add(CInt(row.Cells(ColBeurteilungenDirektId.Name).Value))
                     Next
                  Case DgvBeurteilungenUntergeordnet.Name
                     For Each row As DataGridViewRow In DgvBeurteilungenUntergeordnet.SelectedRows
                        beurteilungIds.Add(CInt(row.Cells(ColBeurteilungenUntergeordnetId.Name).Value))
                     Next
               End Select
            End If
         Catch ex As Exception
            NLogger.Log.Error(ex)
         End Try
         Return beurteilungIds
      End Get
   End Property

   ''' <summary>
   ''' The direct grid is searched first, then the subordinate grid. If the ID is not found, or none
   ''' is given, the first row of the active grid is made current. If that grid is empty, the first
   ''' row of the other grid is used.
   ''' </summary>
   Private Sub BeurteilungImGridAuswaehlen(Optional gewaehlteBeurteilungId As Integer? = Nothing)
      NLogger.Log.Trace("")
      Try
         Dim BeurteilungImGridGefunden As Integer = -1
         If DgvBeurteilungenDirekt.Rows.Count > 0 AndAlso BeurteilungImGridGefunden = -1 AndAlso gewaehlteBeurteilungId.HasValue _
            Then
            ' The MouseDown handlers are called with Nothing for sender and e to reset the other
            ' grid's state, so they must not rely on either argument. The call comes before Select
            ' and the row selection so that the reset does not undo the new selection.
            For i As Integer = 0 To DgvBeurteilungenDirekt.Rows.Count - 1
               If DgvBeurteilungenDirekt.Rows(i).Cells(ColBeurteilungenDirektId.Name).Value = gewaehlteBeurteilungId _
                  Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenDirekt_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenDirekt.Select()
                  DgvBeurteilungenDirekt.Rows(i).Selected = True
                  DgvBeurteilungenDirekt.CurrentCell = DgvBeurteilungenDirekt.Rows(i).Cells(ColBeurteilungenDirektBezeichnung.Name)
                  DgvBeurteilungenDirekt.CurrentCell.Selected = True
                  BeurteilungImGridGefunden = gewaehlteBeurteilungId.Value
                  Exit For
               End If
            Next
         End If
         If DgvBeurteilungenUntergeordnet.Rows.Count > 0 AndAlso BeurteilungImGridGefunden = -1 _
            AndAlso gewaehlteBeurteilungId.HasValue Then
            For i As Integer = 0 To DgvBeurteilungenUntergeordnet.Rows.Count - 1
               ' Subordinate rows are deselected one by one only up to the match. Rows after it
               ' keep their selection, and the direct grid is never deselected here.
               DgvBeurteilungenUntergeordnet.Rows(i).Selected = False
               If DgvBeurteilungenUntergeordnet.Rows(i).Cells(ColBeurteilungenUntergeordnetId.Name).Value _
                  = gewaehlteBeurteilungId Then

                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenUntergeordnet_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenUntergeordnet.Select()
                  DgvBeurteilungenUntergeordnet.Rows(i).Selected = True
                  DgvBeurteilungenUntergeordnet.CurrentCell = DgvBeurteilungenUntergeordnet.Rows(i).Cells(ColBeurteilungenUntergeordnetBezeichnung.Name)
                  DgvBeurteilungenUntergeordnet.CurrentCell.Selected = True
                  BeurteilungImGridGefunden = gewaehlteBeurteilungId.Value
                  Exit For
               End If
            Next
         End If
         ' With no active grid, the direct grid is preferred.
         If BeurteilungImGridGefunden = -1 Then
            ' andere Situationen abfangen (auf- oder zugeklappte Zeilen, etc)
            If _AktivesBeurteilungsDataGridView Is Nothing OrElse _AktivesBeurteilungsDataGridView.Name = DgvBeurteilungenDirekt.Name Then
               ' in der letzten Zeile wurde Zeile 1 markiert, aufgeklappt, oder zugeklappt
               If DgvBeurteilungenDirekt.Rows.Count > 0 Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenDirekt_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenDirekt.Select()
                  DgvBeurteilungenDirekt.CurrentCell = DgvBeurteilungenDirekt.Rows(0).Cells(ColBeurteilungenDirektBezeichnung.Name)
                  DgvBeurteilungenDirekt.CurrentCell.Selected = True
               ElseIf DgvBeurteilungenUntergeordnet.Rows.Count > 0 Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenUntergeordnet_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenUntergeordnet.Select()
                  DgvBeurteilungenUntergeordnet.CurrentCell = DgvBeurteilungenUntergeordnet.Rows(0).Cells(ColBeurteilungenUntergeordnetBezeichnung.Name)
                  DgvBeurteilungenUntergeordnet.CurrentCell.Selected = True
               End If
            Else
               If DgvBeurteilungenUntergeordnet.Rows.Count > 0 Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenUntergeordnet_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenUntergeordnet.Select()
                  DgvBeurteilungenUntergeordnet.CurrentCell = DgvBeurteilungenUntergeordnet.Rows(0).Cells(ColBeurteilungenUntergeordnetBezeichnung.Name)
                  DgvBeurteilungenUntergeordnet.CurrentCell.Selected = True
               ElseIf DgvBeurteilungenDirekt.Rows.Count > 0 Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenDirekt_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenDirekt.Select()
                  DgvBeurteilungenDirekt.CurrentCell = DgvBeurteilungenDirekt.Rows(0).Cells(ColBeurteilungenDirektBezeichnung.Name)
                  DgvBeurteilungenDirekt.CurrentCell.Selected = True
               End If
            End If
         End If
      Catch ex As Exception
         NLogger.Log.Error(ex)
      End Try
   End Sub


   ''' <summary>
   ''' Öffnet die letze Beurteilung im Programm. Die Einstellungen müssen passen.
   ''' </summary>
   Public Sub LetzteBeurteilungOeffnen()
      NLogger.Log.Trace("")
      Try
         ' The last saved assessment is reopened only when none is open and both settings are on
         ' with IDs above 0. Otherwise an open assessment is opened again. With no open assessment
         ' and the settings off, nothing happens.
         If AktuelleBeurteilung Is Nothing AndAlso ConfigurationManager.LetztesUnternehmenOeffnen AndAlso
         ConfigurationManager.LetztesUnternehmenID > 0 AndAlso
         ConfigurationManager.LetzteBeurteilungOeffnen AndAlso
         ConfigurationManager.LetzteBeurteilungID > 0 Then
            If BeurteilungOeffnen(ConfigurationManager. _
            LetzteBeurteilungID).Success Then
               ' BeurteilungOeffnen can report success while AktuelleBeurteilung is still Nothing,
               ' so it is checked again. If the ID is not listed, BeurteilungImGridAuswaehlen
               ' falls back to a first row.
               If AktuelleBeurteilung IsNot Nothing Then
                  ExpandiereKnotenNachOrgId(AktuelleBeurteilung.OrgId)
                  BeurteilungImGridAuswaehlen(ConfigurationManager. _
            LetzteBeurteilungID)
                  BeurteilungOeffnenUndBearbeiten(True)
               End If
            End If
         ElseIf AktuelleBeurteilung IsNot Nothing AndAlso BeurteilungOeffnen(AktuelleBeurteilung.Id).Success Then
            If AktuelleBeurteilung IsNot Nothing Then
               ' The ID is read once before the calls below, so the grid selection uses the
               ' assessment opened here even if AktuelleBeurteilung changes in between.
               Dim beurtId = AktuelleBeurteilung.Id
               ExpandiereKnotenNachOrgId(AktuelleBeurteilung.OrgId)
               BeurteilungImGridAuswaehlen(beurtId)
               BeurteilungOeffnenUndBearbeiten(True)
            End If
         End If
      Catch ex As Exception
         NLogger.Log.Error(ex)
      End Try
   End Sub

#End Region

#Region "    ----------   ----------   Filter"
   ''' <summary>
   ''' Alle Filter zurücksetzen. Kein Aufruf der LadenUndAnzeigen-Prozedur
   ''' </summary>
   Private Sub FilterZuruecksetzen()
      NLogger.Log.Trace("")
      Try
         ' IstGeladen reads False while the filter resets, and is restored afterwards. If
         ' Filter.FilterZuruecksetzen throws, the restore is skipped and IstGeladen stays False.
         Dim istGeladenAlt As Boolean = IstGeladen
         IstGeladen = False
         Filter.FilterZuruecksetzen()
         IstGeladen = istGeladenAlt
      Catch ex As Exception
         NLogger.Log.Error(ex)
      End Try
   End Sub

   ''' <summary>
   ''' In the content sub-area only the displayed rows are refreshed and neuLaden is ignored. Every
   ''' other sub-area reloads the assessment lists.
   ''' </summary>
   Private Sub FilterAnwenden(Optional neuLaden As Boolean = False)
      NLogger.Log.Trace("")
      If AktiverUnterbereich = BeurteilungInhalteZeilen1.Name Then
         BeurteilungInhalteZeilen1.ZeilenAnzeigen(-2)
         BeurteilungInhalteZeilen1.HorizontalScrollen()
         BeurteilungInhalteZeilen1.VerticalScrollen()
         BeurteilungInhalteZeilen1.RTFZoomen()
      Else
         BeurteilungenLadenUndAnzeigen(neuLaden, False)
      End If

   End Sub

   Public Sub FilterOptionenAnpassen()
      Dim enabled As Boolean = True
      ' While the content or header sub-area is active, the user and date filters are disabled.
      If AktiverUnterbereich = BeurteilungInhalteZeilen1.Name Or AktiverUnterbereich = BeurteilungKopfzeile1.Name Then _
         enabled = False
      ' In Redaktion mode only the changed-by and locked-by filters are switched, and otherwise
      ' only created-by. The filters not switched keep their current Enabled state.
      If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
         Filter.CboFilterGeaendertDurch.Enabled = enabled
         Filter.CboFilterGesperrtDurch.Enabled = enabled
      Else
         Filter.CboFilterErstelltDurch.Enabled = enabled
      End If

      Filter.GrpFilterAenderungsdatum.Enabled = enabled
   End Sub


#End Region

End Class
