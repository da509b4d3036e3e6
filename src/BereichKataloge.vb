''' <summary>
''' Hosts the catalogue area, which has a list of catalogues and their versions, a master-data view
''' for one version and a row grid for a version's contents; the AktiverUnterbereich property keeps
''' one of the three views visible. Initialisieren must run before use: its first call sets up the
''' filter panel and control-menu buttons and wires every menu, dialog and child-control event to
''' handlers here, and each call resets the three child views and returns to the list. Choosing a
''' version in the list stores it in AktuelleKatalogversion and enables the contents button, and
''' opening contents switches the view and loads that version's rows. Catalogue and version menu
''' commands go to the list control and row commands go to the grid control, while import, export
''' and printing go through ImExport and modal dialogs. The filter, zoom and column dialogs are
''' single instances kept in fields and shown non-modally below their buttons.
''' </summary>
Public Class BereichKataloge
    Inherits Basiselement

#Region "Variables"

    ''' <summary>
    ''' Last menu item passed to HighlightMenuItem or UnterbereichAnzeigen. FarbschemaAnwenden
    ''' reapplies the highlight to it after a colour-scheme change, and switching views does not
    ''' clear it.
    ''' </summary>
    Dim AktivesMenueelement As ToolStripMenuItem = Nothing

    ''' <summary>
    ''' The three popup dialogs are created once with this control and then reused. Each opening
    ''' calls Show on the same instance, so their settings persist between openings, and their
    ''' events, wired once in AddHandlers, keep reaching this control.
    ''' </summary>
    Dim AnsichtDialog As New InhalteAnsicht
    Dim FilterDialog As New BeurteilungInhalteFilter
    Dim ZoomDialog As New BeurteilungInhalteZoom

    ''' <summary>
    ''' Guards the one-time part of Initialisieren, above all AddHandlers, so that repeated calls do
    ''' not attach every handler again. It also stops VisibleFilterChanged from writing the setting
    ''' before setup ends.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

#End Region

