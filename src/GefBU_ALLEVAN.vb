' Provides help texts in RTF for the areas of the application, a random slogan, and a docking
' document window that keeps its scroll position when focus changes. Most Infotexte properties
' pass a fixed manifest resource name to ResourceLesen, which opens that resource stream, reads it
' fully as text and returns it, or returns an empty string. Nothing is cached, so every property
' read opens and reads its resource again. AllevanDocumentWindow stands apart from the text code
' and only changes how its base Telerik window reacts to focus changes.
Imports NLog
Imports Telerik.WinControls.UI.Docking
''' <summary>
''' Shared-only holder for help texts. Callers read a property and receive RTF markup or an empty
''' string, and no instance state is involved.
''' </summary>
Public Class Infotexte

    ''' <summary>
    ''' Fixed RTF document held as a literal rather than loaded from the assembly, so it is
    ''' available even when a resource is absent. The lines are joined with vbCrLf, and a single
    ''' space follows the closing brace.
    ''' </summary>
    Public Const BereichInfoLeer As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Calibri;}}" & vbCrLf &
        "{\*\generator Msftedit 5.41.21.2510;}\viewkind4\uc1\pard\sa200\sl276\slmult1\lang7\f0\fs22\par" & vbCrLf &
        "}" & vbCrLf &
        " "

    ''' <summary>
    ''' Liest eine Embedded-Resource als String. Gibt im Fehlerfall einen leeren String zurück.
    ''' </summary>
    Private Shared Function ResourceLesen(resourceName As String) As String
        ' Writes a trace entry with an empty message on every call, so each property access shows
        ' up in trace logging.
        NLogger.Log.Trace("")

        ' Stays the return value unless reading succeeds, so both a missing resource and an
        ' exception give the caller the same empty result.
        Dim inhalt As String = ""

        Try
            ' Looks the name up in the manifest of the assembly that contains this code. Manifest
            ' names are case-sensitive, and a misspelt name yields Nothing rather than an
            ' exception. A VB Using block accepts Nothing and simply skips disposal at the end.
            Using stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
                If stream IsNot Nothing Then
                    ' StreamReader with no encoding argument decodes as UTF-8 unless a byte order
                    ' mark says otherwise, so the .rtf resources should be stored in a compatible
                    ' encoding.
                    Using reader = New System.IO.StreamReader(stream)
                        inhalt = reader.ReadToEnd()
                    End Using
                Else
                    ' A missing resource is logged only as a warning. The caller still gets the
                    ' empty default and cannot tell this case apart from an empty resource.
                    NLogger.Log.Warn("Resource nicht gefunden: " & resourceName)
                End If
            End Using
        Catch ex As Exception
            ' Every exception is logged here and swallowed, so callers of the properties never see
            ' an exception from resource loading.
            NLogger.Log.Error(ex)
        End Try

        Return inhalt
    End Function

    ''' <summary>Katalog - Übersicht</summary>
    Public Shared ReadOnly Property BereichUnternehmenListe As String
        Get
            ' The names follow the pattern root namespace, dot, file name. For example, a file
            ' BereichUnternehmenListe.rtf embedded under the GefBU_ALLEVAN namespace becomes
            ' "GefBU_ALLEVAN.BereichUnternehmenListe.rtf". Renaming either part breaks the lookup
            ' silently, and the result is then an empty string plus a warning.
            Return ResourceLesen("GefBU_ALLEVAN.BereichUnternehmenListe.rtf")
        End Get
    End Property

    ''' <summary>Katalog - Stammdaten</summary>
    Public Shared ReadOnly Property BereichUnternehmenStammdaten As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichUnternehmenStammdaten.rtf")
        End Get
    End Property

    ''' <summary>Katalog - Personal</summary>
    Public Shared ReadOnly Property BereichUnternehmenPersonal As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichUnternehmenPersonal.rtf")
        End Get
    End Property

    ''' <summary>Beurteilungen - Übersicht</summary>
    Public Shared ReadOnly Property BereichBeurteilungenUebersicht As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichBeurteilungenUebersicht.rtf")
        End Get
    End Property

    ''' <summary>Beurteilungen - Kopfzeile</summary>
    Public Shared ReadOnly Property BereichBeurteilungenKopfzeile As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichBeurteilungenKopfzeile.rtf")
        End Get
    End Property

    ''' <summary>Beurteilungen - Inhalt und Maßnahmen</summary>
    Public Shared ReadOnly Property BereichBeurteilungenInhalt As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichBeurteilungenInhalt.rtf")
        End Get
    End Property

    ''' <summary>Beurteilungen - Musterauswahl</summary>
    Public Shared ReadOnly Property BereichBeurteilungenMusterauswahl As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichBeurteilungenMusterauswahl.rtf")
        End Get
    End Property

    ''' <summary>Beurteilungen - Anhänge, Dokumente, Zusatzgefährdungen</summary>
    Public Shared ReadOnly Property BereichBeurteilungenDokumente As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichBeurteilungenDokumente.rtf")
        End Get
    End Property

    ''' <summary>Katalog - Stammdaten - Gefahren - Katalog durchsuchen...</summary>
    Public Shared ReadOnly Property KatalogDurchsuchen As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.KatalogDurchsuchen.rtf")
        End Get
    End Property

    ''' <summary>Dashboard - Willkommen</summary>
    Public Shared ReadOnly Property BereichDashboard As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichDashboard.rtf")
        End Get
    End Property

    ''' <summary>Dashboard - Aktualisierungen</summary>
    Public Shared ReadOnly Property BereichAktualisierungen As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichAktualisierungen.rtf")
        End Get
    End Property

    ''' <summary>Dashboard - Datensicherung</summary>
    Public Shared ReadOnly Property BereichDatensicherung As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichDatensicherung.rtf")
        End Get
    End Property

    ''' <summary>Dashboard - Datenexport</summary>
    Public Shared ReadOnly Property BereichExport As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichExport.rtf")
        End Get
    End Property

    ''' <summary>Dashboard - Datenimport</summary>
    Public Shared ReadOnly Property BereichImport As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichImport.rtf")
        End Get
    End Property

    ''' <summary>Einstellungen - Allgemeine Einstellungen</summary>
    Public Shared ReadOnly Property BereichEinstellungenAllgemein As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichEinstellungenAllgemein.rtf")
        End Get
    End Property

    ''' <summary>Einstellungen - Datenbank</summary>
    Public Shared ReadOnly Property BereichEinstellungenDatenbank As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichEinstellungenDatenbank.rtf")
        End Get
    End Property

    ''' <summary>Einstellungen - Benutzer</summary>
    Public Shared ReadOnly Property BereichEinstellungenBenutzer As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichEinstellungenBenutzer.rtf")
        End Get
    End Property

    ''' <summary>Hilfe und Info - Allgemeine Hilfe</summary>
    Public Shared ReadOnly Property BereichHilfeAllgemein As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichHilfeAllgemein.rtf")
        End Get
    End Property


    ''' <summary>Administration - Programmverwaltung</summary>
    Public Shared ReadOnly Property BereichAdministrationProgrammVerwaltung As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichAdministrationProgrammVerwaltung.rtf")
        End Get
    End Property

    ''' <summary>Administration - Benutzerverwaltung</summary>
    Public Shared ReadOnly Property BereichAdministrationBenutzerVerwaltung As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichAdministrationBenutzerVerwaltung.rtf")
        End Get
    End Property

    ''' <summary>Administration - Anmeldung und Abmeldung</summary>
    Public Shared ReadOnly Property BereichAdministrationAnmeldungAbmeldung As String
        Get
            Return ResourceLesen("GefBU_ALLEVAN.BereichAdministrationAnmeldungAbmeldung.rtf")
        End Get
    End Property

    ''' <summary>
    ''' Builds the whole list again on every call and returns one entry chosen uniformly at random.
    ''' The list is never empty, so the index is always valid.
    ''' </summary>
    Public Shared Function GetRandomSlogan() As String
        Dim seen As New List(Of String) From {
        "Mit freundlicher Unterstützung von Mia.",
        "Am I evil?",
        "Don't be evil",
        "Can't scroll this.",
        "As seen on TV!",
        "Keep away from fire.",
        "Collectible!",
        "Das beste GEDOKU ALLEVAN aller Zeiten!",
        "Spitzenqualität!",
        "*Serviervorschlag",
        "Made in Western Germany.",
        "Achtung, verschluckbare Kleinteile!",
        "Enthält über 256 Buttons und 2 Farbschemata!",
        "Mit Liebe handgemacht!",
        "Ohne Figuren und Zubehör.",
        "Genderneutral!",
        "Von glücklichen Entwicklern mundgeblasen.",
        "Von führenden Arbeitsschützern empfohlen.",
        "Nur echt mit der Fahne.",
        "Alles andere ist nur Software.",
        "GEDOKU macht FASIs froh. Und die SIFAs ebenso.",
        "Actual Size!",
        "Top! Rar!",
        "Originalverpackt.",
        "Schon GEZahlt?",
        "Denn Sie lieben Gefährdungsbeurteilungen.",
        "Dann klappt's auch mit dem Nachbarn.",
        "Entdecke die Möglichkeiten.",
        "Supergeil!",
        "Die mit der Goldkante",
        "The cake is a lie",
        "Man gönnt sich ja sonst nichts.",
        "Isch 'abe gar keine Gefährdung.",
        "Dann geh doch zu WEKA!",
        "Wenn's gut werden muss.",
        "So wertvoll wie ein kleines Steak.",
        "GEDOKU... find' ich gut",
        "Macht das SIFA-Leben leichter.",
        "FASI verpflichtet.",
        "GEDOKU macht mobil, bei Arbeit, Sport und Spiel.",
        "GEDOKU. Da weiß man, was man hat!",
        "You can't beat the feeling!",
        "GefBU ALLEVAN heißt jetzt GEDOKU, was bleibt, ist das Logo.",
        "Alles ALLEVAN, oder was?!",
        "The Art of Sukyama",
        "Mit dem Besten aus 12 Litern Milch.",
        "Die mit der Mühle muss es sein!",
        "Isch 'abe garkeine Gefährdungsbeurteilung",
        "Damit Sie auch morgen noch kraftvoll zubeißen können."
    }
        ' A new Random is created on each call instead of sharing one instance, so no state is
        ' kept between calls.
        Dim rnd As New Random()
        ' Next excludes its upper bound, so with the 49 entries the index lies between 0 and 48.
        ' Using seen.Count keeps this correct when entries are added or removed.
        Return seen(rnd.Next(0, seen.Count))
    End Function

End Class
''' <summary>
''' Telerik DocumentWindow subclass. It differs from the base only in how it responds when a child
''' control receives focus.
''' </summary>
Public Class AllevanDocumentWindow
    Inherits DocumentWindow

    ''' <summary>
    ''' WinForms asks ScrollableControl.ScrollToControl for the scroll position to apply when a
    ''' child gains focus. DisplayRectangle.Location already reflects the current scroll offset, so
    ''' returning it leaves the view where it is instead of jumping to the focused control.
    ''' </summary>
    Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point
        ' Verhindert automatisches Scrollen des DocumentWindow beim Fokuswechsel auf einen Kontrollfeld.
        Return Me.DisplayRectangle.Location
    End Function


End Class
