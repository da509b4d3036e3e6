' A Windows Forms dialog that edits one catalog row through a working copy and keeps a second copy
' as the reset point. The constructor that takes a row fills both copies, shows the row with
' KatalogzeileAnzeigen and applies the display mode with AnzeigeUmschalten. Only after that does
' it wire the AddHandler handlers, so filling the fields does not count as an edit. Any text
' change sets DatenGeaendert through DatenAendern. Saving writes the field values into
' ZeileBearbeitet and snapshots it as the new original, while a reset copies the original back and
' redisplays it. Closing with unsaved changes asks whether to save, discard or stay open, and the
' rich-text toolbars act on whichever rich box last received focus while the form is writable.
Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Ansicht zum Editieren und neuanlegen von Zeilen des Katalogs der Gefährdungsbeurteilung
''' </summary>
Public Class KatalogzeileErfassen

#Region "Properties"

    ''' <summary>
    ''' Hält die originale (Katalog-)Zeile (inkl. Kategorie), um den Veränderungszustand rückgängig zu machen
    ''' </summary>
    Private Property ZeileOriginal As KatalogZeile
    ''' <summary>
    ''' Working copy shown in the form. KatalogzeileSpeichern writes the field values into it, so it
    ''' holds the edited row, which a caller can read through this public property after the dialog
    ''' closes.
    ''' </summary>
    Public Property ZeileBearbeitet As KatalogZeile
    ''' <summary>
    ''' Informations-/Status-Attribut, das anzeigt, ob die Datensatz durch die Ansicht verändert wurde
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False

    ''' <summary>
    ''' Hält das derzeit im Fokus befindliche RtfTextfeld, um operationen darauf auszuführen
    ''' </summary>
    Private AktiveRichtextbox As AllevanRichTextbox = Nothing

    ''' <summary>
    ''' Starts as Bearbeiten and is replaced by AnzeigeUmschalten. IstBeschreibbar reads it, and so
    ''' does the FormClosing handler, which returns Cancel instead of OK when nothing changed in
    ''' Anzeigen mode.
    ''' </summary>
    Private AktuellerAnzeigemodus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten

#End Region


#Region "ctor"

    ''' <summary>
    ''' Konstruktor ohne Parameter
    ''' </summary>
    Public Sub New()
        ' Without a row, ZeileOriginal and ZeileBearbeitet stay Nothing and AnzeigeUmschalten is
        ' never called. The fields therefore keep their designer Enabled state and the mode stays
        ' Bearbeiten.
        MyBase.New
        'Aufruf für Designer
        InitializeComponent()
        NLogger.Log.Trace("")
        'Initialisierung der Form
        Me.Initialisieren()
        Call Me.AddHandlers()
    End Sub

    ''' <summary>
    ''' Konstruktor mit Parameter - Katalogzeile editieren
    ''' </summary>
    Public Sub New(ByRef zeile As KatalogZeile,
                   Optional elementAusgewaehlt As String = "",
                   Optional anzeigeModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        MyBase.New
        'Aufruf für Designer
        InitializeComponent()
        NLogger.Log.Trace("")
        'Übergabeparameter speichern
        Me.ZeileOriginal = zeile.Copy(False)
        Me.ZeileBearbeitet = zeile.Copy(False)
        'Sicherstellen, dass bei der Bearbeitung ein neues Änderungsdatum erzeugt wird
        Me.ZeileBearbeitet.GeaendertAm = Nothing
        'Anzeigen des Datensatzes
        Call Me.KatalogzeileAnzeigen(elementAusgewaehlt)
        'Anzeigemodus einstellen
        Call Me.AnzeigeUmschalten(anzeigeModus)
        'Eventhandler
        Call Me.AddHandlers()
    End Sub

    ''' <summary>
    ''' Puts the caret at the end of TxtArbeitsbedingungen and focuses it. Select(length, 0) is an
    ''' empty selection at the end of the text, so typing appends instead of replacing the text.
    ''' </summary>
    Public Sub Initialisieren()
        Me.TxtArbeitsbedingungen.Select(Me.TxtArbeitsbedingungen.Text.Length, 0)
        Me.TxtArbeitsbedingungen.Select()
    End Sub

    ''' <summary>
    ''' Must run after KatalogzeileAnzeigen in the constructor. Otherwise the TextChanged handlers
    ''' registered here would fire while the fields are first filled and mark the untouched row as
    ''' changed.
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        'EventHandler für Buttons
        AddHandler Me.BtnSpeichern.MouseClick, AddressOf Me.KatalogzeileSpeichern
        ' MouseClick is not raised by the keyboard, so Enter on a focused button is handled
        ' separately through KeyUp and reaches the same routine.
        AddHandler Me.BtnSpeichern.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                              If e.KeyValue = Keys.Enter Then
                                                  Me.KatalogzeileSpeichern(sender, e)
                                              End If
                                          End Sub
        AddHandler Me.BtnAbbrechen.MouseClick, AddressOf Me.KatalogzeileZuruecksetzen
        AddHandler Me.BtnAbbrechen.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                              If e.KeyValue = Keys.Enter Then
                                                  Me.KatalogzeileZuruecksetzen(sender, e)
                                              End If
                                          End Sub
        ' Close goes through the FormClosing handler below. Closing by button, by Escape or by the
        ' window frame therefore gets the same unsaved-changes check.
        AddHandler Me.BtnSchließen.MouseClick, Sub() Me.Close()
        AddHandler Me.BtnSchließen.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                              If e.KeyValue = Keys.Enter Then
                                                  Me.Close()
                                              End If
                                          End Sub

        'EventHandler für Labels
        AddHandler Me.LblArbeitsbereich.Click, Sub(sender As Object, e As EventArgs) Me.ElementAuswaehlen(Me.TxtArbeitsbereich.Name)
        ' Clicking a caption focuses its field by passing the control's Name, which
        ' ElementAuswaehlen matches case-insensitively.
        AddHandler Me.LblArbeitsbedingungen.Click, Sub() Me.ElementAuswaehlen(Me.TxtArbeitsbedingungen.Name)
        AddHandler Me.LblTeilbereich.Click, Sub() Me.ElementAuswaehlen(Me.TxtTeilbereich.Name)
        AddHandler Me.LblGefaehrdung.Click, Sub() Me.ElementAuswaehlen(Me.RtfGefaehrdung.Name)
        AddHandler Me.LblInfotexte.Click, Sub() Me.ElementAuswaehlen(Me.RtfInfotexte.Name)
        AddHandler Me.LblSchutzmassnahmen.Click, Sub() Me.ElementAuswaehlen(Me.RtfSchutzmassnahmen.Name)
        AddHandler Me.LblKommentar.Click, Sub() Me.ElementAuswaehlen(Me.TxtKommentar.Name)


        'EventHandler für Textboxen (Wenn der User was schreibt oder ändert)
        AddHandler Me.TxtArbeitsbedingungen.TextChanged, Sub() Me.DatenAendern(True)
        ' These also fire when KatalogzeileAnzeigen refills the fields during a reset. That method
        ' ends with DatenAendern(False), which undoes the flag they set.
        AddHandler Me.TxtArbeitsbereich.TextChanged, Sub() Me.DatenAendern(True)
        AddHandler Me.TxtTeilbereich.TextChanged, Sub() Me.DatenAendern(True)
        AddHandler Me.RtfGefaehrdung.TextChanged, Sub() Me.DatenAendern(True)
        AddHandler Me.RtfSchutzmassnahmen.TextChanged, Sub() Me.DatenAendern(True)
        AddHandler Me.RtfInfotexte.TextChanged, Sub() Me.DatenAendern(True)
        AddHandler Me.TxtKommentar.TextChanged, Sub() Me.DatenAendern(True)

        'EventHandler für die Buttons der ToolBar
        'Alle Button zur Formatierung der Textfelder in einen einzigen EMV zusammengefasst

        'EventHandler für die Form an sich
        AddHandler Me.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                 ' Escape closes the form through the same FormClosing path as the
                                 ' close button.
                                 If e.KeyCode = Keys.Escape Then
                                     Me.Close()
                                 End If
                             End Sub
        ' With changes, Speichern saves and returns OK, Verwerfen returns OK without saving, and
        ' Abbrechen cancels the close and keeps the form open; the aliases Ja and Nein are
        ' accepted as well. Without changes the result is Cancel in Anzeigen mode and OK
        ' otherwise. The argument is typed as CancelEventArgs, which FormClosingEventArgs derives
        ' from, so setting e.Cancel still stops the close.
        AddHandler Me.FormClosing, Sub(sender As Object, e As CancelEventArgs)
                                       If Me.DatenGeaendert Then
                                           Dim optionen As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                                                             New List(Of String)({"Speichern", "Verwerfen", "Abbrechen"}),
                                                                             "Speichern",
                                                                             "Abbrechen",
                                                                             "Speichern?")
                                           optionen.Owner = Me.ParentForm
                                           optionen.ShowDialog()

                                           Dim result As ReturnValue = New ReturnValue(True, "")
                                           Select Case optionen.SelectedOption
                                               Case "Ja", "Speichern"
                                                   ' Uses the same routine as the save button, which
                                                   ' also clears DatenGeaendert before the form
                                                   ' finishes closing.
                                                   Me.KatalogzeileSpeichern(Nothing, Nothing)
                                                   Me.DialogResult = DialogResult.OK
                                               Case "Nein", "Verwerfen"
                                                   Me.DialogResult = DialogResult.OK
                                               Case "Abbrechen"
                                                   e.Cancel = True
                                           End Select
                                           ' A form shown with ShowDialog is not disposed when it
                                           ' closes, so it is released here after its choice has
                                           ' been read.
                                           optionen.Dispose()
                                       Else
                                           ' Anzeigemodus abprüfen und ggf. beim verlassen des Dialoges den Fokus ausstelln, dass der Dialog aufgehoben
                                           If AktuellerAnzeigemodus = Globales.Bearbeitungsmodus.Anzeigen Then
                                               Me.DialogResult = DialogResult.Cancel
                                           Else
                                               Me.DialogResult = DialogResult.OK
                                           End If
                                       End If
                                   End Sub
    End Sub
#End Region


#Region "private"

    ''' <summary>
    ''' Evaluated anew on every read from the global user permission and AktuellerAnzeigemodus. It
    ''' reflects a mode change only after AnzeigeUmschalten has stored the new mode.
    ''' </summary>
    Private ReadOnly Property IstBeschreibbar As Boolean
        Get
            Dim result As Boolean = True
            ' Writing is allowed only when the permission is above Lesen and the form is not
            ' in Anzeigen mode.
            If AktuellerBenutzer.Berechtigung <= Benutzerberechtigung.Lesen Then result = False Else result = True
            If AktuellerAnzeigemodus = Globales.Bearbeitungsmodus.Anzeigen Then result = False
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The single place that keeps the save and reset buttons, DatenGeaendert and the status line
    ''' consistent. True enables both buttons. False disables them and reports the record as saved,
    ''' which also happens right after a fresh load.
    ''' </summary>
    Private Sub DatenAendern(aendern As Boolean)
        Me.BtnSpeichern.Enabled = aendern
        Me.BtnAbbrechen.Enabled = aendern
        Me.DatenGeaendert = aendern

        If aendern Then
            Me.Statusmeldung.Text = "Der Datensatz weist noch nicht gespeicherte Änderungen auf."
        Else
            Me.Statusmeldung.Text = "Der Datensatz wurde gespeichert."
        End If
    End Sub


    ''' <summary>
    ''' Anzeigen der Daten inkl. Daten aus der Datenbank
    ''' </summary>
    Private Sub KatalogzeileAnzeigen(Optional elementAusgewaehlt As String = "")
        ' A minimal RTF body used when a stored rich text cannot be loaded; the plain-text copy of
        ' the field is then put into it through NurText.
        Const leererRtfInhalt As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                          "\viewkind4\uc1\pard\f0\fs18 \par" & vbCrLf &
                                          "}" & vbCrLf & vbNullChar
        NLogger.Log.Trace("")
        'Fenstertitel anpassen
        If JV_DEBUG_DEV Then
            ' When the debug flag is set, the row Id is appended to the window title to identify
            ' the record.
            Me.Text = Me.Text & " [JV_DEBUG_DEV] (" & Me.ZeileBearbeitet.Id & ")"
        End If
        'Überschrift anzeigen
        Try
            ' Looks up the catalog whose Id matches the current version's KatalogId. When none
            ' matches, FirstOrDefault yields Nothing and reading Bezeichnung throws, which the
            ' Catch turns into empty heading labels.
            Dim aktuellerKatalog = (From k As Katalog In Katalog.Kataloge
                                    Where k.Id = AktuelleKatalogversion.KatalogId
                                    Select k).FirstOrDefault

            Me.LblUeberschrift.Text = aktuellerKatalog.Bezeichnung
            Me.LblOrganisationseinheit.Text = AktuelleKatalogversion.Bezeichnung & " " & AktuelleKatalogversion.VersionsNummer
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Me.LblUeberschrift.Text = ""
            Me.LblOrganisationseinheit.Text = ""
        End Try

        Me.TxtArbeitsbereich.Text = Me.ZeileBearbeitet.Arbeitsbereich
        Me.TxtArbeitsbedingungen.Text = Me.ZeileBearbeitet.Arbeitsumgebung
        Me.TxtTeilbereich.Text = Me.ZeileBearbeitet.Teilbereich
        Me.TxtKommentar.Text = Me.ZeileBearbeitet.Kommentar

        'RTF-Elemente
        Try
            ' Leading whitespace is removed before the content is handed over. If the field is
            ' Nothing, TrimStart throws, and any exception from assigning RichText also lands in
            ' the Catch. The Catch falls back to the empty RTF plus the stored plain text, so the
            ' user still sees the wording without formatting. The next two blocks follow the same
            ' pattern.
            Me.RtfGefaehrdung.RichText = Me.ZeileBearbeitet.Gefaehrdung.TrimStart()
        Catch ex As Exception
            Me.RtfGefaehrdung.RichText = leererRtfInhalt
            Me.RtfGefaehrdung.NurText = Me.ZeileBearbeitet.GefaehrdungTEXT
        End Try
        Try
            Me.RtfSchutzmassnahmen.RichText = Me.ZeileBearbeitet.Schutzmassnahmen.TrimStart()
        Catch ex As Exception
            Me.RtfSchutzmassnahmen.RichText = leererRtfInhalt
            Me.RtfSchutzmassnahmen.NurText = Me.ZeileBearbeitet.SchutzmassnahmenTEXT
        End Try
        Try
            Me.RtfInfotexte.RichText = Me.ZeileBearbeitet.Infotexte.TrimStart()
        Catch ex As Exception
            Me.RtfInfotexte.RichText = leererRtfInhalt
            Me.RtfInfotexte.NurText = Me.ZeileBearbeitet.InfotexteTEXT
        End Try
        ' Focus is set before the flag is cleared, and selecting only moves the caret, so no text
        ' changes. An empty argument, the default, matches no case and only logs a warning.
        Call Me.ElementAuswaehlen(elementAusgewaehlt)
        'Status kennzeichnen, dass die Daten aktuell sind
        Call Me.DatenAendern(False)
    End Sub

    Private Sub ElementAuswaehlen(elementAusgewaehlt As String)
        NLogger.Log.Trace("")
        Try
            ' Accepts either a short field name or a control name, compared in upper case. For
            ' example, both "massnahme" and the Name of RtfSchutzmassnahmen select the measures
            ' box. A Nothing argument makes ToUpper throw, which is caught and logged. For rich
            ' boxes the caret goes to the end of the inner RTB, which is scrolled there before the
            ' wrapper control takes focus.
            Select Case elementAusgewaehlt.ToUpper
                Case "Arbeitsbereich".ToUpper, Me.TxtArbeitsbereich.Name.ToUpper
                    Me.TxtArbeitsbereich.Select(Me.TxtArbeitsbereich.Text.Length, 0)
                    Me.TxtArbeitsbereich.Select()
                Case "Arbeitsbedingungen".ToUpper, Me.TxtArbeitsbedingungen.Name.ToUpper
                    Me.TxtArbeitsbedingungen.Select(Me.TxtArbeitsbedingungen.Text.Length, 0)
                    Me.TxtArbeitsbedingungen.Select()
                Case "Teilbereich".ToUpper, Me.TxtTeilbereich.Name.ToUpper
                    Me.TxtTeilbereich.Select(Me.TxtTeilbereich.Text.Length, 0)
                    Me.TxtTeilbereich.Select()
                Case "Gefaehrdung".ToUpper, Me.RtfGefaehrdung.Name.ToUpper
                    Me.RtfGefaehrdung.RTB.Select(Me.RtfGefaehrdung.RTB.Text.Length, 0)
                    Me.RtfGefaehrdung.RTB.Select()
                    Me.RtfGefaehrdung.RTB.ScrollToCaret()
                    Me.RtfGefaehrdung.Select()
                Case "Massnahme".ToUpper, Me.RtfSchutzmassnahmen.Name.ToUpper
                    Me.RtfSchutzmassnahmen.RTB.Select(Me.RtfSchutzmassnahmen.RTB.Text.Length, 0)
                    Me.RtfSchutzmassnahmen.RTB.Select()
                    Me.RtfSchutzmassnahmen.RTB.ScrollToCaret()
                    Me.RtfSchutzmassnahmen.Select()
                Case "Infotexte".ToUpper, Me.RtfInfotexte.Name.ToUpper
                    Me.RtfInfotexte.RTB.Select(Me.RtfInfotexte.RTB.Text.Length, 0)
                    Me.RtfInfotexte.RTB.Select()
                    Me.RtfInfotexte.RTB.ScrollToCaret()
                    Me.RtfInfotexte.Select()
                Case "Kommentar".ToUpper, Me.TxtKommentar.Name.ToUpper
                    Me.TxtKommentar.Select(Me.TxtKommentar.Text.Length, 0)
                    Me.TxtKommentar.Select()
                Case Else
                    NLogger.Log.Warn("Element '" & elementAusgewaehlt & "' unbekannt")
            End Select
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' An overload with the event signature, so it can serve as an AddressOf target for MouseClick
    ''' and be called from FormClosing with Nothing arguments. It runs the parameterless save and
    ''' clears the dirty state, returning True unless an exception reaches this Try.
    ''' </summary>
    Private Function KatalogzeileSpeichern(sender As Object, e As EventArgs) As Boolean
        NLogger.Log.Trace("")
        Dim result As Boolean
        Dim speichern As Boolean = True

        Try

            If speichern Then
                Call Me.KatalogzeileSpeichern()

                Call Me.DatenAendern(False)

                'Status kennzeichnen, dass die Daten aktuell sind
                result = True
            Else
                result = False
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            result = False
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Speichern der Daten inkl. Daten in der Datenbank 
    ''' </summary>
    Private Sub KatalogzeileSpeichern()
        ' Copies every field into ZeileBearbeitet and then makes a copy of it the new original, so
        ' a later reset returns to the last saved state. For example: edit A to B, save, edit to
        ' C, reset, and the form shows B again.
        NLogger.Log.Trace("")
        Try
            'Daten aus den GUI-Feldern in Zeile übertragen

            Me.ZeileBearbeitet.Arbeitsbereich = Me.TxtArbeitsbereich.Text
            Me.ZeileBearbeitet.Arbeitsumgebung = Me.TxtArbeitsbedingungen.Text
            Me.ZeileBearbeitet.Teilbereich = Me.TxtTeilbereich.Text

            ' For each of the three rich fields both the RTF and the plain text are stored.
            ' KatalogzeileAnzeigen relies on the plain text as a fallback when the RTF cannot be
            ' shown.
            Me.ZeileBearbeitet.Gefaehrdung = Me.RtfGefaehrdung.RichText
            Me.ZeileBearbeitet.GefaehrdungTEXT = Me.RtfGefaehrdung.NurText
            Me.ZeileBearbeitet.Schutzmassnahmen = Me.RtfSchutzmassnahmen.RichText
            Me.ZeileBearbeitet.SchutzmassnahmenTEXT = Me.RtfSchutzmassnahmen.NurText
            Me.ZeileBearbeitet.Infotexte = Me.RtfInfotexte.RichText
            Me.ZeileBearbeitet.InfotexteTEXT = Me.RtfInfotexte.NurText

            Me.ZeileBearbeitet.Kommentar = Me.TxtKommentar.Text


            'Zeile als neues Original setzen
            Me.ZeileOriginal = Me.ZeileBearbeitet.Copy(False)

            'Status kennzeichnen, dass die Daten aktuell sind
            Call Me.DatenAendern(False)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Zurücksetzen des Datensatzes auf dessen Anfangswerte 
    ''' </summary>
    Private Sub KatalogzeileZuruecksetzen(sender As Object, e As EventArgs)
        ' The status text is set last because KatalogzeileAnzeigen ends with DatenAendern(False),
        ' which writes its own saved message. The refill raises TextChanged, but that final call
        ' clears the flag and the buttons again.
        NLogger.Log.Trace("")
        Try
            'Datensatz revertieren
            Me.ZeileBearbeitet = Me.ZeileOriginal.Copy(False)
            Call Me.KatalogzeileAnzeigen()
            Me.Statusmeldung.Text = "Ihre Änderungen wurden rückgängig gemacht."
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Preloads the font dialog with the font and colour of the current selection and applies both
    ''' only when the user confirms with OK. All three toolbars share this handler because it acts
    ''' on AktiveRichtextbox, which TextBox_Enter sets to the box whose toolbar is enabled. If it is
    ''' Nothing, the exception is caught and logged.
    ''' </summary>
    Private Sub BtnFormatierung_Click(sender As Object, e As EventArgs) Handles BtnRtfGefaehrdungFormatierung.Click,
        BtnRtfInfotexteFormatierung.Click,
        BtnRtfSchutzmassnahmenFormatierung.Click
        NLogger.Log.Trace("")
        Try
            Dim FontControl As New FontDialog
            FontControl.ShowColor = True
            FontControl.Font = Me.AktiveRichtextbox.RTB.SelectionFont
            FontControl.Color = Me.AktiveRichtextbox.RTB.SelectionColor

            If FontControl.ShowDialog(Me) = DialogResult.OK Then
                AktiveRichtextbox.RTB.SelectionFont = FontControl.Font
                AktiveRichtextbox.RTB.SelectionColor = FontControl.Color
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub BtnFett_Click(sender As Object, e As EventArgs) Handles BtnRtfGefaehrdungFett.Click,
        BtnRtfInfotexteFett.Click,
        BtnRtfSchutzmassnahmenFett.Click
        NLogger.Log.Trace("")
        Try
            ' Toggles one bit of the style flags: And Not clears it and Or sets it, leaving the
            ' other styles intact. For Bold plus Italic (1 Or 2 = 3), the click gives 3 And Not 1
            ' = 2, plain italic. RichTextBox reports a Nothing SelectionFont when the selection
            ' mixes fonts; the resulting exception is caught and logged.
            If AktiveRichtextbox.RTB.SelectionFont.Bold Then
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont,
                                 (AktiveRichtextbox.RTB.SelectionFont.Style And Not FontStyle.Bold))
            Else
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont,
                                 AktiveRichtextbox.RTB.SelectionFont.Style Or FontStyle.Bold)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub BtnKursiv_Click(sender As Object, e As EventArgs) Handles BtnRtfGefaehrdungKursiv.Click,
        BtnRtfInfotexteKursiv.Click,
        BtnRtfSchutzmassnahmenKursiv.Click
        NLogger.Log.Trace("")
        Try
            ' The same bit toggle as for bold, using the Italic flag.
            If AktiveRichtextbox.RTB.SelectionFont.Italic Then
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont,
                                 (AktiveRichtextbox.RTB.SelectionFont.Style And Not FontStyle.Italic))
            Else
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont,
                                 AktiveRichtextbox.RTB.SelectionFont.Style Or FontStyle.Italic)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub BtnUnterstrichen_Click(sender As Object, e As EventArgs) Handles BtnRtfGefaehrdungUnterstrichen.Click,
        BtnRtfInfotexteUnterstrichen.Click,
        BtnRtfSchutzmassnahmenUnterstrichen.Click
        NLogger.Log.Trace("")
        Try
            ' The same bit toggle as for bold, using the Underline flag.
            If AktiveRichtextbox.RTB.SelectionFont.Underline Then
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont,
                                 (AktiveRichtextbox.RTB.SelectionFont.Style And Not FontStyle.Underline))
            Else
                AktiveRichtextbox.RTB.SelectionFont = New Font(AktiveRichtextbox.RTB.SelectionFont,
                                 AktiveRichtextbox.RTB.SelectionFont.Style Or FontStyle.Underline)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub BtnAufzaehlung_Click(sender As Object, e As EventArgs) Handles BtnRtfGefaehrdungAufzaehlung.Click,
        BtnRtfInfotexteAufzaehlung.Click,
        BtnRtfSchutzmassnahmenAufzaehlung.Click
        NLogger.Log.Trace("")
        Try
            ' Turning a bullet on also resets the left indent to 0 and sets a hanging indent of 12
            ' pixels, so wrapped lines line up behind the bullet. Turning it off leaves the
            ' indents as they are.
            If AktiveRichtextbox.RTB.SelectionBullet Then
                AktiveRichtextbox.RTB.SelectionBullet = False
            Else
                AktiveRichtextbox.RTB.SelectionBullet = True
                AktiveRichtextbox.RTB.SelectionIndent = 0
                AktiveRichtextbox.RTB.SelectionHangingIndent = 12
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub BtnTextfarbe_Click(sender As Object, e As EventArgs) Handles BtnRtfGefaehrdungTextfarbe.Click,
        BtnRtfInfotexteTextfarbe.Click,
        BtnRtfSchutzmassnahmenTextfarbe.Click
        NLogger.Log.Trace("")
        Try
            Dim getColor As New ColorDialog
            getColor.Color = Me.AktiveRichtextbox.RTB.SelectionColor

            ' 1 is the numeric value of DialogResult.OK, so the colour is applied only on
            ' confirmation.
            If getColor.ShowDialog() = 1 Then
                AktiveRichtextbox.RTB.SelectionColor = getColor.Color
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every entered field first clears AktiveRichtextbox and disables all three toolbars, so
    ''' moving to a plain text box leaves no formatting active. A toolbar is enabled, and its box
    ''' becomes the target, only when the form is writable and the sender is one of the three rich
    ''' boxes. For example, entering RtfInfotexte in Bearbeiten mode with permission above Lesen
    ''' enables only TsFormatierungInfotexte.
    ''' </summary>
    Private Sub TextBox_Enter(sender As Object, e As EventArgs) Handles TxtArbeitsbereich.Enter, RtfGefaehrdung.Enter,
        RtfInfotexte.Enter,
        RtfSchutzmassnahmen.Enter,
        TxtArbeitsbedingungen.Enter,
        TxtTeilbereich.Enter,
        TxtKommentar.Enter
        Try
            Me.AktiveRichtextbox = Nothing

            Me.TsFormatierungGefaehrdung.Enabled = False
            Me.TsFormatierungInfotexte.Enabled = False
            Me.TsFormatierungSchutzmassnahmen.Enabled = False


            If Me.IstBeschreibbar AndAlso TypeOf sender Is AllevanRichTextbox Then
                Dim rtf = CType(sender, AllevanRichTextbox)
                Select Case rtf.Name
                    Case Me.RtfGefaehrdung.Name
                        Me.AktiveRichtextbox = Me.RtfGefaehrdung
                        Me.TsFormatierungGefaehrdung.Enabled = True

                    Case Me.RtfInfotexte.Name
                        Me.AktiveRichtextbox = Me.RtfInfotexte
                        Me.TsFormatierungInfotexte.Enabled = True

                    Case Me.RtfSchutzmassnahmen.Name
                        Me.AktiveRichtextbox = Me.RtfSchutzmassnahmen
                        Me.TsFormatierungSchutzmassnahmen.Enabled = True
                End Select
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Performs the same reset as the start of TextBox_Enter: no active rich box and all three
    ''' toolbars disabled.
    ''' </summary>
    Private Sub AnderesControl_Enter(sender As Object,
                             e As EventArgs)
        Me.TsFormatierungGefaehrdung.Enabled = False
        Me.TsFormatierungInfotexte.Enabled = False
        Me.TsFormatierungSchutzmassnahmen.Enabled = False
        Me.AktiveRichtextbox = Nothing
    End Sub

    ''' <summary>
    ''' Anzeigemodus der Form umstellen (Bearbeiten/Anzeige)
    ''' </summary>
    Private Sub AnzeigeUmschalten(Optional anzeigeModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        NLogger.Log.Trace("")
        Try
            ' The mode is stored before any Enabled assignment because IstBeschreibbar reads it;
            ' the other order would apply the previous mode.
            Me.AktuellerAnzeigemodus = anzeigeModus
            'Einstellung der Labels je nach Bearbeitungsmodus (Lesen/Fokus)
            Me.TxtArbeitsbereich.Enabled = Me.IstBeschreibbar
            Me.TxtArbeitsbedingungen.Enabled = Me.IstBeschreibbar
            Me.TxtTeilbereich.Enabled = Me.IstBeschreibbar

            Me.RtfGefaehrdung.Enabled = Me.IstBeschreibbar
            Me.RtfSchutzmassnahmen.Enabled = Me.IstBeschreibbar
            Me.RtfInfotexte.Enabled = Me.IstBeschreibbar
            Me.TxtKommentar.Enabled = Me.IstBeschreibbar

            If Not Me.IstBeschreibbar Then
                Me.TsFormatierungGefaehrdung.Enabled = False
                Me.TsFormatierungSchutzmassnahmen.Enabled = False
                Me.TsFormatierungInfotexte.Enabled = False
            End If

            If Not Me.IstBeschreibbar Then
                Me.BtnSpeichern.Enabled = False
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

End Class