#Region "Properties"

    ''' <summary>
    ''' The getter reports the first visible view, checking the list, the master data and the
    ''' contents in that order, and returns an empty string if none is visible. WinForms reports
    ''' Visible as false while any parent is hidden, so this returns an empty string before the area
    ''' is shown.
    ''' </summary>
    Private Property AktiverUnterbereich() As String
        Get
            Dim Unterbereich As String = ""

            If KatalogListe1.Visible Then
                Unterbereich = KatalogListe1.Name
            ElseIf KatalogVersionStammdaten1.Visible Then
                Unterbereich = KatalogVersionStammdaten1.Name
            ElseIf KatalogInhalteZeilen1.Visible Then
                Unterbereich = KatalogInhalteZeilen1.Name
            End If

            Return Unterbereich
        End Get
        Set(value As String)
            ' Matching ignores case and surrounding blanks, so the list's Name in lower case with
            ' a trailing blank still selects the list, and a Nothing value throws on Trim. Each
            ' named branch resets the info box to the same fixed text and makes only the chosen
            ' tab button bold with a tab image. It ends with HighlightMenuItem(Nothing), which
            ' resets the menu colours but leaves AktivesMenueelement as it is.
            Select Case value.Trim.ToUpper
                Case KatalogListe1.Name.ToUpper
                    RtfInfo.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Calibri;}}" & vbCrLf & "{\*\generator Msftedit 5.41.21.2510;}\viewkind4\uc1\pard\sa200\sl276\slmult1\lang7\f0\fs22\par" & vbCrLf & "}" & vbCrLf & " "

                    Steuerungsmenu.pnlLinie.BringToFront()
                    Steuerungsmenu.BtnSchliessen.BackgroundImage = My.Resources.Reiter_105
                    Steuerungsmenu.BtnDeckblatt.BackgroundImage = Nothing
                    Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing

                    Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Bold)
                    Steuerungsmenu.BtnDeckblatt.Font = New Font(Steuerungsmenu.BtnDeckblatt.Font, FontStyle.Regular)
                    Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)

                    ' Column view and zoom act on the contents grid, so only the contents branch
                    ' enables them.
                    Steuerungsmenu.BtnAnsicht.Enabled = False
                    Steuerungsmenu.BtnZoom.Enabled = False

                    Steuerungsmenu.BtnSchliessen.BringToFront()

                    ' The target name is passed explicitly because the getter would still report
                    ' the old view until the visibility flags below are changed.
                    FilterOptionenAnpassen(KatalogListe1.Name)

                    KatalogListe1.Visible = True
                    KatalogVersionStammdaten1.Visible = False
                    KatalogInhalteZeilen1.Visible = False

                    PnlKataloge.Text = $"Kataloge und Katalogversionen"

                    KatalogListe1.BringToFront()

                    HighlightMenuItem(Nothing)
                Case KatalogVersionStammdaten1.Name.ToUpper
                    RtfInfo.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Calibri;}}" & vbCrLf & "{\*\generator Msftedit 5.41.21.2510;}\viewkind4\uc1\pard\sa200\sl276\slmult1\lang7\f0\fs22\par" & vbCrLf & "}" & vbCrLf & " "

                    Steuerungsmenu.pnlLinie.BringToFront()
                    Steuerungsmenu.BtnSchliessen.BackgroundImage = Nothing
                    Steuerungsmenu.BtnDeckblatt.BackgroundImage = My.Resources.Reiter_105
                    Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing

                    Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                    Steuerungsmenu.BtnDeckblatt.Font = New Font(Steuerungsmenu.BtnDeckblatt.Font, FontStyle.Bold)
                    Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)

                    Steuerungsmenu.BtnAnsicht.Enabled = False
                    Steuerungsmenu.BtnZoom.Enabled = False

                    Steuerungsmenu.BtnDeckblatt.BringToFront()

                    KatalogListe1.Visible = False

                    FilterOptionenAnpassen(KatalogVersionStammdaten1.Name)

                    KatalogVersionStammdaten1.Visible = True
                    KatalogInhalteZeilen1.Visible = False

                    ' Without a current version, the panel caption keeps its previous text.
                    If (AktuelleKatalogversion IsNot Nothing) Then
                        PnlKataloge.Text = AktuelleKatalogversion.Bezeichnung & " (Version " & AktuelleKatalogversion.VersionsNummer & ")"
                    End If

                    KatalogVersionStammdaten1.BringToFront()

                    HighlightMenuItem(Nothing)
                Case KatalogInhalteZeilen1.Name.ToUpper
                    RtfInfo.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Calibri;}}" & vbCrLf & "{\*\generator Msftedit 5.41.21.2510;}\viewkind4\uc1\pard\sa200\sl276\slmult1\lang7\f0\fs22\par" & vbCrLf & "}" & vbCrLf & " "

                    Steuerungsmenu.pnlLinie.BringToFront()
                    Steuerungsmenu.BtnSchliessen.BackgroundImage = Nothing
                    Steuerungsmenu.BtnDeckblatt.BackgroundImage = Nothing
                    Steuerungsmenu.BtnInhalte.BackgroundImage = My.Resources.Reiter_80

                    Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                    Steuerungsmenu.BtnDeckblatt.Font = New Font(Steuerungsmenu.BtnDeckblatt.Font, FontStyle.Regular)
                    Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Bold)

                    Steuerungsmenu.BtnAnsicht.Enabled = True
                    Steuerungsmenu.BtnZoom.Enabled = True

                    Steuerungsmenu.BtnInhalte.BringToFront()

                    KatalogListe1.Visible = False
                    KatalogVersionStammdaten1.Visible = False

                    FilterOptionenAnpassen(KatalogInhalteZeilen1.Name)

                    KatalogInhalteZeilen1.Visible = True

                    If (AktuelleKatalogversion IsNot Nothing) Then
                        PnlKataloge.Text = AktuelleKatalogversion.Bezeichnung & " (Version " & AktuelleKatalogversion.VersionsNummer & ")"
                    End If

                    KatalogInhalteZeilen1.BringToFront()

                    HighlightMenuItem(Nothing)
                ' An unknown name hides all three views and leaves no tab highlighted, after which
                ' the getter returns an empty string. This branch does not reset the menu colours.
                Case Else
                    RtfInfo.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Calibri;}}" & vbCrLf & "{\*\generator Msftedit 5.41.21.2510;}\viewkind4\uc1\pard\sa200\sl276\slmult1\lang7\f0\fs22\par" & vbCrLf & "}" & vbCrLf & " "

                    Steuerungsmenu.pnlLinie.BringToFront()
                    Steuerungsmenu.BtnSchliessen.BackgroundImage = Nothing
                    Steuerungsmenu.BtnDeckblatt.BackgroundImage = Nothing
                    Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing

                    Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)
                    Steuerungsmenu.BtnDeckblatt.Font = New Font(Steuerungsmenu.BtnDeckblatt.Font, FontStyle.Regular)
                    Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)

                    Steuerungsmenu.BtnAnsicht.Enabled = False
                    Steuerungsmenu.BtnZoom.Enabled = False

                    KatalogListe1.Visible = False
                    KatalogVersionStammdaten1.Visible = False
                    KatalogInhalteZeilen1.Visible = False

                    PnlKataloge.Text = $"Kataloge und Katalogversionen"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Only the list and the master-data view are asked. The contents grid does not contribute to
    ''' this flag, which UnterbereichAnzeigen uses to decide whether to offer saving.
    ''' </summary>
    Public ReadOnly Property DatenGeaendert() As Boolean
        Get
            Dim GeaenderteDaten As Boolean = False

            If (KatalogListe1.DatenGeaendert Or KatalogVersionStammdaten1.DatenGeaendert) Then GeaenderteDaten = True

            DatenGeaendert = GeaenderteDaten
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Prüft, ob das Control initialisiert wurde und nimmt alle nötigen Initialisierungen vor.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try
            ' The one-time block runs until a call reaches the end of the Try. If an exception is
            ' thrown before the flag is set below, the next call repeats the block, including Init
            ' and Filter.Initialisieren.
            If IstInitialisiert = False Then
                Init()
                Filter.Initialisieren()

                ' The stored setting is used directly as the collapsed state, and
                ' VisibleFilterChanged writes the same property back.
                PnlFilter.Collapsed = ConfigurationManager.FilterAnzeigen

                ' In editorial mode the info panel is forced open and cannot be collapsed. In the
                ' other modes it starts open but stays collapsible.
                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    PnlInfoKataloge.Collapsed = False
                    PnlInfoKataloge.Collapsible = False
                Else
                    PnlInfoKataloge.Collapsed = False
                End If

                ' Deckblatt and Inhalte stay disabled until the list's selection events change
                ' them. Filter is the only one of these buttons enabled from the start.
                Steuerungsmenu.BtnDeckblatt.Enabled = False
                Steuerungsmenu.BtnInhalte.Enabled = False
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnFilter.Enabled = True
            End If

            ' These run on every call, so calling Initialisieren again resets the child views and
            ' always shows the list.
            KatalogListe1.Initialisieren()
            KatalogVersionStammdaten1.Initialisieren()
            KatalogInhalteZeilen1.Initialisieren()

            AktiverUnterbereich = KatalogListe1.Name

            If IstInitialisiert = False Then
                AddHandlers()

                IstInitialisiert = True
            End If
        Catch ex As Exception
            ' Exceptions are logged and swallowed, so the caller gets no signal, and a failed run
            ' can leave the area partly set up.
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Must run only once, which Initialisieren ensures through IstInitialisiert. It wires the
    ''' global scheme event, the control-menu buttons, the popup dialogs, the list's selection
    ''' events and every menu item.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden
        AddHandler PnlFilter.VisibleChanged, AddressOf VisibleFilterChanged

        ' A filter change re-applies the filter to the active view and mirrors the filter flag on
        ' the control-menu button and on the filter dialog.
        AddHandler Filter.FilterGeaendert, Sub(sender, e)
                                               FilterAnwenden(False)
                                               Steuerungsmenu.FilterAktiv = e.filterGesetzt
                                               FilterDialog.IstGefiltert = e.filterGesetzt
                                           End Sub
        AddHandler Steuerungsmenu.BtnFilter.Click, AddressOf FilterOeffnen
        ' Acts on the instance held by Hauptfenster rather than on Me. When a filter is set, the
        ' dialog's event resets it. Otherwise the event toggles the filter panel, because
        ' FilterOeffnen passes IstEingeblendet as Not Collapsed: an expanded panel reports True
        ' and is collapsed here.
        AddHandler FilterDialog.FilterGeaendert, Sub(sender, e)
                                                     If e.IstGefiltert Then
                                                         Hauptfenster.BereichKataloge1.Filter.FilterZuruecksetzen()
                                                     Else
                                                         If e.IstEingeblendet = True Then
                                                             Hauptfenster.BereichKataloge1.PnlFilter.Collapsed = True
                                                         Else
                                                             Hauptfenster.BereichKataloge1.PnlFilter.Collapsed = False
                                                         End If
                                                     End If
                                                 End Sub
        AddHandler Steuerungsmenu.BtnSchliessen.Click, AddressOf SchliessenDeckblattInhalteUndZeilen
        AddHandler Steuerungsmenu.BtnDeckblatt.Click, Sub()
                                                      End Sub
        AddHandler Steuerungsmenu.BtnInhalte.Click, AddressOf BereichAnzeigen

        ' Loading and showing a version's contents is triggered by this event of the list control.
        AddHandler KatalogListe1.KatalogVersionInhalteAnzeigen, AddressOf AktuelleKatalogversion_LadenUndAnzeigen
        ' Choosing a catalogue leaves no version chosen, so both tab buttons are disabled until a
        ' version is picked.
        AddHandler KatalogListe1.KatalogGewaehlt, Sub(sender, e)
                                                      Steuerungsmenu.BtnDeckblatt.Enabled = False
                                                      Steuerungsmenu.BtnInhalte.Enabled = False
                                                  End Sub
        ' A chosen version is stored in AktuelleKatalogversion, which the contents view, printing
        ' and AktuelleKatalogversion_LadenUndAnzeigen read. An empty selection only disables the
        ' buttons and keeps the version stored earlier.
        AddHandler KatalogListe1.KatalogVersionGewaehlt, Sub(sender, e)
                                                             If e IsNot Nothing AndAlso e.KatalogVersionGewaehlt IsNot Nothing Then
                                                                 Steuerungsmenu.BtnDeckblatt.Enabled = False
                                                                 Steuerungsmenu.BtnInhalte.Enabled = True

                                                                 AktuelleKatalogversion = e.KatalogVersionGewaehlt
                                                             Else
                                                                 Steuerungsmenu.BtnDeckblatt.Enabled = False
                                                                 Steuerungsmenu.BtnInhalte.Enabled = False
                                                             End If
                                                         End Sub
        AddHandler Steuerungsmenu.BtnZoom.Click, AddressOf ZeileZoomOeffnen
        ' The wait cursor is set on the parent form here, but on this control for the column view
        ' below.
        AddHandler ZoomDialog.InhalteZoomGeaendert, Sub(sender, e)
                                                        Me.ParentForm.Cursor = Cursors.WaitCursor
                                                        KatalogInhalteZeilen1.Skalieren()
                                                        Me.ParentForm.Cursor = Cursors.Default
                                                    End Sub
        AddHandler Steuerungsmenu.BtnAnsicht.Click, AddressOf SpaltenAnzeigeOeffnen
        AddHandler AnsichtDialog.InhalteAnsichtGeaendert, Sub(sender, e)
                                                              Me.Cursor = Cursors.WaitCursor
                                                              KatalogInhalteZeilen1.SpaltenAnzeigeUmstellen()
                                                              Me.Cursor = Cursors.Default
                                                          End Sub

        AddHandler MiUebersicht_Aktualisieren.Click, AddressOf Liste_Aktualisieren
        AddHandler MiUebersicht_Import_Katalogdatei.Click, AddressOf ImportDateiAnzeigen
        AddHandler MiUebersicht_Export_Pruefen.Click, AddressOf ExportPruefenAnzeigen
        AddHandler MiUebersicht_Export_KommentareAusgeben.Click, AddressOf ExportKommentareAnzeigen
        AddHandler MiUebersicht_Export_AlleAktive.Click, AddressOf ExportAlleAktiven
        AddHandler MiUebersicht_Export_Auswahl.Click, AddressOf ExportAktuellerKatalog
        AddHandler MiKatalog_Neu.Click, AddressOf NeuenKatalogAnlegen
        AddHandler MiKatalog_BasisdatenBearbeiten.Click, AddressOf KatalogBasisdatenAnzeigen
        AddHandler MiKatalogVersion_Neu.Click, AddressOf NeueKatalogversionAnlegen
        AddHandler MiKatalogVersion_BasisBearbeiten.Click, AddressOf KatalogVersionBasisdatenAnzeigen
        AddHandler MiKatalogVersion_Kopieren.Click, AddressOf KatalogVersionKopieren
        AddHandler MiKatalogVersion_InhalteAnzeigen.Click, AddressOf InhalteAnsehen
        ' All eight row commands share ZeileImGridBearbeiten, which tells them apart by the
        ' sender's Name.
        AddHandler MiKatalogVersion_Inhalt_Bearbeiten.Click, AddressOf ZeileImGridBearbeiten
        AddHandler MiKatalogVersion_Inhalt_NeuKatalog.Click, AddressOf ZeileImGridBearbeiten
        AddHandler MiKatalogVersion_Inhalt_NeuLeer.Click, AddressOf ZeileImGridBearbeiten
        AddHandler MiKatalogVersion_Inhalt_Einfuegen.Click, AddressOf ZeileImGridBearbeiten
        AddHandler MiKatalogVersion_Inhalt_Kopieren.Click, AddressOf ZeileImGridBearbeiten
        AddHandler MiKatalogVersion_Inhalt_Loeschen.Click, AddressOf ZeileImGridBearbeiten
        AddHandler MiKatalogVersion_Inhalt_VerschiebenHoch.Click, AddressOf ZeileImGridBearbeiten
        AddHandler MiKatalogVersion_Inhalt_VerschiebenRunter.Click, AddressOf ZeileImGridBearbeiten

        AddHandler MiDrucken.Click, AddressOf DruckeninklDlg
    End Sub

