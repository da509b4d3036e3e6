' Edits one risk-assessment line (GefaehrdungsZeile). The constructor makes a displayed copy and a
' backup copy of the passed row, binds the two person combo boxes and pushes the record into the
' controls. It then draws the bookmarks, focuses the requested field, applies the edit mode and
' the editorial layout, and attaches the event handlers last. The change handlers wired in
' AddHandlers all call DatenAendern(True). Saving copies the controls back into
' AngezeigterDatensatz, writes it with SpeichernInDB and refreshes the backup, while resetting
' rebuilds the view from the backup. The three rich-text boxes share one set of formatting and AI
' handlers, routed through AktiveRichtextbox.
Imports System.ComponentModel
Imports System.Configuration
Imports Telerik.WinControls.Primitives

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class BeurteilungszeileErfassen_RTF
    Inherits BasisForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BtnRtfInfotexteToggle As AllevanButton
    Friend WithEvents BtnSchließen As AllevanButton
    Friend WithEvents StatusmeldungStrip As StatusStrip
    Friend WithEvents Statusmeldung As ToolStripStatusLabel
    Friend WithEvents RtfGefaehrdung As AllevanRichTextbox
    Friend WithEvents RtfSchutzmassnahmen As AllevanRichTextbox
    Friend WithEvents RtfInfotexte As AllevanRichTextbox
    Friend WithEvents GrpKommentar As System.Windows.Forms.GroupBox
    Friend WithEvents TxtKommentar As AllevanTextbox
    ''' <summary>
    ''' Each rich-text box has its own formatting toolbar. Control_Enter enables only the one
    ''' belonging to the focused box, and AnzeigeUmschalten disables all three when the form is
    ''' read-only.
    ''' </summary>
    Friend WithEvents TsFormatierungGefaehrdung As ToolStrip
    Friend WithEvents BtnRtfGefaehrdungFett As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungKursiv As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungFormatierung As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungUnterstrichen As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungTextfarbe As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungAufzaehlung As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungNummerierung As ToolStripButton
    Friend WithEvents PnlLesezeichen As AllevanPanel
    Friend WithEvents BtnLesezeichenBearbeiten As Button
    Friend WithEvents AllevanLesezeichenSymbol3 As AllevanLesezeichenSymbol
    Friend WithEvents AllevanLesezeichenSymbol2 As AllevanLesezeichenSymbol
    Friend WithEvents AllevanLesezeichenSymbol1 As AllevanLesezeichenSymbol
    Friend WithEvents AllevanLesezeichenSymbolLetzteBearbeitung As AllevanLesezeichenSymbol
    Friend WithEvents Label1 As Label
    ''' <summary>
    ''' The appointment buttons are enabled only while the matching date picker holds a date. This
    ''' is checked when the record is shown and again whenever a date changes.
    ''' </summary>
    Friend WithEvents BtnMassnahmeMailTo As AllevanButton
    Friend WithEvents BtnWirksamkeitskontrolleMailTo As AllevanButton
    Friend WithEvents BtnMassnahmeMailToKalender As AllevanButton
    Friend WithEvents BtnWirksamkeitskontrolleMailToKalender As AllevanButton
    Friend WithEvents TTip As ToolTip
    ''' <summary>
    ''' The AI buttons are shown only when ConfigurationManager.KI_IstAktiv is set. Which of them is
    ''' enabled follows the focused rich-text box in Control_Enter, and the Infotexte box enables
    ''' none of them.
    ''' </summary>
    Friend WithEvents BtnKiChatGefaehrdung As Button
    Friend WithEvents BtnKiSucheGefaehrdung As Button
    Friend WithEvents BtnKiSucheSchutzmassnahmen As Button
    Friend WithEvents BtnKiChatSchutzmassnahmen As Button

    ''' <summary>
    ''' The rich-text box that the formatting buttons act on. Control_Enter sets it when one of the
    ''' three boxes is entered and clears it when another wired control is entered. The formatting
    ''' handlers use it for every toolbar, so the toolbar that was clicked does not decide the
    ''' target.
    ''' </summary>
    Private AktiveRichtextbox As AllevanRichTextbox
    ''' <summary>
    ''' Indent step for bulleted paragraphs, used by Rtf_KeyDown: Tab adds it to SelectionIndent and
    ''' Shift+Tab removes it, never going below 0. With 12, an indent of 30 becomes 42 or 18.
    ''' </summary>
    Private _RTF_SelectionHangingIndent As Integer = 12

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The designer's component container is disposed only on an explicit Dispose call
        ' (disposing True); the base form then releases its own resources.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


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
  ''' <summary>
  ''' Current mode, Bearbeiten by default until AnzeigeUmschalten stores the one passed to the
  ''' constructor. IstBeschreibbar turns read-only for Anzeigen, and the Closing handler returns
  ''' Cancel for an unchanged Neuanlage.
  ''' </summary>
  Private AktuellerAnzeigemodus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten

  ''' <summary>
  ''' Fügt Handlers hinzu Òrausgelagerte Funktion
  ''' </summary>
  Public Sub New()

    ' Der InitializeComponent()-Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' This constructor loads no record: AngezeigterDatensatz and the backup stay Nothing here, and
    ' only the handlers are attached.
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

    ' Order matters in this constructor. The record copies must exist before the person lists are
    ' built, because the lists include the record's persons. The lists must be bound before
    ' GefaehrdungszeileAnzeigen selects values in them. AddHandlers comes last so that filling the
    ' controls does not mark the record as changed.
    NLogger.Log.Trace("")

    ' Visibility is fixed here from the configuration; enabling is left to Control_Enter, which
    ' switches the buttons per focused box.
    BtnKiSucheGefaehrdung.Visible = ConfigurationManager.KI_IstAktiv
    BtnKiSucheSchutzmassnahmen.Visible = ConfigurationManager.KI_IstAktiv
    BtnKiChatGefaehrdung.Visible = ConfigurationManager.KI_IstAktiv
    BtnKiChatSchutzmassnahmen.Visible = ConfigurationManager.KI_IstAktiv

    ' Danach Container anlegen
    AngezeigterDatensatz = zeile.Copy(False)
    ' AngezeigterDatensatz is a Copy of the passed row and the backup is a Copy of that.
    ' GefaehrdungszeileZuruecksetzen restores from the backup, and a successful save replaces it.
    SicherungskopieDatensatz = AngezeigterDatensatz.Copy(False)

    ' Both combo boxes need their data source before GefaehrdungszeileAnzeigen sets SelectedValue.
    ' AngezeigterDatensatz must already be set so that the persons assigned on the record are part
    ' of the lists.
    MassnahmeWerAuswahlLaden()
    WirksamkeitWerAuswahlLaden()

    Dim zeigeKeineWirksamkeitEinstufen As Boolean = False
    ' For a company in Branche BuehnenUndStudios, the three effectiveness radio buttons and their
    ' label are hidden and LblWirksamkeitWieRisiko is shown instead. With no current company the
    ' radio buttons stay visible.
    If Globales.AktuellesUnternehmen IsNot Nothing AndAlso
        Globales.AktuellesUnternehmen.Branche = Globales.Branche.BuehnenUndStudios Then
      zeigeKeineWirksamkeitEinstufen = True
    End If
    RbnWirksamkeitWieJa.Visible = Not zeigeKeineWirksamkeitEinstufen
    RbnWirksamkeitWieNein.Visible = Not zeigeKeineWirksamkeitEinstufen
    RbnWirksamkeitWieGeplant.Visible = Not zeigeKeineWirksamkeitEinstufen
    LblWirksamkeitWie.Visible = Not zeigeKeineWirksamkeitEinstufen
    LblWirksamkeitWieRisiko.Visible = zeigeKeineWirksamkeitEinstufen

    ' Both date pickers show a two-digit day, a two-digit month and a four-digit year, separated
    ' by dots.
    DtpMassnahmeWann.dtpSelectedDate.CustomFormat = "dd.MM.yyyy"
    DtpWirksamkeitWann.dtpSelectedDate.CustomFormat = "dd.MM.yyyy"
    'Daten in die Oberfläche übertragen
    GefaehrdungszeileAnzeigen("")

    ' Bookmarks are drawn after the record is in place, because LesezeichenAnzeigen reads
    ' AngezeigterDatensatz.Lesezeichen and its Id.
    LesezeichenAnzeigen()

    ' Das angegebene Element ist sichtbar
    ElementAuswaehlen(elementAusgewaehlt)

    ' Runs after ElementAuswaehlen. Until now AktuellerAnzeigemodus still holds its default
    ' Bearbeiten, so Control_Enter inside ElementAuswaehlen may have enabled a toolbar.
    ' AnzeigeUmschalten then stores the real mode and disables all toolbars if the form is
    ' read-only.
    AnzeigeUmschalten(anzeigeModus)
    ' The comment box starts hidden; AnsichtRedaktionsmodusUmschalten shows it again only in
    ' Redaktion mode.
    GrpKommentar.Visible = False
    TxtKommentar.Visible = False
    AnsichtRedaktionsmodusUmschalten()

    ' GefaehrdungszeileAnzeigen ends with DatenAendern(False), which writes the 'saved' status
    ' text. The text is blanked here because nothing has been saved yet.
    Statusmeldung.Text = ""

    ' Restores the maximized state that the Closing handler writes back.
    If ConfigurationManager.BeurteilungszeileErfassenMaximized Then Me.WindowState = FormWindowState.Maximized

    ' Fügt Handlers hinzu Òrausgelagerte Funktion
    AddHandlers()
  End Sub

  ''' <summary>
  ''' Anpassungen in der Oberfläche, wenn der Redaktionsmodus geändert wurde.
  ''' </summary>
  Private Sub AnsichtRedaktionsmodusUmschalten()
    ' Only in Redaktion mode does this change anything. It hides the risk control, the
    ' pictures/documents panel and the measure and effectiveness groups, places Infotexte at the
    ' position of Arbeitsbereich and Schutzmassnahmen at the position of Teilbereich, and shows
    ' the comment box. In any other mode the designer layout stays as it is. Each block has its
    ' own Try, so a failure in one layout step is logged and the others still run.
    NLogger.Log.Trace("")

    Try

      'Beurteilungen und Infotexte
      If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
        Try
          LblRisiko.Visible = False
          RisikoFestlegen1.Visible = False
          ' The hazard box is stretched to the bottom of PnlFelderLinks, taking the room of the
          ' hidden risk control. With a panel height of 500 and the box at Y 120, the new height
          ' is 380.
          RtfGefaehrdung.Size = New Size(RtfGefaehrdung.Width, PnlFelderLinks.Height - RtfGefaehrdung.Location.Y)
        Catch ex As Exception
          NLogger.Log.Error(ex)
        End Try

        Try
          PnlBilderDokumente.Visible = False
          LblInfotexte.Location = LblArbeitsbereich.Location
          ' The Infotexte toolbar sits 10 pixels above its label and follows the label to its new
          ' position.
          TsFormatierungInfotexte.Location = New Point(TsFormatierungInfotexte.Location.X, LblInfotexte.Location.Y - 10)
          RtfInfotexte.Location = TxtArbeitsbereich.Location
          ' The height runs from just below the moved label to the bottom edge of
          ' TxtArbeitsumgebung. Example: that box at Y 300 and 60 high gives a bottom of 360; the
          ' label at Y 100 and 20 high plus a top margin of 3 gives 123; the height is 360 - 123 =
          ' 237.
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
          LblSchutzmassnahmen.Location = LblTeilbereich.Location
          ' Same pattern for Schutzmassnahmen: the toolbar sits 10 pixels above the label, the box
          ' is placed where TxtTeilbereich is, and its height ends 10 pixels above the comment
          ' group.
          TsFormatierungSchutzmassnahmen.Location = New Point(TsFormatierungSchutzmassnahmen.Location.X, LblSchutzmassnahmen.Location.Y - 10)
          RtfSchutzmassnahmen.Location = TxtTeilbereich.Location
          RtfSchutzmassnahmen.Size = New Size(RtfSchutzmassnahmen.Width, GrpKommentar.Location.Y - RtfSchutzmassnahmen.Location.Y - 10)
        Catch ex As Exception
          NLogger.Log.Error(ex)
        End Try
      End If

    Catch ex As Exception
      NLogger.Log.Error(ex)
    End Try

  End Sub



    ''' <summary>
    ''' Runs when one of the seven text boxes is entered, and is also called directly by
    ''' ElementAuswaehlen. It records the entered rich-text box in AktiveRichtextbox and enables
    ''' only that box's toolbar and AI buttons. A read-only form, or a sender that is not a
    ''' rich-text box, leaves all three toolbars and all four AI buttons disabled.
    ''' </summary>
    Private Sub Control_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Cleared first, so AktiveRichtextbox stays Nothing unless sender is one of the three
            ' boxes. An AllevanRichTextbox with another name leaves the button states unchanged.
            AktiveRichtextbox = Nothing
            Dim ausschalten As Boolean = True
            If IstBeschreibbar Then
                If TypeOf sender Is AllevanRichTextbox Then
                    ausschalten = False
                    ' The sender is matched to the three designer boxes by control Name, not by
                    ' reference.
                    Select Case CType(sender, AllevanRichTextbox).Name
                        Case RtfGefaehrdung.Name
                            AktiveRichtextbox = RtfGefaehrdung
                            TsFormatierungGefaehrdung.Enabled = True
                            TsFormatierungInfotexte.Enabled = False
                            TsFormatierungSchutzmassnahmen.Enabled = False
                            BtnKiSucheGefaehrdung.Enabled = True
                            BtnKiSucheSchutzmassnahmen.Enabled = False
                            BtnKiChatGefaehrdung.Enabled = True
                            BtnKiChatSchutzmassnahmen.Enabled = False
                        ' The Infotexte box gets formatting only; neither AI search nor AI chat is
                        ' offered for it.
                        Case RtfInfotexte.Name
                            AktiveRichtextbox = RtfInfotexte
                            TsFormatierungGefaehrdung.Enabled = False
                            TsFormatierungInfotexte.Enabled = True
                            TsFormatierungSchutzmassnahmen.Enabled = False
                            BtnKiSucheGefaehrdung.Enabled = False
                            BtnKiSucheSchutzmassnahmen.Enabled = False
                            BtnKiChatGefaehrdung.Enabled = False
                            BtnKiChatSchutzmassnahmen.Enabled = False
                        Case RtfSchutzmassnahmen.Name
                            AktiveRichtextbox = RtfSchutzmassnahmen
                            TsFormatierungGefaehrdung.Enabled = False
                            TsFormatierungInfotexte.Enabled = False
                            TsFormatierungSchutzmassnahmen.Enabled = True
                            BtnKiSucheGefaehrdung.Enabled = False
                            BtnKiSucheSchutzmassnahmen.Enabled = True
                            BtnKiChatGefaehrdung.Enabled = False
                            BtnKiChatSchutzmassnahmen.Enabled = True
                    End Select
                ElseIf Not sender.Equals(TsFormatierungGefaehrdung) And Not sender.Equals(TsFormatierungInfotexte) And Not sender.Equals(TsFormatierungSchutzmassnahmen) Then
                    ausschalten = True
                End If
            Else
                ausschalten = True
            End If

            ' Reached for a read-only form and for every sender that is not a rich-text box.
            If ausschalten Then
                TsFormatierungGefaehrdung.Enabled = False
                TsFormatierungInfotexte.Enabled = False
                TsFormatierungSchutzmassnahmen.Enabled = False
                BtnKiSucheGefaehrdung.Enabled = False
                BtnKiSucheSchutzmassnahmen.Enabled = False
                BtnKiChatGefaehrdung.Enabled = False
                BtnKiChatSchutzmassnahmen.Enabled = False
            End If

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

#Region "Ereignishadler "

    ''' <summary>
    ''' Binds all control events in code. Both constructors call it as their last step, so filling
    ''' the controls during loading raises no TextChanged or CheckedChanged into these handlers. As
    ''' a result the record does not start out marked as changed.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        'Bilder
        AddHandler LbBilder.DoubleClick, AddressOf BilderOeffnen
        AddHandler LbBilder.KeyUp, AddressOf BilderOeffnen
        AddHandler LbBilder.DrawItem, AddressOf BildeintragZeichnen
        AddHandler LbBilder.Enter, AddressOf LbBilder_Enter
        ' Buttons are bound to MouseClick for the mouse and to KeyUp for the keyboard; the KeyUp
        ' handlers act only on Enter.
        AddHandler BtnBilderNeu.MouseClick, AddressOf BtnBilderNeu_Click
        AddHandler BtnBilderNeu.KeyUp, AddressOf BtnBilderNeu_KeyUp
        AddHandler BtnBilderBearbeiten.MouseClick, AddressOf BtnBilderBearbeiten_Click
        AddHandler BtnBilderBearbeiten.KeyUp, AddressOf BtnBilderBearbeiten_KeyUp
        AddHandler BtnBilderLoeschen.MouseClick, AddressOf BtnBilderLoeschen_Click
        AddHandler BtnBilderLoeschen.KeyUp, AddressOf BtnBilderLoeschen_KeyUp
        'Dokumente
        AddHandler LbDokumente.DoubleClick, AddressOf DokumenteOeffnen
        AddHandler LbDokumente.KeyUp, AddressOf DokumenteOeffnen
        AddHandler LbDokumente.DrawItem, AddressOf DokumenteneintragZeichnen
        AddHandler LbDokumente.Enter, AddressOf LbDokumente_Enter
        AddHandler BtnDokumenteNeu.MouseClick, AddressOf BtnDokumenteNeu_Click
        AddHandler BtnDokumenteNeu.KeyUp, AddressOf BtnDokumenteNeu_KeyUp
        AddHandler BtnDokumenteBearbeiten.MouseClick, AddressOf BtnDokumenteBearbeiten_Click
        AddHandler BtnDokumenteBearbeiten.KeyUp, AddressOf BtnDokumenteBearbeiten_KeyUp
        AddHandler BtnDokumenteLoeschen.MouseClick, AddressOf BtnDokumenteLoeschen_Click
        AddHandler BtnDokumenteLoeschen.KeyUp, AddressOf BtnDokumenteLoeschen_KeyUp
        'Speichern und Abbrechen
        AddHandler BtnSpeichern.MouseClick, AddressOf BtnSpeichern_Click
        AddHandler BtnSpeichern.KeyUp, AddressOf BtnSpeichern_KeyUp
        AddHandler BtnAbbrechen.MouseClick, AddressOf BtnAbbrechen_Click
        AddHandler BtnAbbrechen.KeyUp, AddressOf BtnAbbrechen_KeyUp
        AddHandler BtnSchließen.MouseClick, AddressOf BtnSchließen_Click
        AddHandler BtnSchließen.KeyUp, AddressOf BtnSchließen_KeyUp
        AddHandler BtnDrucken.MouseClick, AddressOf BtnDrucken_Click
        AddHandler BtnDrucken.KeyUp, AddressOf BtnDrucken_KeyUp

        'Beschriftung
        AddHandler BtnLesezeichenBearbeiten.Click, AddressOf BtnLesezeichenBearbeiten_Click

        'Daten bearbeitet
        AddHandler LblArbeitsbereich.Click, AddressOf LabelClick
        ' Clicking a caption focuses its field through LabelClick. GrpKommentar is included, so a
        ' click on the comment group focuses the comment box.
        AddHandler LblArbeitsbedingungen.Click, AddressOf LabelClick
        AddHandler LblTeilbereich.Click, AddressOf LabelClick
        AddHandler LblGefaehrdung.Click, AddressOf LabelClick
        AddHandler LblInfotexte.Click, AddressOf LabelClick
        AddHandler LblSchutzmassnahmen.Click, AddressOf LabelClick
        AddHandler GrpKommentar.Click, AddressOf LabelClick
        AddHandler LblMassnahmeBis.Click, AddressOf LabelClick
        AddHandler LblMassnahmeWer.Click, AddressOf LabelClick
        AddHandler LblWirksamkeitBis.Click, AddressOf LabelClick
        AddHandler LblWirksamkeitWer.Click, AddressOf LabelClick


        ' Both new-person buttons share one handler, which tells them apart by sender.
        AddHandler BtnVerantwortlicherNeu.Click, AddressOf BtnPersonalNeu_Click
        AddHandler BtnPrueferNeu.Click, AddressOf BtnPersonalNeu_Click


        ' Each text, rich-text, combo, radio, date and risk change below marks the record as
        ' changed through DatenAendern(True). The combo boxes use SelectedIndexChanged and reuse
        ' the text handler.
        AddHandler TxtArbeitsumgebung.TextChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler TxtArbeitsbereich.TextChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler TxtTeilbereich.TextChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler RtfGefaehrdung.TextChanged, AddressOf RtfBoxDetails_TextChanged
        AddHandler RtfSchutzmassnahmen.TextChanged, AddressOf RtfBoxDetails_TextChanged
        AddHandler RtfInfotexte.TextChanged, AddressOf RtfBoxDetails_TextChanged
        AddHandler TxtKommentar.TextChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler CboMassnahmeWer.SelectedIndexChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler RbnMassnahmeWieJa.CheckedChanged, AddressOf RbnMassnahmeWie_CheckedChanged
        AddHandler RbnMassnahmeWieNein.CheckedChanged, AddressOf RbnMassnahmeWie_CheckedChanged
        ' Both date pickers share one handler, which also enables or disables the matching
        ' appointment buttons.
        AddHandler DtpMassnahmeWann.SelectedDateChanged, AddressOf DtpBoxDetails_SelectedDateChanged
        AddHandler CboWirksamkeitWer.SelectedIndexChanged, AddressOf TxtBoxDetails_TextChanged
        AddHandler RbnWirksamkeitWieJa.CheckedChanged, AddressOf RbnWirksamkeitWie_CheckedChanged
        AddHandler RbnWirksamkeitWieNein.CheckedChanged, AddressOf RbnWirksamkeitWie_CheckedChanged
        AddHandler RbnWirksamkeitWieGeplant.CheckedChanged, AddressOf RbnWirksamkeitWie_CheckedChanged
        AddHandler DtpWirksamkeitWann.SelectedDateChanged, AddressOf DtpBoxDetails_SelectedDateChanged
        AddHandler RisikoFestlegen1.RisikoGeaendert, AddressOf RisikoFestlegen1_RisikoGeaendert

        ' All seven text boxes report focus to Control_Enter, so entering a plain text box
        ' disables the formatting toolbars and AI buttons.
        AddHandler TxtArbeitsbereich.Enter, AddressOf Control_Enter
        AddHandler TxtArbeitsumgebung.Enter, AddressOf Control_Enter
        AddHandler TxtTeilbereich.Enter, AddressOf Control_Enter
        AddHandler TxtKommentar.Enter, AddressOf Control_Enter
        AddHandler RtfGefaehrdung.Enter, AddressOf Control_Enter
        AddHandler RtfSchutzmassnahmen.Enter, AddressOf Control_Enter
        AddHandler RtfInfotexte.Enter, AddressOf Control_Enter

        ' Each formatting action has one handler shared by the three toolbars. The handler ignores
        ' which toolbar was clicked and formats AktiveRichtextbox.
        AddHandler BtnRtfGefaehrdungFett.Click, AddressOf AktiveRichtextbox_format_Fett
        AddHandler BtnRtfSchutzmassnahmenFett.Click, AddressOf AktiveRichtextbox_format_Fett
        AddHandler BtnRtfInfotexteFett.Click, AddressOf AktiveRichtextbox_format_Fett

        AddHandler BtnRtfGefaehrdungKursiv.Click, AddressOf AktiveRichtextbox_format_Kursiv
        AddHandler BtnRtfSchutzmassnahmenKursiv.Click, AddressOf AktiveRichtextbox_format_Kursiv
        AddHandler BtnRtfInfotexteKursiv.Click, AddressOf AktiveRichtextbox_format_Kursiv

        AddHandler BtnRtfGefaehrdungUnterstrichen.Click, AddressOf AktiveRichtextbox_format_Unterstrichen
        AddHandler BtnRtfSchutzmassnahmenUnterstrichen.Click, AddressOf AktiveRichtextbox_format_Unterstrichen
        AddHandler BtnRtfInfotexteUnterstrichen.Click, AddressOf AktiveRichtextbox_format_Unterstrichen

        AddHandler BtnRtfGefaehrdungAufzaehlung.Click, AddressOf AktiveRichtextbox_format_Aufzaehlung
        AddHandler BtnRtfSchutzmassnahmenAufzaehlung.Click, AddressOf AktiveRichtextbox_format_Aufzaehlung
        AddHandler BtnRtfInfotexteAufzaehlung.Click, AddressOf AktiveRichtextbox_format_Aufzaehlung

        AddHandler BtnRtfGefaehrdungTextfarbe.Click, AddressOf AktiveRichtextbox_format_Textfarbe
        AddHandler BtnRtfSchutzmassnahmenTextfarbe.Click, AddressOf AktiveRichtextbox_format_Textfarbe
        AddHandler BtnRtfInfotexteTextfarbe.Click, AddressOf AktiveRichtextbox_format_Textfarbe

        AddHandler BtnRtfGefaehrdungFormatierung.Click, AddressOf AktiveRichtextbox_format_TextFormatierung
        AddHandler BtnRtfSchutzmassnahmenFormatierung.Click, AddressOf AktiveRichtextbox_format_TextFormatierung
        AddHandler BtnRtfInfotexteFormatierung.Click, AddressOf AktiveRichtextbox_format_TextFormatierung
        ' All four appointment buttons end in TerminVerschicken, which tells them apart by sender.
        AddHandler BtnMassnahmeMailTo.Click, AddressOf BtnMassnahmeMailTo_Click
        AddHandler BtnMassnahmeMailToKalender.Click, AddressOf BtnMassnahmeMailToKalender_Click
        AddHandler BtnWirksamkeitskontrolleMailTo.Click, AddressOf BtnWirksamkeitskontrolleMailTo_Click
        AddHandler BtnWirksamkeitskontrolleMailToKalender.Click, AddressOf BtnWirksamkeitskontrolleMailToKalender_Click

        ' AI search and AI chat each have a handler per box, and each handler passes that box's
        ' selected text.
        AddHandler BtnKiSucheGefaehrdung.Click, AddressOf suchen_Gefaehrdung
        AddHandler BtnKiSucheSchutzmassnahmen.Click, AddressOf suchen_Schutzmassnahme

        AddHandler BtnKiChatGefaehrdung.Click, AddressOf KI_Chat_Gefaehrdung
        AddHandler BtnKiChatSchutzmassnahmen.Click, AddressOf KI_Chat_Schutzmassnahmen

        'Short Keys'
        AddHandler Me.KeyDown, AddressOf Ctrl_s_KeyDown
        AddHandler Me.KeyDown, AddressOf Ctrl_p_KeyDown

        'Speichern beim Schließen:
        AddHandler Me.FormClosing, AddressOf BeurteilungszeileErfassen_RTF_FormClosing

    End Sub

    ''' <summary>
    ''' Parameterless wrappers like this one can be attached to events because Visual Basic relaxes
    ''' delegate signatures. They only forward to the worker methods further down.
    ''' </summary>
    Private Sub BilderOeffnen()
        Bilder_Oeffnen()
    End Sub

    ''' <summary>
    ''' Entering the pictures list selects its first entry when none is selected, so the edit and
    ''' delete buttons have a target.
    ''' </summary>
    Private Sub LbBilder_Enter()
        ErstesBildAuswaehlen()
    End Sub

    Private Sub BtnBilderNeu_Click()
        Bilder_Hinzufuegen()
    End Sub

    Private Sub BtnBilderNeu_KeyUp(sender As Object, e As KeyEventArgs)
        Bilder_Hinzufuegen_Taste(sender, e)
    End Sub

    Private Sub BtnBilderBearbeiten_Click()
        Bilder_Bearbeiten()
    End Sub

    Private Sub BtnBilderBearbeiten_KeyUp(sender As Object, e As KeyEventArgs)
        Bilder_Bearbeiten_Taste(sender, e)
    End Sub

    Private Sub BtnBilderLoeschen_Click()
        Bilder_Loeschen()
    End Sub

    Private Sub BtnBilderLoeschen_KeyUp(sender As Object, e As KeyEventArgs)
        Bilder_Loeschen_Taste(sender, e)
    End Sub

    Private Sub DokumenteOeffnen()
        Dokumente_Oeffnen()
    End Sub

    Private Sub LbDokumente_Enter()
        ErstesDokumentAuswaehlen()
    End Sub

    Private Sub BtnDokumenteNeu_Click()
        Dokumente_Hinzufuegen()
    End Sub

    Private Sub BtnDokumenteNeu_KeyUp(sender As Object, e As KeyEventArgs)
        Dokumente_Hinzufuegen_Taste(sender, e)
    End Sub

    Private Sub BtnDokumenteBearbeiten_Click()
        Dokumente_Bearbeiten()
    End Sub

    Private Sub BtnDokumenteBearbeiten_KeyUp(sender As Object, e As KeyEventArgs)
        Dokumente_Bearbeiten_Taste(sender, e)
    End Sub

    Private Sub BtnDokumenteLoeschen_Click()
        Dokumente_Loeschen()
    End Sub

    Private Sub BtnDokumenteLoeschen_KeyUp(sender As Object, e As KeyEventArgs)
        Dokumente_Loeschen_Taste(sender, e)
    End Sub

    Private Sub BtnSpeichern_Click()
        GefaehrdungszeileSpeichern()
    End Sub

    Private Sub BtnSpeichern_KeyUp(sender As Object, e As KeyEventArgs)
        Speichern_Taste(sender, e)
    End Sub

    ''' <summary>
    ''' Cancel reverts the form to the backup copy; it does not close the form.
    ''' </summary>
    Private Sub BtnAbbrechen_Click()
        GefaehrdungszeileZuruecksetzen()
    End Sub

    Private Sub BtnAbbrechen_KeyUp(sender As Object, e As KeyEventArgs)
        Zuruecksetzen_Taste(sender, e)
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, so this button still goes through the unsaved-changes prompt.
    ''' </summary>
    Private Sub BtnSchließen_Click()
        Schliessen()
    End Sub

    Private Sub BtnSchließen_KeyUp(sender As Object, e As KeyEventArgs)
        Schliessen_Taste(sender, e)
    End Sub

    ''' <summary>
    ''' Printing first saves through GefaehrdungszeileSpeichern, then opens the print dialog.
    ''' </summary>
    Private Sub BtnDrucken_Click()
        GefaehrdungszeileDrucken()
    End Sub

    Private Sub BtnDrucken_KeyUp(sender As Object, e As KeyEventArgs)
        Drucken_Taste(sender, e)
    End Sub

    Private Sub BtnLesezeichenBearbeiten_Click()
        LesezeichenZuordnen()
    End Sub

    ''' <summary>
    ''' Ein Klick auf eine Beschriftung markiert das zugehörige Feld.
    ''' </summary>
    Private Sub LabelClick(sender As Object, e As EventArgs)
        ' Select Case True runs the first Case whose condition is True, and each condition
        ' compares the sender by reference. Example: a click on LblTeilbereich goes to
        ' TeilbereichMarkieren and then ElementAuswaehlen(TxtTeilbereich.Name), which puts the
        ' caret at the end of that box and focuses it. Senders not listed are ignored.
        Select Case True
            Case sender Is LblArbeitsbereich : ArbeitsbereichMarkieren(sender, e)
            Case sender Is LblArbeitsbedingungen : ArbeitsbeschreibungMarkieren()
            Case sender Is LblTeilbereich : TeilbereichMarkieren()
            Case sender Is LblGefaehrdung : GefaehrdungMarkieren()
            Case sender Is LblInfotexte : InfotexteMarkieren()
            Case sender Is LblSchutzmassnahmen : SchutzmassnahmenMarkieren()
            Case sender Is GrpKommentar : KommentarMarkieren()
            Case sender Is LblMassnahmeBis : MassnahmeTerminMarkieren()
            Case sender Is LblMassnahmeWer : MassnahmeWerMarkieren()
            ' DtpMassnahmeWann_Click and CboMassnahmeWer_Click select the Wirksamkeit fields.
            Case sender Is LblWirksamkeitBis : DtpMassnahmeWann_Click()
            Case sender Is LblWirksamkeitWer : CboMassnahmeWer_Click()
        End Select
    End Sub

    ''' <summary>
    ''' Legt eine neue Person an: CboWirksamkeitWer_Click für den Verantwortlichen,
    ''' CboWirksamkeitWer_EditValueChanged für den Prüfer.
    ''' </summary>
    Private Sub BtnPersonalNeu_Click(sender As Object, e As EventArgs)
        If sender Is BtnVerantwortlicherNeu Then
            CboWirksamkeitWer_Click()
        Else
            CboWirksamkeitWer_EditValueChanged()
        End If
    End Sub

    ''' <summary>
    ''' The text, combo and radio handlers all reduce to DatenAendern(True); which control changed
    ''' does not matter.
    ''' </summary>
    Private Sub TxtBoxDetails_TextChanged()
        DatenAendern(True)
    End Sub

    Private Sub RtfBoxDetails_TextChanged()
        DatenAendern(True)
    End Sub

    Private Sub RbnMassnahmeWie_CheckedChanged()
        DatenAendern(True)
    End Sub

    Private Sub RbnWirksamkeitWie_CheckedChanged()
        DatenAendern(True)
    End Sub

    ''' <summary>
    ''' Only DtpMassnahmeWann is checked; any other sender is treated as the effectiveness date
    ''' picker.
    ''' </summary>
    Private Sub DtpBoxDetails_SelectedDateChanged(sender As Object, e As EventArgs)
        If sender Is DtpMassnahmeWann Then
            DtpMassnahmeWann_SelectedDataChanged()
        Else
            DtpWirksamkeitWann_SelectedDataChanged()
        End If
    End Sub

    Private Sub suchen_Gefaehrdung(sender As Object, e As EventArgs)
        BtnKIsuchenGefaehrdung_Click(sender, e)
    End Sub

    Private Sub suchen_Schutzmassnahme(sender As Object, e As EventArgs)
        BtnKIsuchenSchutzmassnahmen_Click(sender, e)
    End Sub

    Private Sub KI_Chat_Gefaehrdung(sender As Object, e As EventArgs)
        BtnKIchatGefaehrdung_Click(sender, e)
    End Sub

    Private Sub KI_Chat_Schutzmassnahmen(sender As Object, e As EventArgs)
        BtnKIchatSchutzmassnahmen_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Strg+S speichert; Escape schließt über BeurteilungszeileErfassen_RTF_KeyDown.
    ''' </summary>
    Private Sub Ctrl_s_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Control AndAlso e.KeyCode = Keys.S Then GefaehrdungszeileSpeichern()
        ' Forwarding every key here is what makes Escape close the form. Ctrl_p_KeyDown, attached
        ' second, runs after this handler for the same key.
        BeurteilungszeileErfassen_RTF_KeyDown(sender, e)
    End Sub

    Private Sub Ctrl_p_KeyDown(sender As Object, e As KeyEventArgs)
        ' Ctrl+P prints. Because printing saves first, it may also show the save validation
        ' message.
        If e.Control AndAlso e.KeyCode = Keys.P Then GefaehrdungszeileDrucken()
    End Sub

    ''' <summary>
    ''' FormClosingEventArgs derives from CancelEventArgs, so the shared closing logic can set
    ''' e.Cancel to keep the form open.
    ''' </summary>
    Private Sub BeurteilungszeileErfassen_RTF_FormClosing(sender As Object, e As FormClosingEventArgs)
        BeurteilungszeileErfassen_RTF_Closing(sender, e)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Wraps _RTF_SelectionHangingIndent; Rtf_KeyDown reads it for every Tab step.
    ''' </summary>
    Private Property RTF_SelectionHangingIndent As Integer
        Get
            Return _RTF_SelectionHangingIndent
        End Get
        Set(value As Integer)
            _RTF_SelectionHangingIndent = value
        End Set
    End Property

    ''' <summary>
    ''' Recomputed on every read. The form is writable only when the user's Berechtigung is at least
    ''' 1 and the mode is not Anzeigen. Examples: Berechtigung 0 in Bearbeiten gives False, 2 in
    ''' Anzeigen gives False, 2 in Neuanlage gives True.
    ''' </summary>
    Private ReadOnly Property IstBeschreibbar As Boolean
        Get
            Dim beschreibbar As Boolean = True
            If AktuellerBenutzer.Berechtigung < 1 Then
                beschreibbar = False
            Else
                beschreibbar = True
            End If
            If AktuellerAnzeigemodus = Globales.Bearbeitungsmodus.Anzeigen Then
                beschreibbar = False
            End If
            Return beschreibbar
        End Get
    End Property

