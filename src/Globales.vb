Imports System.ComponentModel
Imports System.Windows.Forms
Imports GefBU_ALLEVAN.Dashboard
Imports Telerik.WinControls.UI

''' <summary>
''' Module members are shared across the whole process, so there is exactly one current user,
''' organisation, assessment and catalog version at a time, visible to every form.
''' </summary>
Public Module Globales

    Public ReadOnly Property Anreden As List(Of Anrede)
        Get
            ' Builds a new list on each call, in ascending value order: Keine, Frau, Herr.
            Return New List(Of Anrede)(DirectCast([Enum].GetValues(GetType(Anrede)), IEnumerable(Of Anrede)))
        End Get
    End Property

    Public Enum Betriebsmodus
        Anwender
        Redaktion
    End Enum

    Public Enum Sonderbetriebsmodus
        Normal
        Sandbox
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so a field left at its default of 0 holds no defined mode.
    ''' </summary>
    Public Enum Designmodi
        RahmenKomplett = 1
    End Enum

    Public Enum Farbschemas
        ALLEVAN
        Windows
    End Enum

    Public Enum Organisationstyp
        Keiner
        Unternehmen
        Organisationseinheit
    End Enum

    Public Enum Bearbeitungsmodus
        Keiner
        Neuanlage
        Bearbeiten
        Loeschen
        Anzeigen
    End Enum

    Public Enum RisikoBewertungsmethode
        Normal
        Spezifisch
    End Enum

    Public Enum UpdateIntervall
        <Description("Immer nur manuell suchen (nicht empfohlen)")> Manuell
        <Description("Bei dem Start (empfohlen)")> Programmstart
        <Description("Täglich")> Taeglich
        <Description("Wöchentlich")> Woechentlich
        <Description("Monatlich")> Monatlich
        <Description("Jährlich")> Jaehrlich
    End Enum

    Public Enum Anrede
        <Description("-")> Keine = 0
        <Description("Frau")> Frau = 1
        <Description("Herr")> Herr = 2
    End Enum

    Public Enum Geschlecht
        <Description("-")> Keines = 0
        <Description("weiblich")> w = 1
        <Description("männlich")> m = 2
        <Description("divers")> x = 3
    End Enum

    Public Enum ProduktFassung
        Einzelplatz
        Netzwerk
    End Enum

    Public Enum ControlAnzeigestatus
        Normal
        Angesteuert
        Inaktiv
    End Enum

    Public Enum DatenbankTyp
        <Description("SQL Server LocalDb")> SqlLocalDb
        <Description("SQL Server / SQL Server Express")> SqlServer
    End Enum

    Public Enum AktivStatus
        <Description("In Vorbereitung [inaktiv]")> Neu = 0
        <Description("Veröffentlicht [aktiv]")> Aktuell = 1
        <Description("Archiviert [inaktiv]")> Alt = 2
    End Enum

    ''' <summary>
    ''' Implicit values are Leser = 0, Redakteur = 1 and Chefredakteur = 2, so higher roles compare
    ''' greater.
    ''' </summary>
    Public Enum BenutzerRolle
        Keine = -1
        Leser = 0
        Redakteur
        Chefredakteur
    End Enum

    ''' <summary>
    ''' Negative values are failures and OK is 1. Keiner and OK have no description, so
    ''' ToDescription returns their member names.
    ''' </summary>
    Public Enum BenutzerLoginStatus
        <Description("Benutzer-Passwort ist falsch.")> FehlerPasswortFalsch = -6
        <Description("Benutzer muss Passwort ändern.")> FehlerPasswortaenderung = -5
        <Description("Benutzer ist gesperrt.")> FehlerGeloescht = -4
        <Description("Benutzer ist deaktiviert.")> FehlerGesperrt = -3
        <Description("Benutzer konnte nicht geladen werden.")> FehlerNichtGeladen = -2
        <Description("Benutzer nicht gefunden.")> FehlerNichtGefunden = -1
        Keiner = 0
        OK = 1
    End Enum

    Public Enum BenutzerBerechtigung
        Keine = -1
        Lesen = 0
        Schreiben
        SuperUser
    End Enum

    Public Enum KatalogTyp
        <Description("-")> Keiner = 0
        <Description("Basiskatalog")> Basis = 1
        <Description("Branchenkatalog")> Branche = 2
        <Description("Allgemeiner Katalog")> Allgemein = 3
        <Description("Themenkatalog")> Thema = 4
    End Enum

    ''' <summary>
    ''' BranchenAktiv parses stored BrancheCode values into this enum, so inserting or reordering
    ''' members shifts the codes after them. Implicit codes run from 0 to 3, Kirchen restarts at 7
    ''' and runs to Zeitarbeit = 13, and Sonstige is 999. Codes 4 to 6 have no member.
    ''' </summary>
    Public Enum Branche
        <Description("Keine Branche")>
        Keine

        <Description("Bildungseinrichtungen")>
        Bildungseinrichtungen

        <Description("Bühnen und Studios")>
        BuehnenUndStudios

        <Description("GlasKeramik")>
        GlasUndKeramik

        <Description("Kirchen")>
        Kirchen = 7

        <Description("Kreditinstitute")>
        Kreditinstitute

        <Description("ÖPNV/Bahnen")>
        Bahnen

        <Description("Sicherungsdienstleistungen")>
        Sicherungsdienstleistungen

        <Description("Spielstätten")>
        Spielstaetten

        <Description("Sport")>
        Sport

        <Description("Zeitarbeit")>
        Zeitarbeit

        <Description("Sonstige")>
        Sonstige = 999

    End Enum

    Public Enum GefbuSperrstatus
        Gesperrt = -1
        Frei
        FreiFuerAktuellenBenutzer
        FreiFuerAdmin
    End Enum

    Public Enum GefbuSperrgrund
        <Description("")> Frei
        <Description("in Bearbeitung")> InBearbeitung
        <Description("exportiert")> Exportiert
    End Enum


    Public Enum Bearbeitungsstatus
        <Description("unbearbeitet")> Unbearbeitet
        <Description("in Bearbeitung")> InBearbeitung
        <Description("bearbeitet")> Bearbeitet
    End Enum


    Public Enum GefbuInhalteAnsichtmodus
        ''' <summary>
        ''' Starts at 1, so the default 0 is not a valid mode.
        ''' </summary>
        Vollständig = 1
        Kompakt = 2
        Benutzerdefiniert = 3
    End Enum

    Public Enum GefbuInhalteZoommodus
        Eingepasst = 1
        Benutzerdefiniert = 2
    End Enum

    Public Enum KopierAktionsTyp
        Keiner
        Kopieren
        Verschieben
    End Enum

    Public Enum KopierElementTyp
        Keiner
        OE
        Beurteilung
        Beurteilungszeile
        Dokument
    End Enum

    Public Enum Markierung
        <Description("Offen")> Keine = 0
        <Description("Fertig")> Haken = 1
    End Enum

    Public Enum DialogVerbergenDialognamen
        ZeileEingefügtAnpassungErforderlich = 0
        Win11UpgradeHinweis202205
        AnsichtUngleichAusdruck
        UpdateHinweisV2_0_0_0
        KiSucheMarkierhinweis
    End Enum

    ''' <summary>
    ''' Plain text placed between RtfDummyBegin and RtfDummyEnd becomes the body of a one-font Arial
    ''' RTF document. \fs18 is in half-points, so 9 pt. Backslashes and braces in that text are read
    ''' as RTF control characters.
    ''' </summary>
    Public Const RtfDummyBegin = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
                                     "\viewkind4\uc1\pard\f0\fs18 "
    '                               Platzhalter
    Public Const RtfDummyEnd = "\par" & vbCrLf & "}" & vbCrLf & vbNullChar

    Public Const DateformatShort = "dd.MM.yyyy"
    Public Const DateformatLong = "dd.MM.yyyy  HH:mm"
    ''' <summary>
    ''' Fixed width with the largest unit first, so text order equals time order.
    ''' </summary>
    Public Const DateformatExport = "yyyyMMddHHmmss"
    Public Const DateformatVersionStand = "yyyy-MM-dd-HHmmss"

    Public Const Verschluesseln = True

    ''' <summary>
    ''' Win32 message identifiers. WM_SETREDRAW toggles redrawing of a window, and WS_EX_COMPOSITED
    ''' is the extended style for double-buffered painting of child windows.
    ''' </summary>
    Public Const WM_PAINT As Integer = 15
    Public Const WM_SETREDRAW As Integer = 11
    Public Const WS_EX_COMPOSITED As Integer = &H2000000

    ''' <summary>
    ''' Beinhaltet die aktuelle aktive Organisationseinheit, deren Gefaehrdungsbeurteilung angezeigt wird.
    ''' </summary>
    ''' <remarks>
    ''' Bei einem Unternehmen steht hier auch die Unternehmens EInheit.
    ''' </remarks>
    Public AktuellesUnternehmen As Organisationseinheit

    ''' <summary>
    ''' Beinhaltet die aktuelle aktive Organisationseinheit, deren Gefaehrdungsbeurteilung angezeigt wird.
    ''' </summary>
    ''' <remarks>
    ''' Bei einem Unternehmen steht hier die Hauptstandort Organisationseinheit.
    ''' </remarks>
    Public AktuelleOrgEinheit As Organisationseinheit

    ''' <summary>
    ''' Aktuell angemeldeter Benutzer
    ''' </summary>
    Public AktuellerBenutzer As Benutzer
    Public AktuellerBetriebsmodus As Betriebsmodus
    Public AktuellerSonderBetriebsmodus As Betriebsmodus

    ''' <summary>
    ''' Wizard-Formular, nur zu Chatzwecken als public variable zur Verfügung gestellt.
    ''' </summary>
    Public Wizard As WizardForm

    ''' <summary>
    ''' WebWrapper für das Chatfenster, das auch vom Dashboard stammt. Dafür brauchen wir einen Zugriff. Ausblick, vllt sollte das WebWrapperobjekt allgemeiner global verfügbar sein.
    ''' </summary>
    Public KIChat_WebWrapper As Chatfenster_WebWrapper

    ''' <summary>
    ''' One shared instance. Disposing it would break every control that uses it.
    ''' </summary>
    Public StandardFont As New Font("Arial", 10.0F, FontStyle.Regular, GraphicsUnit.Point)


    ''' <summary>
    ''' Returns the Description attribute text, otherwise the member name. A value with no named
    ''' member, such as Branche 5, has no member info and comes back as the number "5".
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToDescription(ByVal en As System.Enum) As String

        Dim memberInfo As System.Reflection.MemberInfo() =
        en.GetType().GetMember(en.ToString())

        If memberInfo IsNot Nothing AndAlso memberInfo.Length > 0 Then
            Dim attrs As Object() =
            memberInfo(0).GetCustomAttributes(
                GetType(Global.System.ComponentModel.DescriptionAttribute), False)

            If attrs IsNot Nothing AndAlso attrs.Length > 0 Then
                Return DirectCast(attrs(0), Global.System.ComponentModel.DescriptionAttribute).Description
            End If
        End If

        Return en.ToString()

    End Function

    ''' <summary>
    ''' An exact, case-sensitive description match wins. Otherwise Enum.Parse tries member names or
    ''' numeric text, ignoring case, and throws ArgumentException if neither matches.
    ''' </summary>
    Public Function GetValueFromDescription(Of T)(description As String) As T
        Dim type = GetType(T)
        If Not type.IsEnum Then
            Throw New InvalidOperationException()
        End If

        For Each field As Object In type.GetFields(System.Reflection.BindingFlags.Static Or
            System.Reflection.BindingFlags.Public)
            Dim descAttr As DescriptionAttribute = TryCast(Global.System.Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
            If descAttr IsNot Nothing AndAlso descAttr.Description = description Then
                Return CType(field.GetValue(Nothing), T)
            End If
        Next

        Return CType([Enum].Parse(GetType(T), description, True), T)
    End Function

    ''' <summary>
    ''' Gibt einen Teilstring mit einer Bereichsüberprüfung zurück - bei einem hinter-String Ende wird die Suche einfach beendet 
    ''' und anstatt die ersten x Zeichen, die möglich sind zurückgegeben, besser als string.substring in diesen Situtationen.
    ''' Shortcut. Anstatt zwei Zeilen
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="startIndex"></param>
    ''' <param name="length"></param>
    ''' <returns></returns>
    Public Function SafeSubstring(value As String, startIndex As Integer, length As Integer) As String

        ' Skip and Take never throw on out-of-range arguments. "Hallo" with start 3 and length 10
        ' gives "lo", and a start past the end gives "". Nothing is treated as empty.
        Return New String((If(value, String.Empty)).Skip(startIndex).Take(length).ToArray())

    End Function


    ''' <summary>
    ''' Alle Branchen, die in Nutzung oder Verwendung sind.
    ''' </summary>
    ''' <returns></returns>
    Public Function BranchenAktiv() As List(Of Branche)

        ' Database errors are logged and leave the table empty, so the method then returns an
        ' empty list instead of throwing. Callers cannot tell an error from "no industry in use".
        Dim dt As New DataTable
        Dim res As New List(Of Branche)

        Try
            Try
                Using command As New SqlClient.SqlCommand
                    command.Connection = DatabaseConnectionManager.CurrentConnection
                    '.Branchen welche in den Organisationseinheiten als Muster (z.B. Vorlage) , oder in den Katalogen existieren - Das Ganze auch nur von aktiven Katalogen und Versionen
                    '.Und davon nur die Distinct names
                    command.CommandText =
                    "SELECT DISTINCT [BrancheCode]
                                        FROM
                                        (
                                        SELECT DISTINCT [BrancheCode]
                                        FROM [OrganisationsEinheit]
                                        WHERE [IstMuster] = 1 AND [AktivStatusCode] = 1
                                        UNION 
                                        SELECT DISTINCT [BrancheCode]
                                        FROM [Katalog] INNER JOIN [KatalogVersion] 
                                        ON [Katalog].[Id] = [KatalogVersion].[KatalogId]
                                        WHERE  [Katalog].[AktivStatusCode] = 1 And [KatalogVersion].[AktivStatusCode] = 1
                                        ) AS BranchenAktiv 
                                        WHERE [BrancheCode] > 0"
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards. An already open shared connection stays open.
                    Dim oDBAdapter = New SqlClient.SqlDataAdapter(command)
                    oDBAdapter.Fill(dt)

                End Using
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try


            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows

                    ' Enum.TryParse also accepts numeric text for values that have no member,
                    ' which is why IsDefined is checked as well. A code of 5 parses to Branche 5,
                    ' fails IsDefined and is dropped.
                    Dim Branchencode As Branche = Branche.Keine

                    'Wir können jetzt den direkten Parse bemühen
                    If Not [Enum].TryParse(dr(0), True, Branchencode) OrElse Not [Enum].IsDefined(GetType(Branche), Branchencode) Then
                        'if the provided Value is Not defined, then as a fallback value you Set the Default.
                        Branchencode = Branche.Keine

                    End If

                    '.Eine Branche an die Liste anhängen
                    If Branchencode <> Branche.Keine Then
                        res.Add(Branchencode)
                    End If

                Next
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try


        Return res

    End Function


    Public AngewendetesFarbschema As New Farbschema(Farbschemas.ALLEVAN)

    Public AngewendeterDesignmodus As Designmodi = Designmodi.RahmenKomplett

    Private _AktuelleBeurteilung As GefaehrdungsBeurteilung
    Property AktuelleBeurteilung As GefaehrdungsBeurteilung
        Get
            Return _AktuelleBeurteilung
        End Get
        Set(value As GefaehrdungsBeurteilung)
            _AktuelleBeurteilung = value
        End Set
    End Property

    Private _AktuelleKatalogversion As KatalogVersion
    Property AktuelleKatalogversion As KatalogVersion
        Get
            Return _AktuelleKatalogversion
        End Get
        Set(value As KatalogVersion)
            _AktuelleKatalogversion = value
        End Set
    End Property


    Private _BenutzerLesezeichenTypen As List(Of LesezeichenTyp)
    Public Property BenutzerLesezeichenTypen As List(Of LesezeichenTyp)
        Get
            Return _BenutzerLesezeichenTypen
        End Get
        Set(value As List(Of LesezeichenTyp))
            _BenutzerLesezeichenTypen = value
        End Set
    End Property

    Private _BenutzerLesezeichen As List(Of GefaehrdungsZeileLesezeichen)
    Public Property BenutzerLesezeichen As List(Of GefaehrdungsZeileLesezeichen)
        Get
            Return _BenutzerLesezeichen
        End Get
        Set(value As List(Of GefaehrdungsZeileLesezeichen))
            _BenutzerLesezeichen = value
        End Set
    End Property

    Public ReadOnly Property JV_DEBUG_DEV As Boolean
        Get
            Dim res As Boolean = False
            Return res
        End Get
    End Property


    ''' <summary>
    ''' Vereinfacht den Zugriff auf potentielle DBNull Werte, "as Is" werden diese übernommen, bei einem Fehler erfolgt der Rückgriff auf einen alternativ Wert.
    ''' </summary>
    ''' <param name="ZuPruefenderWert">Hier wird der Wert mitgegeben, der geprüft werden soll.</param>
    ''' <param name="RueckgabeWert">Wert der anderenfalls zurückgegeben wird, wenn es sich um NotSet = DBNull oder Nothing handelt. </param>
    ''' <returns>Er entscheidet oder der Wert selbst zurückgegeben werden kann, oder der Rückgabewert als Ersatzwert.</returns>
    ''' <remarks>Hier kann der Rückgabewert null sein, so das dann kein Rückgabewert erfolgt, bzw. das der Default Wert des Objektes zurückgegeben wird.</remarks>
    Public Function IstDBNull(ZuPruefenderWert As Object, RueckgabeWert As Object) As Object
        ' Only DBNull and Nothing are replaced. An empty string or 0 is returned as is, and the
        ' result stays Object for the caller to convert.
        If ZuPruefenderWert Is DBNull.Value Or ZuPruefenderWert Is Nothing Then
            Return RueckgabeWert
        Else
            Return ZuPruefenderWert
        End If
    End Function

    ''' <summary>
    ''' Ohne Rückgabewert: DBNull.Value als Ersatz, z. B. für SQL-Parameter.
    ''' </summary>
    Public Function IstDBNull(ZuPruefenderWert As Object) As Object
        Return IstDBNull(ZuPruefenderWert, DBNull.Value)
    End Function


    '27.03.2023  - 15:23 | Vorab schon mal eine Marker Funktion zur HML Formatierung.

    ''' <summary>
    ''' Text limitierung durch Vorher-Nachher-Postions-Marker
    ''' </summary>
    ''' <param name="Prefix">Text vor dem Abschnitt</param>
    ''' <param name="Postfix">Text hinter dem Abschnitt</param>
    ''' <returns>String</returns>
    ''' <remarks>Aus einer HTML Struktur bzw. einer unüberschaubaren Anzahl von Verschachtelungen einen bestimmten Abschnitt extrahieren.</remarks>
    ''' <Example>
    ''' Alles zurückgeben, was nach der Position X und vor der Position Y liegt.
    ''' </Example>
    ''' <History>
    ''' 06.09.2023  - 16:33 | Fehler.: Es wurde nicht der Postfix zur Beschneidung verwendet, sondern nochmal der Prefix.
    ''' </History>
    Public Function StringZuschneiden(ByRef gesamtString As String, start As String, ende As String, Optional endeVomAnfangHerSuchen As Boolean = True, Optional gesamtStringBeschneiden As Boolean = False, Optional startendeTreffenSonstLeer As Boolean = True) As String

        ' Returns the text between the first start marker and the end marker. With
        ' endeVomAnfangHerSuchen = False, the last end marker is used instead. Example:
        ' "a<b>X</b>c" with "<b>" and "</b>" gives "X". With gesamtStringBeschneiden, the ByRef
        ' string becomes "c", the rest after the end marker. Any exception gives "". Nothing
        ' compares equal to "" in VB, so it is returned unchanged.
        Dim res As String = gesamtString

        Try

            If gesamtString <> "" Then

                Dim startIndex As Integer = 0
                Dim endeIndex As Integer = 0

                '.Wenn Anfang angegeben ist, dann suchen
                If start <> "" Then

                    startIndex = res.IndexOf(start)

                    '.Start-Text gefunden, den Anfang entsprechend abschneiden
                    If startIndex >= 0 Then
                        res = res.Substring(startIndex + start.Length)

                        'Wenn gesamter String Abgeschnitten weitergegeben werden soll.
                        If gesamtStringBeschneiden Then
                            gesamtString = res
                        End If

                    Else
                        '.So ist es in xTES welche den Text ansehen.
                        If startendeTreffenSonstLeer Then
                            res = ""
                        End If
                    End If

                End If


                If ende <> "" Then

                    '.Ende Position ermitteln
                    If endeVomAnfangHerSuchen Then
                        endeIndex = res.IndexOf(ende)
                    Else
                        endeIndex = res.LastIndexOf(ende)
                    End If

                    '.Ende-Text gefunden, das Ende entsprechend abschneiden
                    If endeIndex >= 0 Then
                        '.Anfang und Ende gefunden, den Text ausschneiden
                        res = res.Substring(0, endeIndex)


                        'Wenn gesamter String Abgeschnitten weitergegeben werden soll.
                        If gesamtStringBeschneiden Then
                            ' gesamtString already equals res here whenever the start marker was
                            ' found or not given, so endeIndex is valid for both strings.
                            gesamtString = gesamtString.Substring(endeIndex + ende.Length)
                        End If

                    Else
                        '.So ist es in xTES welche den Text ansehen.
                        If startendeTreffenSonstLeer Then
                            res = ""
                        End If
                    End If

                End If

                'Workaround <li> vergessen bei RTF Paste.
                If res <> "" Then
                    ' Reverses the escaping done by StringZusammenfuegen.
                    res = res.Replace("&lt;", "<").Replace("&gt;", ">")
                End If

            End If

        Catch ex As Exception
            res = ""

        End Try

        Return res

    End Function


    ''' <summary>
    ''' Writes prefix, the escaped main text and postfix on separate lines. Escaping &lt; and &gt;
    ''' keeps the main text from being taken for markers. "a&lt;b" with "[S]" and "[E]" gives "[S]",
    ''' "a&amp;lt;b", "[E]" joined by CRLF. StringZuschneiden then returns "a&lt;b" still wrapped in
    ''' those line breaks.
    ''' </summary>
    Public Function StringZusammenfuegen(ByRef hauptString As String, prefix As String, postfix As String) As String

        Dim Builder As New Text.StringBuilder

        Builder.AppendLine(prefix)
        If hauptString IsNot Nothing AndAlso hauptString <> "" Then
            Builder.AppendLine(hauptString.Replace("<", "&lt;").Replace(">", "&gt;"))
        End If
        Builder.AppendLine(postfix)

        ' TrimEnd drops the final line break and any trailing whitespace of postfix.
        Return Builder.ToString.TrimEnd

    End Function


    Public Sub FarbschemaWechseln()

        ' Sender and arguments are always Nothing. Handlers added to this module event stay
        ' registered, and keep their objects alive, until removed.
        RaiseEvent FarbschemaGewechselt(Nothing, Nothing)

    End Sub

    Public Event FarbschemaGewechselt(ByVal sender As Object, ByVal e As EventArgs)

    Public IntroSichtbar As Boolean = False

    Public HauptfensterIstInitialisiert As Boolean = False

    Public Function GetDPIScale() As SizeF

        Dim ret As Drawing.SizeF
        ' 96 dpi is the 100 % baseline, so 144 dpi gives a scale of 1.5. The screen's Graphics, not
        ' Hauptfenster's: its default instance is per thread, and a dialog on the print thread would
        ' build a second main window.
        Dim hauptform As Drawing.Graphics = Drawing.Graphics.FromHwnd(IntPtr.Zero)
        ret = New SizeF(hauptform.DpiX / 96, hauptform.DpiY / 96)
        Return ret

    End Function

    Public Function NichtImplementiert(Optional funktionsName As String = "") As ReturnValue

        ' The trim logic keeps a single space whether or not a name is given.
        Dim val As New ReturnValue(False, $"Die Funktion {If(funktionsName.Trim <> "", funktionsName.Trim & " ", "")}ist noch nicht implementiert.")
        AuswahlDialog.SingleUse(val.Message)
        Return val

    End Function


    Public Sub WizardAnzeigen(schritt As Integer, owner As IWin32Window)

        ' The wizard is never shown in Redaktion mode.
        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then Exit Sub

        If Wizard IsNot Nothing Then
            ' The wizard is hidden before switching steps. It is shown again only when enabled in
            ' the configuration, the intro is not visible and the step is not 1, so step 1 is
            ' loaded but stays hidden.
            Wizard.Visible = False
            Wizard.SchrittAnzeigen(schritt)
            If ConfigurationManager.WizardAnzeigen And Not Globales.IntroSichtbar And Not schritt = 1 Then
                Wizard.Visible = True
            End If
        End If


    End Sub

    Public WizardNachHauptfensterinitialisierungAnzeigen As Boolean = False
    Public WizardmitMuster As Boolean = True
    Public WizardSchritt1Anzeigen As Boolean = True
    Public WizardSchritt2Anzeigen As Boolean = True
    Public WizardSchritt3Anzeigen As Boolean = True
    Public WizardSchritt4Anzeigen As Boolean = True
    Public WizardSchritt5Anzeigen As Boolean = True
    Public WizardSchritt6Anzeigen As Boolean = True
    Public WizardSchritt7Anzeigen As Boolean = True
    Public WizardSchritt8Anzeigen As Boolean = True


    ''' <summary>
    ''' Gibt bei einer Normalen Dateiablage mit Dateiendung diese in der Windows Standardanwendung zurück, 
    ''' bei einem Verweis, welcher mit Http beginnt, wird dies über den Standard Browser Versucht.
    ''' </summary>
    ''' <param name="dateiName">Pfad oder URL, die ausgeführt werden soll</param>
    Public Sub DateiOeffnen(dateiName As String)
        NLogger.Log.Trace("")
        Try
            ' An existing file is started through the shell. The exact "open" verb is preferred,
            ' then the first verb beginning with "open", and otherwise the default verb.
            If System.IO.File.Exists(dateiName) Then
                Dim psi = New ProcessStartInfo(dateiName.Trim())
                If psi.Verbs.Where(Function(verb) verb.ToLower = "open").Any() Then
                    psi.Verb = "open"
                ElseIf psi.Verbs.Where(Function(verb) verb.ToLower.StartsWith("open")).Any() Then
                    psi.Verb = psi.Verbs.Where(Function(verb) verb.ToLower.StartsWith("open")).First
                Else
                    psi.Verb = ""
                End If
                Process.Start(psi)
            Else
                ' Only http and https links, in any case, are handed to the default browser.
                ' Anything else that is not an existing file is reported as missing.
                If dateiName.Trim.ToLower.StartsWith("http://") Or dateiName.Trim.ToLower.StartsWith("https://") Then
                    Try
                        Process.Start(dateiName.Trim())
                    Catch ex As Exception
                        AuswahlDialog.SingleUse($"Der HyperLink '{dateiName.Trim}' konnte nicht geöffnet werden.", MsgBoxStyle.Exclamation, "Datei öffnen")
                    End Try
                Else
                    AuswahlDialog.SingleUse($"Die Datei '{dateiName.Trim}' kann nicht gefunden werden." & vbCrLf &
                                            "Eventuell wurde sie verschoben oder gelöscht, oder das Laufwerk ist nicht verfügbar.", MsgBoxStyle.Exclamation, "Datei öffnen")
                End If
            End If
        Catch ex As Exception
            AuswahlDialog.SingleUse($"Fehler beim Öffnen: {ex.Message}", MsgBoxStyle.Critical, "Datei öffnen")
        End Try
    End Sub

    Friend NotInheritable Class NativeMethods
        ''' <summary>
        ''' Auto picks the Unicode entry point on Windows NT, and the ByRef String is marshalled as
        ''' a text buffer.
        ''' </summary>
        Friend Declare Auto Function SendMessage Lib "user32.dll" (hWnd As IntPtr, wMsg As Integer, wParam As IntPtr, ByRef s As String) As IntPtr
    End Class

End Module