#Region "Bereiche und Menüeinträge"

    ''' <summary>
    ''' This overload has the event signature for menu clicks. Its sender must be a
    ''' ToolStripMenuItem, or CType throws.
    ''' </summary>
    Public Sub UnterbereichAnzeigen(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")

        UnterbereichAnzeigen(CType(sender, System.Windows.Forms.ToolStripMenuItem))
    End Sub

    ''' <summary>
    ''' Always targets the list view. If another view is active and DatenGeaendert is true, the user
    ''' chooses to save, discard by reloading, or cancel; cancelling jumps to Ende and leaves the
    ''' view and the menu unchanged. If menuItem is Nothing, nothing switches, although the prompt
    ''' may still have appeared.
    ''' </summary>
    Public Sub UnterbereichAnzeigen(ByVal menuItem As System.Windows.Forms.ToolStripMenuItem)
        NLogger.Log.Trace("")

        Dim Unterbereich As String = KatalogListe1.Name

        If AktiverUnterbereich.ToUpper <> Unterbereich.ToUpper Then
            If DatenGeaendert Then
                Dim Auswahl As AuswahlDialog

                Auswahl = New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?", New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"}, "Speichern", "Abbrechen", "Speichern?")
                Auswahl.Owner = Me.ParentForm
                Auswahl.ShowDialog()

                ' "Ja" and "Nein" are accepted alongside the offered labels. An option that
                ' matches no case falls through, and the switch then goes ahead.
                Select Case Auswahl.SelectedOption
                    Case "Ja", "Speichern"
                        DatenSpeichern()

                    Case "Nein", "Verwerfen"
                        DatenLaden()

                    Case "Abbrechen"
                        GoTo Ende
                End Select
            End If
        End If

        If menuItem IsNot Nothing Then
            HighlightMenuItem(menuItem)

            AktiverUnterbereich = Unterbereich
            AktivesMenueelement = menuItem
        End If

