' Provides the settings panel for program updates: it shows the installed version, the result of
' the last update check and the release notes, and it stores how often updates are checked.
' Initialisieren is the entry point; it loads the stored interval into the radio buttons,
' optionally runs a check, applies edition and permission rules, and attaches handlers only on the
' first call. Button clicks, or Enter, lead to UpdatesSuchenUndStatusSetzen or UpdatesStarten.
' Radio button changes lead to DatenSpeichern, which writes the interval back through
' ProgrammVerwaltung.
Imports System.IO

Public Class BereichAktualisierungen

#Region "Konstruktor"

    ''' <summary>
    ''' Konstruktor, initialisiert die Komponenten des Designers.
    ''' </summary>
    Public Sub New()
        ' Wird für den Windows Form-Designer benötigt.
        InitializeComponent()
    End Sub

#End Region    ' Konstruktor

#Region "globale Variablen"

    ' Gibt an, ob in der letzten Änderung die Daten noch gespeichert werden müssen.
    Public Property DatenGeaendert As Boolean = False

#End Region    ' globale Variablen

#Region "Eigenschaften"

    ''' <summary>
    ''' Guards the one-time Init and AddHandlers, so repeated Initialisieren calls reload data
    ''' without attaching each handler again, which would run every action several times per event.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

#End Region    ' Eigenschaften

#Region "Methoden"

#Region "Formularereignisse"
#Region "Initialisierungen"

    ''' <summary>
    ''' Initialisiert das Bereich.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try
            If Not IstInitialisiert Then Init()

            ' On the first call the radio buttons are set here before any handler exists, so
            ' loading does not trigger DatenSpeichern. On later calls the handlers are attached,
            ' and a changed Checked value here can save.
            DatenLaden()

            AnzeigeUmschalten()

            If Not IstInitialisiert Then
                ' Runs only after a load without exceptions. If anything above throws,
                ' IstInitialisiert stays False and the next call retries Init and the handler
                ' setup.
                AddHandlers()

                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region    ' Initialisierungen

#End Region    ' Formularereignisse

#Region "EventHandler"

    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        AddHandler BtnUpdateSuchen.MouseClick, AddressOf UpdatesSuchenUndStatusSetzen
        ' The lambda returns for every key other than Enter, so only Enter repeats the mouse-click
        ' action.
        AddHandler BtnUpdateSuchen.KeyUp,
            Sub(sender As Object, e As KeyEventArgs)
                ' Enter on the keyboard triggers the same action as a mouse click.
                If e.KeyValue <> Keys.Enter Then Return

                UpdatesSuchenUndStatusSetzen()
            End Sub

        AddHandler BtnUpdateDownload.MouseClick, AddressOf UpdatesStarten
        AddHandler BtnUpdateDownload.KeyUp,
            Sub(sender As Object, e As KeyEventArgs)
                If e.KeyValue <> Keys.Enter Then Return

                UpdatesStarten()
            End Sub

        ' Switching from one radio button to another raises CheckedChanged on both buttons, so
        ' DatenSpeichern runs twice per switch. Its ReturnValue is discarded here.
        AddHandler RbnIntervallManuell.CheckedChanged, AddressOf DatenSpeichern
        AddHandler RbnIntervallProgrammstart.CheckedChanged, AddressOf DatenSpeichern
        AddHandler RbnIntervallWoechentlich.CheckedChanged, AddressOf DatenSpeichern
        AddHandler RbnIntervallMonatlich.CheckedChanged, AddressOf DatenSpeichern
        AddHandler RbnIntervallJaehrlich.CheckedChanged, AddressOf DatenSpeichern

        AddHandler VisibleChanged, AddressOf BeiZeigerwechsel
    End Sub

#End Region    ' EventHandler

