Option Strict On
Option Explicit On
Option Infer On
Imports System.ComponentModel

Partial Public Class BeurteilungszeileErfassen_RTF
  Inherits GefBU_ALLEVAN.BasisForm

  ''' <summary>
  ''' Angezeigter Datensatz.
  ''' Dieser Datensatz wird im Formular bearbeitet; hört das Formular nach OK auf zu existieren, so soll dieser Datensatz verworfen 
  ''' werden und die Sicherungskopie zurückgesetzt werden.
  ''' </summary>
  ''' <returns></returns>
  Public Property AngezeigterDatensatz As GefaehrdungsZeile

  ''' <summary>
  ''' Sicherungskopie des Datensatzes.
  ''' Dieser Datensatz wird im Formular NICHT angezeigt. 
  ''' Im Programmablauf wird bei bestimmten Ereignissen die Sicherungskopie explizit mit den eingegebenen Daten aktualisiert.
  ''' </summary>
  ''' <returns></returns>
  Private Property SicherungskopieDatensatz As GefaehrdungsZeile

  ''' <summary>Beim Aufruf des Formulars gesetzt: Flag damit wir beim Beenden fragen können, ob die Daten gespeichert werden sollen</summary>
  ''' <returns></returns>
  Public Property DatenGeaendert As Boolean = False
  ''' <summary>Von der Klasse 'Gefährdungsbeurteilung' gesetzt: Flag um anzuzeigen, dass die Daten außerhalb des Formulars geändert wurden, 
  ''' und neu geladen werden müssen</summary>
  ''' <returns></returns>
  Public Property DatenExternNeuLaden As Boolean = False
  Private AktuellerAnzeigemodus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten
  Private Property RTF_SelectionHangingIndent As Integer = 12

  ''' <summary>
  ''' Fügt Handlers hinzu Òrausgelagerte Funktion
  ''' </summary>
  Public Sub New()

    ' Der InitializeComponent()-Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    NLogger.Log.Trace("")

    ' Fügt Handlers hinzu Òrausgelagerte Funktion
    AddHandlers()

  End Sub


  ''' <summary>
  '''  Konstruktur: enthält Aufruf, der ist für den Designer notwendig.
  ''' </summary>
  ''' <param name="zeile">Zeile, die zur Ansicht/Bearbeitung geöffnet wurde</param>
  ''' <param name="elementAusgewaehlt">Feldname des Elements, das initial sichtbar sein soll</param>
  ''' <param name="anzeigeModus"><see cref="Globales.Bearbeitungsmodus"/> (Bearbeiten, Lesen oder Suchen?)</param>
  Public Sub New(ByRef zeile As GefaehrdungsZeile, Optional ByVal elementAusgewaehlt As String = "", Optional ByVal anzeigeModus _
                 As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)

    ' Der InitializeComponent()-Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    NLogger.Log.Trace("")

    ' The AI search and chat buttons are shown only when the configuration enables AI.
    BtnKiSucheGefaehrdung.Visible = ConfigurationManager.KI_IstAktiv
    BtnKiSucheSchutzmassnahmen.Visible = ConfigurationManager.KI_IstAktiv
    BtnKiChatGefaehrdung.Visible = ConfigurationManager.KI_IstAktiv
    BtnKiChatSchutzmassnahmen.Visible = ConfigurationManager.KI_IstAktiv

    ' Danach Container anlegen
    AngezeigterDatensatz = zeile.Copy(False)
    ' Taken right after the displayed copy and before GefaehrdungszeileAnzeigen runs, so the
    ' backup holds the row as it was passed in. The form edits only AngezeigterDatensatz, never
    ' the caller's zeile.
    SicherungskopieDatensatz = AngezeigterDatensatz.Copy(False)

    MassnahmeWerAuswahlLaden()
    WirksamkeitWerAuswahlLaden()

    ' Without a current company the three effectiveness choices stay visible. For
    ' BuehnenUndStudios they are replaced by LblWirksamkeitWieRisiko.
    Dim zeigeKeineWirksamkeitEinstufen As Boolean = False
    If Globales.AktuellesUnternehmen IsNot Nothing AndAlso
        Globales.AktuellesUnternehmen.Branche = Globales.Branche.BuehnenUndStudios Then
      zeigeKeineWirksamkeitEinstufen = True
    End If
    RbnWirksamkeitWieJa.Visible = Not zeigeKeineWirksamkeitEinstufen
    RbnWirksamkeitWieNein.Visible = Not zeigeKeineWirksamkeitEinstufen
    RbnWirksamkeitWieGeplant.Visible = Not zeigeKeineWirksamkeitEinstufen
    LblWirksamkeitWie.Visible = Not zeigeKeineWirksamkeitEinstufen
    LblWirksamkeitWieRisiko.Visible = zeigeKeineWirksamkeitEinstufen

    ' Both date pickers show day, month and a four-digit year separated by dots.
    DtpMassnahmeWann.dtpSelectedDate.CustomFormat = "dd.MM.yyyy"
    DtpWirksamkeitWann.dtpSelectedDate.CustomFormat = "dd.MM.yyyy"
    'Daten in die Oberfläche übertragen
    GefaehrdungszeileAnzeigen("")

    LesezeichenAnzeigen()

    ' Das angegebene Element ist sichtbar
    ElementAuswaehlen(elementAusgewaehlt)

    ' Order matters: the comment box is hidden after the mode switch, and
    ' AnsichtRedaktionsmodusUmschalten shows it again only in Redaktion mode. Swapping these lines
    ' would hide it in every mode.
    AnzeigeUmschalten(anzeigeModus)
    GrpKommentar.Visible = False
    TxtKommentar.Visible = False
    AnsichtRedaktionsmodusUmschalten()

    Statusmeldung.Text = ""

    ' Maximized only when the configuration asks for it; otherwise the designer's window state
    ' stays.
    If ConfigurationManager.BeurteilungszeileErfassenMaximized Then Me.WindowState = FormWindowState.Maximized

    ' Fügt Handlers hinzu Òrausgelagerte Funktion
    AddHandlers()
  End Sub

  ''' <summary>
  ''' Anpassungen in der Oberfläche, wenn der Redaktionsmodus geändert wurde.
  ''' </summary>
  Private Sub AnsichtRedaktionsmodusUmschalten()
    NLogger.Log.Trace("")

    Try

      'Beurteilungen und Infotexte
      If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
        ' Each layout block has its own Try, so a failure in one still lets the others run and is
        ' only logged.
        Try
          LblRisiko.Visible = False
          RisikoFestlegen1.Visible = False
          ' Stretches the hazard text down to the bottom of PnlFelderLinks into the space of the
          ' hidden risk controls. Example: panel height 600, text box at Y 120, so the height is
          ' 480.
          RtfGefaehrdung.Size = New Size(RtfGefaehrdung.Width, PnlFelderLinks.Height - RtfGefaehrdung.Location.Y)
        Catch ex As Exception
          NLogger.Log.Error(ex)
        End Try

        Try
          PnlBilderDokumente.Visible = False
          ' Infotexte take the place of the Arbeitsbereich label and text box, which keep their
          ' own positions.
          LblInfotexte.Location = LblArbeitsbereich.Location
          TsFormatierungInfotexte.Location = New Point(TsFormatierungInfotexte.Location.X, LblInfotexte.Location.Y - 10)
          RtfInfotexte.Location = TxtArbeitsbereich.Location
          ' Height runs from below the label (plus the top margin) to the bottom of
          ' TxtArbeitsumgebung. Example: TxtArbeitsumgebung at Y 300 with height 50 ends at 350;
          ' the label at Y 100 with height 20 and margin 3 gives 350 - 123 = 227.
          RtfInfotexte.Size = New Size(RtfInfotexte.Width, (TxtArbeitsumgebung.Location.Y + TxtArbeitsumgebung.Height) - (LblInfotexte.Location.Y + LblInfotexte.Height +
                                                                                                                          TxtArbeitsumgebung.Margin.Top))
        Catch ex As Exception
          NLogger.Log.Error(ex)
        End Try

        Try
          GrpMa.Visible = False
          GrpWi.Visible = False
          GrpKommentar.Visible = True
          TxtKommentar.Visible = True
          ' Schutzmassnahmen move up into the place of Teilbereich, since the measure and
          ' effectiveness groups are hidden.
          LblSchutzmassnahmen.Location = LblTeilbereich.Location
          TsFormatierungSchutzmassnahmen.Location = New Point(TsFormatierungSchutzmassnahmen.Location.X, LblSchutzmassnahmen.Location.Y - 10)
          RtfSchutzmassnahmen.Location = TxtTeilbereich.Location
          ' Ends 10 px above the comment group shown just before.
          RtfSchutzmassnahmen.Size = New Size(RtfSchutzmassnahmen.Width, GrpKommentar.Location.Y - RtfSchutzmassnahmen.Location.Y - 10)
        Catch ex As Exception
          NLogger.Log.Error(ex)
        End Try
      End If

    Catch ex As Exception
      NLogger.Log.Error(ex)
    End Try

  End Sub

End Class