Ende:
    End Sub

    Public Function DatenLaden() As ReturnValue
        NLogger.Log.Trace("")

        Return New ReturnValue(New Nullable(Of Boolean)(True), "")
    End Function

    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")

        Return New ReturnValue(New Nullable(Of Boolean)(True), "")
    End Function

#End Region

#Region "Bearbeitung von Einträgen im Grid"

    ''' <summary>
    ''' Acts only while the contents view is active. The insert, new-from-catalogue and new-empty
    ''' commands run first and may receive Nothing as the marked row. The remaining commands need a
    ''' marked row with an Id above 0. Exceptions are logged and swallowed.
    ''' </summary>
    Private Sub ZeileImGridBearbeiten(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")

        Try
            If AktiverUnterbereich <> KatalogInhalteZeilen1.Name Then Exit Sub

            Dim MarkierteZeile As KatalogZeile = Nothing

            If KatalogInhalteZeilen1.Visible Then MarkierteZeile = KatalogInhalteZeilen1.MarkierteZeileErmitteln(False)

            If sender.GetType = GetType(ToolStripMenuItem) Then
                Select Case CType(sender, System.Windows.Forms.ToolStripMenuItem).Name
                    Case MiKatalogVersion_Inhalt_Einfuegen.Name
                        KatalogInhalteZeilen1.ZeileKopieEinfuegen(Me, New ZeileBearbeitenEventArgs(MarkierteZeile))
                    Case MiKatalogVersion_Inhalt_NeuKatalog.Name
                        KatalogInhalteZeilen1.ZeileNeuAusKatalog(New ZeileNeuAngelegtEventArgs(MarkierteZeile))
                    Case MiKatalogVersion_Inhalt_NeuLeer.Name
                        KatalogInhalteZeilen1.ZeileNeuAnlegen(Me, New ZeileNeuAngelegtEventArgs(MarkierteZeile))
                End Select
            Else
                NLogger.Log.Warn("sender ist kein ToolStripMenuItem")
            End If

            ' If no row is marked, the row is Nothing and Bearbeiten only logs a warning; a row
            ' with Id 0 is treated the same way.
            If MarkierteZeile Is Nothing OrElse MarkierteZeile.Id <= 0 Then
                NLogger.Log.Warn("markierteZeile ist nicht vorhanden")
                Exit Sub
            End If

            If sender.GetType = GetType(ToolStripMenuItem) Then
                Select Case CType(sender, System.Windows.Forms.ToolStripMenuItem).Name
                    Case MiKatalogVersion_Inhalt_Bearbeiten.Name
                        KatalogInhalteZeilen1.ZeileBearbeiten(Me, New ZeileBearbeitenEventArgs(MarkierteZeile))
                    Case MiKatalogVersion_Inhalt_Kopieren.Name
                        KatalogInhalteZeilen1.ZeileKopieren(Me, New ZeileBearbeitenEventArgs(MarkierteZeile))
                    Case MiKatalogVersion_Inhalt_Loeschen.Name
                        KatalogInhalteZeilen1.ZeileLoeschen(Me, New ZeileBearbeitenEventArgs(MarkierteZeile), False)
                    Case MiKatalogVersion_Inhalt_VerschiebenHoch.Name
                        KatalogInhalteZeilen1.ZeileVerschiebenHoch(Me, New ZeileBearbeitenEventArgs(MarkierteZeile))
                    Case MiKatalogVersion_Inhalt_VerschiebenRunter.Name
                        KatalogInhalteZeilen1.ZeileVerschiebenRunter(Me, New ZeileBearbeitenEventArgs(MarkierteZeile))
                    Case Else
                        NLogger.Log.Warn("ToolStripMenuItem '" & CType(sender, System.Windows.Forms.ToolStripMenuItem).Name & "' nicht bekannt.")
                End Select
            Else
                NLogger.Log.Warn("sender ist kein ToolStripMenuItem")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Bereich anzeigen"

    Public Sub AktuelleKatalogversion_LadenUndAnzeigen(sender As Object, e As KatalogListe.KatalogVersionEventArgs)
        ' An event without a version keeps the current one. The view switches to contents, and
        ' loads and shows the rows of that version, only if some version is known.
        If e IsNot Nothing AndAlso e.KatalogVersionGewaehlt IsNot Nothing Then
            AktuelleKatalogversion = e.KatalogVersionGewaehlt
        End If

        If AktuelleKatalogversion IsNot Nothing Then
            AktiverUnterbereich = KatalogInhalteZeilen1.Name
            KatalogInhalteZeilen1.ZeilenFuerAktuelleKatalogversionLadenUndAnzeigen()
        End If
    End Sub

#End Region

#Region "Katalog, Katalogversion und Inhalte laden"

    ''' <summary>
    ''' Shared, so it replaces the one global current version. A fresh object is assigned before
    ''' loading, so during the load AktuelleKatalogversion is an unloaded object. On failure it
    ''' becomes Nothing, and the failed ReturnValue goes back to the caller.
    ''' </summary>
    Public Shared Function AktuelleKatalogversion_LadenVonId(id As Integer) As ReturnValue
        NLogger.Log.Trace("")

        Dim tmpRet As New ReturnValue(New Nullable(Of Boolean)(False), "")

        AktuelleKatalogversion = New KatalogVersion
        tmpRet = AktuelleKatalogversion.LadenAusDB(id, Nothing)

        If tmpRet.Success <> True Then AktuelleKatalogversion = Nothing

        Return tmpRet
    End Function