#End Region

#Region "Subs"

    ''' <summary>
    ''' Keeps the dirty flag, the Save and Cancel buttons and the status text in step. True comes
    ''' from every change handler and from picture or document edits. False comes at the end of
    ''' GefaehrdungszeileAnzeigen and after a save, and shows the saved message.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        BtnSpeichern.Enabled = aendern
        BtnAbbrechen.Enabled = aendern
        DatenGeaendert = aendern
        If aendern Then
            Statusmeldung.Text = "Der Datensatz weist noch nicht gespeicherte Änderungen auf."
        Else
            Statusmeldung.Text = "Der Datensatz wurde gespeichert."
        End If
    End Sub

    ''' <summary>
    ''' Creates an appointment for the measure or for the effectiveness check, depending on the
    ''' sender. The line is saved first; the date checks and the export then read
    ''' AngezeigterDatensatz. The two MailTo buttons call the mail variants directly. The two
    ''' Kalender buttons ask whether to open an .ics file from the temp folder or to store it in a
    ''' chosen folder.
    ''' </summary>
    Private Sub TerminVerschicken(sender As Object)
        NLogger.Log.Trace("")
        If AngezeigterDatensatz Is Nothing Then
            Exit Sub
        End If
        GefaehrdungszeileSpeichern()
        Dim returnCode As New ReturnValue(False, "")
        ' returnCode.Success works as three states: Nothing means no result yet, False an error
        ' that is shown at the end, True success. The Is Nothing checks below depend on this start
        ' value.
        With returnCode
            .Success = Nothing
        End With
        Select Case True
            ' A missing date on the record turns Success to False with a message. That skips the
            ' export and leads straight to the error dialog.
            Case sender.Equals(BtnMassnahmeMailTo), sender.Equals(BtnMassnahmeMailToKalender)
                'Maßnahmetermin
                Dim wann As Date? = AngezeigterDatensatz.MassnahmeWann
                If Not wann.HasValue Then
                    returnCode.SetValues(False, "Es wurde kein Datum für die Maßnahme hinterlegt.")
                End If
            Case sender.Equals(BtnWirksamkeitskontrolleMailTo), sender.Equals(BtnWirksamkeitskontrolleMailToKalender)
                'Wirksamkeitstermin
                Dim wann As Date? = AngezeigterDatensatz.WirksamkeitWann
                If Not wann.HasValue Then
                    returnCode.SetValues(False, "Es wurde kein Datum für die Wirksamkeitskontrolle hinterlegt.")
                End If
        End Select
        ' Dispatch is by button Name. The MailTo buttons take the mail variants; anything else,
        ' that is the two Kalender buttons, reaches the choice dialog.
        If returnCode.Success Is Nothing Then
            Select Case sender.Name
                Case BtnMassnahmeMailTo.Name
                    returnCode = IcalConverter.GetMassnahme_Mail(AngezeigterDatensatz)
                Case BtnWirksamkeitskontrolleMailTo.Name
                    returnCode = IcalConverter.GetWirksamkeit_Mail(AngezeigterDatensatz)
                Case Else
                    Dim optionen As New List(Of String) From {
                    "Kalender",
                    "Datei"
                }
                    Dim dia As AuswahlDialog = New AuswahlDialog("Möchten Sie den Termin in den eignen Kalender eintragen oder als ics-Datei ablegen?", optionen, "Mail", "", "Termin")
                    dia.MaximizeBox = False
                    If dia.ShowDialog = DialogResult.OK Then
                        Dim pfad As PathInfo = Nothing
                        ' Options are compared upper-cased. 'Kalender' writes into the system temp
                        ' folder, and 'Datei' asks for a folder. A cancelled folder dialog leaves
                        ' pfad Nothing, so nothing is exported and Success stays Nothing, which
                        ' shows no error.
                        Select Case dia.SelectedOption.ToUpper
                            Case ("Kalender").ToUpper
                                pfad = New PathInfo(My.Computer.FileSystem.SpecialDirectories.Temp)
                            Case ("Datei").ToUpper
                                pfad = New PathInfo
                                If Not pfad.OpenFolderBrowserDialog("", "Wählen Sie den Ordner, an dem die Datei abgelegt werden soll", Me) Then
                                    pfad = Nothing
                                End If
                            Case ""
                                'Wird nicht erreicht, weil der Fall des Abbrechens schon abgefangen wird
                            Case Else
                                returnCode.SetValues(False, "Die gewählte Option wird nicht unterstützt.")
                        End Select

                        If pfad IsNot Nothing Then
                            Select Case sender.Name
                                Case BtnMassnahmeMailToKalender.Name
                                    returnCode = IcalConverter.GetMassnahme_Datei(AngezeigterDatensatz, pfad.FullPath)
                                Case BtnWirksamkeitskontrolleMailToKalender.Name
                                    returnCode = IcalConverter.GetWirksamkeit_Datei(AngezeigterDatensatz, pfad.FullPath)
                                Case Else
                                    returnCode.SetValues(False, "Die gewählte Datenquelle wird nicht unterstützt.")
                            End Select
                        End If

                        ' If Success is still Nothing here, the nullable Boolean counts as False
                        ' in this If, so nothing happens.
                        If returnCode.Success Then
                            If dia.SelectedOption.ToUpper = "Datei".ToUpper Then
                                ' After a file export the user can pick 'Ordner öffnen'. Any
                                ' choice containing 'öffnen' starts Explorer with /select on
                                ' returnCode.Message, the path that the export returned. When
                                ' JV_DEBUG_DEV is set, the message is also appended to the success
                                ' text.
                                If AuswahlDialog.SingleUse("Die gewählten Daten wurden erfolgreich exportiert." & If(JV_DEBUG_DEV, ($"{vbNewLine}[JV_DEBUG_DEV]{vbNewLine}" & returnCode.Message), ""), New List(Of String) From {"OK", "Ordner öffnen"}, "OK", "OK", "Export").ToLower.Contains("öffnen") Then
                                    Process.Start("explorer.exe", $"/select,""{returnCode.Message}""")
                                End If
                            Else
                                ' For 'Kalender', the exported file in the temp folder is handed
                                ' to DateiOeffnen.
                                DateiOeffnen(returnCode.Message)
                            End If
                        End If
                    End If
            End Select
        End If

        ' Only an explicit False shows the error. Nothing, as after a cancelled dialog, stays
        ' silent.
        If returnCode.Success IsNot Nothing AndAlso Not returnCode.Success Then
            AuswahlDialog.SingleUse($"Der Termin kann momentan nicht erstellt werden.{vbNewLine}{returnCode.Message}", MsgBoxStyle.Critical, "Fehler")
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the responsible-person list so that it contains both the person stored on the
    ''' record and the one chosen in the combo box. It restores the selection in this order: combo
    ''' choice first, the record's person second, else index 0. Example: the record holds Id 7 and
    ''' the user has picked Id 12; after a reload Id 12 stays selected. On the first call from the
    ''' constructor the combo has no data source yet, so the record's person is selected.
    ''' </summary>
    Private Sub MassnahmeWerAuswahlLaden()
        NLogger.Log.Trace("")
        Try
            'Neue Logik:
            'Selected Value = Personal.ID
            Dim personalAuswahl As List(Of Personal) = Nothing
            'Person aus AngezeigterDatensatz
            Dim aktuellerVerantwortlicher As Personal = Nothing
            If AngezeigterDatensatz IsNot Nothing Then
                aktuellerVerantwortlicher = AngezeigterDatensatz.MassnahmeWerPersonal
            End If
            'ID aus Auswahlbox
            Dim ausgewaehlterVerantwortlicher As Personal = Nothing
            ' SelectedValue is Nothing before the first binding, and negative values are skipped,
            ' so only a real Id is looked up.
            If CboMassnahmeWer.SelectedValue IsNot Nothing AndAlso CboMassnahmeWer.SelectedValue >= 0 Then
                ausgewaehlterVerantwortlicher = Personal.PersonallistePersonZuIdErmitteln(CboMassnahmeWer.SelectedValue, False)
            End If
            'Liste mit Personen
            personalAuswahl = Personal.PersonalListeGefiltertFuerAuswahl(New List(Of String) From {""}, New List(Of Personal) From {aktuellerVerantwortlicher, ausgewaehlterVerantwortlicher}, False, True, False)


            ' A new BindingSource is bound each time. DisplayMember and ValueMember name
            ' properties of the Personal objects, and SelectedValue is the person's Id.
            CboMassnahmeWer.DataSource = New BindingSource(personalAuswahl, Nothing)
            CboMassnahmeWer.DisplayMember = "DisplayMember"
            CboMassnahmeWer.ValueMember = "ValueMember"
            ' Only an Id above 0 counts as a selection; Id 0 or less falls through to the next
            ' choice.
            If ausgewaehlterVerantwortlicher IsNot Nothing AndAlso ausgewaehlterVerantwortlicher.Id > 0 Then
                CboMassnahmeWer.SelectedValue = ausgewaehlterVerantwortlicher.Id
            ElseIf aktuellerVerantwortlicher IsNot Nothing AndAlso aktuellerVerantwortlicher.Id > 0 Then
                CboMassnahmeWer.SelectedValue = aktuellerVerantwortlicher.Id
            Else
                CboMassnahmeWer.SelectedIndex = 0
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same procedure as MassnahmeWerAuswahlLaden, for the effectiveness checker. It uses the
    ''' record's WirksamkeitWerPersonal and passes different filter flags to
    ''' PersonalListeGefiltertFuerAuswahl.
    ''' </summary>
    Private Sub WirksamkeitWerAuswahlLaden()
        NLogger.Log.Trace("")
        Try
            'Neue Logik:
            'Selected Value = Personal.ID
            Dim personalAuswahl As List(Of Personal)
            'Person aus AngezeigterDatensatz
            Dim aktuellerVerantwortlicher As Personal = Nothing
            If AngezeigterDatensatz IsNot Nothing Then
                aktuellerVerantwortlicher = AngezeigterDatensatz.WirksamkeitWerPersonal
            End If
            'ID aus Auswahlbox
            Dim ausgewaehlterVerantwortlicher As Personal = Nothing
            If CboWirksamkeitWer.SelectedValue IsNot Nothing AndAlso CboWirksamkeitWer.SelectedValue >= 0 Then
                ausgewaehlterVerantwortlicher = Personal.PersonallistePersonZuIdErmitteln(CboWirksamkeitWer.SelectedValue, False)
            End If
            'Liste mit Personen
            personalAuswahl = Personal.PersonalListeGefiltertFuerAuswahl(New List(Of String) From {""}, New List(Of Personal) From {aktuellerVerantwortlicher, ausgewaehlterVerantwortlicher}, False,
                                                                         False, True)

            CboWirksamkeitWer.DataSource = New BindingSource(personalAuswahl, Nothing)
            CboWirksamkeitWer.DisplayMember = "DisplayMember"
            CboWirksamkeitWer.ValueMember = "ValueMember"
            If ausgewaehlterVerantwortlicher IsNot Nothing AndAlso ausgewaehlterVerantwortlicher.Id > 0 Then
                CboWirksamkeitWer.SelectedValue = ausgewaehlterVerantwortlicher.Id
            ElseIf aktuellerVerantwortlicher IsNot Nothing AndAlso aktuellerVerantwortlicher.Id > 0 Then
                CboWirksamkeitWer.SelectedValue = aktuellerVerantwortlicher.Id
            Else
                CboWirksamkeitWer.SelectedIndex = 0
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Zeigt die Gefährdungszeile aus AngezeigterDatensatz an.
    ''' </summary>
    Private Sub GefaehrdungszeileAnzeigen(Optional elementAusgewaehlt As String = "")
        ' Pushes every field of AngezeigterDatensatz into the controls, then fills the picture and
        ' document lists, and ends with DatenAendern(False). Once the handlers are attached, the
        ' assignments below raise change events that set the dirty flag. The final call clears
        ' that flag again, so a reset from the backup does not leave the form marked as changed.
        NLogger.Log.Trace("")
        ' When JV_DEBUG_DEV is set, the record Id is appended to the window title on each call.
        If JV_DEBUG_DEV Then Me.Text &= " [JV_DEBUG_DEV] (" & AngezeigterDatensatz.Id & ")"

        Try
            ' The header texts come from the globally selected assessment and organisation unit.
            ' If either lookup throws, both labels are blanked rather than half filled.
            LblUeberschrift.Text = AktuelleBeurteilung.Bezeichnung
            LblOrganisationseinheit.Text = Organisationseinheit.BrotkrumenpfadErmitteln(AktuelleOrgEinheit)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            LblUeberschrift.Text = ""
            LblOrganisationseinheit.Text = ""
        End Try

        TxtArbeitsbereich.Text = AngezeigterDatensatz.Arbeitsbereich
        TxtArbeitsumgebung.Text = AngezeigterDatensatz.Arbeitsumgebung
        TxtTeilbereich.Text = AngezeigterDatensatz.Teilbereich

        ' Leading whitespace is stripped from the stored rich text before it is given to each box.
        RtfGefaehrdung.RichText = AngezeigterDatensatz.Gefaehrdung.TrimStart()
        RtfSchutzmassnahmen.RichText = AngezeigterDatensatz.Schutzmassnahmen.TrimStart()
        RtfInfotexte.RichText = AngezeigterDatensatz.Infotexte.TrimStart()
        TxtKommentar.Text = AngezeigterDatensatz.Kommentar

        RisikoFestlegen1.AngezeigtesRisiko = AngezeigterDatensatz.RisikoRisiko
        RisikoFestlegen1.RisikoBewertungsmethode = AngezeigterDatensatz.RisikoBewertungsmethode

        Try
            ' A person Id without a value empties the combo (SelectedIndex -1) instead of keeping
            ' the previous choice.
            If AngezeigterDatensatz.MassnahmeWer.HasValue Then
                CboMassnahmeWer.SelectedValue = AngezeigterDatensatz.MassnahmeWer
            Else
                CboMassnahmeWer.SelectedIndex = -1
            End If
            DtpMassnahmeWann.SelectedDate = AngezeigterDatensatz.MassnahmeWann
            ' The appointment buttons follow the date: without a date there is nothing to send.
            BtnMassnahmeMailTo.Enabled = DtpMassnahmeWann.SelectedDate IsNot Nothing
            BtnMassnahmeMailToKalender.Enabled = DtpMassnahmeWann.SelectedDate IsNot Nothing
            ' MassnahmeWie is a plain yes/no, so exactly one of its two radio buttons is checked.
            If AngezeigterDatensatz.MassnahmeWie Then
                RbnMassnahmeWieJa.Checked = True
            Else
                RbnMassnahmeWieNein.Checked = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        Try
            If AngezeigterDatensatz.WirksamkeitWer.HasValue Then
                CboWirksamkeitWer.SelectedValue = AngezeigterDatensatz.WirksamkeitWer
            Else
                CboWirksamkeitWer.SelectedIndex = -1
            End If
            DtpWirksamkeitWann.SelectedDate = AngezeigterDatensatz.WirksamkeitWann
            BtnWirksamkeitskontrolleMailTo.Enabled = DtpWirksamkeitWann.SelectedDate IsNot Nothing
            BtnWirksamkeitskontrolleMailToKalender.Enabled = DtpWirksamkeitWann.SelectedDate IsNot Nothing
            ' WirksamkeitWie has three states: Nothing shows 'geplant', True shows 'ja', False
            ' shows 'nein'. GefaehrdungszeileSpeichern maps them back the same way.
            If AngezeigterDatensatz.WirksamkeitWie Is Nothing Then
                RbnWirksamkeitWieGeplant.Checked = True
            Else
                If AngezeigterDatensatz.WirksamkeitWie Then
                    RbnWirksamkeitWieJa.Checked = True
                Else
                    RbnWirksamkeitWieNein.Checked = True
                End If
            End If
            RisikoFestlegen1.AngezeigtesRisikoWirksamkeit = AngezeigterDatensatz.WirksamkeitRisikoRisiko
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        'Angehängte Bilder und Dokumente anzeigen
        GefaehrdungsBilderAnzeigen()
        GefaehrdungsDokumenteAnzeigen()
        DatenAendern(False)
    End Sub

