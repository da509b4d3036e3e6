' Represents one catalogue row that belongs to a catalogue version and moves it between three
' forms: a row of the KatalogZeile table, a tagged text block and this in-memory object. Database
' loading goes through LadenAusDB or the DataRow constructor, and both end in a reflection-based
' copy of the row onto the fields. SpeichernInDB chooses INSERT or UPDATE by whether Id is still 0
' or below. ImportAusString and ExportAlsString use the same tag names, and both check the global
' Betriebsmodus, which decides whether Kommentar and MarkierungCode take part. Many properties
' return a fixed value and ignore assignments.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text
Imports GefBU_ALLEVAN.Globales

Public Class KatalogZeile
    ' Attribute
    Public Id As Integer = 0
    ''' <summary>
    ''' Must be non-zero before SpeichernInDB will write anything; Copy with idNullSetzen resets it
    ''' to 0, so a copy has to be given a version again before it can be saved.
    ''' </summary>
    Public KatalogVersionId As Integer = 0
    ''' <summary>
    ''' Stays Guid.Empty until SpeichernInDB generates one; LadenAusDB and ImportAusString use it as
    ''' a second key next to Id.
    ''' </summary>
    Public Uuid As Guid = Guid.Empty        ' eindeutige GUID des Datensatzes

    Public Arbeitsbereich As String = ""
    Public Arbeitsumgebung As String = ""
    Public Teilbereich As String = ""
    Public Gefaehrdung As String = ""
    ''' <summary>
    ''' Each *TEXT field pairs with the field above it of the same stem; only the *TEXT variants
    ''' count for IstEigentlichLeer and are fully trimmed on import.
    ''' </summary>
    Public GefaehrdungTEXT As String = ""
    Public Schutzmassnahmen As String = ""
    Public SchutzmassnahmenTEXT As String = ""
    Public Infotexte As String = ""
    Public InfotexteTEXT As String = ""
    ''' <summary>
    ''' Stored as a plain integer; the Markierung property is the typed view of the same value.
    ''' </summary>
    Public MarkierungCode As Integer = Globales.Markierung.Keine
    ''' <summary>
    ''' Taken from imported text only in Redaktion mode, and it decides emptiness only in that mode.
    ''' </summary>
    Public Kommentar As String = ""

    ''' <summary>
    ''' The four audit fields are filled when a row is loaded; SpeichernInDB sets both timestamps on
    ''' the server and only copies GeaendertAm back after an update.
    ''' </summary>
    Public ErstelltAm As DateTime? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As DateTime? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing
    'nur für's Handling
    ' Attribute - Handling
    Public Property AnzeigeZeileIndex As Integer = -1
    ''' <summary>
    ''' Like AnzeigeZeileIndex, this appears in no SQL statement and no tag, so it exists only in
    ''' memory.
    ''' </summary>
    Public Property AnzeigeZeileAusgewaehlt As Boolean = False
    ''' <summary>
    ''' Typed access to MarkierungCode, so both always hold the same value.
    ''' </summary>
    Public Property Markierung As Globales.Markierung
        Get
            Dim value As Globales.Markierung = Globales.Markierung.Keine
            ' Converts the stored integer to its string form and parses it back into the enum;
            ' Keine is used only when that parse reports failure.
            Dim result As Boolean = [Enum].TryParse(Of Globales.Markierung)(Me.MarkierungCode.ToString(), value)
            Return If(result, value, Globales.Markierung.Keine)
        End Get
        Set(ByVal value As Globales.Markierung)
            ' Stores the enum's underlying integer, e.g. assigning Keine writes its numeric value
            ' into MarkierungCode.
            Me.MarkierungCode = CType(value, Integer)
        End Set
    End Property
    ' Eigenschaften
    Public ReadOnly Property IstEigentlichLeer As Boolean
        Get
            ' A row counts as empty when all six location and *TEXT fields are blank after
            ' trimming; Gefaehrdung, Schutzmassnahmen and Infotexte are not checked.
            Dim leer As Boolean = False
            ' Kommentar only matters in Redaktion mode: in any other mode a row whose sole content
            ' is Kommentar "x" is still empty, while in Redaktion mode it is not.
            If Me.Arbeitsbereich.Trim() = "" AndAlso
               Me.Arbeitsumgebung.Trim() = "" AndAlso
               Me.Teilbereich.Trim() = "" AndAlso
               Me.GefaehrdungTEXT.Trim() = "" AndAlso
               Me.SchutzmassnahmenTEXT.Trim() = "" AndAlso
               Me.InfotexteTEXT.Trim() = "" AndAlso (Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Or Me.Kommentar.Trim() = "") Then
                leer = True
            End If

            Return leer
        End Get
    End Property
    ''' <summary>
    ''' True only when both timestamps are set and GeaendertAm is strictly later; a fresh insert
    ''' writes both with GETDATE() in one statement, so a row that was never updated reads as not
    ''' edited.
    ''' </summary>
    Public ReadOnly Property IstBearbeitet As Boolean
        Get
            If GeaendertAm Is Nothing Then Return False
            ' Comparing nullable dates gives Nothing when either side is missing, so the
            ' ErstelltAm check keeps a missing creation date from counting as edited.
            If (ErstelltAm IsNot Nothing) AndAlso (GeaendertAm > ErstelltAm) Then Return True
            Return False
        End Get
    End Property
    Public Property IstAusgeblendet As Boolean
        Get
            ' diese Eigenschaft ist lediglich aus Kompatibilitätsgründen mit der KatalogZeileExtended Klasse vorhanden
            ' die noch nicht ganz obsolet ist
            Return False
        End Get
        Set(value As Boolean)
            ' nur zum Auffangen...
            ' ist anders als in der KatalogZeileExtended Klasse immer False.
        End Set
    End Property
    Public Property IstBasiszeile As Boolean
        Get
            ' diese Eigenschaft ist lediglich aus Kompatibilitätsgründen mit der KatalogZeileExtended Klasse vorhanden
            ' die noch nicht ganz obsolet ist
            Return False
        End Get
        Set(value As Boolean)
            'nur zum Auffangen.... Basiszeile ist in der simplen Klasse immer False.
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the two properties above: the getter is constant and the setter drops the
    ''' value, so reading back after an assignment still gives "".
    ''' </summary>
    Public Property Risiko As String
        Get
            Return ""
        End Get
        Set(value As String)
            ' nur zum Auffangen...
            ' ist bei der simplen Klasse leer
        End Set
    End Property
    Public Property RisikoBewertungsmethode As Globales.RisikoBewertungsmethode
        Get
            Return Globales.RisikoBewertungsmethode.Normal
        End Get
        Set(value As Globales.RisikoBewertungsmethode)
            ' nur zum Auffangen...
        End Set
    End Property

    ''' <summary>
    ''' Always returns Risiko.RisikoNichtBewertet no matter what was assigned; the same holds for
    ''' WirksamkeitRisikoRisiko below.
    ''' </summary>
    Public Property RisikoRisiko As Risiko
        Get
            Return GefBU_ALLEVAN.Risiko.RisikoNichtBewertet
        End Get
        Set(value As Risiko)

        End Set
    End Property

    Public Property WirksamkeitRisikoRisiko As Risiko
        Get
            Return GefBU_ALLEVAN.Risiko.RisikoNichtBewertet
        End Get
        Set(value As Risiko)

        End Set
    End Property

    ''' <summary>
    ''' This and the following Massnahme/Wirksamkeit properties keep nothing: the nullable ones
    ''' always read Nothing.
    ''' </summary>
    Public Property MassnahmeWer As Integer?
        Get
            Return Nothing
        End Get
        Set(value As Integer?)

        End Set
    End Property

    Public Property MassnahmeWann As Date?
        Get
            Return Nothing
        End Get
        Set(value As Date?)

        End Set
    End Property

    ''' <summary>
    ''' Returning Nothing from a non-nullable Boolean gives False, so MassnahmeWie always reads
    ''' False.
    ''' </summary>
    Public Property MassnahmeWie As Boolean
        Get
            Return Nothing
        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Property WirksamkeitWer As Integer?
        Get
            Return Nothing
        End Get
        Set(value As Integer?)

        End Set
    End Property

    Public Property WirksamkeitWann As Date?
        Get
            Return Nothing
        End Get
        Set(value As Date?)

        End Set
    End Property

    ''' <summary>
    ''' Unlike MassnahmeWie, this one is Boolean? and so reads Nothing rather than False.
    ''' </summary>
    Public Property WirksamkeitWie As Boolean?
        Get
            Return Nothing
        End Get
        Set(value As Boolean?)

        End Set
    End Property

    Public Property WirksamkeitRisiko As String
        Get
            Return ""
        End Get
        Set(value As String)
            ' nur zum Auffangen...
            ' ist bei der simplen Klasse leer
        End Set
    End Property
    ''' <summary>
    ''' Each read builds a new empty list, so items added to the returned list are lost and never
    ''' saved.
    ''' </summary>
    Public Property GefaehrdungsBilder As List(Of GefaehrdungsBild)
        Get
            Return New List(Of GefaehrdungsBild)
        End Get
        Set(value As List(Of GefaehrdungsBild))
            ' nur zum Auffangen
        End Set
    End Property
    Public Property GefaehrdungsDokumente As List(Of GefaehrdungsDokument)
        Get
            Return New List(Of GefaehrdungsDokument)
        End Get
        Set(value As List(Of GefaehrdungsDokument))
            ' nur zum Auffangen
        End Set
    End Property

    ' Methoden
    Private Function LadenAusDataRowReflection(ByVal dr As DataRow) As ReturnValue
        NLogger.Log.Trace() ' alleinig zur Protokollierung

        ' Passes this instance, a fresh KatalogZeile and the row to DatabaseOperations, which
        ' fills the fields; its ReturnValue is handed straight back.
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New KatalogZeile, dr)
    End Function
    ''' <summary>
    ''' Id takes precedence: the Uuid is used only when katalogZeileId is 0 or below. A Guid
    ''' parameter defaulting to Nothing is Guid.Empty. Fields are overwritten only when a row is
    ''' found, so on failure the object keeps its earlier values.
    ''' </summary>
    Public Function LadenAusDB(Optional ByVal katalogZeileId As Integer = -1, Optional ByVal katalogZeileUuid As Guid = Nothing) As ReturnValue
        NLogger.Log.Trace() ' alleinig zur Protokollierung

        Dim ret As New ReturnValue(False)
        Try
            Using cmd As New SqlCommand
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                ' With both an Id of 5 and a Uuid given, only "WHERE Id = 5" is queried and the
                ' Uuid is ignored.
                If katalogZeileId > 0 Then
                    cmd.CommandText = "SELECT * FROM KatalogZeile WHERE Id = @katalogZeileId"
                    cmd.Parameters.AddWithValue("@katalogZeileId", katalogZeileId)
                ElseIf katalogZeileUuid <> Guid.Empty Then
                    cmd.CommandText = "SELECT * FROM KatalogZeile WHERE Uuid = @katalogZeileUuid"
                    cmd.Parameters.AddWithValue("@katalogZeileUuid", katalogZeileUuid)
                Else
                    ' Neither key is usable, e.g. Id -1 with an empty Uuid; Exit Try leaves the
                    ' Using block before any query runs, and the command is still disposed.
                    ret.SetValues(False, "KatalogZeile ID " & katalogZeileId & " {" & katalogZeileUuid.ToString() & "} nicht gültig.")
                    Exit Try
                End If

                Dim dt As DataTable = New DataTable
                Dim da As New SqlDataAdapter(cmd)
                ' The adapter opens and closes the connection itself only if it was closed; with
                ' an open shared connection it just reads.
                da.Fill(dt)

                If dt.Rows.Count > 0 Then
                    ' Only the first row is used; success depends on the reflection copy, not
                    ' merely on the row existing.
                    ret.Success = LadenAusDataRowReflection(dt.Rows(0)).Success
                Else
                    ret.SetValues(False, "KatalogZeile ID " & katalogZeileId & " {" & katalogZeileUuid.ToString() & "} nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            ' Any database or mapping exception turns into a failed ReturnValue carrying the
            ' exception text instead of propagating.
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        ' Both keys are logged, because either one may have been used for the lookup.
        NLogger.Log.Debug("Laden von ID '" & katalogZeileId.ToString() & "' {" & katalogZeileUuid.ToString() & "} " & If(ret.Success = True, "erfolgreich.", "fehlgeschlagen."))
        Return ret
    End Function
    ''' <summary>
    ''' Reloads by the current Id only; the Uuid field is not passed, so an unsaved object with Id 0
    ''' gets the "nicht gültig" failure even if it has a Uuid.
    ''' </summary>
    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace() ' alleinig zur Protokollierung

        ' Aktuell angegebenes Element anhand seiner KatalogZeileId laden
        Return LadenAusDB(Id, Nothing)
    End Function
    ''' <summary>
    ''' Inserts when Id is 0 or below and updates otherwise; the untergeordneteSpeichern argument
    ''' does not enter either path.
    ''' </summary>
    Public Function SpeichernInDB(Optional ByVal untergeordneteSpeichern As Boolean = False) As ReturnValue
        NLogger.Log.Trace() ' alleinig zur Protokollierung

        Dim ret As New ReturnValue(False)

        ' Only 0 is rejected here, so the check runs before any Uuid is generated or SQL is sent.
        If KatalogVersionId = 0 Then
            ret.SetValues(False, "KatalogVersionId nicht gesetzt")
            Return ret
        End If

        ' Sollte kein UUID sein, eine erzeugen
        If Uuid = Guid.Empty Then
            ' Runs before the INSERT/UPDATE, so the object keeps the new Uuid even if the database
            ' call then fails.
            Uuid = Guid.NewGuid()
        End If

        If Id <= 0 Then
            ' neuen Eintrag anlegen
            Try
                ' OUTPUT INSERTED.Id makes ExecuteScalar return the new identity; ErstelltAm and
                ' GeaendertAm come from the server clock, so both are equal for a new row.
                Using cmd As New SqlCommand("INSERT INTO KatalogZeile 
                                                                (KatalogVersionId, 
                                                                Uuid, 
                                                                Arbeitsbereich,
                                                                Arbeitsumgebung,
                                                                Teilbereich,
                                                                Gefaehrdung,
                                                                GefaehrdungTEXT,
                                                                Schutzmassnahmen,
                                                                SchutzmassnahmenTEXT,
                                                                Infotexte,
                                                                InfotexteTEXT,
                                                                MarkierungCode, 
                                                                Kommentar,
                                                                ErstelltAm,
                                                                ErstelltDurchBenutzerId,
                                                                GeaendertAm,
                                                                GeaendertDurchBenutzerId
                                                                ) 
                                                                OUTPUT INSERTED.Id 
                                                                VALUES 
                                                                (@KatalogVersionId, 
                                                                @Uuid, 
                                                                @Arbeitsbereich,
                                                                @Arbeitsumgebung,
                                                                @Teilbereich,
                                                                @Gefaehrdung,
                                                                @GefaehrdungTEXT,
                                                                @Schutzmassnahmen,
                                                                @SchutzmassnahmenTEXT,
                                                                @Infotexte,
                                                                @InfotexteTEXT,
                                                                @MarkierungCode, 
                                                                @Kommentar,
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId, 
                                                                GETDATE(), 
                                                                @GeaendertDurchBenutzerId)",
                                                DatabaseConnectionManager.CurrentConnection)
                    cmd.Parameters.AddWithValue("@KatalogVersionId", Me.KatalogVersionId)
                    cmd.Parameters.AddWithValue("@Uuid", Me.Uuid)
                    cmd.Parameters.AddWithValue("@Arbeitsbereich", Me.Arbeitsbereich)
                    cmd.Parameters.AddWithValue("@Arbeitsumgebung", Me.Arbeitsumgebung)
                    cmd.Parameters.AddWithValue("@Teilbereich", Me.Teilbereich)
                    cmd.Parameters.AddWithValue("@Gefaehrdung", Me.Gefaehrdung)
                    cmd.Parameters.AddWithValue("@GefaehrdungTEXT", Me.GefaehrdungTEXT)
                    cmd.Parameters.AddWithValue("@Schutzmassnahmen", Me.Schutzmassnahmen)
                    cmd.Parameters.AddWithValue("@SchutzmassnahmenTEXT", Me.SchutzmassnahmenTEXT)
                    cmd.Parameters.AddWithValue("@Infotexte", Me.Infotexte)
                    cmd.Parameters.AddWithValue("@InfotexteTEXT", Me.InfotexteTEXT)
                    cmd.Parameters.AddWithValue("@MarkierungCode", Me.MarkierungCode)
                    cmd.Parameters.AddWithValue("@Kommentar", Me.Kommentar)
                    ' ErstelltDurchBenutzerId and GeaendertDurchBenutzerId are nullable and are
                    ' passed through Globales.IstDBNull together with DBNull.Value before binding.
                    cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", Globales.IstDBNull(Me.ErstelltDurchBenutzerId, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", Globales.IstDBNull(Me.GeaendertDurchBenutzerId, DBNull.Value))

                    ' Writing the key back means the next SpeichernInDB on this object takes the
                    ' UPDATE path; the local timestamp fields are not refreshed here.
                    Me.Id = CType(cmd.ExecuteScalar(), Integer)
                    ret.Success = True
                End Using
            Catch ex As Exception
                ret.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        Else
            ' vorh. Eintrag updaten
            Try
                ' The creation fields are deliberately absent, so an update never changes who
                ' created the row or when; OUTPUT returns the new server-side GeaendertAm.
                Using cmd As New SqlCommand("UPDATE KatalogZeile SET 
                                                                KatalogVersionId = @KatalogVersionId, 
                                                                Uuid = @Uuid, 
                                                                Arbeitsbereich = @Arbeitsbereich,
                                                                Arbeitsumgebung = @Arbeitsumgebung,
                                                                Teilbereich = @Teilbereich,
                                                                Gefaehrdung = @Gefaehrdung,
                                                                GefaehrdungTEXT = @GefaehrdungTEXT,
                                                                Schutzmassnahmen = @Schutzmassnahmen,
                                                                SchutzmassnahmenTEXT = @SchutzmassnahmenTEXT,
                                                                Infotexte = @Infotexte,
                                                                InfotexteTEXT = @InfotexteTEXT,
                                                                MarkierungCode = @MarkierungCode,
                                                                Kommentar = @Kommentar,
                                                                GeaendertAm = GETDATE(),
                                                                GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id",
                                                DatabaseConnectionManager.CurrentConnection)
                    cmd.Parameters.AddWithValue("@KatalogVersionId", Me.KatalogVersionId)
                    cmd.Parameters.AddWithValue("@Uuid", Me.Uuid)
                    cmd.Parameters.AddWithValue("@Arbeitsbereich", Me.Arbeitsbereich)
                    cmd.Parameters.AddWithValue("@Arbeitsumgebung", Me.Arbeitsumgebung)
                    cmd.Parameters.AddWithValue("@Teilbereich", Me.Teilbereich)
                    cmd.Parameters.AddWithValue("@Gefaehrdung", Me.Gefaehrdung)
                    cmd.Parameters.AddWithValue("@GefaehrdungTEXT", Me.GefaehrdungTEXT)
                    cmd.Parameters.AddWithValue("@Schutzmassnahmen", Me.Schutzmassnahmen)
                    cmd.Parameters.AddWithValue("@SchutzmassnahmenTEXT", Me.SchutzmassnahmenTEXT)
                    cmd.Parameters.AddWithValue("@Infotexte", Me.Infotexte)
                    cmd.Parameters.AddWithValue("@InfotexteTEXT", Me.InfotexteTEXT)
                    cmd.Parameters.AddWithValue("@MarkierungCode", Me.MarkierungCode)
                    cmd.Parameters.AddWithValue("@Kommentar", Me.Kommentar)
                    cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", Globales.IstDBNull(Me.GeaendertDurchBenutzerId, DBNull.Value))
                    cmd.Parameters.AddWithValue("@Id", Me.Id)

                    ' When no row has this Id, OUTPUT yields no row and ExecuteScalar returns
                    ' Nothing, which is reported as failure rather than as an exception.
                    Dim result As Object = cmd.ExecuteScalar()
                    If result Is Nothing Then
                        ret.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                    Else
                        ' RecordLockingTimeStamp anpassen
                        Me.GeaendertAm = CType(result, DateTime)
                        ret.Success = True
                    End If
                End Using
            Catch ex As Exception
                ret.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        End If
        NLogger.Log.Debug("Speichern von ID '" & Me.Id.ToString() & "' " & If(ret.Success = True, "erfolgreich.", "fehlgeschlagen."))
        Return ret
    End Function
    ''' <summary>
    ''' Deletes by Id only; the object's fields, including Id, stay as they are afterwards.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace() ' alleinig zur Protokollierung

        Dim ret As New ReturnValue(False)

        Try
            Using cmd As New SqlCommand("DELETE FROM KatalogZeile WHERE Id = @Id",
                                                DatabaseConnectionManager.CurrentConnection)
                cmd.Parameters.AddWithValue("@Id", Me.Id)
                ' Zero affected rows (e.g. Id 0 or an already deleted row) counts as failure.
                If cmd.ExecuteNonQuery() = 0 Then
                    ret.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    ret.Success = True
                End If
            End Using
        Catch ex As Exception
            ' Unlike the other methods, the exception text is not copied into the result here; it
            ' is only logged and the result stays unsuccessful.
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Löschen von ID '" & Me.Id.ToString() & "' " & If(ret.Success = True, "erfolgreich.", "fehlgeschlagen."))
        Return ret
    End Function
    ''' <summary>
    ''' MemberwiseClone copies every field, including the backing fields of the auto-properties; all
    ''' fields are value types or immutable strings, so the copy shares nothing that can change.
    ''' </summary>
    Public Function Copy(Optional ByVal idNullSetzen As Boolean = False) As KatalogZeile
        Dim newKatalogZeile As New KatalogZeile
        Try
            'Me.MemberwiseClone() ohne Casting veranlasst Me-Konvertierung mit Übergabe von this-Zeiger... führt zu einem StackOverflow
            newKatalogZeile = CType(Me.MemberwiseClone(), KatalogZeile)

            ' Clearing Id, KatalogVersionId and Uuid makes a later SpeichernInDB insert a new row
            ' with a fresh Uuid, but only after a KatalogVersionId has been assigned again.
            If idNullSetzen Then
                newKatalogZeile.Id = 0
                newKatalogZeile.KatalogVersionId = 0
                newKatalogZeile.Uuid = Guid.Empty
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' After showing the error, the method still returns the blank instance created at the
            ' start, so callers always get a non-null object.
            AuswahlDialog.SingleUse("Fehler beim Kopieren der KatalogZeile!" & vbCrLf & ex.Message, vbExclamation Or vbOKOnly, "Fehler")
        End Try
        Return newKatalogZeile
    End Function
    ''' <summary>
    ''' Fills the fields from a tagged block as produced by ExportAlsString; fields without their
    ''' own tag (Id, KatalogVersionId, audit data) are only set when ausDbLaden loads the row by
    ''' Uuid first.
    ''' </summary>
    Public Function ImportAusString(ByVal input As String, Optional ByVal ausDbLaden As Boolean = False) As ReturnValue
        NLogger.Log.Trace() ' alleinig zur Protokollierung

        Dim ret As New ReturnValue(False)

        Try
            ' A Nothing input makes Trim throw, which the Catch turns into a failed result with
            ' the exception text.
            If input.Trim() <> "" Then
                Dim str As String = StringZuschneiden(input, "<KATALOGZEILE>", "</KATALOGZEILE>", True, False, False).Trim()
                ' TryParse writes straight into Me.Uuid; a missing or malformed UUID leaves the
                ' row with Guid.Empty, so a later save generates a new one.
                If Not Guid.TryParse(StringZuschneiden(str, "<KATALOGZEILEUUID>", "</KATALOGZEILEUUID>", True, False, True).Trim(), Me.Uuid) Then
                    Me.Uuid = Guid.Empty
                ElseIf ausDbLaden Then
                    ' The database load runs before the text fields are read, so imported values
                    ' overwrite the loaded ones and the database only contributes the untagged
                    ' fields; a failed load does not stop the import.
                    If Me.LadenAusDB(-1, Me.Uuid) = True Then
                        ret.SetValues(True, "Aus DB geladen.")
                    End If
                End If
                ' Location fields and *TEXT fields are trimmed on both sides.
                Me.Arbeitsbereich = StringZuschneiden(str, "<ARBEITSBEREICH>", "</ARBEITSBEREICH>", True, False, True).Trim()
                Me.Arbeitsumgebung = StringZuschneiden(str, "<ARBEITSUMGEBUNG>", "</ARBEITSUMGEBUNG>", True, False, True).Trim()
                Me.Teilbereich = StringZuschneiden(str, "<TEILBEREICH>", "</TEILBEREICH>", True, False, True).Trim()
                ' Gefaehrdung, Schutzmassnahmen and Infotexte only lose leading whitespace, so
                ' trailing spaces or line breaks inside them survive the round trip.
                Me.Gefaehrdung = StringZuschneiden(str, "<GEFAEHRDUNG>", "</GEFAEHRDUNG>", True, False, True).TrimStart()
                Me.GefaehrdungTEXT = StringZuschneiden(str, "<GEFAEHRDUNGTEXT>", "</GEFAEHRDUNGTEXT>", True, False, True).Trim()
                Me.Schutzmassnahmen = StringZuschneiden(str, "<SCHUTZMASSNAHMEN>", "</SCHUTZMASSNAHMEN>", True, False, True).TrimStart()
                Me.SchutzmassnahmenTEXT = StringZuschneiden(str, "<SCHUTZMASSNAHMENTEXT>", "</SCHUTZMASSNAHMENTEXT>", True, False, True).Trim()
                Me.Infotexte = StringZuschneiden(str, "<INFOTEXTE>", "</INFOTEXTE>", True, False, True).TrimStart()
                Me.InfotexteTEXT = StringZuschneiden(str, "<INFOTEXTETEXT>", "</INFOTEXTETEXT>", True, False, True).Trim()
                ' Parsing ignores case and accepts names or numbers; a number that parses but is
                ' not a defined member, or an empty value, falls back to Keine.
                If [Enum].TryParse(Of Globales.Markierung)(StringZuschneiden(str, "<MARKIERUNGCODE>", "</MARKIERUNGCODE>", True, False, True).Trim(), True, Me.MarkierungCode) = False OrElse
                   [Enum].IsDefined(GetType(Globales.Markierung), Me.MarkierungCode) = False Then

                    Me.Markierung = Globales.Markierung.Keine
                End If

                ' Outside Redaktion mode the existing Kommentar is kept unchanged; ExportAlsString
                ' writes no KOMMENTAR tag.
                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    Me.Kommentar = StringZuschneiden(str, "<KOMMENTAR>", "</KOMMENTAR>", True, False, True).Trim()
                End If

                ' Reaching this point counts as success and replaces the message set after a
                ' database load.
                ret.SetValues(True, "")
            Else
                ret.SetValues(False, "Leerer String kann nicht geladen werden.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' The exported text is returned as the message of the ReturnValue, not as a separate value, so
    ''' callers read it from there after checking success.
    ''' </summary>
    Public Function ExportAlsString() As ReturnValue
        NLogger.Log.Trace() ' alleinig zur Protokollierung

        Dim ret As New ReturnValue(False)
        Dim sb As New StringBuilder

        Try
            sb.AppendLine("<KATALOGZEILE>")
            ' The UUID is written in upper case; Guid.TryParse on import accepts either case.
            sb.AppendLine(StringZusammenfuegen(Me.Uuid.ToString().ToUpper(), "<KATALOGZEILEUUID>", "</KATALOGZEILEUUID>"))
            sb.AppendLine(StringZusammenfuegen(Me.Arbeitsbereich, "<ARBEITSBEREICH>", "</ARBEITSBEREICH>"))
            sb.AppendLine(StringZusammenfuegen(Me.Arbeitsumgebung, "<ARBEITSUMGEBUNG>", "</ARBEITSUMGEBUNG>"))
            sb.AppendLine(StringZusammenfuegen(Me.Teilbereich, "<TEILBEREICH>", "</TEILBEREICH>"))
            sb.AppendLine(StringZusammenfuegen(Me.Gefaehrdung, "<GEFAEHRDUNG>", "</GEFAEHRDUNG>"))
            sb.AppendLine(StringZusammenfuegen(Me.GefaehrdungTEXT, "<GEFAEHRDUNGTEXT>", "</GEFAEHRDUNGTEXT>"))
            sb.AppendLine(StringZusammenfuegen(Me.Schutzmassnahmen, "<SCHUTZMASSNAHMEN>", "</SCHUTZMASSNAHMEN>"))
            sb.AppendLine(StringZusammenfuegen(Me.SchutzmassnahmenTEXT, "<SCHUTZMASSNAHMENTEXT>", "</SCHUTZMASSNAHMENTEXT>"))
            sb.AppendLine(StringZusammenfuegen(Me.Infotexte, "<INFOTEXTE>", "</INFOTEXTE>"))
            sb.AppendLine(StringZusammenfuegen(Me.InfotexteTEXT, "<INFOTEXTETEXT>", "</INFOTEXTETEXT>"))
            ' MarkierungCode is left out in Redaktion mode; on import a missing code then resolves
            ' to Keine.
            If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                sb.AppendLine(StringZusammenfuegen(Me.MarkierungCode, "<MARKIERUNGCODE>", "</MARKIERUNGCODE>"))
            End If
            sb.AppendLine("</KATALOGZEILE>")

            ' The text ends with the closing tag and a line break, matching the block that
            ' ImportAusString cuts out again.
            ret.SetValues(True, sb.ToString())
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Rows come back in ascending Id order; each one is built through the DataRow constructor, so
    ''' each goes through the same reflection copy as LadenAusDB.
    ''' </summary>
    Public Shared Function ListeLadenAusDB(ByVal katalogVersionId As Integer) As List(Of KatalogZeile)
        NLogger.Log.Trace()

        Dim ret As New ReturnValue(False)
        Dim liste As New List(Of KatalogZeile)

        Try
            ' Any failure is only logged, so an empty list can mean either no rows for this
            ' version or an error.
            Using cmd As New SqlCommand("SELECT * FROM KatalogZeile WHERE KatalogVersionId = @KatalogVersionId ORDER BY Id ASC",
                                                        DatabaseConnectionManager.CurrentConnection)
                cmd.Parameters.AddWithValue("@KatalogVersionId", katalogVersionId)
                DatabaseOperations.DebugPrintSqlQuery(cmd)

                Dim dt As DataTable = New DataTable
                Dim da As New SqlDataAdapter(cmd)
                da.Fill(dt)
                For Each row As DataRow In dt.Rows
                    ' The DataRow constructor discards the load result, so a row that fails to map
                    ' is still added with whatever fields were set.
                    liste.Add(New KatalogZeile(row))
                Next

                ret.SetValues(True, dt.Rows.Count().ToString() & " Zeilen geladen")
            End Using
        Catch ex As Exception
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von " & liste.Count & " KatalogZeilen " & If(ret.Success = True, "erfolgreich.", "fehlgeschlagen."))
        ' The local ReturnValue only feeds the log line; callers receive the list alone.
        Return liste
    End Function

    ' Constructor:
    Public Sub New()
        ' Leaves all fields at their declared defaults, e.g. Id 0 and an empty Uuid, so a first
        ' SpeichernInDB inserts.
        NLogger.Log.Trace() ' alleinig zur Protokollierung
    End Sub
    ''' <summary>
    ''' Loads by Id and discards the ReturnValue; if nothing is found the object stays at its
    ''' defaults, so Id 0 is how a caller can tell.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        NLogger.Log.Trace() ' alleinig zur Protokollierung
        Me.LadenAusDB(id)
    End Sub
    ''' <summary>
    ''' Loads by Uuid through the same method with Id -1; as above, a failed load leaves the
    ''' defaults in place.
    ''' </summary>
    Public Sub New(ByVal uuid As Guid)
        NLogger.Log.Trace() ' alleinig zur Protokollierung
        Me.LadenAusDB(-1, uuid)
    End Sub
    ''' <summary>
    ''' Fills the fields from a row that has already been read, with no further database access;
    ''' used by ListeLadenAusDB.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        NLogger.Log.Trace() ' alleinig zur Protokollierung
        Me.LadenAusDataRowReflection(dr)
    End Sub
End Class
