' A dashboard control that gathers the hazard rows (GefaehrdungsZeile) of the companies picked in
' chklstUnternehmen and shows them in dockable windows: one list of dates, three lists of measures
' chosen by assessment filters, and a list of bookmarks. Initialisieren builds ten reusable
' element slots per window and wires every handler once. DashboardDatenLaden decides whether a
' reload is needed, covers the dashboard with a splash overlay and starts BgwDatenLaden. DoWork
' then fills the shared lists in BGW_DatenLaden, and the completion step renders the first or
' current page in BGW_DatenAnzeigen. Paging only re-slices those cached lists, and a click on any
' slot is passed on as GefaehrdungsZeileSollAngezeigtwerden. The dock layout is kept as XML in
' ConfigurationManager.DashboardAnordnung and saved when the main window closes.
Option Strict Off
Imports System.Web.Script.Serialization
Imports Ical.Net.CalendarComponents
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports GefBU_ALLEVAN.Basiselement
Imports Telerik.WinControls.Primitives
Imports C1.Win.C1Command
Imports C1.Win.C1List
Imports C1.Win.C1SplitContainer
Imports C1.Win.C1SuperTooltip
Imports Telerik.WinControls.KeyboardNavigation
Imports Telerik.WinControls.Styles.Fluent
Imports System.IO
Imports GefBU_ALLEVAN.GefaehrdungsZeile
Imports GefBU_ALLEVAN.GefaehrdungsZeile_Enums
Imports GefBU_ALLEVAN.GefaehrdungsZeileLesezeichen
Imports GefBU_ALLEVAN.GefaehrdungsZeileLesezeichen_Enums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class BereichDashboardDashboard
    Inherits GefBU_ALLEVAN.Basiselement

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer-created components are released only on an explicit Dispose, when disposing is
        ' True, and before the base class tears down the control.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With no As clause, the constant takes the type of its literal, Integer. Const values are
    ''' compiled into each use, so changing one needs a rebuild of this assembly.
    ''' </summary>
    Friend Const TerminFilterAnzahlNaechsteTage = 30

    ''' <summary>
    ''' Filled by KrumenHolen with the breadcrumb list of a unit, reversed, with the unit's own
    ''' Bezeichnung1 appended last.
    ''' </summary>
    Private Krumen As List(Of String)
    ''' <summary>
    ''' Per-row scratch values for the display methods. Each loop pass overwrites Datum,
    ''' Unternehmen, LinkText and Hinweise before handing them to TexteSetzen, so after rendering
    ''' they only hold the values of the last slot filled.
    ''' </summary>
    Private Datum As Date
    Private Unternehmen As String
    Private OeEbene1 As String
    Private OeEbene2 As String
    Private OeEbene3 As String
    Private OeEbene4 As String
    Private LinkText As String
    Private Hinweise As String
    ''' <summary>
    ''' Painted over the snapshot in OverlayGrafikErzeugen, but only when UseFadedBackground is
    ''' True.
    ''' </summary>
    Private ReadOnly BackgroundFadeColor As Color
    Private _UseFadedBackground As Boolean

    Friend WithEvents DotsSpinnerWaitingBarIndicatorElement1 As DotsSpinnerWaitingBarIndicatorElement
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PnlInfo As AllevanPanel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ChkRisikoLeer As AllevanCheckBox

    ''' <summary>
    ''' Raised with the row and its organisational unit whenever any dashboard slot's link or
    ''' LnkLetzteBearbeitung is clicked.
    ''' </summary>
    Public Event GefaehrdungsZeileSollAngezeigtwerden As GefaehrdungsZeileSollAngezeigtwerdenEventHandler

    Public Property DatenGeaendert As Boolean = False
    ''' <summary>
    ''' Timestamp of the last load that passed the change check. It starts at DateTime.MinValue, so
    ''' no GeaendertAm value can be older, and the first non-forced call always loads.
    ''' </summary>
    Public Property LetzteAktualisierung As DateTime

    ''' <summary>
    ''' Guards the one-time setup in Initialisieren. It is set only at the end of that block, after
    ''' slots, layout and handlers are all in place.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False


    ''' <summary>
    ''' Top-level units shown in chklstUnternehmen, sorted by Bezeichnung1 in
    ''' UnternehmenslisteLaden.
    ''' </summary>
    Private UnternehmensListe As New List(Of Organisationseinheit)

    ''' <summary>
    ''' BGW_DatenLaden first fills this with every row of the selected companies, then replaces it
    ''' with the subset allowed by the risk checkboxes. All later lists are derived from the
    ''' filtered version.
    ''' </summary>
    Private AlleGefaehrdungszeilen As New List(Of GefaehrdungsZeile)
    Private AlleBeurteilungen As New List(Of GefaehrdungsBeurteilung)
    Private AlleOrganisationseinheiten As New List(Of Organisationseinheit)
    Private AlleLesezeichen As New List(Of GefaehrdungsZeileLesezeichen)
    ''' <summary>
    ''' Taken from AlleGefaehrdungszeilen before the risk filter runs, so a bookmark can still find
    ''' its row's text even when that row's risk level is unchecked.
    ''' </summary>
    Private AlleLesezeichenZeilen As New List(Of GefaehrdungsZeile)

    Private GefaehrdungszeilenMitRealisierungsTermin As New List(Of GefaehrdungsZeile)
    Private GefaehrdungszeilenMitWirksamkeitsTermin As New List(Of GefaehrdungsZeile)
    ''' <summary>
    ''' Item1 is the date, Item2 the row and Item3 the kind: 1 for a measure date (MassnahmeWann)
    ''' and 2 for an effectiveness date (WirksamkeitWann). A row with both dates therefore appears
    ''' twice.
    ''' </summary>
    Private GefaehrdungszeilenTerminliste As New List(Of Tuple(Of Date, GefaehrdungsZeile, Integer))
    Private GefaehrdungszeilenMassnahmePlanung As New List(Of GefaehrdungsZeile)
    Private GefaehrdungszeilenMassnahmeDurchfuehrung As New List(Of GefaehrdungsZeile)
    Private GefaehrdungszeilenMassnahmeUeberpruefung As New List(Of GefaehrdungsZeile)
    ''' <summary>
    ''' Bookmarks whose OrgId belongs to a unit of one of the selected companies.
    ''' </summary>
    Private LesezeichenGewaehlterUnternehmen As New List(Of GefaehrdungsZeileLesezeichen)


    Dim lstchkUnternehmen As New List(Of AllevanCheckBox)

    ''' <summary>
    ''' Each list holds exactly ten slots once Initialisieren has run, one per entry of a page. The
    ''' display methods index 0 to 9 directly, so they must not run before the slots exist.
    ''' </summary>
    Dim dbeTermine As New List(Of ALLEVANDashboardElement)
    Dim dbeMassnahmePlanung As New List(Of ALLEVANDashboardElement)
    Dim dbeMassnahmeDurchfuehrung As New List(Of ALLEVANDashboardElement)
    Dim dbeMassnahmeUeberpruefung As New List(Of ALLEVANDashboardElement)
    Dim dbeLesezeichen As New List(Of ALLEVANDashboardElement)

    ''' <summary>
    ''' True only for the duration of fenster.Close() in DocumentWindowAnzeigen. It lets the
    ''' DockWindowClosing handler allow a ToolWindow to close that it would otherwise keep open.
    ''' </summary>
    Public FensterSchließtWegenCheckbox As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' CurrentProvider is a static Telerik setting, so the German docking texts apply to every
        ' RadDock in the process, not just this one.
        Telerik.WinControls.UI.Localization.RadDockLocalizationProvider.CurrentProvider = New RadDockLocalization.Deutsch
        CtlExtender.SetOriginalAutoScrollMinSize(Me, AutoScrollMinSize)
    End Sub

    ''' <summary>
    ''' Can be called repeatedly. The company list and AnzeigeUmschalten are refreshed on every
    ''' call, while Init, slot creation, layout loading and handler wiring run only until
    ''' IstInitialisiert is set.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then
                Init()
            End If
            UnternehmenslisteLaden()
            AnzeigeUmschalten()

            If Not IstInitialisiert Then
                ' With TerminFilterAnzahlNaechsteTage at 30 the window title reads "Termine der
                ' nächsten 30 Tage".
                dwTermine.Text = "Termine der nächsten " & TerminFilterAnzahlNaechsteTage.ToString & " Tage"
                LnkLetzteBearbeitung.LinkColor = Farbschema.DGUVBlau

                ' Each window gets ten hidden slots docked to the top. With Dock Top, WinForms
                ' places the control added last at the top, so slot 9 sits highest and slot 0
                ' lowest. This is why the display methods reverse each page before filling slots.
                ' Every slot's click is forwarded unchanged as
                ' GefaehrdungsZeileSollAngezeigtwerden.
                For i As Integer = 0 To 9

                    dbeTermine.Add(New ALLEVANDashboardElement)
                    dbeTermine(i).Dock = DockStyle.Top
                    dbeTermine(i).Visible = False
                    AddHandler dbeTermine(i).LinkLabelGeklickt, Sub(Gefaehrdungszeile, Orgeinheit) RaiseEvent GefaehrdungsZeileSollAngezeigtwerden(Gefaehrdungszeile, Orgeinheit)
                    dwTermine.Controls.Add(dbeTermine(i))

                    dbeMassnahmePlanung.Add(New ALLEVANDashboardElement)
                    dbeMassnahmePlanung(i).Dock = DockStyle.Top
                    dbeMassnahmePlanung(i).Visible = False
                    AddHandler dbeMassnahmePlanung(i).LinkLabelGeklickt, Sub(Gefaehrdungszeile, Orgeinheit) RaiseEvent GefaehrdungsZeileSollAngezeigtwerden(Gefaehrdungszeile, Orgeinheit)
                    dwMassnahmePlanung.Controls.Add(dbeMassnahmePlanung(i))

                    dbeMassnahmeDurchfuehrung.Add(New ALLEVANDashboardElement)
                    dbeMassnahmeDurchfuehrung(i).Dock = DockStyle.Top
                    dbeMassnahmeDurchfuehrung(i).Visible = False
                    AddHandler dbeMassnahmeDurchfuehrung(i).LinkLabelGeklickt, Sub(Gefaehrdungszeile, Orgeinheit) RaiseEvent GefaehrdungsZeileSollAngezeigtwerden(Gefaehrdungszeile, Orgeinheit)
                    dwMassnahmeDurchfuehrung.Controls.Add(dbeMassnahmeDurchfuehrung(i))

                    dbeMassnahmeUeberpruefung.Add(New ALLEVANDashboardElement)
                    dbeMassnahmeUeberpruefung(i).Dock = DockStyle.Top
                    dbeMassnahmeUeberpruefung(i).Visible = False
                    AddHandler dbeMassnahmeUeberpruefung(i).LinkLabelGeklickt, Sub(Gefaehrdungszeile, Orgeinheit) RaiseEvent GefaehrdungsZeileSollAngezeigtwerden(Gefaehrdungszeile, Orgeinheit)
                    dwMassnahmeUeberpruefung.Controls.Add(dbeMassnahmeUeberpruefung(i))

                    dbeLesezeichen.Add(New ALLEVANDashboardElement)
                    dbeLesezeichen(i).Dock = DockStyle.Top
                    dbeLesezeichen(i).Visible = False
                    AddHandler dbeLesezeichen(i).LinkLabelGeklickt, Sub(Gefaehrdungszeile, Orgeinheit) RaiseEvent GefaehrdungsZeileSollAngezeigtwerden(Gefaehrdungszeile, Orgeinheit)
                    PnlLesezeichen.Controls.Add(dbeLesezeichen(i))
                Next

                ' Limits twEinstellungen to floating, tabbed-document or docked states.
                twEinstellungen.AllowedDockState = AllowedDockState.Floating Or AllowedDockState.TabbedDocument Or AllowedDockState.Docked

                ' The saved layout is loaded before the checkboxes are synced. This lets
                ' CheckboxenAnzeigeDocumentWindowsUmschalten read the restored dock states.
                BenutzerdefinierteAnordnungLaden()

                ' These steps run before AddHandlers, so setting the checkboxes here does not yet
                ' fire their CheckedChanged handlers. Without that order, the handlers would write
                ' the config and re-dock windows while the layout is still being restored.
                CheckboxenAnzeigeDocumentWindowsUmschalten()
                BenutzerLesezeichenTypenLaden()
                AddHandlers()
                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handlers are attached in code rather than with Handles so they start working only after the
    ''' initial state is set. Because Initialisieren calls this method only once, no handler is
    ''' attached twice.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler BgwDatenLaden.DoWork, AddressOf BgwDatenLaden_DoWork
        AddHandler BgwDatenLaden.RunWorkerCompleted, AddressOf BgwDatenLaden_RunWorkerDompleted

        AddHandler BtnAnordnungLaden.Click, AddressOf BtnAnordnungLaden_Click
        AddHandler BtnAnordnungSpeichern.Click, AddressOf BtnAnordnungSpeichern_Click
        AddHandler BtnAnordnungZuruecksetzen.Click, AddressOf BtnAnordnungZurücksetzen_Click

        AddHandler chkAlleUnternehmen.CheckedChanged, AddressOf chkAlleUnternehmen_Changed
        AddHandler ChkAnzeigeUnternehmen.CheckedChanged, AddressOf ChkAnzeigeUnternehmen_CheckChanged
        AddHandler ChkAnzeigeTermine.CheckedChanged, AddressOf ChkAnzeigeTermine_CheckedChanged
        AddHandler ChkAnzeigeMassnahmePlanung.CheckedChanged, AddressOf ChkAnzeigeMassnahmePlanung_CheckedChanged
        AddHandler ChkAnzeigeMassnahmeDurchfuehrung.CheckedChanged, AddressOf ChkAnzeigeMassnahmeDurchfuehrung_CheckedChanged
        AddHandler ChkAnzeigeMassnahmeUeberprüfung.CheckedChanged, AddressOf ChkAnzeigeMassnahmeUeberprüfung_CheckedChanged
        AddHandler ChkAnzeigeLesezeichen.CheckedChanged, AddressOf ChkAnzeigeLesezeichen_CheckedChanged

        AddHandler LnkLetzteBearbeitung.LinkClicked, AddressOf LnkLetzteBearbeitung_LinkClicked

        ' Closing a window re-syncs the checkboxes. The closing handler cancels the close of any
        ' ToolWindow unless DocumentWindowAnzeigen has raised FensterSchließtWegenCheckbox.
        ' sender.activeWindow is resolved late-bound under Option Strict Off.
        AddHandler DockBasis.DockWindowClosed, AddressOf CheckboxenAnzeigeDocumentWindowsUmschalten
        AddHandler DockBasis.DockWindowClosing, Sub(sender, e)
                                                    If sender.activeWindow.GetType() Is GetType(ToolWindow) And Not FensterSchließtWegenCheckbox Then
                                                        e.Cancel = True
                                                    End If
                                                End Sub
        DockBasis.GetService(Of DragDropService)().DragDropMode = DragDropMode.Preview
        ' Every docking transaction that would float a window is cancelled. Windows can still be
        ' moved between docked and tabbed positions.
        AddHandler DockBasis.TransactionCommitting, Sub(sender, e) e.Cancel = TypeOf e.Transaction Is FloatTransaction
        AddHandler DockBasis.DockStateChanged, Sub(sender As Object, e As DockWindowEventArgs)
                                                   NLogger.Log.Trace("")
                                                   Try
                                                       ' After a window becomes docked or tabbed, its tab
                                                       ' strip is stretched to the window's full width.
                                                       If e.DockWindow.DockState = Docking.DockState.Docked Or e.DockWindow.DockState = Docking.DockState.TabbedDocument Then
                                                           e.DockWindow.DockTabStrip.Width = e.DockWindow.Width
                                                       End If
                                                   Catch ex As Exception
                                                       NLogger.Log.Error(ex)
                                                   End Try
                                               End Sub

        ' Both paging buttons re-render from the cached lists, using whatever AktuelleSeite the
        ' paginator reports when it raises the event. No database access takes place here.
        AddHandler AllevanDashboardPaginatorTermine.NächsteSeiteGeklickt, Sub() TermineAnzeigen(AllevanDashboardPaginatorTermine.AktuelleSeite)
        AddHandler AllevanDashboardPaginatorTermine.VorherigeSeiteGeklickt, Sub() TermineAnzeigen(AllevanDashboardPaginatorTermine.AktuelleSeite)

        AddHandler AllevanDashboardPaginatorMassnahmePlanung.NächsteSeiteGeklickt, Sub() MassnahmePlanungAnzeigen(AllevanDashboardPaginatorMassnahmePlanung.AktuelleSeite)
        AddHandler AllevanDashboardPaginatorMassnahmePlanung.VorherigeSeiteGeklickt, Sub() MassnahmePlanungAnzeigen(AllevanDashboardPaginatorMassnahmePlanung.AktuelleSeite)

        AddHandler AllevanDashboardPaginatorMassnahmeDurchfuehrung.NächsteSeiteGeklickt, Sub() MassnahmeDurchfuehrungAnzeigen(AllevanDashboardPaginatorMassnahmeDurchfuehrung.AktuelleSeite)
        AddHandler AllevanDashboardPaginatorMassnahmeDurchfuehrung.VorherigeSeiteGeklickt, Sub() MassnahmeDurchfuehrungAnzeigen(AllevanDashboardPaginatorMassnahmeDurchfuehrung.AktuelleSeite)

        AddHandler AllevanDashboardPaginatorMassnahmeUeberpruefung.NächsteSeiteGeklickt, Sub() MassnahmeUeberpruefungAnzeigen(AllevanDashboardPaginatorMassnahmeUeberpruefung.AktuelleSeite)
        AddHandler AllevanDashboardPaginatorMassnahmeUeberpruefung.VorherigeSeiteGeklickt, Sub() MassnahmeUeberpruefungAnzeigen(AllevanDashboardPaginatorMassnahmeUeberpruefung.AktuelleSeite)

        AddHandler AllevanDashboardPaginatorLesezeichen.NächsteSeiteGeklickt, Sub() LesezeichenAnzeigen(AllevanDashboardPaginatorLesezeichen.AktuelleSeite)
        AddHandler AllevanDashboardPaginatorLesezeichen.VorherigeSeiteGeklickt, Sub() LesezeichenAnzeigen(AllevanDashboardPaginatorLesezeichen.AktuelleSeite)

        AddHandler dwTermine.Scroll, Sub(sender, e)
                                         NLogger.Log.Trace("")
                                         Try
                                             ' Only horizontal scrolling of dwTermine is passed to
                                             ' the paginator.
                                             If e.ScrollOrientation = System.Windows.Forms.ScrollOrientation.HorizontalScroll Then
                                                 AllevanDashboardPaginatorTermine.ScrollIntoView(sender, e)
                                             End If
                                         Catch ex As Exception
                                             NLogger.Log.Error(ex)
                                         End Try
                                     End Sub

        ' Any company being created, edited, deleted or opened elsewhere rebuilds the checklist.
        ' This also resets the check marks to the current company.
        AddHandler Hauptfenster.BereichUnternehmen1.NeuesUnternehmenAngelegt, AddressOf UnternehmenslisteLaden
        AddHandler Hauptfenster.BereichUnternehmen1.UnternehmenBearbeitet, AddressOf UnternehmenslisteLaden
        AddHandler Hauptfenster.BereichUnternehmen1.UnternehmenGeloescht, AddressOf UnternehmenslisteLaden
        AddHandler Hauptfenster.BereichUnternehmen1.UnternehmenGeoeffnet, AddressOf UnternehmenslisteLaden
        AddHandler Hauptfenster.BereichExtras1.BereichEinstellungenAllgemein.LesezeichenEinstellungenWurdenGeändert, AddressOf BenutzerLesezeichenTypenLaden
        ' The dock layout is written to ConfigurationManager whenever the main window starts
        ' closing.
        AddHandler Hauptfenster.FormClosing, AddressOf BenutzerdefinierteAnordnungSpeichern
    End Sub

    ''' <summary>
    ''' The first three entries of BenutzerLesezeichenTypen are mapped to the three symbol and
    ''' checkbox pairs, and each symbol's Tag holds the type Id. If fewer entries exist, the index
    ''' error is logged and the remaining pairs keep their previous values.
    ''' </summary>
    Private Sub BenutzerLesezeichenTypenLaden()
        NLogger.Log.Trace("")
        Try
            AllevanLesezeichenSymbol1.Tag = BenutzerLesezeichenTypen(0).Id
            AllevanLesezeichenSymbol1.Farbe = BenutzerLesezeichenTypen(0).Farbe
            ChkLesezeichen1.Text = BenutzerLesezeichenTypen(0).Bezeichnung

            AllevanLesezeichenSymbol2.Tag = BenutzerLesezeichenTypen(1).Id
            AllevanLesezeichenSymbol2.Farbe = BenutzerLesezeichenTypen(1).Farbe
            ChkLesezeichen2.Text = BenutzerLesezeichenTypen(1).Bezeichnung

            AllevanLesezeichenSymbol3.Tag = BenutzerLesezeichenTypen(2).Id
            AllevanLesezeichenSymbol3.Farbe = BenutzerLesezeichenTypen(2).Farbe
            chkLesezeichen3.Text = BenutzerLesezeichenTypen(2).Bezeichnung
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Without LadenErzwingen, the load is skipped only when both the newest row change and the
    ''' newest bookmark change are older than LetzteAktualisierung. For example, with a stamp of
    ''' 10:00, a newest row change at 09:30 and a bookmark change at 10:05, the bookmark query sees
    ''' 10:05 and the load goes ahead.
    ''' </summary>
    Public Sub DashboardDatenLaden(LadenErzwingen As Boolean)
        NLogger.Log.Trace("")
        Try
            If Not LadenErzwingen Then
                Dim datguDatenänderung As Date
                Using cmd As New SqlClient.SqlCommand("SELECT top 1 GeaendertAm FROM GefaehrdungsZeile ORDER BY GeaendertAm DESC", DatabaseConnectionManager.CurrentConnection)
                    datguDatenänderung = CDate(cmd.ExecuteScalar)
                End Using
                If datguDatenänderung < LetzteAktualisierung Then
                    Using cmd As New SqlClient.SqlCommand("SELECT top 1 GeaendertAm FROM GefaehrdungsZeileLesezeichen ORDER BY GeaendertAm DESC", DatabaseConnectionManager.CurrentConnection)
                        datguDatenänderung = CDate(cmd.ExecuteScalar)
                    End Using
                    If datguDatenänderung < LetzteAktualisierung Then
                        Exit Sub
                    End If
                End If
            End If

            ' The stamp is taken before the worker starts. Changes saved while the load is running
            ' are then newer than the stamp and trigger the next non-forced load.
            LetzteAktualisierung = Now

            ' If a load is already running, the request is dropped, although the stamp above has
            ' already moved. The overlay snapshot is taken first so the splash shows the current
            ' dashboard behind the waiting bar. BGW_DatenAnzeigen hides it again.
            If Not BgwDatenLaden.IsBusy Then
                OverlayGrafikErzeugen()
                RadWaitingBar1.StartWaiting()
                PnlSplash.BringToFront()
                PnlSplash.Visible = True

                BgwDatenLaden.RunWorkerAsync()
            End If


        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Daten für das Dashboard: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

