' Exposes the application's user settings as shared properties and builds the database connection
' string from them, so callers never read `My.Settings` directly. Most properties are thin
' wrappers: the getter reads a setting, and the setter writes it and calls `My.Settings.Save()` at
' once. Many of them first check `AktuellerBetriebsmodus`: in `Betriebsmodus.Redaktion` they
' return fixed values and ignore writes, unless the in-memory override flag is set.
' `DatabaseConnectionString` reads the database properties, so it honours the same mode rules. The
' remaining methods handle upgrading settings and reading or writing `appSettings` keys in an exe
' configuration file.
Imports System.Data.SqlClient
Imports System.IO
Imports GefBU_ALLEVAN.Globales

Public NotInheritable Class ConfigurationManager

    ''' <summary>
    ''' In-memory switch, False at every start and never persisted, that makes the Redaktion-mode
    ''' properties read and write the real stored settings instead of their fixed values.
    ''' </summary>
    Private Shared _JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben As Boolean = False

    ''' <summary>
    ''' Builds the per-user local application data folder plus the product name, with a trailing
    ''' backslash so callers can append a file name directly; the folder is not created here.
    ''' </summary>
    Public Shared ReadOnly Property AppDataPath As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\" + Application.ProductName + "\"
        End Get
    End Property

    Public Shared Property JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben As Boolean
        Get
            Return _JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben
        End Get
        Set(value As Boolean)
            _JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben = value
        End Set
    End Property

    ''' <summary>
    ''' Stored value is turned into text and parsed case-insensitively, so it accepts either an enum
    ''' member name or its number; an unparseable value throws, since there is no Try here. In
    ''' Redaktion mode without the override, reads always yield `SqlServer` and writes are dropped.
    ''' </summary>
    Public Shared Property DBTyp() As DatenbankTyp
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                    Return [Enum].Parse(GetType(DatenbankTyp), My.Settings.DBTyp.ToString(), True)
                Else
                    Return DatenbankTyp.SqlServer
                End If
            Else
                Return [Enum].Parse(GetType(DatenbankTyp), My.Settings.DBTyp.ToString(), True)
            End If
        End Get
        Set(value As DatenbankTyp)
            ' `Or` lets the write through whenever the mode is not Redaktion, or the override is
            ' on; this is the same guard every Redaktion-aware setter below uses.
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Or _
                JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                My.Settings.DBTyp = value
                My.Settings.Save()
            End If
        End Set
    End Property

#Region "SQL"
    ''' <summary>
    ''' In Redaktion mode without the override, the server is a fixed host-and-port string rather
    ''' than the user's stored one; otherwise the stored setting is used unchanged.
    ''' </summary>
    Public Shared Property SqlServerServerName() As String
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                    Return My.Settings.SqlServerServerName
                Else
                    Return "sqlserver.example, 1433"
                End If
            Else
                Return My.Settings.SqlServerServerName
            End If
        End Get
        Set(value As String)
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Or _
                JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                My.Settings.SqlServerServerName = value
                My.Settings.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Redaktion mode without the override picks one of two fixed catalog names. The choice depends
    ''' on whether `AktuellerSonderBetriebsmodus` is also Redaktion: if so the sandbox catalog is
    ''' used, and if not the other one.
    ''' </summary>
    Public Shared Property SqlServerDBName() As String
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                    Return My.Settings.SqlServerDBName
                Else
                    If AktuellerSonderBetriebsmodus = Betriebsmodus.Redaktion Then
                        Return "GEDOKUSANDBOX"
                    Else
                        Return "GEDOKU"
                    End If
                End If
            Else
                Return My.Settings.SqlServerDBName
            End If
        End Get
        Set(value As String)
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Or _
                JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                My.Settings.SqlServerDBName = value
                My.Settings.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Redaktion mode without the override forces SQL authentication (False), so
    ''' `DatabaseConnectionString` uses the fixed user and password below.
    ''' </summary>
    Public Shared Property SqlServerAuthTrusted() As Boolean
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                    Return My.Settings.SqlServerAuthTrusted
                Else
                    Return False
                End If
            Else
                Return My.Settings.SqlServerAuthTrusted
            End If
        End Get
        Set(value As Boolean)
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Or _
                JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                My.Settings.SqlServerAuthTrusted = value
                My.Settings.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a fixed login in Redaktion mode unless the override is set; in every other case the
    ''' value comes from the stored settings.
    ''' </summary>
    Public Shared Property SqlServerAuthUser() As String
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                    Return My.Settings.SqlServerAuthUser
                Else
                    Return "<DB_USER>"
                End If
            Else
                Return My.Settings.SqlServerAuthUser
            End If
        End Get
        Set(value As String)
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Or _
                JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                My.Settings.SqlServerAuthUser = value
                My.Settings.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The password is kept only in encrypted form in the settings. The setter encrypts through
    ''' `Kryptographie.AES` before storing, and the getter decrypts on every read. In Redaktion mode
    ''' without the override, a fixed value is returned and nothing is decrypted.
    ''' </summary>
    Public Shared Property SqlServerAuthPass() As String
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                    Return Kryptographie.AES.AESEntschluesseln(My.Settings.SqlServerAuthPass)
                Else
                    Return "<DB_PASSWORD>"
                End If
            Else
                Return Kryptographie.AES.AESEntschluesseln(My.Settings.SqlServerAuthPass)
            End If
        End Get
        Set(value As String)
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Or _
                JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                My.Settings.SqlServerAuthPass = Kryptographie.AES.AESVerschluesseln(value)
                My.Settings.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Catalog name for the `SqlLocalDb` connection; it has no mode check, so it reads and writes
    ''' the stored setting in every mode.
    ''' </summary>
    Public Shared Property SqlServerLocalDBDBName() As String
        Get
            Return My.Settings.SqlServerLocalDBDBName
        End Get
        Set(value As String)
            My.Settings.SqlServerLocalDBDBName = value
            My.Settings.Save()
        End Set
    End Property

#End Region


#Region "Einstellungsmanager"

    ''' <summary>
    ''' Any exception while reading the setting yields an empty string instead of propagating.
    ''' </summary>
    Public Shared Property ProgrammBenutzerName() As String
        Get
            Try
                Return My.Settings.ProgrammBenutzerName
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            My.Settings.ProgrammBenutzerName = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Falls back to `RahmenKomplett` when the stored value cannot be parsed as a `Designmodi`
    ''' member, so a corrupted setting never stops the UI from loading.
    ''' </summary>
    Public Shared Property Designmodus() As Designmodi
        Get
            Try
                Return [Enum].Parse(GetType(Designmodi), My.Settings.Designmodus.ToString(), True)
            Catch ex As Exception
                Return Designmodi.RahmenKomplett
            End Try
        End Get
        Set(value As Designmodi)
            My.Settings.Designmodus = value
            My.Settings.Save()
        End Set
    End Property
    ''' <summary>
    ''' Like `Designmodus`: a stored value that does not parse falls back to a fixed default scheme.
    ''' </summary>
    Public Shared Property Farbschema() As Farbschemas
        Get
            Try
                Return [Enum].Parse(GetType(Farbschemas), My.Settings.Farbschema.ToString(), True)
            Catch ex As Exception
                Return Farbschemas.ALLEVAN
            End Try

        End Get
        Set(value As Farbschemas)
            My.Settings.Farbschema = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Unparseable stored values fall back to `WieKonfigurtiert`.
    ''' </summary>
    Public Shared Property LogLevel() As NLogger.Loglevel
        Get
            Try
                Return [Enum].Parse(GetType(NLogger.Loglevel), My.Settings.LogLevel.ToString(), True)
            Catch ex As Exception
                Return NLogger.Loglevel.WieKonfigurtiert
            End Try

        End Get
        Set(value As NLogger.Loglevel)
            My.Settings.LogLevel = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' In Redaktion mode, reads always return False and writes are ignored; unlike the database
    ''' properties, this property has no override flag.
    ''' </summary>
    Public Shared Property LetzteBeurteilungOeffnen() As Boolean
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Return False
            Else
                Return My.Settings.LetzteBeurteilungOeffnen
            End If
        End Get
        Set(value As Boolean)
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                My.Settings.LetzteBeurteilungOeffnen = value
                My.Settings.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same Redaktion rule as `LetzteBeurteilungOeffnen`: False on read, writes dropped, no
    ''' override.
    ''' </summary>
    Public Shared Property LetztesUnternehmenOeffnen() As Boolean
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Return False
            Else
                Return My.Settings.LetztesUnternehmenOeffnen
            End If
        End Get
        Set(value As Boolean)
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                My.Settings.LetztesUnternehmenOeffnen = value
                My.Settings.Save()
            End If
        End Set
    End Property

    Public Shared Property LetztesUnternehmenID() As Integer
        Get
            Return My.Settings.LetztesUnternehmenID
        End Get
        Set(value As Integer)
            My.Settings.LetztesUnternehmenID = value
            My.Settings.Save()
        End Set
    End Property


    Public Shared Property LetzteBeurteilungID() As Integer
        Get
            Return My.Settings.LetzteBeurteilungID
        End Get
        Set(value As Integer)
            My.Settings.LetzteBeurteilungID = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property LetzteGefaehrdungsZeileId() As Integer
        Get
            Return My.Settings.LetzteGefaehrdungsZeileId
        End Get
        Set(value As Integer)
            My.Settings.LetzteGefaehrdungsZeileId = value
            My.Settings.Save()

        End Set
    End Property

    ''' <summary>
    ''' An empty or malformed stored string leaves `result` as `Guid.Empty`, because `TryParse`
    ''' resets it on failure. The setter stores the default hyphenated 8-4-4-4-12 form in upper
    ''' case.
    ''' </summary>
    Public Shared Property LetzterErstellerUuid() As Guid
        Get
            Dim result As Guid = Guid.Empty
            Guid.TryParse(My.Settings.LetzterErstellerUuid, result)
            Return result

        End Get
        Set(value As Guid)
            My.Settings.LetzterErstellerUuid = value.ToString().ToUpper()
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' The setter does not call `Save`, so a new value reaches disk only when some later call saves
    ''' `My.Settings`; all properties share that one settings object.
    ''' </summary>
    Public Shared Property LetzteKatalogsuchmethode() As String
        Get
            Return My.Settings.LetzteKatalogsuchmethode

        End Get
        Set(value As String)
            My.Settings.LetzteKatalogsuchmethode = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-properties with constant initialisers; `KI_Aktiv` is private, so it can only be changed
    ''' here in code.
    ''' </summary>
    Public Shared ReadOnly Property IstBetaVersion As Boolean = False
    Private Shared ReadOnly Property KI_Aktiv As Boolean = True
    ''' <summary>
    ''' True only when `KI_Aktiv` is on, `KiApiUrl` is non-blank after trimming, and
    ''' `KiChatWebsiteUrl` is not an empty string. The website URL is not trimmed, so a value of
    ''' spaces counts as set.
    ''' </summary>
    Public Shared ReadOnly Property KI_IstAktiv As Boolean
        Get
            If KI_Aktiv And (KiApiUrl.Trim <> "" And KiChatWebsiteUrl <> "") Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Shared ReadOnly Property KiApiUrl As String
        Get
            Return My.Settings.KiApiUrl
        End Get
    End Property
    Public Shared ReadOnly Property KiChatWebsiteUrl As String
        Get
            Return My.Settings.KiChatWebsiteUrl
        End Get
    End Property
    ''' <summary>
    ''' Setter changes the in-memory setting only; it is written to disk when another property or
    ''' caller saves `My.Settings`.
    ''' </summary>
    Public Shared Property KiChatLog As String
        Get
            Return My.Settings.KiChatLog
        End Get
        Set(value As String)
            My.Settings.KiChatLog = value
        End Set
    End Property
    Public Shared Property KiChatAuthUser() As String
        Get
            Return My.Settings.KiChatAuthUser
        End Get
        Set(value As String)
            My.Settings.KiChatAuthUser = value
            My.Settings.Save()
        End Set
    End Property
    ''' <summary>
    ''' Stored encrypted like `SqlServerAuthPass`, but with no mode check: each read decrypts and
    ''' each write encrypts and saves.
    ''' </summary>
    Public Shared Property KiChatAuthPass() As String
        Get
            Return Kryptographie.AES.AESEntschluesseln(My.Settings.KiChatAuthPass)
        End Get
        Set(value As String)
            My.Settings.KiChatAuthPass = Kryptographie.AES.AESVerschluesseln(value)
            My.Settings.Save()
        End Set
    End Property
    ''' <summary>
    ''' No `Save` in the setter, so the window state persists only if `My.Settings` is saved later.
    ''' </summary>
    Public Shared Property BeurteilungszeileErfassenMaximized As Boolean
        Get
            Return My.Settings.BeurteilungszeileErfassenMaximized
        End Get
        Set(value As Boolean)
            My.Settings.BeurteilungszeileErfassenMaximized = value
        End Set
    End Property

    ''' <summary>
    ''' Redaktion mode always reports True on read, but the setter still stores the user's value, so
    ''' it comes back once the mode changes.
    ''' </summary>
    Public Shared Property SkipIntro() As Boolean
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Return True
            Else
                Return My.Settings.SkipIntro
            End If
        End Get
        Set(value As Boolean)
            My.Settings.SkipIntro = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property ZeilenAnzeigenAlle() As Boolean
        Get
            Return My.Settings.ZeilenAnzeigenAlle
        End Get
        Set(value As Boolean)
            My.Settings.ZeilenAnzeigenAlle = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property ZeilenAnzeigenMarkierung() As Integer
        Get
            Return My.Settings.ZeilenAnzeigenMarkierung
        End Get
        Set(value As Integer)
            My.Settings.ZeilenAnzeigenMarkierung = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' No Try around the parse, so a stored value that is not a `GefbuInhalteZoommodus` member
    ''' throws to the caller.
    ''' </summary>
    Public Shared Property SpaltenZoommodus() As GefbuInhalteZoommodus
        Get
            Return [Enum].Parse(GetType(GefbuInhalteZoommodus), My.Settings.SpaltenZoommodus.ToString(), True)
        End Get
        Set(value As GefbuInhalteZoommodus)
            My.Settings.SpaltenZoommodus = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property SpaltenZoomfaktor() As Integer
        Get
            Return My.Settings.SpaltenZoomfaktor
        End Get
        Set(value As Integer)
            My.Settings.SpaltenZoomfaktor = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Same parse as `SpaltenZoommodus`; an invalid stored value throws.
    ''' </summary>
    Public Shared Property SpaltenAnsichtmodus() As GefbuInhalteAnsichtmodus
        Get
            Return [Enum].Parse(GetType(GefbuInhalteAnsichtmodus), My.Settings.SpaltenAnsichtmodus.ToString(), True)
        End Get
        Set(value As GefbuInhalteAnsichtmodus)
            My.Settings.SpaltenAnsichtmodus = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' The `SpalteAnzeigen*` properties hold an Integer per grid column; the stored number is
    ''' passed through unchanged.
    ''' </summary>
    Public Shared Property SpalteAnzeigenArbeitsbereich() As Integer
        Get
            Return My.Settings.SpalteAnzeigenArbeitsbereich
        End Get
        Set(value As Integer)
            My.Settings.SpalteAnzeigenArbeitsbereich = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property SpalteAnzeigenArbeitsumgebung() As Integer
        Get
            Return My.Settings.SpalteAnzeigenArbeitsumgebung
        End Get
        Set(value As Integer)
            My.Settings.SpalteAnzeigenArbeitsumgebung = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property SpalteAnzeigenTeilbereich() As Integer
        Get
            Return My.Settings.SpalteAnzeigenTeilbereich
        End Get
        Set(value As Integer)
            My.Settings.SpalteAnzeigenTeilbereich = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property SpalteAnzeigenGefaehrdung() As Integer
        Get
            Return My.Settings.SpalteAnzeigenGefaehrdung
        End Get
        Set(value As Integer)
            My.Settings.SpalteAnzeigenGefaehrdung = value
            My.Settings.Save()
        End Set
    End Property
    ''' <summary>
    ''' Redaktion mode forces 1 on read, while the setter still stores the value, so the user's
    ''' choice returns outside Redaktion mode.
    ''' </summary>
    Public Shared Property SpalteAnzeigenAnhaenge() As Integer
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Return 1
            Else
                Return My.Settings.SpalteAnzeigenAnhaenge
            End If
        End Get
        Set(value As Integer)
            My.Settings.SpalteAnzeigenAnhaenge = value
            My.Settings.Save()
        End Set
    End Property
    ''' <summary>
    ''' Redaktion mode forces 0 on read; writes still reach the stored settings.
    ''' </summary>
    Public Shared Property SpalteAnzeigenRisiko() As Integer
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Return 0
            Else
                Return My.Settings.SpalteAnzeigenRisiko
            End If
        End Get
        Set(value As Integer)
            My.Settings.SpalteAnzeigenRisiko = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property SpalteAnzeigenSchutzmassnahmen() As Integer
        Get
            Return My.Settings.SpalteAnzeigenSchutzmassnahmen
        End Get
        Set(value As Integer)
            My.Settings.SpalteAnzeigenSchutzmassnahmen = value
            My.Settings.Save()
        End Set
    End Property
    ''' <summary>
    ''' Forced to 0 on read in Redaktion mode; the setter is not mode-gated.
    ''' </summary>
    Public Shared Property SpalteAnzeigenDurchfuehrung() As Integer
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Return 0
            Else
                Return My.Settings.SpalteAnzeigenDurchfuehrung
            End If
        End Get
        Set(value As Integer)
            My.Settings.SpalteAnzeigenDurchfuehrung = value
            My.Settings.Save()
        End Set
    End Property
    ''' <summary>
    ''' Forced to 1 on read in Redaktion mode; the setter is not mode-gated.
    ''' </summary>
    Public Shared Property SpalteAnzeigenWirksamkeit() As Integer
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Return 1
            Else
                Return My.Settings.SpalteAnzeigenWirksamkeit
            End If
        End Get
        Set(value As Integer)
            My.Settings.SpalteAnzeigenWirksamkeit = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Backed by a private shared field rather than `My.Settings`, so the value lives only for the
    ''' process and starts at 1 on each run.
    ''' </summary>
    Public Shared Property SpalteAnzeigenInfotexte() As Integer
        Get
            Return _SpalteAnzeigenInfotexte
        End Get
        Set(value As Integer)
            _SpalteAnzeigenInfotexte = value
        End Set
    End Property
    Private Shared Property _SpalteAnzeigenInfotexte() As Integer = 1

    ''' <summary>
    ''' Process-lifetime value like `SpalteAnzeigenInfotexte`, starting at 1 and never saved.
    ''' </summary>
    Public Shared Property SpalteAnzeigenKommentar() As Integer
        Get
            Return _SpalteAnzeigenKommentar
        End Get
        Set(value As Integer)
            _SpalteAnzeigenKommentar = value
        End Set
    End Property
    Private Shared Property _SpalteAnzeigenKommentar() As Integer = 1


    Public Shared Property LetzterProgrammstart() As String
        Get
            Return My.Settings.LetzterProgrammstart
        End Get
        Set(value As String)
            My.Settings.LetzterProgrammstart = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property RisikoMatrixAnzeigen() As Boolean
        Get
            Return My.Settings.RisikoMatrixAnzeigen
        End Get
        Set(value As Boolean)
            My.Settings.RisikoMatrixAnzeigen = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property BaumAnzeigen() As Boolean
        Get
            Return My.Settings.BaumAnzeigen
        End Get
        Set(value As Boolean)
            My.Settings.BaumAnzeigen = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property FilterAnzeigen() As Boolean
        Get
            Return My.Settings.FilterAnzeigen
        End Get
        Set(value As Boolean)
            My.Settings.FilterAnzeigen = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property InfoAnzeigenAktualisierungen() As Boolean
        Get
            Return My.Settings.InfoAnzeigenAktualisierungen
        End Get
        Set(value As Boolean)
            My.Settings.InfoAnzeigenAktualisierungen = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property InfoAnzeigenHilfe() As Boolean
        Get
            Return My.Settings.InfoAnzeigenBeurteilungen
        End Get
        Set(value As Boolean)
            My.Settings.InfoAnzeigenBeurteilungen = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property InfoAnzeigenBeurteilungen() As Boolean
        Get
            Return My.Settings.InfoAnzeigenBeurteilungen
        End Get
        Set(value As Boolean)
            My.Settings.InfoAnzeigenBeurteilungen = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property InfoAnzeigenEinstellungen() As Boolean
        Get
            Return My.Settings.InfoAnzeigenEinstellungen
        End Get
        Set(value As Boolean)
            My.Settings.InfoAnzeigenEinstellungen = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property InfoAnzeigenUnternehmen() As Boolean
        Get
            Return My.Settings.InfoAnzeigenUnternehmen
        End Get
        Set(value As Boolean)
            My.Settings.InfoAnzeigenUnternehmen = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Comma-separated list of dialog names, with no spaces; it is read and rewritten through
    ''' `DialogVerbergen`, and each write saves immediately.
    ''' </summary>
    Public Shared Property VerborgeneDialoge() As String
        Get
            Return My.Settings.VerborgeneDialoge
        End Get
        Set(value As String)
            My.Settings.VerborgeneDialoge = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Checks a dialog name against the comma-separated `VerborgeneDialoge` list; a blank name
    ''' reads as not hidden. The match is exact and case-sensitive. An empty stored list splits into
    ''' one empty entry, so no non-blank name matches. If anything throws (for example a Nothing
    ''' name), the error is logged and the getter returns True, treating the dialog as hidden.
    ''' </summary>
    Public Shared Property DialogVerbergen(DialogName As String) As Boolean
        Get
            Try
                If DialogName.Trim() <> "" Then
                    Dim verblg As String = VerborgeneDialoge
                    Dim dialoge As New List(Of String)(verblg.Split(","c))
                    If dialoge.Contains(DialogName) Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Catch ex As Exception
                log.Error(ex)
                Return True
            End Try
        End Get
        Set(value As Boolean)
            ' The list is rewritten only when the state actually changes. Example: stored "A,,B",
            ' and setting "C" to True first drops the empty entry, then writes "A,B,C". Setting
            ' "A" to False on that result writes "B,C". Since a name is added only when missing,
            ' this code never creates duplicates.
            Try
                If DialogName.Trim() <> "" Then
                    Dim verblg As String = VerborgeneDialoge
                    Dim dialoge As New List(Of String)(verblg.Split(","c))
                    ' Empty pieces from a blank list or doubled commas are removed here, so a
                    ' rewrite never stores leading or repeated commas.
                    dialoge.RemoveAll(Function(i) i.Trim().Equals(String.Empty))

                    If dialoge.Contains(DialogName) Then
                        If value = False Then
                            dialoge.Remove(DialogName)
                            ' Assigning through the `VerborgeneDialoge` property, rather than
                            ' `My.Settings` directly, saves the new list at once.
                            VerborgeneDialoge = String.Join(",", dialoge.ToArray())
                        End If
                    Else
                        If value = True Then
                            dialoge.Add(DialogName)
                            VerborgeneDialoge = String.Join(",", dialoge.ToArray())
                        End If

                    End If
                End If
            Catch ex As Exception
                log.Error(ex)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' The getter returns False in Redaktion mode whatever the override flag is. The setter still
    ''' writes when the override is on, so the stored value can change while reads stay False.
    ''' </summary>
    Public Shared Property WizardAnzeigen() As Boolean
        Get
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Return False
            Else
                Return My.Settings.WizardAnzeigen
            End If
        End Get
        Set(value As Boolean)
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Or _
                JV_DEBUG_DEV_redaktionseinstellung_ueberschreiben Then
                My.Settings.WizardAnzeigen = value
                My.Settings.Save()
            End If
        End Set
    End Property


#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Builds a fresh connection string on every read from the current `DBTyp` and the database
    ''' properties above, so mode and override changes take effect on the next call. A `DBTyp` other
    ''' than the two handled cases leaves the builder empty, and the result is an empty string.
    ''' </summary>
    Public Shared ReadOnly Property DatabaseConnectionString As String
        Get
            Dim csb As New SqlConnectionStringBuilder

            Select Case DBTyp
                Case DatenbankTyp.SqlLocalDb
                    ' LocalDB case: a fixed default instance with Windows authentication, a
                    ' 10-second timeout and no encryption. Only the catalog name comes from the
                    ' settings.
                    csb.DataSource = "(localdb)\MSSQLLocalDB"
                    csb.InitialCatalog = SqlServerLocalDBDBName
                    csb.IntegratedSecurity = True
                    csb.ConnectTimeout = 10
                    csb.Encrypt = False
                    csb.ApplicationName = My.Application.Info.ProductName
                Case DatenbankTyp.SqlServer

                    With csb
                        .DataSource = SqlServerServerName
                        .InitialCatalog = SqlServerDBName
                        .IntegratedSecurity = SqlServerAuthTrusted
                        ' Redaktion mode allows 60 seconds to connect; every other mode allows 15.
                        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                            .ConnectTimeout = 60
                        Else
                            .ConnectTimeout = 15
                        End If
                        ' Encryption with full certificate validation is switched on for any
                        ' server name that does not start with "(localdb)". The check is
                        ' case-sensitive, so a differently cased LocalDB name would also be
                        ' encrypted.
                        If Not .DataSource.StartsWith("(localdb)") Then
                            .Encrypt = True
                            .TrustServerCertificate = False
                        End If
                        ' User and password are set even when `IntegratedSecurity` is True.
                        ' Reading `SqlServerAuthPass` here decrypts the stored password each time
                        ' the string is built.
                        .UserID = SqlServerAuthUser
                        .Password = SqlServerAuthPass
                        .ApplicationName = My.Application.Info.ProductName
                    End With
            End Select

            Return csb.ConnectionString

        End Get
    End Property

#End Region

#Region "DASHBOARD"

    ''' <summary>
    ''' An empty stored layout falls back to `DashboardAnordnungStandard`, so assigning "" resets
    ''' the dashboard to the default on the next read.
    ''' </summary>
    Public Shared Property DashboardAnordnung() As String
        Get
            If My.Settings.DashboardAnordnung = "" Then
                Return My.Settings.DashboardAnordnungStandard
            Else
                Return My.Settings.DashboardAnordnung
            End If
        End Get
        Set(value As String)
            My.Settings.DashboardAnordnung = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Read-only access to the default layout string that `DashboardAnordnung` falls back to.
    ''' </summary>
    Public Shared ReadOnly Property DashboardAnordnungStandard() As String

        Get
            Return My.Settings.DashboardAnordnungStandard
        End Get

    End Property


    ''' <summary>
    ''' The `DashboardAnzeigen*` flags choose which dashboard panels appear; each setter saves at
    ''' once.
    ''' </summary>
    Public Shared Property DashboardAnzeigenLesezeichen() As Boolean
        Get
            Return My.Settings.DashboardAnzeigenLesezeichen
        End Get
        Set(value As Boolean)
            My.Settings.DashboardAnzeigenLesezeichen = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property DashboardAnzeigenMassnahmeDurchfuehrung() As Boolean
        Get
            Return My.Settings.DashboardAnzeigenMassnahmeDurchfuehrung
        End Get
        Set(value As Boolean)
            My.Settings.DashboardAnzeigenMassnahmeDurchfuehrung = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property DashboardAnzeigenMassnahmePlanung() As Boolean
        Get
            Return My.Settings.DashboardAnzeigenMassnahmePlanung
        End Get
        Set(value As Boolean)
            My.Settings.DashboardAnzeigenMassnahmePlanung = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property DashboardAnzeigenMassnahmeUeberpruefung() As Boolean
        Get
            Return My.Settings.DashboardAnzeigenMassnahmeUeberpruefung
        End Get
        Set(value As Boolean)
            My.Settings.DashboardAnzeigenMassnahmeUeberpruefung = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property DashboardAnzeigenTermine() As Boolean
        Get
            Return My.Settings.DashboardAnzeigenTermine
        End Get
        Set(value As Boolean)
            My.Settings.DashboardAnzeigenTermine = value
            My.Settings.Save()
        End Set
    End Property
    Public Shared Property DashboardAnzeigenUnternehmen() As Boolean
        Get
            Return My.Settings.DashboardAnzeigenUnternehmen
        End Get
        Set(value As Boolean)
            My.Settings.DashboardAnzeigenUnternehmen = value
            My.Settings.Save()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' `ApplicationSettingsBase.Upgrade` copies user-scoped values from the previous application
    ''' version's settings into the current one. Failures are logged and swallowed, so callers never
    ''' see an exception.
    ''' </summary>
    Public Shared Sub UpdateUserSettings()
        log.Trace("")
        Try
            My.Settings.Upgrade()
        Catch ex As Exception
            log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' SetAppSetting
    ''' </summary>
    ''' <param name="explicit_file">
    ''' False= app.config = Ausführungsdatei, 
    ''' True=angegebene App.config
    ''' </param>
    Public Shared Sub SetAppSetting(ByVal key As String, ByVal value As String, Optional explicit_file As Boolean = False)
        ' Logs the key, the value and the file choice at debug level before writing.
        log.Trace("")
        log.Debug("SetAppSetting(" & key & " , " & value & " , " & explicit_file.ToString() & " )")

        Try

            Dim config As System.Configuration.Configuration
            ' With `explicit_file` True, the target is a file named App.config in the executing
            ' assembly's folder; otherwise it is the running executable's own config file.
            If explicit_file = True Then
                config = GetConf("App.config")
            Else
                config = GetConf()
            End If
            If (Not config Is Nothing) Then
                log.Debug("Configuration.FilePath: " & config.FilePath)

                ' Adds the key when it is missing and overwrites it when it exists, so each call
                ' leaves exactly one entry for the key.
                If (config.AppSettings.Settings(key) Is Nothing) Then
                    config.AppSettings.Settings.Add(key, value)
                Else
                    config.AppSettings.Settings(key).Value = value
                End If

                config.Save()
                ' `RefreshSection` drops the cached appSettings section, so later reads through
                ' `System.Configuration.ConfigurationManager` see the value just saved.
                System.Configuration.ConfigurationManager.RefreshSection("appSettings")
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a key from the same file choice as `SetAppSetting`. It returns "" when the config
    ''' could not be opened, when the key is absent, or on any exception, so an empty result does
    ''' not distinguish a missing key from an empty value.
    ''' </summary>
    Public Shared Function GetAppSetting(ByVal key As String, Optional explicit_file As Boolean = False) As String
        log.Trace("")
        log.Debug("GetAppSetting(" & key & " , " & explicit_file.ToString() & " )")
        Try
            Dim config As System.Configuration.Configuration
            If explicit_file = True Then
                config = GetConf("App.config")
            Else
                config = GetConf()
            End If
            If (Not config Is Nothing) Then
                log.Debug("Configuration.FilePath: " & config.FilePath)
                If Not config.AppSettings.Settings(key) Is Nothing Then
                    log.Debug("return: " & (config.AppSettings.Settings(key).Value))
                    Return config.AppSettings.Settings(key).Value
                Else
                    log.Debug("return: (key empty)")
                    Return ""
                End If
            Else
                log.Debug("return: (conf empty)")
                Return ""
            End If

        Catch ex As Exception
            log.Error(ex)
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' An empty name opens the executable's own configuration. Any other name is taken relative to
    ''' the folder of the executing assembly and opened through a file map. Errors are logged and
    ''' the function returns Nothing, which both callers check before use.
    ''' </summary>
    Public Shared Function GetConf(Optional confFileName As String = "") As System.Configuration.Configuration
        log.Trace("")
        Dim config As System.Configuration.Configuration = Nothing

        Try
            If confFileName = "" Then
                config = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
            Else
                ' Example: a name of "App.config" with the assembly in C:\Prog\ maps to
                ' C:\Prog\App.config; it does not depend on the current working directory.
                Dim filePath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), confFileName)
                Dim configFile As New System.Configuration.ExeConfigurationFileMap With {
                    .ExeConfigFilename = filePath
                }
                config = System.Configuration.ConfigurationManager.OpenMappedExeConfiguration(configFile, System.Configuration.ConfigurationUserLevel.None)

            End If

        Catch ex As Exception
            log.Error(ex)
        End Try
        Return config
    End Function

End Class
