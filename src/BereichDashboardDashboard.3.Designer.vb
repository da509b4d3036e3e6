Imports GefBU_ALLEVAN.Basiselement
Imports Telerik.WinControls
Imports Telerik.WinControls.Primitives
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking

Partial Class BereichDashboardDashboard
    Inherits Basiselement

    Friend WithEvents DotsSpinnerWaitingBarIndicatorElement1 As DotsSpinnerWaitingBarIndicatorElement
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PnlInfo As AllevanPanel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ChkRisikoLeer As AllevanCheckBox

    Public Event GefaehrdungsZeileSollAngezeigtwerden As GefaehrdungsZeileSollAngezeigtwerdenEventHandler

    Public Property DatenGeaendert As Boolean = False
    Public Property LetzteAktualisierung As DateTime

    Private Property IstInitialisiert As Boolean = False


    Private UnternehmensListe As New List(Of Organisationseinheit)

    Private AlleGefaehrdungszeilen As New List(Of GefaehrdungsZeile)
    Private AlleBeurteilungen As New List(Of GefaehrdungsBeurteilung)
    Private AlleOrganisationseinheiten As New List(Of Organisationseinheit)
    Private AlleLesezeichen As New List(Of GefaehrdungsZeileLesezeichen)
    Private AlleLesezeichenZeilen As New List(Of GefaehrdungsZeile)

    Private GefaehrdungszeilenMitRealisierungsTermin As New List(Of GefaehrdungsZeile)
    Private GefaehrdungszeilenMitWirksamkeitsTermin As New List(Of GefaehrdungsZeile)
    Private GefaehrdungszeilenTerminliste As New List(Of Tuple(Of Date, GefaehrdungsZeile, Integer))
    Private GefaehrdungszeilenMassnahmePlanung As New List(Of GefaehrdungsZeile)
    Private GefaehrdungszeilenMassnahmeDurchfuehrung As New List(Of GefaehrdungsZeile)
    Private GefaehrdungszeilenMassnahmeUeberpruefung As New List(Of GefaehrdungsZeile)
    Private LesezeichenGewaehlterUnternehmen As New List(Of GefaehrdungsZeileLesezeichen)


    Dim lstchkUnternehmen As New List(Of AllevanCheckBox)

    Dim dbeTermine As New List(Of ALLEVANDashboardElement)
    Dim dbeMassnahmePlanung As New List(Of ALLEVANDashboardElement)
    Dim dbeMassnahmeDurchfuehrung As New List(Of ALLEVANDashboardElement)
    Dim dbeMassnahmeUeberpruefung As New List(Of ALLEVANDashboardElement)
    Dim dbeLesezeichen As New List(Of ALLEVANDashboardElement)

    Public FensterSchließtWegenCheckbox As Boolean = False

    Public Sub New()
        InitializeComponent()
        Telerik.WinControls.UI.Localization.RadDockLocalizationProvider.CurrentProvider = New RadDockLocalization.Deutsch
        SetOriginalAutoScrollMinSize(Me, AutoScrollMinSize)
    End Sub

    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then
                Init()
            End If
            UnternehmenslisteLaden()
            AnzeigeUmschalten()

            If Not IstInitialisiert Then
                dwTermine.Text = "Termine der nächsten " & TerminFilterAnzahlNaechsteTage.ToString & " Tage"
                LnkLetzteBearbeitung.LinkColor = Farbschema.TORRITORBlau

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

                twEinstellungen.AllowedDockState = AllowedDockState.Floating Or AllowedDockState.TabbedDocument Or AllowedDockState.Docked

                BenutzerdefinierteAnordnungLaden()

                CheckboxenAnzeigeDocumentWindowsUmschalten()
                BenutzerLesezeichenTypenLaden()
                AddHandlers()
                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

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

        AddHandler DockBasis.DockWindowClosed, AddressOf CheckboxenAnzeigeDocumentWindowsUmschalten
        AddHandler DockBasis.DockWindowClosing, Sub(sender, e)
                                                    If sender.activeWindow.GetType() Is GetType(ToolWindow) And Not FensterSchließtWegenCheckbox Then
                                                        e.Cancel = True
                                                    End If
                                                End Sub
        DockBasis.GetService(Of DragDropService)().DragDropMode = DragDropMode.Preview
        AddHandler DockBasis.TransactionCommitting, Sub(sender, e) e.Cancel = TypeOf e.Transaction Is FloatTransaction
        AddHandler DockBasis.DockStateChanged, Sub(sender As Object, e As DockWindowEventArgs)
                                                   NLogger.Log.Trace("")
                                                   Try
                                                       If e.DockWindow.DockState = Docking.DockState.Docked Or e.DockWindow.DockState = Docking.DockState.TabbedDocument Then
                                                           e.DockWindow.DockTabStrip.Width = e.DockWindow.Width
                                                       End If
                                                   Catch ex As Exception
                                                       NLogger.Log.Error(ex)
                                                   End Try
                                               End Sub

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
                                             If e.ScrollOrientation = System.Windows.Forms.ScrollOrientation.HorizontalScroll Then
                                                 AllevanDashboardPaginatorTermine.ScrollIntoView(sender, e)
                                             End If
                                         Catch ex As Exception
                                             NLogger.Log.Error(ex)
                                         End Try
                                     End Sub

        AddHandler Hauptfenster.BereichUnternehmen1.NeuesUnternehmenAngelegt, AddressOf UnternehmenslisteLaden
        AddHandler Hauptfenster.BereichUnternehmen1.UnternehmenBearbeitet, AddressOf UnternehmenslisteLaden
        AddHandler Hauptfenster.BereichUnternehmen1.UnternehmenGeloescht, AddressOf UnternehmenslisteLaden
        AddHandler Hauptfenster.BereichUnternehmen1.UnternehmenGeoeffnet, AddressOf UnternehmenslisteLaden
        AddHandler Hauptfenster.BereichExtras1.BereichEinstellungenAllgemein.LesezeichenEinstellungenWurdenGeändert, AddressOf BenutzerLesezeichenTypenLaden
        AddHandler Hauptfenster.FormClosing, AddressOf BenutzerdefinierteAnordnungSpeichern
    End Sub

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

            LetzteAktualisierung = Now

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

End Class