#Region "Gefährdungszeilen und Beurteilungen für die Berechnungen etc."


#End Region
    ''' <summary>
    ''' Runs inside BgwDatenLaden's DoWork and fills the shared lists that BGW_DatenAnzeigen and the
    ''' paging handlers read later. With chkAlleUnternehmen checked, every listed company counts as
    ''' selected, otherwise only the checked ones. Rows are loaded once per selected company.
    ''' </summary>
    Private Sub BGW_DatenLaden()
        NLogger.Log.Trace("")
        Try
            Dim ausgewaehlteUnternehmen = New List(Of Integer)
            If chkAlleUnternehmen.Checked Then
                For Each Item In chklstUnternehmen.Items
                    ausgewaehlteUnternehmen.Add(DirectCast(Item, Organisationseinheit).Id)
                Next
            Else
                For Each Item In chklstUnternehmen.CheckedItems
                    ausgewaehlteUnternehmen.Add(DirectCast(Item, Organisationseinheit).Id)
                Next
            End If
            AlleGefaehrdungszeilen.Clear()
            For Each AusgewaehlteID In ausgewaehlteUnternehmen
                AlleGefaehrdungszeilen.AddRange(GefaehrdungsZeile.ListeLadenAusDB(AusgewaehlteID, True))
            Next

            ' Assessments, units and bookmarks are loaded across all companies. Only the joins and
            ' Contains tests further down narrow them to the selection.
            If chkAlleUnternehmen.Checked Then
                AlleBeurteilungen = GefaehrdungsBeurteilung.ListeLadenAusDB()
                AlleOrganisationseinheiten = Organisationseinheit.ListeLadenAusDB(0, 0, False, False)
                AlleLesezeichen = GefaehrdungsZeileLesezeichen.ListeLadenAusDB(Nothing)
                Dim lesezeichenZeilenIds = AlleLesezeichen.Select(Function(g) g.GefaehrdungsZeileId).ToList()
                AlleLesezeichenZeilen = AlleGefaehrdungszeilen.Where(Function(Zeile) lesezeichenZeilenIds.Contains(Zeile.Id)).ToList

            Else
                AlleBeurteilungen = GefaehrdungsBeurteilung.ListeLadenAusDB
                AlleOrganisationseinheiten = Organisationseinheit.ListeLadenAusDB(0, 0, False, False)
                AlleLesezeichen = GefaehrdungsZeileLesezeichen.ListeLadenAusDB(Nothing)
                Dim lesezeichenZeilenIds = AlleLesezeichen.Select(Function(g) g.GefaehrdungsZeileId).ToList()
                AlleLesezeichenZeilen = AlleGefaehrdungszeilen.Where(Function(Zeile) lesezeichenZeilenIds.Contains(Zeile.Id)).ToList
            End If

            Dim gewaehlteOrganisationseinheiten As New List(Of Integer)
            ' A unit belongs to the selection if its OrgIdUnternehmen is a selected company or if
            ' it is itself a selected company. A DBNull OrgIdUnternehmen is mapped to -1 so the
            ' Contains test can run on it.
            For Each orgeinheit In AlleOrganisationseinheiten

                If ausgewaehlteUnternehmen.Contains(CInt(IstDBNull(orgeinheit.OrgIdUnternehmen, -1))) Or
                   ausgewaehlteUnternehmen.Contains(orgeinheit.Id) Then
                    gewaehlteOrganisationseinheiten.Add(orgeinheit.Id)
                End If
            Next

            'Alle Zeilen mit der zu betrachtenden Einschränkung
            AlleGefaehrdungszeilen = (From Zeile In AlleGefaehrdungszeilen Where
                                         (UCase(Zeile.RisikoRisiko.Bezeichnung) = "NOCH NICHT BEWERTET" And ChkRisikoLeer.Checked) Or
                                         (UCase(Zeile.RisikoRisiko.Bezeichnung) = "HOCH" And ChkRisikoHoch.Checked) Or
                                         (UCase(Zeile.RisikoRisiko.Bezeichnung) = "MITTEL" And ChkRisikoMittel.Checked) Or
                                         (UCase(Zeile.RisikoRisiko.Bezeichnung) = "GERING" And ChkRisikoGering.Checked) Select Zeile).ToList

            ' Rows arriving here have passed the risk filter above, which upper-cases the risk
            ' label and keeps it only if it equals one of four labels whose checkbox is ticked.
            ' The Join keeps a row only when its assessment is present in AlleBeurteilungen, and
            ' that assessment's filter method decides membership.
            GefaehrdungszeilenMitRealisierungsTermin = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileTerminLoeschbestimmung(Zeile)
                                                        Select Zeile).ToList
            GefaehrdungszeilenMitWirksamkeitsTermin = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileWirksamkeitsterminLoeschbestimmung(Zeile)
                                                       Select Zeile).ToList
            GefaehrdungszeilenTerminliste.Clear()
            For Each Zeile In GefaehrdungszeilenMitRealisierungsTermin
                ' Item3 is 1 here for the measure date. The loop below adds the effectiveness
                ' dates with Item3 set to 2.
                GefaehrdungszeilenTerminliste.Add(New Tuple(Of Date, GefaehrdungsZeile, Integer)(Zeile.MassnahmeWann.Value, Zeile, 1))
            Next
            For Each Zeile In GefaehrdungszeilenMitWirksamkeitsTermin
                GefaehrdungszeilenTerminliste.Add(New Tuple(Of Date, GefaehrdungsZeile, Integer)(Zeile.WirksamkeitWann.Value, Zeile, 2))
            Next
            ' OrderBy is a stable sort, so entries with the same date keep insertion order, and
            ' all measure dates come before effectiveness dates of that day.
            GefaehrdungszeilenTerminliste = GefaehrdungszeilenTerminliste.OrderBy(Function(gz) gz.Item1).ToList

            ' Each of the three measure lists uses its own filter on the row's assessment. Nothing
            ' prevents a row from appearing in more than one of them.
            GefaehrdungszeilenMassnahmePlanung = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileMassnahmePlanLoeschbestimmung(Zeile)
                                                  Select Zeile).ToList
            GefaehrdungszeilenMassnahmeDurchfuehrung = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileMassnahmeDurchfuehrungLoeschbestimmung(Zeile)
                                                        Select Zeile).ToList
            GefaehrdungszeilenMassnahmeUeberpruefung = (From Zeile In AlleGefaehrdungszeilen Join bu In AlleBeurteilungen On Zeile.GefaehrdungsbeurteilungId Equals bu.Id Where bu.FilterZeileMassnahmeUeberpruefungLoeschbestimmung(Zeile)
                                                        Select Zeile).ToList


            ' Bookmarks are matched to the selection through the unit list built above, not
            ' through the rows.
            LesezeichenGewaehlterUnternehmen = (From Lesezeichen In AlleLesezeichen Where gewaehlteOrganisationseinheiten.Contains(Lesezeichen.OrgId)
                                                Select Lesezeichen).ToList

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Daten für das Dashboard: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    '###########################################################################################################
    '#
    '#    Allgemeine Deklarationen
    '#
    '###########################################################################################################
    Private Const AnzahlMaximalerObjekteJeSeite As Integer = 10



    'Brotkrümel


    '###########################################################################################################
    '#
    '#    Backgroundworker-Routinen
    '#
    '###########################################################################################################

    Private Sub BGW_DatenAnzeigen()
        ' Runs in RunWorkerCompleted, which BackgroundWorker raises on the thread that started it,
        ' so the controls are touched from the UI thread. Page counts are rounded up, for example
        ' 23 dates / 10 gives 3 pages, and an empty list gives 0. The paginator's current page is
        ' kept from before. If the new data has fewer pages, Skip returns nothing and every slot
        ' stays hidden.
        NLogger.Log.Trace("")
        Try
            'Termine
            AllevanDashboardPaginatorTermine.AnzahlSeiten = Math.Ceiling(GefaehrdungszeilenTerminliste.Count / AnzahlMaximalerObjekteJeSeite)
            TermineAnzeigen(AllevanDashboardPaginatorTermine.AktuelleSeite)
            Label1.Text = CStr(GefaehrdungszeilenTerminliste.Count) & " Termine"

            'Massnahme Planung
            AllevanDashboardPaginatorMassnahmePlanung.AnzahlSeiten = Math.Ceiling(GefaehrdungszeilenMassnahmePlanung.Count / AnzahlMaximalerObjekteJeSeite)
            MassnahmePlanungAnzeigen(AllevanDashboardPaginatorMassnahmePlanung.AktuelleSeite)
            Label2.Text = CStr(GefaehrdungszeilenMassnahmePlanung.Count) & " Maßnahmen zu planen"

            'Massnahme Durchführung
            MassnahmeDurchfuehrungAnzeigen(AllevanDashboardPaginatorMassnahmeDurchfuehrung.AktuelleSeite)
            ' The same Ceiling rule as above applies: 10 measures make 1 page and 11 make 2.
            AllevanDashboardPaginatorMassnahmeDurchfuehrung.AnzahlSeiten = Math.Ceiling(GefaehrdungszeilenMassnahmeDurchfuehrung.Count / AnzahlMaximalerObjekteJeSeite)
            Label3.Text = CStr(GefaehrdungszeilenMassnahmeDurchfuehrung.Count) & " Maßnahmen durchzuführen"

            'Massnahme Überprüfung
            MassnahmeUeberpruefungAnzeigen(AllevanDashboardPaginatorMassnahmeUeberpruefung.AktuelleSeite)
            AllevanDashboardPaginatorMassnahmeUeberpruefung.AnzahlSeiten = Math.Ceiling(GefaehrdungszeilenMassnahmeUeberpruefung.Count / AnzahlMaximalerObjekteJeSeite)
            Label4.Text = CStr(GefaehrdungszeilenMassnahmeUeberpruefung.Count) & " Maßnahmen zu prüfen"

            'Lesezeichen
            LesezeichenAnzeigen(AllevanDashboardPaginatorLesezeichen.AktuelleSeite)
            AllevanDashboardPaginatorLesezeichen.AnzahlSeiten = Math.Ceiling(LesezeichenGewaehlterUnternehmen.Count / AnzahlMaximalerObjekteJeSeite)
            Label5.Text = CStr(LesezeichenGewaehlterUnternehmen.Count) & " Lesezeichen"
        Catch ex As Exception
            ' This catch shows a dialog without logging. The Finally below always removes the
            ' waiting bar and splash, so the overlay cannot stay up after a display error.
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Daten auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            RadWaitingBar1.StopWaiting()
            PnlSplash.Visible = False
            PnlSplash.SendToBack()
        End Try
    End Sub

    ''' <summary>
    ''' Clearing Items drops every previous check mark. Template units (IstMuster) are left out, and
    ''' only the unit matching Globales.AktuellesUnternehmen starts checked, or none at all when no
    ''' company is current.
    ''' </summary>
    Public Sub UnternehmenslisteLaden()
        NLogger.Log.Trace("")
        Try
            chklstUnternehmen.Items.Clear()

            UnternehmensListe = Organisationseinheit.ListeLadenAusDB(0, 1, False, False).OrderBy(Function(oe) oe.Bezeichnung1).ToList
            For Each OE As Organisationseinheit In UnternehmensListe
                If OE.IstMuster = False Then
                    If Globales.AktuellesUnternehmen IsNot Nothing Then
                        chklstUnternehmen.Items.Add(OE, OE.Id = Globales.AktuellesUnternehmen.Id)
                    Else
                        chklstUnternehmen.Items.Add(OE, False)
                    End If
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Unternehmensliste: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the shared fields Krumen and Unternehmen, which the caller reads right after this call.
    ''' If the lookup fails, the error is shown and Unternehmen keeps the value from the previous
    ''' row.
    ''' </summary>
    Private Sub KrumenHolen(OE As Organisationseinheit)
        NLogger.Log.Trace("")
        Try
            Krumen = Organisationseinheit.BrotkrumenErmitteln(OE)
            Krumen.Reverse()
            Krumen.Add(OE.Bezeichnung1)

            Unternehmen = Organisationseinheit.BrotkrumenpfadErmitteln(OE)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Brotkrumen auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Page slicing: Seite 2 skips 10 entries and takes the next 10, that is entries 11 to 20 of
    ''' the date-sorted list. The slice is reversed because slot 0 is the lowest docked slot, so the
    ''' earliest date ends up in the highest visible slot. With 3 entries, slots 0 to 2 are shown
    ''' and slot 2 holds the first date.
    ''' </summary>
    Private Sub TermineAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            Dim AktuelleTermine As List(Of Tuple(Of Date, GefaehrdungsZeile, Integer)) =
                GefaehrdungszeilenTerminliste.Select(Function(Zeile) Zeile).Skip((Seite - 1) * AnzahlMaximalerObjekteJeSeite).Take(AnzahlMaximalerObjekteJeSeite).ToList
            AktuelleTermine.Reverse()

            'Alle Elemente zurücksetzen, dann die vorhandenen sortiert wieder aufbauen, ab oberster Stelle
            For i As Integer = 0 To 9
                dbeTermine(i).Visible = False
                dbeTermine(i).Aktiv = False
            Next

            If AktuelleTermine.Count > 0 Then
                For i As Integer = 0 To AktuelleTermine.Count - 1

                    Datum = AktuelleTermine(i).Item1
                    ' The unit shown for a row is the OrgId of the row's assessment, looked up in
                    ' the cached AlleBeurteilungen.
                    Dim OE As Organisationseinheit = New Organisationseinheit(
                        AlleBeurteilungen.Where(Function(B) B.Id = AktuelleTermine(i).Item2.GefaehrdungsBeurteilungId).FirstOrDefault().OrgId)
                    KrumenHolen(OE)
                    ' Kind 1 shows the person responsible for the measure, and kind 2 the person
                    ' checking effectiveness. An empty DisplayMember is replaced by "noch keine
                    ' Person festgelegt".
                    Select Case AktuelleTermine(i).Item3
                        Case 1
                            LinkText = If(AktuelleTermine(i).Item2.MassnahmeWerPersonal.DisplayMember = "", "noch keine Person festgelegt", AktuelleTermine(i).Item2.MassnahmeWerPersonal.DisplayMember)
                            Hinweise = "Durchführung der Maßnahme"
                        Case 2
                            LinkText = If(AktuelleTermine(i).Item2.WirksamkeitWerPersonal.DisplayMember = "", "noch keine Person festgelegt", AktuelleTermine(i).Item2.WirksamkeitWerPersonal.DisplayMember)
                            Hinweise = "Kontrolle der Wirksamkeit"
                    End Select

                    dbeTermine(i).Aktiv = True
                    ' The second argument marks the date as overdue when it lies before today. The
                    ' date is compared with Today, so a date of today does not count as overdue.
                    dbeTermine(i).TexteSetzen(Datum, Datum < Today, Unternehmen, OeEbene1, OeEbene2, OeEbene3, OeEbene4, AktuelleTermine(i).Item2.Gefaehrdung, AktuelleTermine(i).Item2.GefaehrdungTEXT, AktuelleTermine(i).Item2.RisikoRisiko, AktuelleTermine(i).Item2.Schutzmassnahmen, AktuelleTermine(i).Item2.SchutzmassnahmenTEXT, False, LinkText, Hinweise, False)
                    dbeTermine(i).GefaehrdungsZeile = AktuelleTermine(i).Item2
                    dbeTermine(i).Orgeinheit = OE
                    dbeTermine(i).Visible = True


                Next
            End If
            ' The window is scrolled back to the top so a new page always starts at its first
            ' entry.
            dwTermine.AutoScrollPosition = New System.Drawing.Point(0, 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Termine auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same slicing and reversal as TermineAnzeigen but passes no date. The link text is a
    ''' fixed prompt to open the row rather than a person's name.
    ''' </summary>
    Private Sub MassnahmePlanungAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            Dim AktuelleTermine As List(Of GefaehrdungsZeile) =
                GefaehrdungszeilenMassnahmePlanung.Select(Function(Zeile) Zeile).Skip((Seite - 1) * AnzahlMaximalerObjekteJeSeite).Take(AnzahlMaximalerObjekteJeSeite).ToList
            AktuelleTermine.Reverse()

            'Alle Elemente zurücksetzen, dann die vorhandenen sortiert wieder aufbauen, ab oberster Stelle
            For i As Integer = 0 To 9
                dbeMassnahmePlanung(i).Aktiv = False
                dbeMassnahmePlanung(i).Visible = False
            Next

            If AktuelleTermine.Count > 0 Then
                For i As Integer = 0 To AktuelleTermine.Count - 1

                    Dim OE As Organisationseinheit = New Organisationseinheit(
                        AlleBeurteilungen.Where(Function(B) B.Id = AktuelleTermine(i).GefaehrdungsBeurteilungId).FirstOrDefault().OrgId)
                    KrumenHolen(OE)

                    LinkText = "Beurteilungszeile anzeigen"
                    Hinweise = ""

                    dbeMassnahmePlanung(i).Aktiv = True
                    dbeMassnahmePlanung(i).TexteSetzen(Nothing, False, Unternehmen, OeEbene1, OeEbene2, OeEbene3, OeEbene4, AktuelleTermine(i).Gefaehrdung, AktuelleTermine(i).GefaehrdungTEXT, AktuelleTermine(i).RisikoRisiko, AktuelleTermine(i).Schutzmassnahmen, AktuelleTermine(i).SchutzmassnahmenTEXT, False, LinkText, Hinweise, False)
                    dbeMassnahmePlanung(i).GefaehrdungsZeile = AktuelleTermine(i)
                    dbeMassnahmePlanung(i).Orgeinheit = OE
                    dbeMassnahmePlanung(i).Visible = True
                Next
            End If
            dwMassnahmePlanung.AutoScrollPosition = New System.Drawing.Point(0, 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der zu planenden Maßnahmen auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the responsible person and the planned measure date. The last TexteSetzen argument is
    ''' True when MassnahmeWann is missing or before today.
    ''' </summary>
    Private Sub MassnahmeDurchfuehrungAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            Dim AktuelleTermine As List(Of GefaehrdungsZeile) =
                GefaehrdungszeilenMassnahmeDurchfuehrung.Select(Function(Zeile) Zeile).Skip((Seite - 1) * AnzahlMaximalerObjekteJeSeite).Take(AnzahlMaximalerObjekteJeSeite).ToList
            AktuelleTermine.Reverse()

            'Alle Elemente zurücksetzen, dann die vorhandenen sortiert wieder aufbauen, ab oberster Stelle
            For i As Integer = 0 To 9
                dbeMassnahmeDurchfuehrung(i).Aktiv = False
                dbeMassnahmeDurchfuehrung(i).Visible = False
            Next

            If AktuelleTermine.Count > 0 Then
                For i As Integer = 0 To AktuelleTermine.Count - 1

                    Dim OE As Organisationseinheit = New Organisationseinheit(
                        AlleBeurteilungen.Where(Function(B) B.Id = AktuelleTermine(i).GefaehrdungsBeurteilungId).FirstOrDefault().OrgId)
                    KrumenHolen(OE)

                    LinkText = If(AktuelleTermine(i).MassnahmeWerPersonal.DisplayMember = "", "noch keine Person festgelegt", AktuelleTermine(i).MassnahmeWerPersonal.DisplayMember)

                    If AktuelleTermine(i).MassnahmeWann Is Nothing Then
                        Hinweise = "noch kein Datum geplant"
                    Else
                        Hinweise = "geplant bis " & AktuelleTermine(i).MassnahmeWann.Value.ToShortDateString
                    End If

                    dbeMassnahmeDurchfuehrung(i).Aktiv = True
                    ' When MassnahmeWann is Nothing, the lifted comparison yields Nothing, and
                    ' Nothing Or True evaluates to True, so a missing date is flagged too. A
                    ' future date gives False Or False, which is False.
                    dbeMassnahmeDurchfuehrung(i).TexteSetzen(Nothing, False, Unternehmen, OeEbene1, OeEbene2, OeEbene3, OeEbene4, AktuelleTermine(i).Gefaehrdung, AktuelleTermine(i).GefaehrdungTEXT, AktuelleTermine(i).RisikoRisiko, AktuelleTermine(i).Schutzmassnahmen, AktuelleTermine(i).SchutzmassnahmenTEXT, True, LinkText, Hinweise, AktuelleTermine(i).MassnahmeWann < Today Or AktuelleTermine(i).MassnahmeWann Is Nothing)
                    dbeMassnahmeDurchfuehrung(i).GefaehrdungsZeile = AktuelleTermine(i)
                    dbeMassnahmeDurchfuehrung(i).Orgeinheit = OE
                    dbeMassnahmeDurchfuehrung(i).Visible = True

                Next
            End If
            dwMassnahmeDurchfuehrung.AutoScrollPosition = New System.Drawing.Point(0, 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der durchzuführenden Maßnahmen auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors MassnahmeDurchfuehrungAnzeigen but uses the effectiveness person and
    ''' WirksamkeitWann. The hint shows the bare date, without the "geplant bis" prefix.
    ''' </summary>
    Private Sub MassnahmeUeberpruefungAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            Dim AktuelleTermine As List(Of GefaehrdungsZeile) =
                GefaehrdungszeilenMassnahmeUeberpruefung.Select(Function(Zeile) Zeile).Skip((Seite - 1) * AnzahlMaximalerObjekteJeSeite).Take(AnzahlMaximalerObjekteJeSeite).ToList
            AktuelleTermine.Reverse()

            'Alle Elemente zurücksetzen, dann die vorhandenen sortiert wieder aufbauen, ab oberster Stelle
            For i As Integer = 0 To 9
                dbeMassnahmeUeberpruefung(i).Aktiv = False
                dbeMassnahmeUeberpruefung(i).Visible = False
            Next

            If AktuelleTermine.Count > 0 Then
                For i As Integer = 0 To AktuelleTermine.Count - 1

                    Dim OE As Organisationseinheit = New Organisationseinheit(
                        AlleBeurteilungen.Where(Function(B) B.Id = AktuelleTermine(i).GefaehrdungsBeurteilungId).FirstOrDefault().OrgId)
                    KrumenHolen(OE)

                    LinkText = If(AktuelleTermine(i).WirksamkeitWerPersonal.DisplayMember = "", "noch keine Person festgelegt", AktuelleTermine(i).WirksamkeitWerPersonal.DisplayMember)

                    If AktuelleTermine(i).WirksamkeitWann Is Nothing Then
                        Hinweise = "noch kein Datum geplant"
                    Else
                        Hinweise = AktuelleTermine(i).WirksamkeitWann.Value.ToShortDateString
                    End If

                    dbeMassnahmeUeberpruefung(i).Aktiv = True
                    ' As above, the flag is True when WirksamkeitWann is before today or not set.
                    dbeMassnahmeUeberpruefung(i).TexteSetzen(Nothing, False, Unternehmen, OeEbene1, OeEbene2, OeEbene3, OeEbene4, AktuelleTermine(i).Gefaehrdung, AktuelleTermine(i).GefaehrdungTEXT, AktuelleTermine(i).RisikoRisiko, AktuelleTermine(i).Schutzmassnahmen, AktuelleTermine(i).SchutzmassnahmenTEXT, False, LinkText, Hinweise, AktuelleTermine(i).WirksamkeitWann < Today Or AktuelleTermine(i).WirksamkeitWann Is Nothing)
                    dbeMassnahmeUeberpruefung(i).GefaehrdungsZeile = AktuelleTermine(i)
                    dbeMassnahmeUeberpruefung(i).Orgeinheit = OE
                    dbeMassnahmeUeberpruefung(i).Visible = True

                Next
            End If
            dwMassnahmeUeberpruefung.AutoScrollPosition = New System.Drawing.Point(0, 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der zu überprüfenden Maßnahmen auf dem Dashboard: " & vbCrLf &
                                    ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Slots are only hidden here; Aktiv is set again for every slot that gets filled. The company
    ''' label is the breadcrumb path, extended with " &gt; " and the assessment's name when the
    ''' bookmarked row and a non-blank assessment name are found.
    ''' </summary>
    Private Sub LesezeichenAnzeigen(Seite As Integer)
        NLogger.Log.Trace("")
        Try
            Dim zuAnzeigende = (From Zeile In LesezeichenGewaehlterUnternehmen Select Zeile Skip (Seite - 1) * AnzahlMaximalerObjekteJeSeite Take AnzahlMaximalerObjekteJeSeite).ToList
            zuAnzeigende.Reverse()
            For i = 0 To 9
                dbeLesezeichen(i).Visible = False
            Next
            If zuAnzeigende.Count > 0 Then
                For i As Integer = 0 To zuAnzeigende.Count - 1
                    Dim o As New Organisationseinheit(zuAnzeigende(i).OrgId)
                    KrumenHolen(o)
                    Dim Unternehmensname As String = Unternehmen
                    ' Errors while building the label are only logged. The label then stays the
                    ' plain path and the slot is still filled.
                    Try
                        Dim GefZeiId As Integer = zuAnzeigende(i).GefaehrdungsZeileId
                        Dim GwaehlteBeurteilungsZeile As GefaehrdungsZeile = (From Element In AlleGefaehrdungszeilen Where Element.Id = GefZeiId).FirstOrDefault
                        If GwaehlteBeurteilungsZeile IsNot Nothing Then
                            If GwaehlteBeurteilungsZeile.GefaehrdungsbeurteilungId > 0 Then
                                Dim AktuelleBeurteilung As GefaehrdungsBeurteilung = (From Beurteilung In AlleBeurteilungen Where Beurteilung.Id = GwaehlteBeurteilungsZeile.GefaehrdungsbeurteilungId).FirstOrDefault
                                If (AktuelleBeurteilung IsNot Nothing) Then
                                    If AktuelleBeurteilung.Bezeichnung.Trim <> "" Then
                                        Unternehmensname &= " > " & AktuelleBeurteilung.Bezeichnung
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try

                    dbeLesezeichen(i).Aktiv = True
                    ' The row text comes from AlleLesezeichenZeilen, which was collected before
                    ' the risk filter, so bookmarks on unchecked risk levels still find their
                    ' text.
                    dbeLesezeichen(i).TexteSetzen(Unternehmensname, OeEbene1, OeEbene2, OeEbene3, OeEbene4,
                                                  zuAnzeigende(i).LesezeichenTypId, AlleLesezeichenZeilen.Find(Function(Zeile) Zeile.Id = zuAnzeigende(i).GefaehrdungsZeileId).GefaehrdungTEXT)
                    ' The slot receives a row built from the bookmark's GefaehrdungsZeileId rather
                    ' than the cached instance.
                    dbeLesezeichen(i).GefaehrdungsZeile = New GefaehrdungsZeile(zuAnzeigende(i).GefaehrdungsZeileId)
                    dbeLesezeichen(i).Orgeinheit = o
                    dbeLesezeichen(i).Visible = True
                Next
            End If
            PnlLesezeichen.AutoScrollPosition = New Point(0, 0)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Lesezeichen auf dem Dashboard: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' Closes any assessment open in the main window, loads the row's assessment into the global
    ''' AktuelleBeurteilung, and opens the row editor modally. The dashboard is reloaded, forced,
    ''' only when the editor returns OK and reports DatenExternNeuLaden.
    ''' </summary>
    Private Sub GefaehrdungsZeileAnzeigen(GefaehrdungsZeile As GefaehrdungsZeile, Orgeinheit As Organisationseinheit)
        NLogger.Log.Trace("")
        Try
            Hauptfenster.BereichBeurteilungen1.BeurteilungSchliessen()
            AktuelleBeurteilung = New GefaehrdungsBeurteilung
            AktuelleBeurteilung.LadenAusDB(GefaehrdungsZeile.GefaehrdungsbeurteilungId)
            Using fdBeurteilungszeileErfassen_Rtf = New BeurteilungszeileErfassen_RTF(GefaehrdungsZeile, "", Bearbeitungsmodus.Bearbeiten)
                Me.ParentForm.Cursor = Cursors.Default
                If fdBeurteilungszeileErfassen_Rtf.ShowDialog() = DialogResult.OK AndAlso fdBeurteilungszeileErfassen_Rtf.DatenExternNeuLaden Then
                    DashboardDatenLaden(True)
                End If
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Lesezeichen auf dem Dashboard: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' The stored layout text is written into a memory stream with the StreamWriter's default UTF-8
    ''' encoding. The stream is then rewound so LoadFromXml reads from the start; without Position =
    ''' 0 it would start at the end and read nothing. The 10 KB is only an initial capacity and
    ''' grows as needed.
    ''' </summary>
    Private Sub BenutzerdefinierteAnordnungLaden()
        NLogger.Log.Trace("")
        Try
            Using stream As New MemoryStream(10 * 1024)
                Using writer As New StreamWriter(stream)
                    writer.Write(ConfigurationManager.DashboardAnordnung)
                    writer.Flush()
                    stream.Position = 0
                    DockBasis.LoadFromXml(stream)
                End Using
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der benutzerdefinierten Dashboard-Anordnung: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' The layout is written to the stream, then rewound and read back as text, because SaveToXml
    ''' leaves the position at the end.
    ''' </summary>
    Private Sub BenutzerdefinierteAnordnungSpeichern()
        NLogger.Log.Trace("")
        Try
            Using stream As New MemoryStream
                DockBasis.SaveToXml(stream)
                stream.Position = 0
                Using reader As New StreamReader(stream)
                    ConfigurationManager.DashboardAnordnung = reader.ReadToEnd
                End Using
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Speichern der benutzerdefinierten Dashboard-Anordnung: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' Each checkbox mirrors whether its window is hidden. Once AddHandlers has run, a changed
    ''' checkbox fires its handler, which stores the value in ConfigurationManager, and a newly
    ''' checked box puts its window into TabbedDocument state.
    ''' </summary>
    Private Sub CheckboxenAnzeigeDocumentWindowsUmschalten()
        NLogger.Log.Trace("")
        Try
            ChkAnzeigeUnternehmen.Checked = dwUnternehmen.DockState <> DockState.Hidden
            ChkAnzeigeTermine.Checked = dwTermine.DockState <> DockState.Hidden
            ChkAnzeigeMassnahmePlanung.Checked = dwMassnahmePlanung.DockState <> DockState.Hidden
            ChkAnzeigeMassnahmeDurchfuehrung.Checked = dwMassnahmeDurchfuehrung.DockState <> DockState.Hidden
            ChkAnzeigeMassnahmeUeberprüfung.Checked = dwMassnahmeUeberpruefung.DockState <> DockState.Hidden
            ChkAnzeigeLesezeichen.Checked = dwLesezeichen.DockState <> DockState.Hidden
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Setzen der Checkboxen: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")
        ' Falls back to Keine when no user is logged in.
        Dim Berechtigung = BenutzerBerechtigung.Keine
        If AktuellerBenutzer IsNot Nothing Then
            Berechtigung = AktuellerBenutzer.Berechtigung
        End If
        Select Case Berechtigung
            Case BenutzerBerechtigung.Keine
            Case BenutzerBerechtigung.Lesen
            Case BenutzerBerechtigung.Schreiben
        End Select
    End Sub


    Private Sub btnDatenLaden_Click(sender As Object, e As EventArgs) Handles btnDatenLaden.Click
        ' The button always forces a reload and skips the change-date check.
        DashboardDatenLaden(True)
    End Sub
    Private Sub btnThemeLaden_Click(sender As Object, e As EventArgs) Handles btnThemeLaden.Click
        Dim dialog As New OpenFileDialog
        If dialog.ShowDialog = DialogResult.OK Then
            ' LoadPackageFile registers the themes from the chosen package file with Telerik's
            ' ThemeResolutionService.
            ThemeResolutionService.LoadPackageFile(dialog.FileName)
            ' Whichever file was chosen, the application theme is switched to this name. The
            ' package must define a theme called ALLEVANStandard.
            ThemeResolutionService.ApplicationThemeName = "ALLEVANStandard"
        Else
            MsgBox("Theme wurde nicht geladen")
        End If
    End Sub