#Region "Filterung"

    ''' <summary>
    ''' Schaltet je nach Berechtigungslevel die Anzeige von Funktionsbereichen an und aus.
    ''' </summary>
    ''' <remarks>
    ''' Änderungen werden nicht gespeichert.
    ''' </remarks>
    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")

        Try
            ' In the network edition the interval can be changed only by a logged-in SuperUser;
            ' having no current user counts as not permitted. In every other edition the group
            ' stays enabled.
            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk AndAlso
               (Globales.AktuellerBenutzer Is Nothing OrElse
                Globales.AktuellerBenutzer.Berechtigung <> Globales.BenutzerBerechtigung.SuperUser) Then
                GrpUpdatePruefInterval.Enabled = False
            Else
                GrpUpdatePruefInterval.Enabled = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub DatenAendern(aendern As Boolean)
        DatenGeaendert = aendern
    End Sub

#End Region    ' Filterung

#Region "Laden und Speichern"

    ''' <summary>
    ''' Läd die Daten und zeigt sie an.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub DatenLaden()
        NLogger.Log.Trace("")

        Try
            ' Any stored value not listed, including Manuell, falls through to the Manuell button.
            Select Case ProgrammVerwaltung.UpdateIntervall
                Case Globales.UpdateIntervall.Programmstart
                    RbnIntervallProgrammstart.Checked = True
                Case Globales.UpdateIntervall.Woechentlich
                    RbnIntervallWoechentlich.Checked = True
                Case Globales.UpdateIntervall.Monatlich
                    RbnIntervallMonatlich.Checked = True
                Case Globales.UpdateIntervall.Jaehrlich
                    RbnIntervallJaehrlich.Checked = True
                Case Else
                    RbnIntervallManuell.Checked = True
            End Select

            ' An automatic check also writes the check date to the database. Without one, the
            ' status shows an empty message and the release notes get a Success of Nothing.
            If Updater.AutomatischPruefen() Then
                UpdatesSuchenUndStatusSetzen()
            Else
                UpdatesSucheStatusSetzen(New ReturnValue(False, ""))
                ReleaseNotesAnzeigen(New ReturnValue(False, "") With {.Success = Nothing})
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden der Einstellungen: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try

        ' Runs even after a load error, so the panel always leaves loading marked as unchanged.
        DatenAendern(False)
    End Sub

#End Region    ' Laden und Speichern

    Public Sub UpdatesSuchenUndStatusSetzen()
        NLogger.Log.Trace("")

        ' Fills Updater.UpdatePruefStatus and Updater.UpdateReleaseNotes, which are read after the
        ' date is saved.
        Updater.UpdatePruefen(Updater.UpdatePruefoption.MitAusfuehrlichemStatus)

        ' Only the date is kept, so several checks on one day store the same value.
        ProgrammVerwaltung.UpdateGesuchtAm = Now.Date

        ProgrammVerwaltung.SpeichernInDB()

        UpdatesSucheStatusSetzen(Updater.UpdatePruefStatus)
        ReleaseNotesAnzeigen(Updater.UpdateReleaseNotes)
    End Sub

    Public Sub UpdatesSucheStatusSetzen(updateSuchErgebnis As ReturnValue)
        NLogger.Log.Trace("")

        ' Hidden first, so a failed check, or a user without permission, never sees the download
        ' button left over from an earlier check.
        BtnUpdateDownload.Visible = False
        If updateSuchErgebnis.Success Then
            ' Download is offered only after a successful check, and then only in the Einzelplatz
            ' edition or to a logged-in SuperUser. Keep this rule the same as in UpdatesStarten.
            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Einzelplatz OrElse
               Globales.AktuellerBenutzer?.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
                BtnUpdateDownload.Visible = True
            End If
        End If

        LblVersionInstalliert.Text = "Installierte Version: " & ProgrammVerwaltung.ProgrammVersion.ToString
        LblVersionVerfuegbarStatus.Text = updateSuchErgebnis.Message & vbNewLine

        ' Both dates are compared as dd.MM.yyyy text. When the stored date equals the fixed date
        ' built on the next line, the label ends in "Letzte Prüfung: " with nothing after it.
        Dim letztePruefung As String = ProgrammVerwaltung.UpdateGesuchtAm.ToString("dd.MM.yyyy")
        If letztePruefung = New Date(2018, 1, 1).ToString("dd.MM.yyyy") Then letztePruefung = ""
        LblVersionVerfuegbarStatus.Text &= "Letzte Prüfung: " & letztePruefung
    End Sub

    Public Sub UpdatesStarten()
        NLogger.Log.Trace("")

        ' Repeats the visibility rule from UpdatesSucheStatusSetzen, because this method can be
        ' called directly and not only from the visible button.
        If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Einzelplatz OrElse
           Globales.AktuellerBenutzer?.Berechtigung = Globales.BenutzerBerechtigung.SuperUser Then
            Dim Dialog As New AuswahlDialog("Möchten Sie den Update-Vorgang wirklich starten? GEDOKU wird dazu automatisch beendet.",
                                            New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Update verfügbar") With {
                .TopMost = True,
                .ShowInTaskbar = True
            }
            Dialog.ShowDialog()
            ' Closing the dialog or choosing "Nein" leaves the program running without starting
            ' the updater.
            If Dialog.SelectedOption = "Ja" Then Updater.UpdaterExternStarten()
        Else
            AuswahlDialog.SingleUse("In der Netzwerkfassung können nur Administratoren ein Update installieren.", MsgBoxStyle.Exclamation, "Fehler")
        End If
    End Sub