#End Region


    ''' <summary>
    ''' Rebuilds the pictures list from the record, leaving out entries flagged LoeschenVorgemerkt.
    ''' Deleted pictures stay in AngezeigterDatensatz.GefaehrdungsBilder, and only the flag keeps
    ''' them off the list.
    ''' </summary>
    Private Sub GefaehrdungsBilderAnzeigen()
        Log.Trace("")
        Try
            LbBilder.Items.Clear()
            LbBilder.DisplayMember = "DisplayMember"
            LbBilder.ValueMember = "ValueMember"

            For Each b As GefaehrdungsBild In AngezeigterDatensatz.GefaehrdungsBilder
                If b.LoeschenVorgemerkt = False Then
                    LbBilder.Items.Add(b)
                End If
            Next
            ' The edit and delete buttons depend on the new item count, so they are updated after
            ' the list is filled.
            BilderButtonsUmschalten()
        Catch ex As Exception

            Log.Error(ex)

        End Try
    End Sub


    ''' <summary>
    ''' Same as for pictures: the document list is rebuilt from the record without entries flagged
    ''' for deletion, then the buttons are updated.
    ''' </summary>
    Private Sub GefaehrdungsDokumenteAnzeigen()
        Log.Trace("")
        Try
            LbDokumente.Items.Clear()
            LbDokumente.DisplayMember = "DisplayMember"
            LbDokumente.ValueMember = "ValueMember"
            For Each d As GefaehrdungsDokument In AngezeigterDatensatz.GefaehrdungsDokumente
                If d.LoeschenVorgemerkt = False Then
                    LbDokumente.Items.Add(d)
                End If
            Next

            DokumenteButtonsUmschalten()
        Catch ex As Exception

            Log.Error(ex)

        End Try
    End Sub



    ''' <summary>
    ''' Validates the input, copies every control value into AngezeigterDatensatz and writes it with
    ''' SpeichernInDB. Only a successful write refreshes the backup copy, so Cancel afterwards
    ''' returns to the saved state. A failed write is turned into an exception and reported in the
    ''' catch block.
    ''' </summary>
    Private Sub GefaehrdungszeileSpeichern()
        Log.Trace("")

        Dim r As ReturnValue

        Dim speichern As Boolean = True
        Try

            ' An effectiveness judged 'ja' or 'nein' needs a check date that is not after today.
            ' 'geplant' and an empty date are not checked.
            If Me.RbnWirksamkeitWieJa.Checked Or Me.RbnWirksamkeitWieNein.Checked Then
                If Me.DtpWirksamkeitWann.SelectedDate Is Nothing = False Then
                    ' Compared by date only. Example: with the check set for the day after today
                    ' and 'ja' chosen, the message appears and nothing is copied or written. A
                    ' check dated today is accepted.
                    If CDate(Me.DtpWirksamkeitWann.SelectedDate.Value.Date) > Today.Date Then
                        AuswahlDialog.SingleUse("Solange das Datum der Wirksamkeitskontrolle in der Zukunft liegt, kann die Wirksamkeit nicht beurteilt werden, die Kontrolle kann nur 'geplant' sein. ", MsgBoxStyle.Information, "Fehler")
                        speichern = False
                    End If
                End If
            End If


            If speichern = True Then
                AngezeigterDatensatz.Arbeitsbereich = TxtArbeitsbereich.Text
                AngezeigterDatensatz.Arbeitsumgebung = TxtArbeitsumgebung.Text
                AngezeigterDatensatz.Teilbereich = Me.TxtTeilbereich.Text
                AngezeigterDatensatz.Gefaehrdung = Me.RtfGefaehrdung.RichText
                ' Each rich-text field is stored twice: as RichText and as plain text from
                ' NurText.
                AngezeigterDatensatz.GefaehrdungTEXT = Me.RtfGefaehrdung.NurText
                AngezeigterDatensatz.Schutzmassnahmen = Me.RtfSchutzmassnahmen.RichText
                AngezeigterDatensatz.SchutzmassnahmenTEXT = Me.RtfSchutzmassnahmen.NurText
                AngezeigterDatensatz.Infotexte = Me.RtfInfotexte.RichText
                AngezeigterDatensatz.InfotexteTEXT = Me.RtfInfotexte.NurText
                AngezeigterDatensatz.Kommentar = Me.TxtKommentar.Text
                AngezeigterDatensatz.RisikoRisiko = Me.RisikoFestlegen1.AngezeigtesRisiko
                AngezeigterDatensatz.RisikoBewertungsmethodeCode = Me.RisikoFestlegen1.RisikoBewertungsmethode

                ' The measure and effectiveness values sit in their own Try blocks. An error there
                ' is logged, and the write still happens with the values copied so far.
                Try
                    AngezeigterDatensatz.MassnahmeWann = Me.DtpMassnahmeWann.SelectedDate
                    ' No selection clears the Personal object; otherwise only the Id is set from
                    ' SelectedValue.
                    If CboMassnahmeWer.SelectedValue Is Nothing Then
                        AngezeigterDatensatz.MassnahmeWerPersonal = Nothing
                    Else
                        AngezeigterDatensatz.MassnahmeWer = Me.CboMassnahmeWer.SelectedValue
                    End If


                    AngezeigterDatensatz.MassnahmeWie = Me.RbnMassnahmeWieJa.Checked

                Catch ex As Exception
                    Log.Error(ex)
                End Try
                Try
                    AngezeigterDatensatz.WirksamkeitWann = Me.DtpWirksamkeitWann.SelectedDate
                    If CboWirksamkeitWer.SelectedValue Is Nothing Then
                        AngezeigterDatensatz.WirksamkeitWerPersonal = Nothing
                    Else
                        AngezeigterDatensatz.WirksamkeitWer = Me.CboWirksamkeitWer.SelectedValue
                    End If
                    ' 'geplant' is stored as Nothing; otherwise True is stored for 'ja' and False
                    ' for 'nein', the reverse of the mapping in GefaehrdungszeileAnzeigen.
                    If Me.RbnWirksamkeitWieGeplant.Checked Then
                        AngezeigterDatensatz.WirksamkeitWie = Nothing
                    Else
                        AngezeigterDatensatz.WirksamkeitWie = CType(Me.RbnWirksamkeitWieJa.Checked, Boolean)
                    End If
                    AngezeigterDatensatz.WirksamkeitRisikoRisiko = Me.RisikoFestlegen1.AngezeigtesRisikoWirksamkeit

                Catch ex As Exception
                    Log.Error(ex)
                End Try

                ' Tells the owner to reload its data; it is set before the write is attempted.
                DatenExternNeuLaden = True
                r = AngezeigterDatensatz.SpeichernInDB(True)
                If r.Success = True Then
                    ' On success the backup becomes a fresh Copy of the saved record. The line's
                    ' Id is kept as the last edited one, which LesezeichenAnzeigen highlights.
                    SicherungskopieDatensatz = AngezeigterDatensatz.Copy(False)
                    ConfigurationManager.LetzteGefaehrdungsZeileId = AngezeigterDatensatz.Id
                Else
                    ' Turns the failed ReturnValue into an exception, so its message reaches the
                    ' dialog in the catch block.
                    Throw New Exception(r.Message)
                End If
                DatenAendern(False)

            End If
        Catch ex As Exception

            Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Speichern des Datensatzes: " & ex.Message, MsgBoxStyle.Exclamation, "Fehler")

            DatenAendern(False)
        End Try


    End Sub




    ''' <summary>
    ''' Discards unsaved edits: AngezeigterDatensatz is replaced by a Copy of the backup, and all
    ''' controls are refilled from it.
    ''' </summary>
    Private Sub GefaehrdungszeileZuruecksetzen()
        Log.Trace("")
        Try
            AngezeigterDatensatz = SicherungskopieDatensatz.Copy(False)
            GefaehrdungszeileAnzeigen("")
            ' Set after GefaehrdungszeileAnzeigen, whose DatenAendern(False) has just written the
            ' 'saved' text.
            Statusmeldung.Text = "Ihre Änderungen wurden rückgängig gemacht."
        Catch ex As Exception

            Log.Error(ex)
        End Try
    End Sub


#Region "Gefährdungstext formatieren"
    ''' <summary>
    ''' Opens a font dialog preset with the selection's font and color, and applies both only when
    ''' the dialog is closed with OK.
    ''' </summary>
    Private Sub AktiveRichtextbox_format_TextFormatierung(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            Dim f As New FontDialog
            With f
                .ShowColor = True
                .Font = AktiveRichtextbox.RTB.SelectionFont
                .Color = AktiveRichtextbox.RTB.SelectionColor
            End With
            ' Check whether dialog box has been closed with OK button
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                AktiveRichtextbox.RTB.SelectionFont = f.Font
                AktiveRichtextbox.RTB.SelectionColor = f.Color
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Toggles bold on the selection by building a new Font from the current one with the Bold bit
    ''' cleared or set. If the selection spans several fonts, SelectionFont is Nothing, so the New
    ''' Font call throws and the click is only logged.
    ''' </summary>
    Private Sub AktiveRichtextbox_format_Fett(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            ' Style is a bit set (Regular 0, Bold 1, Italic 2, Underline 4). 'And Not Bold' on
            ' Bold+Italic (3) leaves Italic (2), and 'Or Bold' on Italic (2) gives 3. Other style
            ' bits survive either way.
            If AktiveRichtextbox.RTB.SelectionFont.Bold Then
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style And (Not FontStyle.Bold)))
            Else
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style Or FontStyle.Bold))
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same toggle as for bold, on the Italic bit.
    ''' </summary>
    Private Sub AktiveRichtextbox_format_Kursiv(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            If AktiveRichtextbox.RTB.SelectionFont.Italic Then
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style And (Not FontStyle.Italic)))
            Else
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style Or FontStyle.Italic))
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same toggle as for bold, on the Underline bit.
    ''' </summary>
    Private Sub AktiveRichtextbox_format_Unterstrichen(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")

        Try
            If AktiveRichtextbox.RTB.SelectionFont.Underline Then
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style And (Not FontStyle.Underline)))
            Else
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont, (AktiveRichtextbox.RTB.SelectionFont.Style Or FontStyle.Underline))
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
    Private Sub AktiveRichtextbox_format_Aufzaehlung(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            ' Flips bullets for the paragraphs in the selection; Rtf_KeyDown indents bulleted
            ' paragraphs with Tab.
            If AktiveRichtextbox.RTB.SelectionBullet Then AktiveRichtextbox.RTB.SelectionBullet = False Else AktiveRichtextbox.RTB.SelectionBullet = True
        Catch ex As Exception

            Log.Error(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Color dialog preset with the selection's color; only OK changes it.
    ''' </summary>
    Private Sub AktiveRichtextbox_format_Textfarbe(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Log.Trace("")
        Try
            Dim f As New ColorDialog
            With f
                .Color = AktiveRichtextbox.RTB.SelectionColor
            End With
            ' Check whether dialog box has been closed with OK button
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                AktiveRichtextbox.RTB.SelectionColor = f.Color
            End If

        Catch ex As Exception

            Log.Error(ex)

        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Draws the three bookmark symbols and the last-edited symbol. The three symbols are bound to
    ''' the first three entries of BenutzerLesezeichenTypen through Tag and start hidden; each one
    ''' whose type appears among the record's bookmarks is widened to 10. Example: with types of Ids
    ''' 5, 8 and 9 and one record bookmark of type 8, only the second symbol shows and the count c
    ''' ends at 1.
    ''' </summary>
    Public Sub LesezeichenAnzeigen()
        Log.Trace("")
        Try
            Dim c As Integer = 0

            ' Width 0 hides every symbol first, so a symbol appears only if the loop below finds a
            ' bookmark for it.
            AllevanLesezeichenSymbol1.Farbe = AngewendetesFarbschema.TabellenKopf.Hintergrund
            AllevanLesezeichenSymbol1.Width = 0
            AllevanLesezeichenSymbol2.Farbe = AngewendetesFarbschema.TabellenKopf.Hintergrund
            AllevanLesezeichenSymbol2.Width = 0
            AllevanLesezeichenSymbol3.Farbe = AngewendetesFarbschema.TabellenKopf.Hintergrund
            AllevanLesezeichenSymbol3.Width = 0
            ' Tag holds the type Id that the loop compares against. Indexes 0 to 2 must exist in
            ' BenutzerLesezeichenTypen; otherwise the lookup throws, the rest is skipped and the
            ' error is logged.
            AllevanLesezeichenSymbol1.Tag = BenutzerLesezeichenTypen(0).Id
            AllevanLesezeichenSymbol1.Farbe = BenutzerLesezeichenTypen(0).Farbe
            AllevanLesezeichenSymbol1.Bezeichnung = BenutzerLesezeichenTypen(0).Bezeichnung
            AllevanLesezeichenSymbol2.Tag = BenutzerLesezeichenTypen(1).Id
            AllevanLesezeichenSymbol2.Farbe = BenutzerLesezeichenTypen(1).Farbe
            AllevanLesezeichenSymbol2.Bezeichnung = BenutzerLesezeichenTypen(1).Bezeichnung
            AllevanLesezeichenSymbol3.Tag = BenutzerLesezeichenTypen(2).Id
            AllevanLesezeichenSymbol3.Farbe = BenutzerLesezeichenTypen(2).Farbe
            AllevanLesezeichenSymbol3.Bezeichnung = BenutzerLesezeichenTypen(2).Bezeichnung

            ' Layout is suspended while up to three widths change, so the panel lays out once.
            PnlLesezeichen.SuspendLayout()
            For Each zeilenLesezeichen As GefaehrdungsZeileLesezeichen In AngezeigterDatensatz.Lesezeichen
                ' If a record has two bookmarks of the same type, c counts both but the symbol
                ' shows once.
                If zeilenLesezeichen.LesezeichenTypId = AllevanLesezeichenSymbol1.Tag Then
                    c += 1
                    AllevanLesezeichenSymbol1.Bezeichnung = BenutzerLesezeichenTypen.Find(Function(x) x.Id = zeilenLesezeichen.LesezeichenTypId).Bezeichnung
                    AllevanLesezeichenSymbol1.Farbe = BenutzerLesezeichenTypen.Find(Function(x) x.Id = zeilenLesezeichen.LesezeichenTypId).Farbe
                    AllevanLesezeichenSymbol1.Width = 10
                End If
                If zeilenLesezeichen.LesezeichenTypId = AllevanLesezeichenSymbol2.Tag Then
                    c += 1
                    AllevanLesezeichenSymbol2.Bezeichnung = BenutzerLesezeichenTypen.Find(Function(x) x.Id = zeilenLesezeichen.LesezeichenTypId).Bezeichnung
                    AllevanLesezeichenSymbol2.Farbe = BenutzerLesezeichenTypen.Find(Function(x) x.Id = zeilenLesezeichen.LesezeichenTypId).Farbe
                    AllevanLesezeichenSymbol2.Width = 10
                End If
                If zeilenLesezeichen.LesezeichenTypId = AllevanLesezeichenSymbol3.Tag Then
                    c += 1
                    AllevanLesezeichenSymbol3.Bezeichnung = BenutzerLesezeichenTypen.Find(Function(x) x.Id = zeilenLesezeichen.LesezeichenTypId).Bezeichnung
                    AllevanLesezeichenSymbol3.Farbe = BenutzerLesezeichenTypen.Find(Function(x) x.Id = zeilenLesezeichen.LesezeichenTypId).Farbe
                    AllevanLesezeichenSymbol3.Width = 10
                End If
            Next
            PnlLesezeichen.ResumeLayout()

            ' The last-edited symbol gets a fixed Farbschema color when this line is the one saved
            ' last, and the table-header background otherwise.
            If AngezeigterDatensatz.Id = ConfigurationManager.LetzteGefaehrdungsZeileId Then
                AllevanLesezeichenSymbolLetzteBearbeitung.Farbe = Farbschema.DGUVBlau
            Else
                AllevanLesezeichenSymbolLetzteBearbeitung.Farbe = AngewendetesFarbschema.TabellenKopf.Hintergrund
            End If

            ' With no bookmark, the last-edited symbol gets MitNull. With bookmarks, it is hidden
            ' unless this is the line saved last.
            If c = 0 Then
                AllevanLesezeichenSymbolLetzteBearbeitung.MitNull = True
            Else
                AllevanLesezeichenSymbolLetzteBearbeitung.MitNull = False
                If AngezeigterDatensatz.Id <> ConfigurationManager.LetzteGefaehrdungsZeileId Then
                    AllevanLesezeichenSymbolLetzteBearbeitung.Width = 0
                End If
            End If

        Catch ex As Exception

            Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Saves first, then opens the print dialog on AngezeigterDatensatz. If validation refuses the
    ''' save, the dialog still opens, with the record as it stood before this save attempt.
    ''' </summary>
    Public Sub GefaehrdungszeileDrucken()
        Log.Trace("")

        GefaehrdungszeileSpeichern()
        ' Using disposes the print dialog when it closes.
        Using d As New DruckdialogBeurteilungszeile(Me.AngezeigterDatensatz)
            d.ShowDialog()
        End Using

        Log.Debug((AngezeigterDatensatz Is Nothing).ToString)

    End Sub


    ''' <summary>
    ''' Focuses a field named by the caller, in two stages. First, a name starting with a column
    ''' name of BeurteilungInhalte.Cols, compared upper-cased, is reduced to a short key; any other
    ''' name is kept as it is. Then the key, or a control Name, picks the field, and text boxes get
    ''' the caret at their end and focus. Example: 'col04_Gefaehrdung' becomes 'Gefaehrdung' and
    ''' selects RtfGefaehrdung.
    ''' </summary>
    Private Sub ElementAuswaehlen(elementAusgewaehlt As String)
        Log.Trace("")
        Try

            Dim ea As String = ""

            ' StartsWith allows suffixes after the column name. The tests run in column order, and
            ' the first match wins.
            If elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col01_Arbeitsbereich.ToString.ToUpper) = True Then
                ea = "Arbeitsbereich"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col02_Arbeitsumgebung.ToString.ToUpper) = True Then
                ea = "Arbeitsumgebung"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col03_Teilbereich.ToString.ToUpper) = True Then
                ea = "Teilbereich"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col04_Gefaehrdung.ToString.ToUpper) = True Then
                ea = "Gefaehrdung"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col05_Anhaenge.ToString.ToUpper) = True Then
                ea = "Anhaenge"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col06_Risiko.ToString.ToUpper) = True Then
                ea = "Risiko"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col07_Massnahme.ToString.ToUpper) = True Then
                ea = "Massnahme"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col08_MassnahmeWerWannWie.ToString.ToUpper) = True Then
                ea = "MassnahmeWer"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col09_WirksamkeitWerWannWie.ToString.ToUpper) = True Then
                ea = "WirksamkeitWer"
            ElseIf elementAusgewaehlt.ToUpper.StartsWith(BeurteilungInhalte.Cols.col10_Kommentar.ToString.ToUpper) = True Then
                ea = "Kommentar"
            Else
                ea = elementAusgewaehlt
            End If

            Select Case ea.ToUpper
                ' 'AUSWAHL' and 'ZEILENAKTION' are also sent to Arbeitsbereich.
                Case "Arbeitsbereich".ToUpper, TxtArbeitsbereich.Name.ToUpper, "AUSWAHL", "ZEILENAKTION"
                    ' Select(length, 0) puts an empty selection at the end of the text before the
                    ' box is focused.
                    TxtArbeitsbereich.Select(TxtArbeitsbereich.Text.Length, 0)
                    TxtArbeitsbereich.Select()
                Case "Arbeitsumgebung".ToUpper, "Arbeitsbedingungen".ToUpper, TxtArbeitsumgebung.Name.ToUpper
                    TxtArbeitsumgebung.Select(TxtArbeitsumgebung.Text.Length, 0)
                    TxtArbeitsumgebung.Select()

                Case "Teilbereich".ToUpper, TxtTeilbereich.Name.ToUpper
                    TxtTeilbereich.Select(TxtTeilbereich.Text.Length, 0)
                    TxtTeilbereich.Select()


                ' For rich-text boxes the inner RTB gets the caret and the scroll position, then
                ' the outer control is focused.
                Case "Gefaehrdung".ToUpper, RtfGefaehrdung.Name.ToUpper
                    RtfGefaehrdung.RTB.Select(RtfGefaehrdung.RTB.Text.Length, 0)
                    RtfGefaehrdung.RTB.Select()
                    RtfGefaehrdung.RTB.ScrollToCaret()
                    RtfGefaehrdung.Select()
                    ' Called directly because, in the constructor, this runs before AddHandlers,
                    ' when no Enter event reaches Control_Enter. The call sets AktiveRichtextbox
                    ' and the toolbar for the chosen box.
                    Control_Enter(RtfGefaehrdung, Nothing)

                Case "Massnahme".ToUpper, RtfSchutzmassnahmen.Name.ToUpper
                    RtfSchutzmassnahmen.RTB.Select(RtfSchutzmassnahmen.RTB.Text.Length, 0)
                    RtfSchutzmassnahmen.RTB.Select()
                    RtfSchutzmassnahmen.RTB.ScrollToCaret()
                    RtfSchutzmassnahmen.Select()
                    Control_Enter(RtfSchutzmassnahmen, Nothing)

                Case "Infotexte".ToUpper, RtfInfotexte.Name.ToUpper
                    RtfInfotexte.RTB.Select(RtfInfotexte.RTB.Text.Length, 0)
                    RtfInfotexte.RTB.Select()
                    RtfInfotexte.RTB.ScrollToCaret()
                    RtfInfotexte.Select()
                    Control_Enter(RtfInfotexte, Nothing)

                Case "Kommentar".ToUpper, TxtKommentar.Name.ToUpper
                    TxtKommentar.Select(TxtKommentar.Text.Length, 0)
                    TxtKommentar.Select()

                ' Attachments focus the pictures group; both risk keys focus the single risk
                ' control.
                Case "Anhaenge".ToUpper, "BeurteilungAnhaenge".ToUpper
                    GrpBilder.Select()

                Case "Risiko".ToUpper, "BeurteilungRisiko".ToUpper
                    RisikoFestlegen1.Select()

                Case "WirksamkeitRisiko".ToUpper, "BeurteilungRisikoNachMassnahme".ToUpper
                    RisikoFestlegen1.Select()

                Case "MassnahmeWer".ToUpper, "MassnahmeWann".ToUpper, "MassnahmeWie".ToUpper, "MassnahmeWerWannWie".ToUpper
                    GrpMa.Select()


                Case "WirksamkeitWer".ToUpper, "WirksamkeitWann".ToUpper, "WirksamkeitWie".ToUpper, "WirksamkeitWerWannWie".ToUpper
                    GrpWi.Select()


                ' Unknown keys, including the empty default from the constructor, only log a
                ' warning and leave focus where it is.
                Case Else
                    Log.Warn("Element '" & elementAusgewaehlt & "' unbekannt")

            End Select


        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

#Region "Hilfsfunktionen"

#Region "Bilder"

    ''' <summary>
    '''     Das ausgewählte Bild wird geöffnet.
    ''' </summary>
    Private Sub Bilder_Oeffnen()
        ' Opens the selected picture's path with the program the system associates with it.
        ' Errors, such as a missing file, are shown to the user.
        Log.Trace("")
        Try
            If LbBilder.SelectedItem IsNot Nothing Then
                Dim BildzeilePfad As GefaehrdungsBild = LbBilder.SelectedItem
                System.Diagnostics.Process.Start(BildzeilePfad.Pfad)
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Bild konnte nicht geöffnet werden: ", vbNewLine, ex.Message, "."), MsgBoxStyle.Exclamation, "Hinweis")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Dokument wird geöffnet.
    ''' </summary>
    Private Sub Dokumente_Oeffnen()
        Log.Trace("")
        Try
            If LbDokumente.SelectedItem IsNot Nothing Then
                Dim DokumentPfad As GefaehrdungsDokument = LbDokumente.SelectedItem
                System.Diagnostics.Process.Start(DokumentPfad.Pfad)
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Dokument konnte nicht geöffnet werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Ein vorhandenes Bild wird ausgewählt und als neuer Bildeintrag hinzugefügt.
    ''' </summary>
    Private Sub Bilder_Hinzufuegen()
        ' Adds a picture chosen in the selection dialog to the record and to the list, tied to the
        ' record's Id. Nothing is written here; the record is only marked as changed.
        Log.Trace("")
        Try
            Using BilderAuswahl As New BeurteilungszeileBildauswahl
                ' The dialog is owned by this form's ParentForm, which is Nothing when the form is
                ' not hosted in another form.
                BilderAuswahl.Owner = Me.ParentForm
                BilderAuswahl.ShowDialog(Me)
                If BilderAuswahl.DialogResult = DialogResult.OK Then
                    Dim BildZeile As New GefaehrdungsBild With {.Pfad = BilderAuswahl.Pfad, .BildAusrichtung = BilderAuswahl.BildAusrichtung, .Bezeichnung = BilderAuswahl.Bezeichnung, .Hinweise = BilderAuswahl.Hinweise, .GefaehrdungszeileId = AngezeigterDatensatz.Id}
                    AngezeigterDatensatz.GefaehrdungsBilder.Add(BildZeile)
                    LbBilder.Items.Add(BildZeile)
                    BilderButtonsUmschalten()
                    DatenAendern(True)
                End If
            End Using
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Bild konnte nicht hinzugefügt werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Ein vorhandenes Dokument wird ausgewählt und als neuer Eintrag hinzugefügt.
    ''' </summary>
    Private Sub Dokumente_Hinzufuegen()
        ' Same as for pictures, with path and name only.
        Log.Trace("")
        Try
            Using DokumentAuswahl As New BeurteilungszeileDokumentauswahl
                DokumentAuswahl.ShowDialog(Me)
                If DokumentAuswahl.DialogResult = DialogResult.OK Then
                    Dim DokumentZeile As New GefaehrdungsDokument With {.Pfad = DokumentAuswahl.Pfad, .Bezeichnung = DokumentAuswahl.Bezeichnung, .GefaehrdungszeileId = AngezeigterDatensatz.Id}
                    AngezeigterDatensatz.GefaehrdungsDokumente.Add(DokumentZeile)
                    LbDokumente.Items.Add(DokumentZeile)
                    DokumenteButtonsUmschalten()
                    DatenAendern(True)
                End If
            End Using
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Dokument konnte nicht hinzugefügt werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Bild wird ersetzt.
    ''' </summary>
    Private Sub Bilder_Bearbeiten()
        ' Edits the selected picture in place, with the dialog preset from it. Whether or not OK
        ' is chosen, the list is rebuilt from the record afterwards and the same entry is
        ' reselected.
        Log.Trace("")
        Try
            If LbBilder.SelectedItem IsNot Nothing Then
                Dim BildZeile As GefaehrdungsBild = LbBilder.SelectedItem
                Using BilderAuswahl As New BeurteilungszeileBildauswahl
                    BilderAuswahl.BildAusrichtung = BildZeile.BildAusrichtung
                    BilderAuswahl.Pfad = BildZeile.Pfad
                    BilderAuswahl.Bezeichnung = BildZeile.Bezeichnung
                    BilderAuswahl.Hinweise = BildZeile.Hinweise
                    BilderAuswahl.Owner = Me
                    BilderAuswahl.ShowDialog(Me)
                    If BilderAuswahl.DialogResult = DialogResult.OK Then
                        ' PathInf is rebuilt from the new path alongside Pfad, so both describe
                        ' the same file.
                        BildZeile.PathInf = New PathInfo(BilderAuswahl.Pfad)
                        BildZeile.Pfad = BilderAuswahl.Pfad
                        BildZeile.Bezeichnung = BilderAuswahl.Bezeichnung
                        BildZeile.Hinweise = BilderAuswahl.Hinweise
                        BildZeile.BildAusrichtung = BilderAuswahl.BildAusrichtung
                        DatenAendern(True)
                    End If
                End Using
                GefaehrdungsBilderAnzeigen()
                LbBilder.SelectedItem = BildZeile
                BilderButtonsUmschalten()
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Bild konnte nicht bearbeitet werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Dokument wird ersetzt.
    ''' </summary>
    Private Sub Dokumente_Bearbeiten()
        ' Same as Bilder_Bearbeiten, for documents: in-place edit, list rebuild, reselect.
        Log.Trace("")

        Try
            If LbDokumente.SelectedItem IsNot Nothing Then
                Dim DokumentZeile As GefaehrdungsDokument = LbDokumente.SelectedItem
                Using DokumentAuswahl As New BeurteilungszeileDokumentauswahl
                    DokumentAuswahl.Pfad = DokumentZeile.Pfad
                    DokumentAuswahl.Bezeichnung = DokumentZeile.Bezeichnung
                    DokumentAuswahl.ShowDialog(Me)
                    If DokumentAuswahl.DialogResult = DialogResult.OK Then
                        DokumentZeile.PathInf = New PathInfo(DokumentAuswahl.Pfad)
                        DokumentZeile.Pfad = DokumentAuswahl.Pfad
                        DokumentZeile.Bezeichnung = DokumentAuswahl.Bezeichnung
                        DatenAendern(True)
                    End If
                End Using
                GefaehrdungsDokumenteAnzeigen()
                LbDokumente.SelectedItem = DokumentZeile
                DokumenteButtonsUmschalten()
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Dokument konnte nicht bearbeitet werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Bild wird gelöscht.
    ''' </summary>
    Private Sub Bilder_Loeschen()
        ' After a 'Ja' confirmation the picture is flagged LoeschenVorgemerkt and removed only
        ' from the list. The record keeps it, and GefaehrdungsBilderAnzeigen leaves it out on
        ' every rebuild.
        Log.Trace("")
        Try
            If LbBilder.SelectedItem IsNot Nothing Then
                If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie die Bild-Zuordnung aufheben wollen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Bild-Zuordnung aufheben?") = "Ja" Then
                    Dim BildZeile As GefaehrdungsBild = LbBilder.SelectedItem
                    BildZeile.LoeschenVorgemerkt = True
                    LbBilder.Items.Remove(BildZeile)
                    DatenAendern(True)
                    BilderButtonsUmschalten()
                End If
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Bild konnte nicht gelöscht werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Das ausgewählte Dokument wird gelöscht.
    ''' </summary>
    Private Sub Dokumente_Loeschen()
        ' Same soft delete as for pictures.
        Log.Trace("")
        Try
            If LbDokumente.SelectedItem IsNot Nothing Then
                If AuswahlDialog.SingleUse("Sind Sie sicher, dass Sie die Dokumenten-Zuordnung aufheben wollen?", New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Dokumenten-Zuordnung aufheben?") = "Ja" Then
                    Dim DokumentZeile As GefaehrdungsDokument = LbDokumente.SelectedItem
                    DokumentZeile.LoeschenVorgemerkt = True
                    LbDokumente.Items.Remove(DokumentZeile)
                    DatenAendern(True)
                    DokumenteButtonsUmschalten()
                End If
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Das Dokument konnte nicht gelöscht werden: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    '''     Legt fest, wie die Einträge der Bilderliste angezeigt werden sollen.
    ''' </summary>
    Private Sub BildeintragZeichnen(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Owner-draws one picture entry. Index -1 comes for an empty list and draws nothing. A
        ' path that does not exist on disk is drawn in red with the 'Nicht gefunden: ' prefix.
        ' Otherwise the text is white when the state equals one of five exact flag combinations,
        ' all containing NoAccelerator, and in the list's ForeColor for any other state.
        If e.Index >= 0 Then
            e.DrawBackground()
            Dim Bild As GefaehrdungsBild = LbBilder.Items(e.Index)
            ' File.Exists runs on every repaint of the entry, so a file removed later turns red at
            ' the next redraw.
            If Not System.IO.File.Exists(Bild.Pfad) Then
                e.Graphics.DrawString(String.Concat("Nicht gefunden: ", Bild.DisplayMember), LbBilder.Font, New SolidBrush(Color.Red), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            ElseIf (((e.State = (DrawItemState.Selected Or DrawItemState.NoAccelerator)) Or (e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus))) Or
             ((e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus Or DrawItemState.Selected)) Or (e.State = (DrawItemState.NoAccelerator Or DrawItemState.NoFocusRect Or DrawItemState.Selected)))) Or
             ((e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus Or DrawItemState.NoFocusRect Or DrawItemState.Selected)))
                e.Graphics.DrawString(Bild.DisplayMember, LbBilder.Font, New SolidBrush(Color.White), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            Else
                e.Graphics.DrawString(Bild.DisplayMember, LbBilder.Font, New SolidBrush(LbBilder.ForeColor), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End If
        End If
    End Sub

    ''' <summary>
    '''     Legt fest, wie die Einträge der Dokumentenliste angezeigt werden sollen.
    ''' </summary>
    Private Sub DokumenteneintragZeichnen(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Same drawing rules as for pictures, applied to the document list.
        If e.Index >= 0 Then
            e.DrawBackground()
            Dim Dokument As GefaehrdungsDokument = LbDokumente.Items(e.Index)
            If Not System.IO.File.Exists(Dokument.Pfad) Then
                e.Graphics.DrawString(String.Concat("Nicht gefunden: ", Dokument.DisplayMember), LbDokumente.Font, New SolidBrush(Color.Red), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            ElseIf (((e.State = (DrawItemState.Selected Or DrawItemState.NoAccelerator)) Or (e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus))) Or
             ((e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus Or DrawItemState.Selected)) Or (e.State = (DrawItemState.NoAccelerator Or DrawItemState.NoFocusRect Or DrawItemState.Selected)))) Or
             ((e.State = (DrawItemState.NoAccelerator Or DrawItemState.Focus Or DrawItemState.NoFocusRect Or DrawItemState.Selected)))
                e.Graphics.DrawString(Dokument.DisplayMember, LbDokumente.Font, New SolidBrush(Color.White), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            Else
                e.Graphics.DrawString(Dokument.DisplayMember, LbDokumente.Font, New SolidBrush(LbDokumente.ForeColor), New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    '''     Legt die Anzeige-Eigenschaften der Steuerelemente entsprechend des Bearbeitungsmodus fest
    ''' </summary>
    Private Sub AnzeigeUmschalten(Optional anzeigeModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        ' Stores the mode and sets every editing control's Enabled from IstBeschreibbar.
        Log.Trace("")
        Try
            ' Must come first, because IstBeschreibbar reads AktuellerAnzeigemodus on every access
            ' below.
            AktuellerAnzeigemodus = anzeigeModus

            TxtArbeitsbereich.Enabled = IstBeschreibbar
            TxtArbeitsumgebung.Enabled = IstBeschreibbar
            TxtTeilbereich.Enabled = IstBeschreibbar
            RtfGefaehrdung.Enabled = IstBeschreibbar

            RtfSchutzmassnahmen.Enabled = IstBeschreibbar

            RtfInfotexte.Enabled = IstBeschreibbar
            TxtKommentar.Enabled = IstBeschreibbar

            ' Toolbars are only switched off here; turning one on is left to Control_Enter when
            ' its box gets focus.
            If Not IstBeschreibbar Then
                TsFormatierungGefaehrdung.Enabled = False
                TsFormatierungSchutzmassnahmen.Enabled = False
                TsFormatierungInfotexte.Enabled = False
            End If

            GrpBilder.Enabled = IstBeschreibbar
            BtnBilderNeu.Enabled = IstBeschreibbar
            ' Sets the edit and delete buttons from the item count and IstBeschreibbar.
            BilderButtonsUmschalten()
            LbBilder.Enabled = IstBeschreibbar

            GrpDokumente.Enabled = IstBeschreibbar
            BtnDokumenteNeu.Enabled = IstBeschreibbar
            DokumenteButtonsUmschalten()
            LbDokumente.Enabled = IstBeschreibbar

            GrpMa.Enabled = IstBeschreibbar
            CboMassnahmeWer.Enabled = IstBeschreibbar
            BtnVerantwortlicherNeu.Enabled = IstBeschreibbar
            DtpMassnahmeWann.Enabled = IstBeschreibbar
            RbnMassnahmeWieJa.Enabled = IstBeschreibbar
            RbnMassnahmeWieNein.Enabled = IstBeschreibbar

            GrpWi.Enabled = IstBeschreibbar
            CboWirksamkeitWer.Enabled = IstBeschreibbar
            BtnPrueferNeu.Enabled = IstBeschreibbar
            DtpWirksamkeitWann.Enabled = IstBeschreibbar
            RbnWirksamkeitWieJa.Enabled = IstBeschreibbar
            RbnWirksamkeitWieNein.Enabled = IstBeschreibbar
            RbnWirksamkeitWieGeplant.Enabled = IstBeschreibbar

            RisikoFestlegen1.Enabled = IstBeschreibbar
            ' Save is only ever disabled here. In writable mode it keeps the state DatenAendern
            ' gave it.
            If Not IstBeschreibbar Then
                BtnSpeichern.Enabled = False
            End If
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Öffnet die KI-Suchfunktion
    ''' </summary>
    Private Sub KiSucheOeffnen(ByVal suchText As String)
        ' Opens the catalogue search with AI enabled, preset with the selected text if there is
        ' one.
        Log.Trace("")
        Try

            ' The hint about marking text is shown until the user suppresses it; DialogVerbergen
            ' is keyed by the dialog's name.
            If Not ConfigurationManager.DialogVerbergen(Globales.DialogVerbergenDialognamen.KiSucheMarkierhinweis.ToString) Then
                Dim HinweisDialog As New HinweisMitNichtMehrAnzeigen("Sie können einen Text an die Suche übergeben, indem Sie ihn markieren, bevor Sie den Button drücken.", Globales.DialogVerbergenDialognamen.KiSucheMarkierhinweis.ToString, "Text markieren zum Suchen")
                HinweisDialog.StartPosition = FormStartPosition.CenterScreen
                HinweisDialog.ShowDialog()
            End If

            ' Obtained through CreateInstance rather than New; the Closing handler fetches it the
            ' same way to hide it.
            Dim suche As KatalogSucheFormular = CType(KatalogSucheFormular.CreateInstance, KatalogSucheFormular)
            suche.NurAnzeigen = True
            suche.KatalogFilterId = -1
            suche.SuchenMitKI = True
            ' An empty text leaves SuchText as the instance holds it.
            If suchText <> "" Then
                suche.SuchText = suchText
            End If
            ' Modal over this modal form: Mono keeps a window shown beside a modal one disabled or
            ' behind it and gives the keyboard back to the modal one. When the form is hosted in a
            ' parent, that parent owns the search window, otherwise the active window does.
            If Me.ParentForm IsNot Nothing Then
                suche.ShowDialog(Me.ParentForm)
            Else
                suche.ShowDialog()
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Fehler: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet den KI-Chat
    ''' </summary>
    Private Sub KiChatOeffnen(ByVal suchText As String)
        Log.Trace("")
        Try
            HinweisC1_Chat.SingleUse()
            ' Modal over this modal form, as the AI search: Mono keeps a window shown beside a modal
            ' one behind it. Closing the chat only hides it, which ends the dialog; the hidden shared
            ' window can be shown modal again.
            If Me.ParentForm IsNot Nothing Then
                KIChat_WebWrapper.ShowDialog(Me.ParentForm)
            Else
                KIChat_WebWrapper.ShowDialog()
            End If
        Catch ex As Exception
            Log.Error(ex)
            AuswahlDialog.SingleUse(String.Concat("Fehler: ", vbNewLine, ex.Message), MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub


#Region "_GUI"

    ''' <summary>
    ''' Edit and delete for documents need at least one entry and a writable form; And evaluates
    ''' both operands.
    ''' </summary>
    Private Sub DokumenteButtonsUmschalten()
        BtnDokumenteBearbeiten.Enabled = (LbDokumente.Items.Count > 0 And IstBeschreibbar)
        BtnDokumenteLoeschen.Enabled = (LbDokumente.Items.Count > 0 And IstBeschreibbar)
    End Sub

    Private Sub BilderButtonsUmschalten()
        BtnBilderBearbeiten.Enabled = (LbBilder.Items.Count > 0 And IstBeschreibbar)
        BtnBilderLoeschen.Enabled = (LbBilder.Items.Count > 0 And IstBeschreibbar)
    End Sub

#End Region

#End Region


    Private Sub Bilder_Oeffnen_Taste(sender As Object, e As KeyEventArgs)
        ' On Enter, each of these handlers runs the same action as the matching
        ' button.
        If e.KeyValue = Keys.Enter Then
            Bilder_Oeffnen()
        End If
    End Sub

    Private Sub ErstesBildAuswaehlen()
        If LbBilder.Items.Count > 0 And LbBilder.SelectedItems.Count = 0 Then
            LbBilder.SelectedIndex = 0
        End If
    End Sub

    Private Sub Bilder_Hinzufuegen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Bilder_Hinzufuegen()
        End If
    End Sub

    Private Sub Bilder_Bearbeiten_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Bilder_Bearbeiten()
        End If
    End Sub

    Private Sub Bilder_Loeschen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Bilder_Loeschen()
        End If
    End Sub

    Private Sub Dokumente_Oeffnen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Dokumente_Oeffnen()
        End If
    End Sub

    Private Sub ErstesDokumentAuswaehlen()
        If LbDokumente.Items.Count > 0 And LbDokumente.SelectedItems.Count = 0 Then
            LbDokumente.SelectedIndex = 0
        End If
    End Sub

    Private Sub Dokumente_Hinzufuegen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Dokumente_Hinzufuegen()
        End If
    End Sub

    Private Sub Dokumente_Bearbeiten_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Dokumente_Bearbeiten()
        End If
    End Sub

    Private Sub Dokumente_Loeschen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Dokumente_Loeschen()
        End If
    End Sub

    Private Sub Speichern_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            GefaehrdungszeileSpeichern()
        End If
    End Sub

    Private Sub Zuruecksetzen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            GefaehrdungszeileZuruecksetzen()
        End If
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which leads to the unsaved-changes prompt.
    ''' </summary>
    Private Sub Schliessen()
        Close()
    End Sub

    Private Sub Schliessen_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            Close()
        End If
    End Sub

    Private Sub Drucken_Taste(sender As Object, e As KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            GefaehrdungszeileDrucken()
        End If
    End Sub

    ''' <summary>
    ''' Öffnet einen Dialog zur Zuordnung von Lesezeichen.
    ''' </summary>
    Private Sub LesezeichenZuordnen()
        ' The bookmark dialog works with the record's Id. After OK the symbols are redrawn from
        ' AngezeigterDatensatz.
        Dim Zuordner As New BeurteilungszeileLesezeichenZuordnen(AngezeigterDatensatz.Id)
        Zuordner.ShowDialog()
        If Zuordner.DialogResult = Windows.Forms.DialogResult.OK Then
            LesezeichenAnzeigen()
        End If
    End Sub


    ''' <summary>
    ''' These helpers pass a control Name to ElementAuswaehlen, which matches it in its second
    ''' stage.
    ''' </summary>
    Private Sub ArbeitsbereichMarkieren(sender As Object, e As EventArgs)
        ElementAuswaehlen(TxtArbeitsbereich.Name)
    End Sub


    Private Sub ArbeitsbeschreibungMarkieren()
        ElementAuswaehlen(TxtArbeitsumgebung.Name)
    End Sub

    Private Sub TeilbereichMarkieren()
        ElementAuswaehlen(TxtTeilbereich.Name)
    End Sub

    Private Sub GefaehrdungMarkieren()
        ElementAuswaehlen(RtfGefaehrdung.Name)
    End Sub

    Private Sub InfotexteMarkieren()
        ElementAuswaehlen(RtfInfotexte.Name)
    End Sub

    Private Sub SchutzmassnahmenMarkieren()
        ElementAuswaehlen(RtfSchutzmassnahmen.Name)
    End Sub
    Private Sub KommentarMarkieren()
        ElementAuswaehlen(TxtKommentar.Name)
    End Sub


    ''' <summary>
    ''' The date and person fields are focused directly, without ElementAuswaehlen.
    ''' </summary>
    Private Sub MassnahmeTerminMarkieren()
        DtpMassnahmeWann.Select()
    End Sub

    Private Sub MassnahmeWerMarkieren()
        CboMassnahmeWer.Select()
    End Sub



    Private Sub DtpMassnahmeWann_Click()
        DtpWirksamkeitWann.Select()
    End Sub

    Private Sub CboMassnahmeWer_Click()
        CboWirksamkeitWer.Select()
    End Sub

    ''' <summary>
    ''' Opens the new-person dialog at the screen position of CboMassnahmeWer, with
    ''' ChkIstVerantwortlicher disabled. On OK it reloads each person list whose checkbox is set,
    ''' including the Ersteller list in the main window. The new person is selected only when no
    ''' responsible person was chosen before.
    ''' </summary>
    Private Sub CboWirksamkeitWer_Click()
        Using bf = New BereichUnternehmenPersonalEingabe
            bf.ChkIstVerantwortlicher.Enabled = False
            ' The dialog is widened to the combo box's width when the combo is wider; it is never
            ' narrowed.
            If CboMassnahmeWer.Width > bf.Width Then
                bf.Width = CboMassnahmeWer.Width
            End If
            bf.StartPosition = FormStartPosition.Manual
            bf.Location = CboMassnahmeWer.PointToScreen(Point.Empty)

            'zur Sicherheit testen, dass das Fenster nicht über den Rand hinaus geht
            Dim oX As Integer = bf.Location.X
            Dim oY As Integer = bf.Location.Y
            Dim bounds = Screen.FromPoint(bf.Location).WorkingArea
            ' Only the right edge is kept on screen. Example: with a working area starting at X 0
            ' and 1920 wide, a 400-wide dialog at X 1700 would end at 2100, so it moves to X 1520.
            ' Y is left as is.
            If oX + bf.Width > bounds.X + bounds.Width Then
                oX = bounds.X + bounds.Width - bf.Width
            End If
            bf.Location = New Point(oX, oY)

            Dim DR = bf.ShowDialog
            If DR = DialogResult.OK Then
                ' Read before the reloads below. CInt of a Nothing SelectedValue gives 0, so 'no
                ' selection' counts as ValueA 0.
                Dim ValueA As Integer = CInt(CboMassnahmeWer.SelectedValue)
                If bf.ChkIstVerantwortlicher.Checked Then
                    ' The reload keeps the current combo choice, because MassnahmeWerAuswahlLaden
                    ' prefers it over the record's person.
                    MassnahmeWerAuswahlLaden()
                End If
                If bf.ChkIstPruefer.Checked Then
                    WirksamkeitWerAuswahlLaden()
                End If
                If bf.ChkIstErsteller.Checked Then
                     Hauptfenster.BereichBeurteilungen1.BeurteilungKopfzeile1.ErstellerAuswahlLaden()
                End If
                'wenn neuer Benutzer eingegeben wurde - gedacht für den Fall, dass keine Benutzer angezeigt wurden
                'den letzten neuen in der Liste suchen und als ausgewählt markieren
                If ValueA <= 0 Then
                    ' The new person becomes the selection only when nothing was selected before;
                    ' otherwise the earlier choice stays.
                    CboMassnahmeWer.SelectedValue = bf.TmpPerson.Id
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Mirror of CboWirksamkeitWer_Click for the effectiveness checker. The dialog is placed at
    ''' CboWirksamkeitWer with ChkIstPruefer disabled, and a new person is selected there when
    ''' nothing was chosen.
    ''' </summary>
    Private Sub CboWirksamkeitWer_EditValueChanged()
        Using bf = New BereichUnternehmenPersonalEingabe
            bf.ChkIstPruefer.Enabled = False
            If CboWirksamkeitWer.Width > bf.Width Then
                bf.Width = CboWirksamkeitWer.Width
            End If
            bf.StartPosition = FormStartPosition.Manual
            bf.Location = CboWirksamkeitWer.PointToScreen(Point.Empty)

            'zur Sicherheit testen, dass das Fenster nicht über den Rand hinaus geht
            Dim oX As Integer = bf.Location.X
            Dim oY As Integer = bf.Location.Y
            Dim bounds = Screen.FromPoint(bf.Location).WorkingArea
            If oX + bf.Width > bounds.X + bounds.Width Then
                oX = bounds.X + bounds.Width - bf.Width
            End If
            bf.Location = New Point(oX, oY)

            Dim DR = bf.ShowDialog
            If DR = DialogResult.OK Then
                Dim ValueA As Integer = CInt(CboWirksamkeitWer.SelectedValue)
                If bf.ChkIstVerantwortlicher.Checked Then
                    MassnahmeWerAuswahlLaden()
                End If
                If bf.ChkIstPruefer.Checked Then
                    WirksamkeitWerAuswahlLaden()
                End If
                If bf.ChkIstErsteller.Checked Then
                     Hauptfenster.BereichBeurteilungen1.BeurteilungKopfzeile1.ErstellerAuswahlLaden()
                End If
                'wenn neuer Benutzer eingegeben wurde - gedacht für den Fall, dass keine Benutzer angezeigt wurden
                'den letzten neuen in der Liste suchen und als ausgewählt markieren
                If ValueA <= 0 Then
                    CboWirksamkeitWer.SelectedValue = bf.TmpPerson.Id
                End If


            End If
        End Using
    End Sub


#Region "DatenGeändert"
    Private Sub CboMassnahmeWer_SelectedValueChanged()
        DatenAendern(True)
    End Sub

    Private Sub CboWirksamkeitWer_SelectedValueChanged()
        DatenAendern(True)
    End Sub

    Private Sub RtfSchutzmassnahmen_RTBTextChanged()
        DatenAendern(True)
    End Sub
    Private Sub RtfGefaehrdung_RTBTextChanged()
        DatenAendern(True)
    End Sub
    Private Sub RisikoFestlegenEinfachRisiko_DropDownClosed()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert1()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert2()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert3()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert4()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert5()
        DatenAendern(True)
    End Sub

    ''' <summary>
    ''' Reached through DtpBoxDetails_SelectedDateChanged. Besides marking the change, it enables
    ''' the measure's appointment buttons only while a date is set, the same rule
    ''' GefaehrdungszeileAnzeigen applies.
    ''' </summary>
    Private Sub DtpMassnahmeWann_SelectedDataChanged()
        DatenAendern(True)
        BtnMassnahmeMailTo.Enabled = DtpMassnahmeWann.SelectedDate.HasValue
        BtnMassnahmeMailToKalender.Enabled = DtpMassnahmeWann.SelectedDate.HasValue
    End Sub

    Private Sub EingabeGeaendert6()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert7()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert8()
        DatenAendern(True)
    End Sub

    Private Sub EingabeGeaendert9()
        DatenAendern(True)
    End Sub

    ''' <summary>
    ''' Effectiveness counterpart: both effectiveness appointment buttons follow HasValue of the new
    ''' date.
    ''' </summary>
    Private Sub DtpWirksamkeitWann_SelectedDataChanged()
        DatenAendern(True)
        BtnWirksamkeitskontrolleMailTo.Enabled = DtpWirksamkeitWann.SelectedDate.HasValue
        BtnWirksamkeitskontrolleMailToKalender.Enabled = DtpWirksamkeitWann.SelectedDate.HasValue
    End Sub

    Private Sub RisikoFestlegen1_RisikoGeaendert()
        DatenAendern(True)
    End Sub


#End Region

#Region "Termin verschicken"
    Private Sub BtnMassnahmeMailTo_Click(sender As Object, e As EventArgs)
        TerminVerschicken(sender)
    End Sub
    Private Sub BtnMassnahmeMailToKalender_Click(sender As Object, e As EventArgs)
        TerminVerschicken(sender)
    End Sub
    Private Sub BtnWirksamkeitskontrolleMailTo_Click(sender As Object, e As EventArgs)
        TerminVerschicken(sender)
    End Sub
    Private Sub BtnWirksamkeitskontrolleMailToKalender_Click(sender As Object, e As EventArgs)
        TerminVerschicken(sender)
    End Sub

#End Region

#Region "KiSuche und KiChat oeffnen"

    ''' <summary>
    ''' Passes the hazard box's selected text to the search, or an empty string when nothing is
    ''' selected. The other three handlers do the same for their own box and target.
    ''' </summary>
    Private Sub BtnKIsuchenGefaehrdung_Click(sender As Object, e As EventArgs)
        If RtfGefaehrdung.RTB.SelectedText <> "" Then
            KiSucheOeffnen(RtfGefaehrdung.RTB.SelectedText)
        Else
            KiSucheOeffnen("")
        End If
    End Sub
    Private Sub BtnKIsuchenSchutzmassnahmen_Click(sender As Object, e As EventArgs)
        If RtfSchutzmassnahmen.RTB.SelectedText <> "" Then
            KiSucheOeffnen(RtfSchutzmassnahmen.RTB.SelectedText)
        Else
            KiSucheOeffnen("")
        End If
    End Sub
    Private Sub BtnKIchatGefaehrdung_Click(sender As Object, e As EventArgs)
        If RtfGefaehrdung.RTB.SelectedText <> "" Then
            KiChatOeffnen(RtfGefaehrdung.RTB.SelectedText)
        Else
            KiChatOeffnen("")
        End If
    End Sub
    Private Sub BtnKIchatSchutzmassnahmen_Click(sender As Object, e As EventArgs)
        If RtfSchutzmassnahmen.RTB.SelectedText <> "" Then
            KiChatOeffnen(RtfSchutzmassnahmen.RTB.SelectedText)
        Else
            KiChatOeffnen("")
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Handles Tab inside a rich-text box. Ctrl+Tab alone moves focus to the next tab stop,
    ''' wrapping around. In a bulleted paragraph, Tab indents and Shift+Tab outdents by
    ''' RTF_SelectionHangingIndent, and the key is consumed. Outside bullets the key is left to the
    ''' box.
    ''' </summary>
    Private Sub Rtf_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Tab Then
            ' Modifiers must equal Control exactly, so Ctrl+Shift+Tab falls through to the bullet
            ' branch.
            If e.Modifiers = Keys.Control Then
                e.Handled = True
                Me.SelectNextControl(Me, True, True, True, True)
            ElseIf AktiveRichtextbox IsNot Nothing Then
                If AktiveRichtextbox.RTB.SelectionBullet Then
                    If e.Modifiers = Keys.Shift Then
                        ' Outdent is clamped at 0. With a step of 12, an indent of 5 becomes 0
                        ' rather than -7, and an indent of 30 becomes 18.
                        If AktiveRichtextbox.RTB.SelectionIndent >= RTF_SelectionHangingIndent Then
                            AktiveRichtextbox.RTB.SelectionIndent -= RTF_SelectionHangingIndent
                        Else
                            AktiveRichtextbox.RTB.SelectionIndent = 0
                        End If
                    Else
                        AktiveRichtextbox.RTB.SelectionIndent += RTF_SelectionHangingIndent
                    End If
                    e.Handled = True
                End If
            Else
                NLogger.Log.Debug("AktiveRichtextbox Is Nothing")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escape closes the form; the closing handler then asks about unsaved changes.
    ''' </summary>
    Private Sub BeurteilungszeileErfassen_RTF_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Every way of closing ends here, including Escape. Unsaved changes lead to a prompt. Without
    ''' changes, a line in mode Neuanlage returns Cancel and any other mode returns OK.
    ''' </summary>
    Private Sub BeurteilungszeileErfassen_RTF_Closing(sender As Object, e As CancelEventArgs)
        If DatenGeaendert Then
            ' Offers three choices, with 'Speichern' preset and 'Abbrechen' as the cancel option.
            ' The dialog is owned by ParentForm.
            Dim Dlg As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?", New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"}, "Speichern", "Abbrechen", "Speichern?")
            Dlg.Owner = Me.ParentForm
            Dlg.ShowDialog()
            Dim Ergebnis As New ReturnValue(True, "")
            ' 'Ja' and 'Nein' are accepted as well as the labels offered. Saving or discarding
            ' closes with OK, and 'Abbrechen' keeps the form open. Any other result matches no
            ' case, and the form closes with its DialogResult unchanged.
            Select Case Dlg.SelectedOption
                Case "Ja", "Speichern"
                    GefaehrdungszeileSpeichern()
                    DialogResult = DialogResult.OK
                Case "Nein", "Verwerfen"
                    DialogResult = DialogResult.OK
                Case "Abbrechen"
                    e.Cancel = True
            End Select
        ElseIf AktuellerAnzeigemodus = Globales.Bearbeitungsmodus.Neuanlage Then
            ' With no unsaved changes, a new line (Neuanlage) closes with Cancel and anything else
            ' with OK, which the caller can read from DialogResult.
            DialogResult = DialogResult.Cancel
        Else
            DialogResult = DialogResult.OK
        End If

        Try
            Dim Katalog As KatalogSucheFormular = DirectCast(KatalogSucheFormular.CreateInstance(), KatalogSucheFormular)
            ' Hidden, not shown and closed: Mono refuses that Close while this modal form is active
            ' and leaves the shared search window showing behind the main window.
            Katalog.Hide()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        ' Stores whether the form was maximized, for the next constructor call.
        ConfigurationManager.BeurteilungszeileErfassenMaximized = (WindowState = FormWindowState.Maximized)
    End Sub


End Class