#Region "Background-Management"
    Public Property UseFadedBackground As Boolean
        Get
            Return _UseFadedBackground
        End Get
        Set(value As Boolean)
            _UseFadedBackground = value
        End Set
    End Property
#End Region

    Public Sub OverlayGrafikErzeugen()
        ' When called off the UI thread, the call is re-queued with BeginInvoke and returns at
        ' once, so the snapshot is taken later, asynchronously.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf OverlayGrafikErzeugen))
            Return
        End If

        'Hintergrund-Bitmap für unscharfen Hintergrund erzeugen
        Dim bmp = New Bitmap(PnlBasis.Width, PnlBasis.Height)
        Dim g = Graphics.FromImage(bmp)
        Try
            'Form als Bourgrund erstellen
            Dim aktX = PnlBasis.Left
            Dim aktY = PnlBasis.Top
            Dim size = PnlBasis.Size
            ' The panel draws itself into the bitmap, which then serves as the splash background
            ' so the splash looks like a frozen dashboard. The fade color is laid over it when
            ' enabled. If anything fails, the bitmap is cleared to white instead.
            PnlBasis.DrawToBitmap(bmp, New Rectangle(0, 0, PnlBasis.Width, PnlBasis.Height))
            If UseFadedBackground Then
                Dim schirm = New Rectangle(0, 0, size.Width, size.Height)
                g.FillRectangle(New SolidBrush(BackgroundFadeColor), schirm)
            End If

        Catch ex As Exception
            g.Clear(Color.White)
        End Try

        PnlSplash.BackgroundImage = bmp
    End Sub