#End Region

    ''' <summary>
    ''' Acts only in editorial mode. The five filter controls for editor, lock, processing state,
    ''' change date and active status are enabled for the list and disabled for master data and
    ''' contents. An empty argument falls back to the current view; if no view is visible, that is
    ''' also empty and the controls stay enabled. Unlike the setter, this comparison is
    ''' case-sensitive.
    ''' </summary>
    Public Sub FilterOptionenAnpassen(Optional ByVal anzuzeigenderUnterbereich As String = "")
        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
            Dim Aktiv As Boolean = True

            If anzuzeigenderUnterbereich = "" Then anzuzeigenderUnterbereich = AktiverUnterbereich
            If anzuzeigenderUnterbereich = KatalogInhalteZeilen1.Name Or anzuzeigenderUnterbereich = KatalogVersionStammdaten1.Name Then Aktiv = False

            Filter.CboFilterGeaendertDurch.Enabled = Aktiv
            Filter.CboFilterGesperrtDurch.Enabled = Aktiv
            Filter.CboFilterBearbeitungsstand.Enabled = Aktiv
            Filter.GrpFilterAenderungsdatum.Enabled = Aktiv
            Filter.CboFilterAktivStatus.Enabled = Aktiv
        End If
    End Sub

    ''' <summary>
    ''' Wraps the filter reset so that an exception is logged instead of reaching the caller.
    ''' </summary>
    Private Sub FilterZuruecksetzen()
        NLogger.Log.Trace("")

        Try
            Filter.FilterZuruecksetzen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses what to refresh from the active view: the list reloads through DatenLaden(False) and
    ''' the contents grid redisplays its rows.
    ''' </summary>
    Private Sub FilterAnwenden(Optional ByVal neuLaden As Boolean = False)
        NLogger.Log.Trace("")

        If AktiverUnterbereich = KatalogListe1.Name Then
            KatalogListe1.DatenLaden(False)
        ElseIf AktiverUnterbereich = KatalogVersionStammdaten1.Name Then

        ElseIf AktiverUnterbereich = KatalogInhalteZeilen1.Name Then
            KatalogInhalteZeilen1.ZeilenAnzeigen(-2)
        End If
    End Sub

    ''' <summary>
    ''' Resets the menu strip, and each top-level item according to its Enabled state, to the
    ''' current scheme's activatable or inactive colours, then marks menuItem as selected. Passing
    ''' Nothing only resets. Each top-level item is cast to ToolStripMenuItem, so any other item
    ''' type there raises InvalidCastException.
    ''' </summary>
    Private Sub HighlightMenuItem(ByVal menuItem As ToolStripMenuItem)
        NLogger.Log.Trace("")

        'Menüeinträge wieder auf Standardfarbe setzen
        MsMenueKataloge.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund

        For Each item As ToolStripMenuItem In MsMenueKataloge.Items
            If item.Enabled = True Then
                item.Font = New Font(item.Font, Globales.AngewendetesFarbschema.UntermenueAktivierbar.Schriftformat)
                item.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
                item.ForeColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Vordergrund
            Else
                item.Font = New Font(item.Font, Globales.AngewendetesFarbschema.UntermenueInaktiv.Schriftformat)
                item.BackColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Hintergrund
                item.ForeColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Vordergrund
            End If
        Next

        If Not menuItem Is Nothing Then
            menuItem.Font = New Font(menuItem.Font, Globales.AngewendetesFarbschema.UntermenueAusgewaehlt.Schriftformat)
            menuItem.BackColor = Globales.AngewendetesFarbschema.UntermenueAusgewaehlt.Hintergrund
            menuItem.ForeColor = Globales.AngewendetesFarbschema.UntermenueAusgewaehlt.Vordergrund

            AktivesMenueelement = menuItem
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the scheme by redrawing the menu with the remembered item. Shadows hides any
    ''' inherited member of this name.
    ''' </summary>
    Private Shadows Sub FarbschemaAnwenden()
        HighlightMenuItem(AktivesMenueelement)
    End Sub

