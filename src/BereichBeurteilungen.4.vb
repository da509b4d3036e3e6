Partial Public Class BereichBeurteilungen
    Inherits GefBU_ALLEVAN.Basiselement

    Private Property IstInitialisiert As Boolean
    Public Property IstGeladen As Boolean

    ''' <summary>
    ''' Reports whichever of the four views is visible, checked in the order contents, header, list,
    ''' documents. If none is visible it logs a warning and returns "". The name comes back in its
    ''' stored casing.
    ''' </summary>
    Public Property AktiverUnterbereich As String
        Get
            Dim __bereich As String = ""

            If BeurteilungInhalteZeilen1.Visible Then
                __bereich = BeurteilungInhalteZeilen1.Name
            ElseIf BeurteilungKopfzeile1.Visible Then
                __bereich = BeurteilungKopfzeile1.Name
            ElseIf BeurteilungListe.Visible Then
                __bereich = BeurteilungListe.Name
            ElseIf DokumenteListe.Visible Then
                __bereich = DokumenteListe.Name
            Else
                Log.Warn("unbekannter bereich")
            End If

            Return __bereich
        End Get
        Set(value As String)
            ' Matching ignores case and surrounding spaces, so " beurteilungliste " selects the
            ' list view. A Nothing value throws here, before any view changes.
            Dim __bereich As String = value.Trim().ToUpper()

            ' Each branch makes exactly one of the four views visible, fills the info text and
            ' restyles all four tab buttons. A new view needs a branch here and a check in the
            ' getter.
            If __bereich = BeurteilungListe.Name.ToUpper() Then
                BeurteilungListe.Visible = True
                BeurteilungKopfzeile1.Visible = False
                BeurteilungInhalteZeilen1.Visible = False
                DokumenteListe.Visible = False

                BeurteilungListe.BringToFront()
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenUebersicht
                ' The line panel is brought forward before the active tab button, so the active
                ' button ends up in front of the line.
                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = My.Resources.Reiter_105
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Bold)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = Nothing
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Regular)
                Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)
                Steuerungsmenu.BtnDokumente.BackgroundImage = Nothing
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Regular)
                ' View and zoom are enabled only in the contents branch. Every other branch turns
                ' them off.
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnSchliessen.BringToFront()

            ElseIf __bereich = BeurteilungKopfzeile1.Name.ToUpper() Then
                BeurteilungListe.Visible = False
                BeurteilungKopfzeile1.Visible = True
                BeurteilungInhalteZeilen1.Visible = False
                DokumenteListe.Visible = False

                BeurteilungKopfzeile1.BringToFront()
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenKopfzeile
                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = Nothing
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = My.Resources.Reiter_105
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Bold)
                Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)
                Steuerungsmenu.BtnDokumente.BackgroundImage = Nothing
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Regular)
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnKopfzeile.BringToFront()


                ' The header view can open wizard step 6. Both the contents and the documents view
                ' open step 7.
                If WizardSchritt6Anzeigen Then
                    WizardAnzeigen(6, ParentForm)
                End If

            ElseIf __bereich = BeurteilungInhalteZeilen1.Name.ToUpper() Then
                BeurteilungListe.Visible = False
                BeurteilungKopfzeile1.Visible = False
                BeurteilungInhalteZeilen1.Visible = True
                DokumenteListe.Visible = False

                BeurteilungInhalteZeilen1.BringToFront()
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenInhalt
                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = Nothing
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = Nothing
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Regular)
                Steuerungsmenu.BtnInhalte.BackgroundImage = My.Resources.Reiter_80
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Bold)
                Steuerungsmenu.BtnDokumente.BackgroundImage = Nothing
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Regular)
                Steuerungsmenu.BtnAnsicht.Enabled = True
                Steuerungsmenu.BtnZoom.Enabled = True
                Steuerungsmenu.BtnInhalte.BringToFront()

                If WizardSchritt7Anzeigen Then
                    WizardAnzeigen(7, ParentForm)
                End If


            ElseIf __bereich = DokumenteListe.Name.ToUpper() Then
                BeurteilungListe.Visible = False
                BeurteilungKopfzeile1.Visible = False
                BeurteilungInhalteZeilen1.Visible = False
                DokumenteListe.Visible = True

                DokumenteListe.BringToFront()
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenDokumente
                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = Nothing
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = Nothing
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Regular)
                Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)
                Steuerungsmenu.BtnDokumente.BackgroundImage = My.Resources.Reiter_105
                ' No other branch resets this layout, so it stays Stretch after leaving the
                ' documents view.
                Steuerungsmenu.BtnDokumente.BackgroundImageLayout = ImageLayout.Stretch
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Bold)
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnDokumente.BringToFront()

                If WizardSchritt7Anzeigen Then
                    WizardAnzeigen(7, ParentForm)
                End If


            Else
                ' Any unrecognised name hides all four views and loads an RTF document with an
                ' empty paragraph into the info box.
                BeurteilungListe.Visible = False
                BeurteilungKopfzeile1.Visible = False
                BeurteilungInhalteZeilen1.Visible = False
                DokumenteListe.Visible = False
                RtfInfo.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Calibri;}}" & vbCrLf & "{\*\generator Msftedit 5.41.21.2510;}\viewkind4\uc1\pard\sa200\sl276\slmult1\lang7\f0\fs22\par" & vbCrLf & "}" & vbCrLf & " "

                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = My.Resources.Reiter_105
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = Nothing
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Regular)
                Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)
                Steuerungsmenu.BtnDokumente.BackgroundImage = Nothing
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Bold)
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnSchliessen.BringToFront()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Only the header view's change flag counts here. Changes held in the other views do not make
    ''' this True.
    ''' </summary>
    Public ReadOnly Property DatenGeaendert As Boolean
        Get
            Dim __flag As Boolean = False

            If BeurteilungKopfzeile1.DatenGeaendert Then
                __flag = True
            End If

            Return __flag
        End Get
    End Property

    ''' <summary>
    ''' The template selection and the assessments container are always shown one at a time. While
    ''' the selection is shown, the tree's context menu and the menu bar are disabled. TvBaum must
    ''' have a ContextMenuStrip, or either branch throws.
    ''' </summary>
    Public Property MusterAuswahlAnzeigen As Boolean
        Get
            Return ScMusterauswahl.Visible
        End Get
        Set(value As Boolean)
            ScMusterauswahl.Visible = value
            ScBeurteilungenUndInfoUndFilter.Visible = Not value
            If value = True Then
                ScMusterauswahl.BringToFront()
                LblHinweisBaum.Visible = False
                TvBaum.ContextMenuStrip.Enabled = False
                MsMenueBeurteilungen.Enabled = False

                Dim __unternehmen As Unternehmen = AktuellesUnternehmen

            Else
                ScBeurteilungenUndInfoUndFilter.BringToFront()
                TvBaum.ContextMenuStrip.Enabled = True
                MsMenueBeurteilungen.Enabled = True
            End If

        End Set
    End Property

    ''' <summary>
    ''' LeerZustand.Keine hides the hint button. Any other value shows it, with the text from
    ''' ToDescription.
    ''' </summary>
    Private Property BeurteilungenLeerInfo As LeerZustand
        Get
            Return _BeurteilungenLeerInfo
        End Get
        Set(value As LeerZustand)
            _BeurteilungenLeerInfo = value


            BtnBeurteilungenLeerInfo.Text = ToDescription(value)

            If value = LeerZustand.Keine Then
                BtnBeurteilungenLeerInfo.Visible = False
            Else
                BtnBeurteilungenLeerInfo.Visible = True

            End If
        End Set
    End Property

    Private Property _BeurteilungenLeerInfo As LeerZustand

    ''' <summary>
    ''' This only switches visibility. The button's text is not set here.
    ''' </summary>
    Private Property DokumenteLeerInfo As LeerZustand
        Get
            Return _DokumenteLeerInfo
        End Get
        Set(value As LeerZustand)
            _DokumenteLeerInfo = value

            If value = LeerZustand.Keine Then
                BtnDokumenteLeerInfo.Visible = False
            Else
                BtnDokumenteLeerInfo.Visible = True

            End If
        End Set
    End Property

    Private Property _DokumenteLeerInfo As LeerZustand



    ''' <summary>
    ''' The setup inside the guard runs at most once per successful pass. AnzeigeUmschalten runs on
    ''' every call. Exceptions are logged and not rethrown, so callers never see a failure.
    ''' </summary>
    Public Sub Initialisieren()
        Log.Trace("")



        Try
            ' If setup fails before the flag is set, IstInitialisiert stays False. The next call
            ' then runs the whole setup again, including AddHandlers.
            If IstInitialisiert = False Then
                Init()

                ' With auto-generation off, the grid shows only the designer's columns, whatever
                ' the bound data holds.
                DgvBeurteilungenDirekt.AutoGenerateColumns = False
                DgvBeurteilungenDirekt.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DgvBeurteilungenDirekt.MultiSelect = True
                DgvBeurteilungenDirekt.AllowMultiRowDrag = True
                DgvBeurteilungenDirekt.AllowUserToResizeRows = False
                DgvBeurteilungenDirekt.StandardTab = True
                ' The column is found through the designer column's own Index. The format is
                ' two-digit day, month and four-digit year, two spaces, then 24-hour hours and
                ' minutes.
                DgvBeurteilungenDirekt.Columns(ColBeurteilungenDirektGeaendertAm.Index).DefaultCellStyle.Format = "dd.MM.yyyy  HH:mm"

                DgvBeurteilungenUntergeordnet.AutoGenerateColumns = False
                DgvBeurteilungenUntergeordnet.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DgvBeurteilungenUntergeordnet.MultiSelect = True
                DgvBeurteilungenUntergeordnet.AllowMultiRowDrag = True
                DgvBeurteilungenUntergeordnet.AllowUserToResizeRows = False
                DgvBeurteilungenUntergeordnet.StandardTab = True
                DgvBeurteilungenUntergeordnet.Columns(ColBeurteilungenUntergeordnetGeaendertAm.Index).DefaultCellStyle.Format = "dd.MM.yyyy  HH:mm"

                DgvDokumenteDirekt.AutoGenerateColumns = False
                DgvDokumenteDirekt.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DgvDokumenteDirekt.MultiSelect = True
                DgvDokumenteDirekt.AllowMultiRowDrag = True
                DgvDokumenteDirekt.AllowUserToResizeRows = False
                DgvDokumenteDirekt.StandardTab = True
                DgvDokumenteDirekt.Columns(ColDokumenteDirektGeaendertAm.Index).DefaultCellStyle.Format = "dd.MM.yyyy  HH:mm"

                DgvDokumenteUntergeordnet.AutoGenerateColumns = False
                DgvDokumenteUntergeordnet.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DgvDokumenteUntergeordnet.MultiSelect = True
                DgvDokumenteUntergeordnet.AllowMultiRowDrag = True
                DgvDokumenteUntergeordnet.AllowUserToResizeRows = False
                DgvDokumenteUntergeordnet.StandardTab = True
                DgvDokumenteUntergeordnet.Columns(ColDokumenteUntergeordnetGeaendertAm.Index).DefaultCellStyle.Format = "dd.MM.yyyy  HH:mm"

                ' The stored setting goes straight into Collapsed, so a True value collapses the
                ' panel.
                PnlBaum.Collapsed = ConfigurationManager.BaumAnzeigen
                PnlFilter.Collapsed = ConfigurationManager.FilterAnzeigen

                ' In Redaktion mode the info panel is forced open and cannot be collapsed, and its
                ' toggle menu item is hidden. Other modes take the collapsed state from the
                ' configuration.
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    PnlInfoBeurteilungen.Collapsed = False
                    PnlInfoBeurteilungen.Collapsible = False
                    MiAnzeige_ToggleInfo.Visible = False
                Else
                    PnlInfoBeurteilungen.Collapsed = ConfigurationManager.InfoAnzeigenBeurteilungen
                    MiAnzeige_ToggleInfo.Visible = True
                End If

                Filter.Initialisieren()

                MusterAuswahl.Initialisieren()
                ' This leaves the overview list as the only visible view, the same state the list
                ' branch of AktiverUnterbereich produces. The close tab is bold to match.
                BeurteilungInhalteZeilen1.Visible = False
                BeurteilungKopfzeile1.Visible = False
                DokumenteListe.Visible = False
                Steuerungsmenu.Visible = True
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Bold)
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenUebersicht
                RtfInfoMusterauswahl.Rtf = Infotexte.BereichBeurteilungenMusterauswahl

                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    ' In Redaktion mode these columns keep their binding, and only the header text
                    ' changes to "Geändert durch".
                    ColBeurteilungenUntergeordnetErstelltDurch.HeaderText = "Geändert durch"
                    ColBeurteilungenDirektErstelltDurch.HeaderText = "Geändert durch"
                End If

                AddHandlers()


                FarbschemaAnwenden()
                ' This runs after FarbschemaAnwenden, so the tree takes the form's colour rather
                ' than the scheme's. ParentForm must already be set, otherwise this throws, the
                ' error is logged, and both flags below stay False.
                TvBaum.BackColor = ParentForm.BackColor

                TvBaum.AllowDrop = True

                IstGeladen = True
                IstInitialisiert = True
            End If
            AnzeigeUmschalten()

        Catch __exception As Exception
            Log.Error(__exception)
        End Try
    End Sub

End Class