#Region "Laden und Speichern"

    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")

        ' Starts as success. Only the Catch block replaces it with False and the exception
        ' message.
        DatenSpeichern = New ReturnValue(True, "")

        Try
            ' The first checked button in this order decides the value. If no button is checked,
            ' Manuell is stored.
            If RbnIntervallManuell.Checked Then
                ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Manuell
            ElseIf RbnIntervallProgrammstart.Checked Then
                ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Programmstart
            ElseIf RbnIntervallWoechentlich.Checked Then
                ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Woechentlich
            ElseIf RbnIntervallMonatlich.Checked Then
                ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Monatlich
            ElseIf RbnIntervallJaehrlich.Checked Then
                ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Jaehrlich
            Else
                ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Manuell
            End If

            ProgrammVerwaltung.SpeichernInDB()

            ' Cleared only after SpeichernInDB returns without an exception. On failure
            ' DatenGeaendert keeps its previous value.
            DatenAendern(False)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            DatenSpeichern.SetValues(False, ex.Message)
            AuswahlDialog.SingleUse("Fehler beim Speichern der Einstellungen: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Function

#End Region    ' Laden und Speichern

    Public Sub ReleaseNotesAnzeigen(releaseNotes As ReturnValue)
        NLogger.Log.Trace("")

        Try
            Dim textAnzeige As String = ""

            ' With Success set to Nothing, as passed from DatenLaden, the message is ignored and
            ' the text starts empty.
            If releaseNotes.Success.HasValue Then
                textAnzeige = releaseNotes.Message
            End If

            ' When this condition holds, the notes shipped next to the executable are appended, or
            ' a hint with the full path is appended if the file is missing.
            If releaseNotes = False Then
                Dim offlineReleaseNotes As String = My.Application.Info.DirectoryPath & "\ReleaseNotes.txt"
                If File.Exists(offlineReleaseNotes) Then
                    ' Reads the file as UTF-8, which keeps non-ASCII characters such as umlauts
                    ' intact.
                    textAnzeige &= vbNewLine & vbNewLine & File.ReadAllText(offlineReleaseNotes, System.Text.Encoding.UTF8)
                Else
                    textAnzeige &= vbNewLine & vbNewLine & "Auch die offline verfügbaren Release Notes konnten unter '" &
                                   offlineReleaseNotes & "' nicht gefunden werden."
                End If
            End If

            ' Trim removes the leading blank lines added above when no online message was shown.
            TxtReleaseNotes.Text = textAnzeige.Trim()
        Catch ex As Exception
            NLogger.Log.Error(ex)

            ' Replaces any partial text with the error, so the box never shows half-built notes.
            TxtReleaseNotes.Text = "Fehler bei der Anzeige der ReleaseNotes: " & ex.Message
        End Try
    End Sub

#End Region    ' Methoden

#Region "Formular - oder Steuerelementereignisse"

    Private Sub BeiZeigerwechsel()
        If Not Me.Visible Then Return
    End Sub

#End Region    ' Formular- oder Steuerelementereignisse

End Class