#Region "Drucken"

    ''' <summary>
    ''' Builds two lists for the print dialog: every version it offers and the ones preselected.
    ''' </summary>
    Private Sub Drucken()
        NLogger.Log.Trace("")
        Try
            ' Die zu druckenden Elemente zusammenstellen
            Dim AlleEvtlDruckbaren As New List(Of KatalogVersion)
            Dim ZuDruckende As New List(Of KatalogVersion)

            ' Anforderung: Wenn gerade Inhalte angezeigt werden, nur diese Katalogversion anbieten
            If KatalogInhalteZeilen1.Visible And AktuelleKatalogversion IsNot Nothing Then
                AlleEvtlDruckbaren.Add(AktuelleKatalogversion)
                ZuDruckende.Add(AktuelleKatalogversion)
            Else
                ' Ansonsten:
                ' Alle angezeigten KatalogversionEn aufzählen...
                Dim angezKVersionMarkierterKatalog As KatalogVersion = Nothing
                ' Otherwise every version of every loaded catalogue is offered. If the list has a
                ' chosen version id above 0 and a loaded version carries it, only that one is
                ' preselected; an id of 7 that is found gives one entry. With duplicate ids the
                ' last match wins. If no match is found, all versions the list shows are
                ' preselected, or none if it shows nothing.
                For Each kat As Katalog In Katalog.Kataloge
                    For Each kv As KatalogVersion In kat.KatalogVersionen
                        ' In alle Elemente Aufnehmen
                        AlleEvtlDruckbaren.Add(kv)
                        ' Und ggf. zu den markierten Elementen
                        If Not (KatalogListe1.KatalogVersionIdGewaehlt <= 0) Then
                            If (kv.Id = KatalogListe1.KatalogVersionIdGewaehlt) Then
                                angezKVersionMarkierterKatalog = kv
                            End If
                        End If
                    Next
                Next
                ' Als standardmäßig zu druckendes Element die zuletzt angezeigt KatVersion vorsehen
                If angezKVersionMarkierterKatalog IsNot Nothing Then
                    ZuDruckende.Add(angezKVersionMarkierterKatalog)
                ElseIf KatalogListe1.AngezeigteKatalogversionen IsNot Nothing Then
                    ZuDruckende.AddRange(KatalogListe1.AngezeigteKatalogversionen)
                End If
            End If

            ' Den Druckdialog anzeigen
            Using dlg = New DruckdialogKatalog
                dlg.DatensaetzeAngezeigt = AlleEvtlDruckbaren
                dlg.DatensaetzeAusgewaehlt = ZuDruckende
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' ImExport.ImportPfad points at the chosen file only for the duration of the import, and
    ''' Finally restores the earlier path in every case, including a cancelled file dialog. If the
    ''' file yields no importable catalogues, nothing is imported and no message appears. Errors are
    ''' logged and also shown to the user.
    ''' </summary>
    Private Sub ImportierenAusDatei()
        Dim importPfadAktuell As String = ImExport.ImportPfad
        Try
            Dim tmpPathInfo As New PathInfo
            tmpPathInfo.OpenFileDialog("", "", "Datei auswählen", Nothing)
            If tmpPathInfo.IsExistingFile Then
                ImExport.ImportPfad = tmpPathInfo.FullPath
                Dim tmpKatalogInfoDateien As List(Of ImExportDateiDefinition) = ImExport.KatalogeZumImportVerfuegbar(True)
                If tmpKatalogInfoDateien.Count > 0 Then
                    Dim tmpReturn As ReturnValue = ImExport.KatalogeImportieren(tmpKatalogInfoDateien)
                    If tmpReturn = False Then
                        AuswahlDialog.SingleUse("Fehler beim Import der Kataloge: " & tmpReturn.Message, MsgBoxStyle.OkOnly, "")
                    Else
                        AuswahlDialog.SingleUse("Import abgeschlossen.", MsgBoxStyle.OkOnly, "")
                    End If
                End If
            End If
        Catch tmpEx As Exception
            NLogger.Log.Error(tmpEx)
            AuswahlDialog.SingleUse("Fehler beim Import: " & tmpEx.Message, MsgBoxStyle.OkOnly, "")
        Finally
            ImExport.ImportPfad = importPfadAktuell
        End Try
    End Sub

#Region "Export"

    ''' <summary>
    ''' Export check and comment output open the same modal dialog and differ only in the tab
    ''' selected beforehand.
    ''' </summary>
    Private Sub ExportPruefen()
        NLogger.Log.Trace("")

        Try
            Using dlg As New KatalogExportVorbereiten
                dlg.Tabs.SelectedTab = dlg.TabExportPruefen
                dlg.ShowDialog()
            End Using
        Catch tmpEx As Exception
            NLogger.Log.Error(tmpEx)
            AuswahlDialog.SingleUse("Fehler beim Prüfen der Kataloge zum Export: " & tmpEx.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    Private Sub ExportKommentareAusgeben()
        NLogger.Log.Trace("")

        Try
            Using dlg As New KatalogExportVorbereiten
                dlg.Tabs.SelectedTab = dlg.TabKommentareAusgeben
                dlg.ShowDialog()
            End Using
        Catch tmpEx As Exception
            NLogger.Log.Error(tmpEx)
            AuswahlDialog.SingleUse("Fehler bei der Ausgabe der Versions-Kommentare zum Export: " & tmpEx.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Exportiert den aktuellen Katalog
    ''' </summary>
    Private Sub ExportAuswahl()
        NLogger.Log.Trace("")
        Me.Cursor = Cursors.WaitCursor
        Me.ParentForm.Cursor = Cursors.WaitCursor
        Try
            ' An id of 0 means no version is chosen. For any other id, catalogues are reloaded,
            ' the version and its catalogue are rebuilt from the id, and the catalogue gets a
            ' one-element version list, so only that version is written.
            Dim tmpKatVersionId As Integer = Me.KatalogListe1.KatalogVersionIdGewaehlt
            If tmpKatVersionId <> 0 Then
                Katalog.KatalogeLaden()
                Dim tmpKatVersion As New KatalogVersion(tmpKatVersionId)
                Dim tmpKatalog As New Katalog(tmpKatVersion.KatalogId)
                tmpKatalog.KatalogVersionen = New List(Of KatalogVersion) From {tmpKatVersion}
                Dim katalogDatei As New ImExportDateiDefinition(tmpKatalog)
                Dim tmpReturn As ReturnValue = ImExport.KatalogeExportieren(New List(Of ImExportDateiDefinition) From {katalogDatei})
                If tmpReturn = False Then
                    AuswahlDialog.SingleUse("Fehler beim Export des Katalogs: " & tmpReturn.Message, MsgBoxStyle.Exclamation, "Export")
                Else
                    ' On success the returned message is shown, trimmed, as the export target.
                    AuswahlDialog.SingleUse("Export abgeschlossen. Katalog exportiert nach: " & vbCrLf & tmpReturn.Message.Trim & vbCrLf & " ", MsgBoxStyle.Information, "Export")
                End If
            Else
                AuswahlDialog.SingleUse("Es ist aktuell keine Katalogversion gewählt.", MsgBoxStyle.Information, "Auswahl nötig")
            End If
        Catch tmpEx As Exception
            NLogger.Log.Error(tmpEx)
            AuswahlDialog.SingleUse("Fehler beim Exportieren des Katalogs:  " & tmpEx.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
        ' The cursors are reset after the Try block, so they are also restored after a caught
        ' exception.
        Me.Cursor = Cursors.Default
        Me.ParentForm.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Exportiert alle aktuellen oder aktiven Kataloge. Ausgenommen sind Kataloge ohne KatVersion
    ''' </summary>
    Private Sub ExportAlle()
        NLogger.Log.Trace("")
        Me.ParentForm.Cursor = Cursors.WaitCursor
        Me.Cursor = Cursors.WaitCursor
        Try
            Katalog.KatalogeLaden()

            Dim katalogDatei As ImExportDateiDefinition
            Dim katalogDateien As List(Of ImExportDateiDefinition)
            ' If the pre-export check fails, the user may abort. "Ja" jumps to Ende, which still
            ' resets both cursors, and any other answer continues.
            If ImExport.KatalogeZumExportPruefen.Success = False Then
                Dim Antwort = AuswahlDialog.SingleUse("Es sind mögliche Probleme beim Export erkannt worden. Bitte führen Sie vor dem Export die Funktion 'Export-Daten prüfen' aus, um Fehler zu finden und sie ggf. zu beseitigen." & vbCrLf &
                                                      "Wollen Sie den Export abbrechen?", New List(Of String) From {"Ja", "Nein"}, "Ja", "Ja", "Export abbrechen?")

                If Antwort = "Ja" Then GoTo Ende
            End If

            katalogDateien = New List(Of ImExportDateiDefinition)
            ' Only catalogues with status Aktuell and a current version are exported, one file
            ' definition each. For example, three catalogues, two of them Aktuell and one of those
            ' without a current version, give one file. With none, no export runs and no message
            ' appears.
            For Each tmpKatalog As Katalog In Katalog.Kataloge
                If tmpKatalog.AktivStatus = AktivStatus.Aktuell Then
                    Dim aktuelleVersion As KatalogVersion = tmpKatalog.KatalogVersionAktuell
                    If aktuelleVersion IsNot Nothing Then
                        ' A separate catalogue object is built for the export, so the loaded
                        ' catalogue keeps all its versions. That object gets a new
                        ' one-element list.
                        Dim exportKatalog As New Katalog(aktuelleVersion.KatalogId)
                        exportKatalog.KatalogVersionen = New List(Of KatalogVersion) From {aktuelleVersion}
                        katalogDatei = New ImExportDateiDefinition(exportKatalog)
                        katalogDateien.Add(katalogDatei)
                    End If
                End If
            Next
            If katalogDateien.Count > 0 Then
                Dim tmpReturn As ReturnValue = ImExport.KatalogeExportieren(katalogDateien)
                If tmpReturn = False Then
                    AuswahlDialog.SingleUse("Fehler beim Export der Kataloge: " & tmpReturn.Message, MsgBoxStyle.Exclamation, "Export")
                Else
                    AuswahlDialog.SingleUse("Export abgeschlossen. Kataloge exportiert nach:" & vbCrLf & tmpReturn.Message, MsgBoxStyle.Information, "Export")
                End If
            End If
        Catch tmpEx As Exception
            NLogger.Log.Error(tmpEx)
            AuswahlDialog.SingleUse("Fehler beim Exportieren der Kataloge: " & tmpEx.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
Ende:
        Me.ParentForm.Cursor = Cursors.Default
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#End Region

#Region "Steuerungsmenu"

    ''' <summary>
    ''' Handles VisibleChanged but stores the collapsed state. It writes only after initialisation,
    ''' so setup does not overwrite the value that Initialisieren read.
    ''' </summary>
    Private Sub VisibleFilterChanged()
        If IstInitialisiert Then ConfigurationManager.FilterAnzeigen = PnlFilter.Collapsed
    End Sub

    ''' <summary>
    ''' Places the non-modal dialog just below the button, left-aligned with it, and shifts it left
    ''' so its right edge stays inside the working area of that screen. With the button at x 1800, a
    ''' dialog 300 wide and an area ending at 1920, 2100 exceeds 1920, so x becomes 1620.
    ''' </summary>
    Private Sub FilterOeffnen()
        With FilterDialog
            .StartPosition = FormStartPosition.Manual
            .Location = Steuerungsmenu.BtnFilter.PointToScreen(Point.Empty)
            Dim x As Integer = .Location.X
            Dim y As Integer = .Location.Y + Steuerungsmenu.BtnFilter.Height
            Dim sb As Rectangle = Screen.FromPoint(.Location).WorkingArea
            If x + .Width > sb.X + sb.Width Then
                x = sb.X + sb.Width - .Width
            End If
            .Location = New Point(x, y)

            ' The dialog is given the current filter and panel state each time it opens, and its
            ' FilterGeaendert handler reads these flags.
            .IstGefiltert = Filter.IstGefiltert
            .IstEingeblendet = Not PnlFilter.Collapsed
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Returns to the list view, which hides master data and contents.
    ''' </summary>
    Private Sub SchliessenDeckblattInhalteUndZeilen()
        AktiverUnterbereich = KatalogListe1.Name
    End Sub

    ''' <summary>
    ''' Same call as InhalteAnsehen; opening the chosen version's rows is left to the list control.
    ''' </summary>
    Private Sub BereichAnzeigen()
        KatalogListe1.KatalogVersion_Gewaehlt_ZeilenBearbeiten()
    End Sub

    ''' <summary>
    ''' Same placement rule as FilterOeffnen, below the zoom button.
    ''' </summary>
    Private Sub ZeileZoomOeffnen()
        With ZoomDialog
            .StartPosition = FormStartPosition.Manual
            .Location = Steuerungsmenu.BtnZoom.PointToScreen(Point.Empty)
            Dim x As Integer = .Location.X
            Dim y As Integer = .Location.Y + Steuerungsmenu.BtnZoom.Height
            Dim sb As Rectangle = Screen.FromPoint(.Location).WorkingArea
            If x + .Width > sb.X + sb.Width Then
                x = sb.X + sb.Width - .Width
            End If
            .Location = New Point(x, y)
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Same placement rule as FilterOeffnen, below the column-view button.
    ''' </summary>
    Private Sub SpaltenAnzeigeOeffnen()
        With AnsichtDialog
            .StartPosition = FormStartPosition.Manual
            .Location = Steuerungsmenu.BtnAnsicht.PointToScreen(Point.Empty)
            Dim x As Integer = .Location.X
            Dim y As Integer = .Location.Y + Steuerungsmenu.BtnAnsicht.Height
            Dim sb As Rectangle = Screen.FromPoint(.Location).WorkingArea
            If x + .Width > sb.X + sb.Width Then
                x = sb.X + sb.Width - .Width
            End If
            .Location = New Point(x, y)
            .Show()
        End With
    End Sub

#End Region

#Region "Menü"

    ''' <summary>
    ''' Reloads the list with DatenLaden(True) and always returns to the list view.
    ''' </summary>
    Private Sub Liste_Aktualisieren()
        KatalogListe1.DatenLaden(True)

        AktiverUnterbereich = KatalogListe1.Name
    End Sub

    ''' <summary>
    ''' The list is reloaded after the import whether it succeeded, failed or was cancelled.
    ''' </summary>
    Private Sub ImportDateiAnzeigen()
        ImportierenAusDatei()
        KatalogListe1.DatenLaden(True)

        AktiverUnterbereich = KatalogListe1.Name
    End Sub

    Private Sub ExportPruefenAnzeigen()
        ExportPruefen()
    End Sub

    Private Sub ExportKommentareAnzeigen()
        ExportKommentareAusgeben()
    End Sub

    Private Sub ExportAlleAktiven()
        ExportAlle()
    End Sub

    Private Sub ExportAktuellerKatalog()
        ExportAuswahl()
    End Sub

    ''' <summary>
    ''' The catalogue and version commands all delegate to the list control, which acts on its own
    ''' selection.
    ''' </summary>
    Private Sub NeuenKatalogAnlegen()
        KatalogListe1.Katalog_StammdatenAnzeigen_Neu()
    End Sub

    Private Sub KatalogBasisdatenAnzeigen()
        KatalogListe1.Katalog_StammdatenAnzeigen_Gewaehlt()
    End Sub

    Private Sub NeueKatalogversionAnlegen()
        KatalogListe1.KatalogVersion_StammdatenAnzeigen_Neu()
    End Sub

    Private Sub KatalogVersionBasisdatenAnzeigen()
        KatalogListe1.KatalogVersion_StammdatenAnzeigen_Gewaehlt()
    End Sub

    Private Sub KatalogVersionKopieren()
        KatalogListe1.KatalogVersion_Gewaehlt_Kopieren()
    End Sub

    Private Sub InhalteAnsehen()
        KatalogListe1.KatalogVersion_Gewaehlt_ZeilenBearbeiten()
    End Sub

    ''' <summary>
    ''' Opens the print dialog that Drucken fills.
    ''' </summary>
    Private Sub DruckeninklDlg()
        Drucken()
    End Sub

#End Region

End Class