#Region "Eigenschaften"

    ''' <summary>
    ''' The signature of GefaehrdungsZeileSollAngezeigtwerden: the row to open and the unit it
    ''' belongs to.
    ''' </summary>
    Public Delegate Sub GefaehrdungsZeileSollAngezeigtwerdenEventHandler(GefaehrdungsZeile As GefaehrdungsZeile, Orgeinheit As Organisationseinheit)

#End Region

#Region "Ereignisbehandlung"

    Private Sub BgwDatenLaden_DoWork(sender As Object, e As EventArgs)
        ' DoWork runs on a thread-pool thread.
        BGW_DatenLaden()
    End Sub

    Private Sub BgwDatenLaden_RunWorkerDompleted(sender As Object, e As EventArgs)
        ' The completion handler runs on the UI thread and renders the lists that DoWork filled.
        BGW_DatenAnzeigen()
    End Sub

    Private Sub BtnAnordnungLaden_Click(sender As Object, e As EventArgs)
        ' After a layout is reloaded, the checkboxes are re-synced to the windows' new dock
        ' states.
        BenutzerdefinierteAnordnungLaden()
        CheckboxenAnzeigeDocumentWindowsUmschalten()
    End Sub

    Private Sub BtnAnordnungSpeichern_Click(sender As Object, e As EventArgs)
        BenutzerdefinierteAnordnungSpeichern()
    End Sub

    ''' <summary>
    ''' Ohne gespeicherte Anordnung liefert ConfigurationManager.DashboardAnordnung die Standardanordnung.
    ''' </summary>
    Private Sub BtnAnordnungZurücksetzen_Click(sender As Object, e As EventArgs)
        ConfigurationManager.DashboardAnordnung = ""
        BtnAnordnungLaden_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Only the all-companies toggle triggers a reload. Checking single companies in
    ''' chklstUnternehmen takes effect on the next load.
    ''' </summary>
    Private Sub chkAlleUnternehmen_Changed(sender As Object, e As EventArgs)
        DashboardDatenLaden(True)
    End Sub

    Private Sub ChkAnzeigeUnternehmen_CheckChanged(sender As Object, e As EventArgs)
        ' Each checkbox handler stores its choice in ConfigurationManager first and then shows or
        ' closes the matching window.
        ConfigurationManager.DashboardAnzeigenUnternehmen = ChkAnzeigeUnternehmen.Checked
        DocumentWindowAnzeigen(dwUnternehmen, ChkAnzeigeUnternehmen.Checked)
    End Sub

    Private Sub ChkAnzeigeTermine_CheckedChanged(sender As Object, e As EventArgs)
        ConfigurationManager.DashboardAnzeigenTermine = ChkAnzeigeTermine.Checked
        DocumentWindowAnzeigen(dwTermine, ChkAnzeigeTermine.Checked)
    End Sub

    Private Sub ChkAnzeigeMassnahmePlanung_CheckedChanged(sender As Object, e As EventArgs)
        ConfigurationManager.DashboardAnzeigenMassnahmePlanung = ChkAnzeigeMassnahmePlanung.Checked
        DocumentWindowAnzeigen(dwMassnahmePlanung, ChkAnzeigeMassnahmePlanung.Checked)
    End Sub

    Private Sub ChkAnzeigeMassnahmeDurchfuehrung_CheckedChanged(sender As Object, e As EventArgs)
        ConfigurationManager.DashboardAnzeigenMassnahmeDurchfuehrung = ChkAnzeigeMassnahmeDurchfuehrung.Checked
        DocumentWindowAnzeigen(dwMassnahmeDurchfuehrung, ChkAnzeigeMassnahmeDurchfuehrung.Checked)
    End Sub

    Private Sub ChkAnzeigeMassnahmeUeberprüfung_CheckedChanged(sender As Object, e As EventArgs)
        ConfigurationManager.DashboardAnzeigenMassnahmeUeberpruefung = ChkAnzeigeMassnahmeUeberprüfung.Checked
        DocumentWindowAnzeigen(dwMassnahmeUeberpruefung, ChkAnzeigeMassnahmeUeberprüfung.Checked)
    End Sub

    Private Sub ChkAnzeigeLesezeichen_CheckedChanged(sender As Object, e As EventArgs)
        ConfigurationManager.DashboardAnzeigenLesezeichen = ChkAnzeigeLesezeichen.Checked
        DocumentWindowAnzeigen(dwLesezeichen, ChkAnzeigeLesezeichen.Checked)
    End Sub

    ''' <summary>
    ''' Zeigt das Fenster als Dokument an oder schließt (verbirgt) es; FensterSchließtWegenCheckbox
    ''' lässt das Schließen in DockWindowClosing zu.
    ''' </summary>
    Private Sub DocumentWindowAnzeigen(fenster As DockWindow, anzeigen As Boolean)
        If anzeigen Then
            ' Showing a window always makes it a tabbed document, even if it was docked elsewhere
            ' before.
            fenster.DockState = DockState.TabbedDocument
        ElseIf fenster.DockState <> DockState.Hidden Then
            FensterSchließtWegenCheckbox = True
            fenster.Close()
            FensterSchließtWegenCheckbox = False
        End If
    End Sub

    ''' <summary>
    ''' Springt wie die Links der Dashboard-Elemente zur zuletzt bearbeiteten Gefährdungszeile.
    ''' </summary>
    Private Sub LnkLetzteBearbeitung_LinkClicked(sender As Object, e As EventArgs)
        ' The row Id comes from ConfigurationManager.LetzteGefaehrdungsZeileId. The unit is
        ' resolved through the row's assessment and its OrgId.
        Dim zeile As New GefaehrdungsZeile(ConfigurationManager.LetzteGefaehrdungsZeileId)
        RaiseEvent GefaehrdungsZeileSollAngezeigtwerden(zeile, New Organisationseinheit(New GefaehrdungsBeurteilung(zeile.GefaehrdungsbeurteilungId).OrgId))
    End Sub

#End Region

End Class
