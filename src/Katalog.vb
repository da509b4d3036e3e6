' Maps rows of the Katalog table to objects and back through SqlCommand calls on the shared
' connection, and links each catalog to its KatalogVersion children, which load lazily from the
' database on first access. Saving, locking and unlocking all go through SpeichernInDB. Sperren
' and Entsperren only change the lock fields and switch off the modification timestamp for one
' save, and in the network edition an update first reads the stored lock to decide whether this
' user may write. Two shared caches sit beside the instances: Kataloge holds the object tree of
' catalogs, versions and rows, and Daten holds the same content flattened into one DataTable for
' filtering and search. DatenLaden converts between these two forms, while ImportAusString and
' ExportAlsString read and write a tagged text form of one catalog with its current version.
Imports System.Data.SqlClient
Imports System.Text
Imports GefBU_ALLEVAN.Globales

Public Class Katalog
    ''' <summary>
    ''' Zero or negative marks a record not yet stored: SpeichernInDB inserts in that case and
    ''' writes the database-assigned Id back here, while a positive value is updated in place.
    ''' </summary>
    Public Id As Integer = 0
    ''' <summary>
    ''' Guid Nothing equals Guid.Empty. SpeichernInDB replaces an empty value with a new Guid before
    ''' writing, and LadenAusDB uses the Uuid as the lookup key when no positive Id is given.
    ''' </summary>
    Public Uuid As Guid = Nothing
    ''' <summary>
    ''' Raw stored value behind KatalogTyp; Nothing assigned to an Integer gives 0.
    ''' </summary>
    Public KatalogTypCode As Integer = Nothing
    Public Property KatalogTyp As KatalogTyp
        Get
            Dim typ As Globales.KatalogTyp = Globales.KatalogTyp.Keiner
            ' Enum.TryParse accepts the number as text, so a stored code maps to the member with
            ' that value; for example KatalogTypCode 0 becomes "0" and parses to the member with
            ' value 0. A numeric string that matches no defined member still parses, so only a
            ' failed parse falls back to Keiner.
            If Not [Enum].TryParse(Me.KatalogTypCode.ToString, typ) Then typ = Globales.KatalogTyp.Keiner
            Return typ
        End Get
        Set(value As KatalogTyp)
            ' Stores the enum's numeric value, which is the form written to the database and to
            ' the export text.
            KatalogTypCode = value
        End Set
    End Property
    ''' <summary>
    ''' Nullable, so a missing Branche can be written as NULL; the Branche getter maps Nothing to
    ''' Keine.
    ''' </summary>
    Public BrancheCode As Integer? = Nothing
    Public Property Branche As Branche
        Get
            Dim wert As Globales.Branche = Globales.Branche.Keine
            ' When BrancheCode is Nothing its ToString is an empty string, which does not parse,
            ' so the getter returns Keine; a stored 3 becomes "3" and maps to the member with
            ' value 3.
            If Not [Enum].TryParse(Me.BrancheCode.ToString, wert) Then wert = Globales.Branche.Keine
            Return wert
        End Get
        Set(value As Branche)
            BrancheCode = value
        End Set
    End Property
    Public KatalogThema As String = ""
    Public Bezeichnung As String = ""
    ''' <summary>
    ''' Raw status value; Nothing gives 0, and the getter below maps it through the same parse as
    ''' the other codes, falling back to Neu.
    ''' </summary>
    Public AktivStatusCode As Integer = Nothing
    Public Property AktivStatus As AktivStatus
        Get
            Dim status As Globales.AktivStatus = Globales.AktivStatus.Neu
            If Not [Enum].TryParse(Me.AktivStatusCode.ToString, status) Then status = Globales.AktivStatus.Neu
            Return status
        End Get
        Set(value As AktivStatus)
            AktivStatusCode = value
        End Set
    End Property
    ''' <summary>
    ''' Shared flat table with one row per KatalogZeile, whose columns carry Katalog_ and
    ''' KatalogVersion_ prefixes next to the line columns. DatenLaden fills it and DatenFiltern
    ''' searches it, and every caller sees the same table.
    ''' </summary>
    Public Shared Property Daten As New DataTable
    Public ErstelltAm As Date? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As Date? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing
    ''' <summary>
    ''' GesperrtAm and GesperrtDurchBenutzerId together form the record lock. Sperren sets them and
    ''' Entsperren clears them, but SperrStatus reads the lock back from the database, not from
    ''' these fields.
    ''' </summary>
    Public GesperrtAm As Date? = Nothing
    Public GesperrtDurchBenutzerId As Integer? = Nothing


    ''' <summary>
    ''' Nothing means not yet loaded, and the public getter then fills it from the database. Setting
    ''' Nothing forces a reload on the next read, while setting an empty list keeps it empty.
    ''' </summary>
    Private Property _KatalogVersionen As List(Of KatalogVersion) = Nothing
    Public Property KatalogVersionen As List(Of KatalogVersion)
        Get
            If _KatalogVersionen Is Nothing Then
                KatalogVersionenLaden()
            End If
            Return _KatalogVersionen
        End Get
        Set(value As List(Of KatalogVersion))
            _KatalogVersionen = value
        End Set
    End Property
    Public Sub KatalogVersionenLaden()
        NLogger.Log.Trace("")
        ' Replaces the cached list with the versions stored for this Id, discarding any versions
        ' held only in memory.
        _KatalogVersionen = KatalogVersion.ListeLadenAusDB(Id)
    End Sub
    ''' <summary>
    ''' Saves every version in turn and reports failures in one dialog instead of returning them;
    ''' untergeordneteSpeichern is passed on so each version can also save its own children.
    ''' </summary>
    Public Sub KatalogVersionenSpeichern(Optional untergeordneteSpeichern As Boolean = False)
        NLogger.Log.Trace("")
        Dim c As Integer = 0
        Dim returnVal As New ReturnValue(False)
        Try
            ' Reading KatalogVersionen here loads the list from the database if it was never
            ' loaded, so an untouched catalog re-saves its stored versions.
            For Each v As KatalogVersion In KatalogVersionen
                ' Needed for versions of a catalog that was just inserted, because their parent
                ' key is known only after SpeichernInDB has written the new Id.
                v.KatalogId = Id
                Dim rV As ReturnValue = v.SpeichernInDB(untergeordneteSpeichern)
                If rV.Success = False Then
                    ' Only the first failure's message is kept for the dialog, and later failures
                    ' only raise the count; for example, three versions where the second and third
                    ' fail give c = 2 and the second one's message.
                    If c = 0 Then returnVal = rV
                    c = c + 1
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' An exception ends the loop, so the versions after the failing one are not saved.
            c = c + 1
            returnVal.Message = ex.Message
        End Try
        ' The dialog appears once, however many versions failed.
        If c > 0 Then AuswahlDialog.SingleUse("Fehler! Mindestens ein Datensatz konnte nicht gespeichert werden!" & vbNewLine & returnVal.Message, MsgBoxStyle.Exclamation, "Fehler!")
    End Sub

    ''' <summary>
    ''' Among versions with status Aktuell, picks the highest VersionsNummer, and for equal numbers
    ''' the highest Id; for example, Aktuell versions (Nr 2, Id 5), (Nr 2, Id 7) and (Nr 1, Id 9)
    ''' yield Id 7. Returns Nothing when no version is Aktuell. Each read filters and sorts again
    ''' and may trigger the lazy version load.
    ''' </summary>
    Public ReadOnly Property KatalogVersionAktuell As KatalogVersion
        Get
            Return KatalogVersionen.Where(Function(kv) kv.AktivStatus = Globales.AktivStatus.Aktuell).OrderByDescending(Function(kv) kv.VersionsNummer).ThenByDescending(Function(kv) kv.Id).FirstOrDefault
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the current user may change this record. Only the network edition checks
    ''' locks, and there only for users who are not SuperUser: a lock by someone else gives
    ''' Gesperrt, a lock by the current user gives FreiFuerAktuellenBenutzer, and no lock gives
    ''' Frei. A SuperUser in the network edition gets FreiFuerAdmin, and the single-user edition
    ''' gets Frei.
    ''' </summary>
    Public ReadOnly Property SperrStatus As GefbuSperrstatus
        Get
            NLogger.Log.Trace("")
            Dim status As GefbuSperrstatus = GefbuSperrstatus.Frei
            Dim meldungsRückgabe As New ReturnValue(True)
            If ProgrammVerwaltung.ProduktFassung = ProduktFassung.Netzwerk Then
                If AktuellerBenutzer.Berechtigung <> BenutzerBerechtigung.SuperUser Then
                    ' A second Katalog is read from the database by Id so that locks set by other
                    ' users since this object was loaded are seen. This costs one query per read
                    ' of the property, and SpeichernInDB reads it before each update.
                    Dim k As New Katalog(Id)
                    If k.GesperrtDurchBenutzerId.HasValue Then
                        ' Reached only when a lock holder exists, so this compares two user ids.
                        If k.GesperrtDurchBenutzerId <> Globales.AktuellerBenutzer.Id Then
                            meldungsRückgabe.SetValues(False, "Der Datensatz wurde bereits am " & k.GesperrtAm & " durch " & Benutzer.BenutzerlisteNameZuIdErmitteln(k.GesperrtDurchBenutzerId) & " gesperrt.")
                            status = GefbuSperrstatus.Gesperrt
                        Else
                            status = GefbuSperrstatus.FreiFuerAktuellenBenutzer
                        End If
                    End If
                Else
                    status = GefbuSperrstatus.FreiFuerAdmin
                    meldungsRückgabe.SetValues(True, "Für den Administrator gibt es keine gesperrten Datensätze.")
                End If
            Else
                meldungsRückgabe.SetValues(True, "In der Einzelplatzfassung gibt es nur einen Benutzer, der von schnelleren Abfragen profitiert.")
            End If
            Return status
        End Get
    End Property

    ''' <summary>
    ''' True makes an update let the server set GeaendertAm to GETDATE(). Sperren and Entsperren
    ''' turn it off for their save so the stored GeaendertAm is kept, then restore it in Finally.
    ''' </summary>
    Private Property GeaendertAmAktualisieren As Boolean = True
    ''' <summary>
    ''' Lazy shared cache of all catalogs with their versions and rows; the first read calls
    ''' KatalogeLaden. A failed load leaves an empty list rather than Nothing, so the next read does
    ''' not retry it.
    ''' </summary>
    Public Shared Property Kataloge As List(Of Katalog)
        Get
            If _Kataloge Is Nothing Then
                KatalogeLaden()
            End If
            Return _Kataloge
        End Get
        Set(value As List(Of Katalog))
            _Kataloge = value
        End Set
    End Property
    ''' <summary>
    ''' Public shared backing field; DatenLaden writes it directly when it rebuilds the objects from
    ''' Daten, bypassing the getter's lazy load.
    ''' </summary>
    Public Shared Property _Kataloge As List(Of Katalog) = Nothing


    ''' <summary>
    ''' Loads every catalog, then every version of each through the lazy KatalogVersionen getter,
    ''' and then each version's rows. That is one query for the catalogs plus further queries per
    ''' catalog and per version. An exception stops the walk, leaving later versions without loaded
    ''' rows, and is reported in the returned value instead of being thrown.
    ''' </summary>
    Public Shared Function KatalogeLaden() As ReturnValue
        Dim returnValue As New ReturnValue
        Try
            ' Assigning through the property sets _Kataloge first, so the loop below reads the new
            ' list instead of calling this method again.
            Kataloge = Katalog.ListeLadenAusDB
            For Each kat In Kataloge
                For Each version In kat.KatalogVersionen
                    version.KatalogZeilenLaden()
                Next
            Next
        Catch ex As Exception
            returnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return returnValue
    End Function

#Region "Konstruktoren"
    Public Sub New()
        NLogger.Log.Trace("")
    End Sub
    ''' <summary>
    ''' The result of LadenAusDB is not checked, so a missing record leaves a Katalog with default
    ''' values and Id 0.
    ''' </summary>
    Public Sub New(id As Integer)
        NLogger.Log.Trace("")
        LadenAusDB(id)
    End Sub
    ''' <summary>
    ''' Loads by Uuid; the omitted Id defaults to -1, so LadenAusDB takes its Uuid branch.
    ''' </summary>
    Public Sub New(uuid As Guid)
        NLogger.Log.Trace("")
        LadenAusDB(, uuid)
    End Sub
    ''' <summary>
    ''' Fills this instance from one row through ObjektLadenAusDataRowReflection; ListeLadenAusDB
    ''' and DatenLaden build instances this way.
    ''' </summary>
    Public Sub New(dr As DataRow)
        NLogger.Log.Trace("")
        LadenAusDataRowReflection(dr)
    End Sub

#End Region

    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        Return ObjektLadenAusDataRowReflection(Me, New Katalog, dr)
    End Function

    ''' <summary>
    ''' A positive katalogId wins over the Uuid. With neither a positive Id nor a non-empty Uuid, no
    ''' query runs and a failure is returned. Only the first row found is used, and errors are
    ''' caught and returned, not thrown.
    ''' </summary>
    Public Function LadenAusDB(Optional katalogId As Integer = -1, Optional katalogUUID As Guid = Nothing) As ReturnValue
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue
        Try
            Using cmd As New SqlCommand()
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                If katalogId > 0 Then
                    cmd.CommandText = "SELECT * FROM Katalog WHERE Id = @katalogId"
                    cmd.Parameters.AddWithValue("@katalogId", katalogId)
                ElseIf katalogUUID <> Guid.Empty Then
                    cmd.CommandText = "SELECT * FROM Katalog WHERE Uuid = @katalogUUID"
                    cmd.Parameters.AddWithValue("@katalogUUID", katalogUUID)
                Else
                    returnValue.SetValues(False, "Katalog ID " & katalogId & " {" & katalogUUID.ToString & "} nicht gültig")
                    ' Exit Try leaves the Using block, so the command is still disposed.
                    Exit Try
                End If
                DebugPrintSqlQuery(cmd)
                Dim dt As New DataTable
                Dim da As New SqlDataAdapter(cmd)
                da.Fill(dt)
                If dt.Rows.Count > 0 Then
                    ' Success reflects only whether the row could be copied into this instance.
                    returnValue.Success = LadenAusDataRowReflection(dt.Rows(0)).Success
                Else
                    returnValue.SetValues(False, "Katalog ID " & katalogId & " {" & katalogUUID.ToString & "} nicht gefunden.")
                    Exit Try
                End If
            End Using
        Catch ex As Exception
            returnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        ' The log line shows both keys, so a failed Uuid lookup can be told apart from a failed Id
        ' lookup.
        NLogger.Log.Debug("Laden von ID '" & katalogId & "' {" & katalogUUID.ToString() & "} " & If(returnValue.Success, "erfolgreich.", "fehlgeschlagen."))
        Return returnValue
    End Function
    ''' <summary>
    ''' Reloads this instance from its own Id; with an Id of 0 or less, the empty default Uuid makes
    ''' this fail without touching the database.
    ''' </summary>
    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        Return LadenAusDB(Me.Id)
    End Function


    ''' <summary>
    ''' Inserts when Id is 0 or less and updates otherwise, and the update runs only if SperrStatus
    ''' allows it. Versions are saved afterwards, on success and only with untergeordneteSpeichern
    ''' set, so they can take the new Id as their KatalogId. Errors are caught and returned in the
    ''' ReturnValue.
    ''' </summary>
    Public Function SpeichernInDB(Optional untergeordneteSpeichern As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue(Nothing)
        ' An empty Uuid is replaced before either the insert or the update, so every stored record
        ' gets one.
        If Uuid = Nothing Then Uuid = Guid.NewGuid
        If Id <= 0 Then
            'Neuer Datensatz wird erzeugt.
            Try
                ' OUTPUT INSERTED.Id returns the identity value the table assigned. Both the
                ' creation time and the modification time come from the server clock via
                ' GETDATE(), not from the object's fields.
                Using cmd As New SqlCommand("INSERT INTO Katalog 
                                                                (KatalogTypCode, 
                                                                BrancheCode, 
                                                                KatalogThema, 
                                                                Uuid, 
                                                                Bezeichnung, 
                                                                AktivStatusCode, 
                                                                ErstelltAm, 
                                                                ErstelltDurchBenutzerId, 
                                                                GeaendertAm, 
                                                                GeaendertDurchBenutzerId, 
                                                                GesperrtAm,
                                                                GesperrtDurchBenutzerId
                                                                ) 
                                                                OUTPUT INSERTED.Id 
                                                                VALUES 
                                                                (@KatalogTypCode, 
                                                                @BrancheCode, 
                                                                @KatalogThema, 
                                                                @Uuid, 
                                                                @Bezeichnung, 
                                                                @AktivStatusCode, 
                                                                GETDATE(), 
                                                                @ErstelltDurchBenutzerId, 
                                                                GETDATE(), 
                                                                @GeaendertDurchBenutzerId, 
                                                                @GesperrtAm,
                                                                @GesperrtDurchBenutzerId)", DatabaseConnectionManager.CurrentConnection)
                    cmd.Parameters.AddWithValue("@KatalogTypCode", KatalogTypCode)
                    ' Nullable fields go through IstDBNull with DBNull.Value as the fallback for a
                    ' missing value.
                    cmd.Parameters.AddWithValue("@BrancheCode", IstDBNull(BrancheCode, DBNull.Value))
                    cmd.Parameters.AddWithValue("@KatalogThema", KatalogThema)
                    cmd.Parameters.AddWithValue("@Uuid", Uuid)
                    cmd.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                    cmd.Parameters.AddWithValue("@AktivStatusCode", AktivStatusCode)
                    cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", IstDBNull(ErstelltDurchBenutzerId, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(GeaendertDurchBenutzerId, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GesperrtAm", IstDBNull(GesperrtAm, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GesperrtDurchBenutzerId", IstDBNull(GesperrtDurchBenutzerId, DBNull.Value))
                    DebugPrintSqlQuery(cmd)
                    ' ExecuteScalar returns the single OUTPUT value, the new Id, which turns this
                    ' object into a stored record for later saves.
                    Me.Id = cmd.ExecuteScalar
                    returnValue.Success = True
                End Using
            Catch ex As Exception
                returnValue.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        Else
            Try
                ' The update runs for any status above -1, so the numeric values of the
                ' GefbuSperrstatus members decide which statuses count as locked.
                If Me.SperrStatus > -1 Then
                    ' ISNULL keeps a given ErstelltAm and fills in the server time when it is
                    ' NULL. @GeaendertAm is NULL whenever GeaendertAmAktualisieren is True, so an
                    ' ordinary save stamps the current server time while a lock or unlock keeps
                    ' the stored one.
                    Using cmd As New SqlCommand("UPDATE Katalog SET 
                                                                KatalogTypCode = @KatalogTypCode, 
                                                                BrancheCode = @BrancheCode, 
                                                                KatalogThema = @KatalogThema, 
                                                                Uuid = @Uuid, 
                                                                Bezeichnung = @Bezeichnung, 
                                                                AktivStatusCode = @AktivStatusCode, 
                                                                ErstelltAm = ISNULL(@ErstelltAm, GETDATE()), 
                                                                ErstelltDurchBenutzerId = @ErstelltDurchBenutzerId, 
                                                                GeaendertAm = ISNULL(@GeaendertAm, GETDATE()), 
                                                                GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId, 
                                                                GesperrtAm = @GesperrtAm,
                                                                GesperrtDurchBenutzerId = @GesperrtDurchBenutzerId
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                        cmd.Parameters.AddWithValue("@KatalogTypCode", KatalogTypCode)
                        cmd.Parameters.AddWithValue("@BrancheCode", IstDBNull(BrancheCode, DBNull.Value))
                        cmd.Parameters.AddWithValue("@KatalogThema", KatalogThema)
                        cmd.Parameters.AddWithValue("@Uuid", Uuid)
                        cmd.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                        cmd.Parameters.AddWithValue("@AktivStatusCode", AktivStatusCode)
                        cmd.Parameters.AddWithValue("@ErstelltAm", IstDBNull(ErstelltAm, DBNull.Value))
                        cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", IstDBNull(ErstelltDurchBenutzerId, DBNull.Value))
                        ' For example, after Sperren sets GeaendertAmAktualisieren to False, the
                        ' GeaendertAm of the last edit is sent and written back unchanged.
                        cmd.Parameters.AddWithValue("@GeaendertAm", If(GeaendertAmAktualisieren, DBNull.Value, IstDBNull(GeaendertAm, DBNull.Value)))
                        cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(GeaendertDurchBenutzerId, DBNull.Value))
                        cmd.Parameters.AddWithValue("@GesperrtAm", IstDBNull(GesperrtAm, DBNull.Value))
                        cmd.Parameters.AddWithValue("@GesperrtDurchBenutzerId", IstDBNull(GesperrtDurchBenutzerId, DBNull.Value))
                        cmd.Parameters.AddWithValue("@Id", Id)
                        DebugPrintSqlQuery(cmd)
                        ' The OUTPUT clause yields a row only when WHERE Id matched, so Nothing
                        ' means no record with this Id exists.
                        Dim rv = cmd.ExecuteScalar
                        If rv Is Nothing Then
                            returnValue.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                        Else
                            ' Keeps the in-memory stamp equal to what the server stored, so a
                            ' later lock save sends that same value back.
                            GeaendertAm = rv
                            returnValue.Success = True
                        End If
                    End Using
                Else
                    returnValue.SetValues(False, "Der Datensatz ist momentan gesperrt und kann nicht aktualisiert werden.")
                End If
            Catch ex As Exception
                returnValue.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        End If
        ' Children are saved only after the parent save succeeded.
        If returnValue = True Then
            If untergeordneteSpeichern = True Then Me.KatalogVersionenSpeichern(untergeordneteSpeichern)
        End If
        NLogger.Log.Debug("Speichern von ID '" & Id.ToString & "' " & If(returnValue, "erfolgreich.", "fehlgeschlagen."))
        Return returnValue
    End Function

    ''' <summary>
    ''' Deletes each version first, then the catalog row. A version whose delete fails stays in the
    ''' list, yet the catalog row delete is still attempted. An exception is only logged and is not
    ''' written into the returned value.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue
        Try
            ' Walking backwards keeps RemoveAt from shifting the indexes still to be visited;
            ' reading KatalogVersionen may first load the versions from the database.
            For i = KatalogVersionen.Count - 1 To 0 Step -1
                If KatalogVersionen(i).LoeschenInDB.Success Then
                    KatalogVersionen.RemoveAt(i)
                End If
            Next

            Using cmd As New SqlCommand("DELETE FROM Katalog WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                cmd.Parameters.AddWithValue("@Id", Id)
                DebugPrintSqlQuery(cmd)
                Dim rowsAffected = cmd.ExecuteNonQuery
                ' Zero rows affected means no row with this Id existed.
                If rowsAffected = 0 Then
                    returnValue.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    returnValue.Success = True
                End If
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Löschen von ID '" & Id.ToString & "' " & If(returnValue.Success, "erfolgreich.", "fehlgeschlagen."))
        Return returnValue
    End Function
    ''' <summary>
    ''' Marks the record as locked by the current user and saves it. An existing lock holder is kept
    ''' and only GesperrtAm is renewed. Without a current user whose Id is 0 or more, nothing is
    ''' saved. The save goes through SpeichernInDB, so its lock check applies here as to any update.
    ''' </summary>
    Public Function Sperren() As ReturnValue
        Dim returnValue As New ReturnValue
        Try
            GeaendertAmAktualisieren = False 'Die Sperre soll keine Änderung des Datensatzes durch Anwender darstellen.
            If Not GesperrtDurchBenutzerId.HasValue Then
                If Globales.AktuellerBenutzer IsNot Nothing AndAlso AktuellerBenutzer.Id >= 0 Then
                    GesperrtDurchBenutzerId = Globales.AktuellerBenutzer.Id
                Else
                    returnValue.SetValues(False, "Kein Benutzer festgelegt, der den Datensatz bearbeiten soll.")
                    ' Exit Try still runs Finally, which restores GeaendertAmAktualisieren.
                    Exit Try
                End If
            End If
            ' Now is the client clock, unlike the server-side GETDATE() used for the other
            ' timestamps.
            GesperrtAm = Now
            returnValue = Me.SpeichernInDB()
        Catch ex As Exception
            returnValue.SetValues(False, ex.Message)
        Finally
            GeaendertAmAktualisieren = True
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Clears both lock fields and saves without changing GeaendertAm. It does not check who holds
    ''' the lock beyond the check SpeichernInDB makes before updating.
    ''' </summary>
    Public Function Entsperren() As ReturnValue
        Dim returnValue As New ReturnValue
        Try
            GeaendertAmAktualisieren = False 'Die Sperre soll keine Änderung des Datensatzes durch Anwender darstellen.
            GesperrtDurchBenutzerId = Nothing
            GesperrtAm = Nothing
            returnValue = Me.SpeichernInDB()
        Catch ex As Exception
            returnValue.SetValues(False, ex.Message)
        Finally
            GeaendertAmAktualisieren = True
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' MemberwiseClone gives a shallow copy of all fields, and the version list is then replaced so
    ''' the copy gets its own list object. With idNullSetzen, Id 0 and an empty Uuid make the next
    ''' SpeichernInDB insert a new record with a fresh Uuid, and the same flag goes to each version
    ''' copy. On error a dialog is shown and the copy built so far is returned.
    ''' </summary>
    Public Function Copy(Optional idNullSetzen As Boolean = False, Optional untergeordneteVersionenKopieren As Boolean = True) As Katalog
        Dim kopie As New Katalog
        Try
            kopie = CType(Me.MemberwiseClone, Katalog)
            If idNullSetzen = True Then
                kopie.Id = 0
                kopie.Uuid = Nothing
            End If
            kopie._KatalogVersionen = New List(Of KatalogVersion)
            kopie._KatalogVersionen.Clear()
            'untergeordnete löschen bzw. nicht kopieren
            If untergeordneteVersionenKopieren = True Then
                ' Reading Me.KatalogVersionen may first load the original versions from the
                ' database.
                For Each v As KatalogVersion In Me.KatalogVersionen
                    Dim kopieVersion As KatalogVersion = v.Copy(idNullSetzen, untergeordneteVersionenKopieren)
                    kopie._KatalogVersionen.Add(kopieVersion)
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren der Organisationseinheit!" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
        Return kopie
    End Function

    ''' <summary>
    ''' Reads one catalog from tagged text of the form
    ''' &lt;KATALOG&gt;&lt;KATALOGUUID&gt;…&lt;/KATALOGUUID&gt;…&lt;/KATALOG&gt;. With a valid Uuid
    ''' and ausDbLaden, the stored record is loaded first, so Id becomes known and a later save
    ''' updates it; the imported tag values then overwrite the loaded fields. The whole input, not
    ''' only the catalog part, goes to a new KatalogVersion, which is appended when its import
    ''' succeeds.
    ''' </summary>
    Public Function ImportAusString(input As String, Optional ausDbLaden As Boolean = True) As ReturnValue
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue
        Try
            ' A Nothing input throws here and ends in the catch as a failure; blank input returns
            ' the failure message below.
            If input.Trim <> "" Then
                Dim subInput As String = StringZuschneiden(input, "<KATALOG>", "</KATALOG>", True).Trim
                ' An unreadable Uuid becomes Guid.Empty, which SpeichernInDB later replaces with a
                ' new one.
                If Not Guid.TryParse(StringZuschneiden(subInput, "<KATALOGUUID>", "</KATALOGUUID>", True, , True).Trim, Uuid) Then
                    Uuid = Guid.Empty
                ElseIf ausDbLaden Then
                    ' If no stored record has this Uuid, LadenAusDB fails and Id stays as it was.
                    If LadenAusDB(, Uuid) = True Then
                        returnValue.SetValues(True, "Aus DB geladen.")
                    End If
                End If

                Bezeichnung = StringZuschneiden(subInput, "<BEZEICHNUNG>", "</BEZEICHNUNG>", True, , True).Trim
                Dim AktivStatusCodeString = StringZuschneiden(subInput, "<AKTIVSTATUSCODE>", "</AKTIVSTATUSCODE>", True, , True).Trim
                ' Passing the property ByRef makes Visual Basic write the parsed value back
                ' through the setter, so AktivStatusCode has changed before IsDefined checks it.
                ' TryParse accepts member names in any case as well as any number. A number that
                ' is no member of AktivStatus therefore parses, fails IsDefined and becomes
                ' Aktuell, and an empty tag fails to parse and also becomes Aktuell.
                If Not ([Enum].TryParse(AktivStatusCodeString, True, AktivStatus) AndAlso [Enum].IsDefined(GetType(Globales.AktivStatus), AktivStatusCode)) Then AktivStatus = Globales.AktivStatus.Aktuell

                Dim KatalogTypCodeString = StringZuschneiden(subInput, "<KATALOGTYP>", "</KATALOGTYP>", True, , True).Trim
                ' Same rule for the type, with Keiner as the fallback.
                If Not ([Enum].TryParse(KatalogTypCodeString, True, KatalogTyp) AndAlso [Enum].IsDefined(GetType(Globales.KatalogTyp), KatalogTypCode)) Then KatalogTyp = Globales.KatalogTyp.Keiner
                KatalogThema = StringZuschneiden(subInput, "<KATALOGTHEMA>", "</KATALOGTHEMA>", True, , True).Trim

                Dim BrancheString = StringZuschneiden(subInput, "<BRANCHE>", "</BRANCHE>", True, , True).Trim
                ' Same rule for Branche with Keine as the fallback, so an imported catalog ends
                ' with a BrancheCode value rather than Nothing.
                If Not ([Enum].TryParse(Of Globales.Branche)(BrancheString, True, Branche) AndAlso [Enum].IsDefined(GetType(Globales.Branche), BrancheCode)) Then Branche = Globales.Branche.Keine

                ' In Redaktion mode the importing user becomes both creator and last editor.
                If AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion AndAlso AktuellerBenutzer IsNot Nothing Then
                    ErstelltDurchBenutzerId = AktuellerBenutzer.Id
                    GeaendertDurchBenutzerId = AktuellerBenutzer.Id
                End If

                Dim kv As New KatalogVersion
                If kv.ImportAusString(input, False) = True Then
                    ' Creating the list here, instead of reading KatalogVersionen, avoids the lazy
                    ' database load. Once the list exists, stored versions are no longer loaded on
                    ' later reads, so the catalog holds only the imported version unless versions
                    ' were loaded before.
                    If _KatalogVersionen Is Nothing Then
                        _KatalogVersionen = New List(Of KatalogVersion)
                    End If
                    _KatalogVersionen.Add(kv)
                End If
                ' Success does not depend on whether a version was imported.
                returnValue.SetValues(True)
            Else
                returnValue.SetValues(False, "Leerer String kann nicht geladen werden.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            returnValue.SetValues(False, ex.Message)
        End Try
        Return returnValue
    End Function
    ''' <summary>
    ''' Daten für den Export in die Auzustauschende XML-Datei als StringBuilder vorbereiten.
    ''' </summary>
    ''' <returns>Returnvalue.Value.tostring enthält den Wert.</returns>
    Public Function ExportAlsString() As ReturnValue
        ' The tags match what ImportAusString reads; status and type are written as numbers, which
        ' the import accepts as well as names.
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue()
        Dim _exportString As New StringBuilder()
        Try
            _exportString.AppendLine("<KATALOG>")
            ' The Uuid is written in upper case, and Guid.TryParse on import ignores case.
            _exportString.AppendLine(StringZusammenfuegen(Me.Uuid.ToString.ToUpper, "<KATALOGUUID>", "</KATALOGUUID>"))
            _exportString.AppendLine(StringZusammenfuegen(Me.Bezeichnung, "<BEZEICHNUNG>", "</BEZEICHNUNG>"))
            _exportString.AppendLine(StringZusammenfuegen(Me.AktivStatusCode.ToString, "<AKTIVSTATUSCODE>", "</AKTIVSTATUSCODE>"))
            Dim rv As New ReturnValue
            _exportString.AppendLine(StringZusammenfuegen(Me.KatalogTypCode.ToString, "<KATALOGTYP>", "</KATALOGTYP>"))
            _exportString.AppendLine(StringZusammenfuegen(Me.KatalogThema, "<KATALOGTHEMA>", "</KATALOGTHEMA>"))
            _exportString.AppendLine(StringZusammenfuegen(Me.Branche, "<BRANCHE>", "</BRANCHE>"))

            ' Only the current version is exported, so a catalog without an Aktuell version is
            ' written without version data.
            If KatalogVersionAktuell IsNot Nothing Then
                rv = KatalogVersionAktuell.ExportAlsString()
                ' The version's text arrives in rv.Message, and the finished catalog text is
                ' returned the same way, as the second argument of SetValues.
                If rv.Success AndAlso rv.Message <> "" Then _exportString.AppendLine(rv.Message)
            End If

            _exportString.AppendLine("</KATALOG>")
            returnValue.SetValues(True, _exportString.ToString)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            returnValue.SetValues(False, ex.Message)
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' A negative katalogId loads all catalogs ordered by Id, while zero or more selects that
    ''' single Id. Errors are logged and not passed to the caller, who gets the list built so far.
    ''' </summary>
    Public Shared Function ListeLadenAusDB(Optional katalogId As Integer = -1) As List(Of Katalog)
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue
        Dim katalogListe As New List(Of Katalog)

        Dim dataTable As DataTable
        Try
            Using cmd As New SqlCommand()
                If katalogId < 0 Then
                    cmd.CommandText = "SELECT * FROM Katalog ORDER BY Id ASC"

                Else
                    cmd.CommandText = "SELECT * FROM Katalog WHERE Id = @KatalogId"
                    cmd.Parameters.AddWithValue("@KatalogId", katalogId)

                End If
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                DebugPrintSqlQuery(cmd)
                dataTable = New DataTable
                Dim da As New SqlDataAdapter(cmd)
                da.Fill(dataTable)
                For Each dr As DataRow In dataTable.Rows
                    ' Each row becomes a Katalog through the DataRow constructor; its versions
                    ' load only on first access.
                    katalogListe.Add(New Katalog(dr))
                Next
                returnValue.SetValues(True, dataTable.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch ex As Exception
            returnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von " & katalogListe.Count & " Katalogen " & If(returnValue.Success, "erfolgreich.", "fehlgeschlagen."))
        Return katalogListe
    End Function

    ''' <summary>
    ''' Moves catalog content between the object tree in _Kataloge and the flat Daten table. Nothing
    ''' is converted unless auchKatalogObjekteLaden is True, and then the fresh ReturnValue's
    ''' Success picks the direction: when set, objects are rebuilt from Daten, otherwise Daten is
    ''' rebuilt from the database objects. In Redaktion mode, Daten is finally narrowed to rows
    ''' whose catalog and version status codes both equal 1.
    ''' </summary>
    Public Shared Function DatenLaden(Optional auchKatalogObjekteLaden As Boolean = False) As ReturnValue
        'Ziel der Methode ist es, die Inhalte der DataTable Katalog.Daten zu füllen. Diese DataTable wird auf anderen Ebenen gefiltert bzw. mit DB-Befehlen selektiv ausgelesen.

        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue
        If auchKatalogObjekteLaden Then
            If returnValue.Success Then
                Try
                    ' The old cache is dropped before the rebuild, so a failure part way leaves
                    ' only the catalogs built so far.
                    _Kataloge = New List(Of Katalog)
                    'neue Spalten anlegen
                    Dim katView As New DataView(Daten)
                    'Katalog
                    Dim katTable As New DataTable
                    ' The three tables take rows by position from the matching Spalten lists below
                    ' via ItemArray, so each table's column order must match its list's order.
                    katTable.Columns.Add("Id")
                    katTable.Columns.Add("Uuid", GetType(Guid))
                    katTable.Columns.Add("KatalogTypCode")
                    katTable.Columns.Add("BrancheCode")
                    katTable.Columns.Add("KatalogThema")
                    katTable.Columns.Add("Bezeichnung")
                    katTable.Columns.Add("AktivStatusCode")
                    katTable.Columns.Add("GesperrtAm")
                    katTable.Columns.Add("GesperrtDurchBenutzerId")
                    katTable.Columns.Add("GeaendertAm")
                    katTable.Columns.Add("GeaendertDurchBenutzerId")
                    'KatalogVersion
                    Dim verTable As New DataTable
                    verTable.Columns.Add("Id")
                    verTable.Columns.Add("Uuid", GetType(Guid))
                    verTable.Columns.Add("KatalogId")
                    verTable.Columns.Add("Bezeichnung")
                    verTable.Columns.Add("AktivStatusCode")
                    verTable.Columns.Add("Kommentar")
                    verTable.Columns.Add("VersionsNummer")
                    verTable.Columns.Add("KatalogZeilenSortierung")
                    verTable.Columns.Add("GesperrtAm")
                    verTable.Columns.Add("GesperrtDurchBenutzerId")
                    verTable.Columns.Add("GeaendertAm")
                    verTable.Columns.Add("GeaendertDurchBenutzerId")
                    'KatalogZeile
                    Dim zeilTable As New DataTable
                    zeilTable.Columns.Add("Id")
                    zeilTable.Columns.Add("Uuid", GetType(Guid))
                    zeilTable.Columns.Add("KatalogVersionId")
                    zeilTable.Columns.Add("Arbeitsbereich")
                    zeilTable.Columns.Add("Arbeitsumgebung")
                    zeilTable.Columns.Add("Teilbereich")
                    zeilTable.Columns.Add("Gefaehrdung")
                    zeilTable.Columns.Add("GefaehrdungTEXT")
                    zeilTable.Columns.Add("Schutzmassnahmen")
                    zeilTable.Columns.Add("SchutzmassnahmenTEXT")
                    zeilTable.Columns.Add("Infotexte")
                    zeilTable.Columns.Add("InfotexteTEXT")

                    katView = New DataView(Daten)
                    katTable.Clear()
                    Dim katSpalten As New List(Of String) From {"Katalog_Id",
                                                                "Katalog_Uuid",
                                                                "Katalog_KatalogTypCode",
                                                                "Katalog_BrancheCode",
                                                                "Katalog_KatalogThema",
                                                                "Katalog_Bezeichnung",
                                                                "Katalog_AktivStatusCode",
                                                                "Katalog_GesperrtAm",
                                                                "Katalog_GesperrtDurchBenutzerId",
                                                                "Katalog_GeaendertAm",
                                                                "Katalog_GeaendertDurchBenutzerId"}

                    Dim verSpalten As New List(Of String) From {"KatalogVersion_Id",
                                                                "KatalogVersion_Uuid",
                                                                "Katalog_Id",
                                                                "KatalogVersion_Bezeichnung",
                                                                "KatalogVersion_AktivStatusCode",
                                                                "KatalogVersion_Kommentar",
                                                                "KatalogVersion_VersionsNummer",
                                                                "KatalogVersion_KatalogZeilenSortierung",
                                                                "KatalogVersion_GesperrtAm",
                                                                "KatalogVersion_GesperrtDurchBenutzerId",
                                                                "KatalogVersion_GeaendertAm",
                                                                "KatalogVersion_GeaendertDurchBenutzerId"}

                    Dim zeSpalten As New List(Of String) From {"KatalogZeile_Id",
                                                                "KatalogZeile_Uuid",
                                                                "KatalogVersion_Id",
                                                                "Arbeitsbereich",
                                                                "Arbeitsumgebung",
                                                                "Teilbereich",
                                                                "Gefaehrdung",
                                                                "GefaehrdungTEXT",
                                                                "Schutzmassnahmen",
                                                                "SchutzmassnahmenTEXT",
                                                                "Infotexte",
                                                                "InfotexteTEXT"}
                    ' A level is built only when Daten has every column of its list. A missing
                    ' catalog column skips the whole rebuild, while a missing version or line
                    ' column leaves catalogs without versions or versions without lines.
                    Dim katSpaltenVorhanden As Boolean = True
                    Dim verSpaltenVorhanden As Boolean = True
                    Dim zeSpaltenVorhanden As Boolean = True
                    For Each DatenKopfzeile In katSpalten
                        If Not Daten.Columns.Contains(DatenKopfzeile) Then
                            katSpaltenVorhanden = False
                            Exit For
                        End If
                    Next
                    For Each DatenKopfzeile In verSpalten
                        If Not Daten.Columns.Contains(DatenKopfzeile) Then
                            verSpaltenVorhanden = False
                            Exit For
                        End If
                    Next
                    For Each DatenKopfzeile In zeSpalten
                        If Not Daten.Columns.Contains(DatenKopfzeile) Then
                            zeSpaltenVorhanden = False
                            Exit For
                        End If
                    Next
                    If katSpaltenVorhanden Then
                        ' ToTable(True, …) returns distinct combinations of these columns, which
                        ' collapses the repeated catalog values of the line rows into one row per
                        ' catalog.
                        For Each katDatenZeile As DataRow In katView.ToTable(True, katSpalten.ToArray).Rows
                            katTable.Rows.Add(katDatenZeile.ItemArray)
                        Next

                        If katTable.Rows.Count = 0 Then
                            NLogger.Log.Debug("Keine aktiven Kataloge gefunden.")
                            ' Exit Try also skips the result messages at the end of this block.
                            Exit Try
                        Else
                            NLogger.Log.Debug(katTable.Rows.Count & " aktive Kataloge gefunden.")
                        End If

                        Dim katId As Integer = 0
                        For Each katze As DataRow In katTable.Rows
                            ' The row Id is cleared before construction so the new Katalog counts
                            ' as unsaved. It is then restored on the object to serve as the filter
                            ' key for its versions, and the object keeps that old Id afterwards.
                            katId = katze.Item("Id") 'AlteId wird für die Relationen aus den verSprechTexten/Zeilen benötigt.
                            katze.Item("Id") = 0 'Die Id gibt es noch nicht, wird erst beim Speichern vergeben!
                            Dim kat As Katalog = New Katalog(katze)
                            If kat Is Nothing Then
                                NLogger.Log.Debug("Katalog konnte nicht geladen werden " & IstDBNull(katze.Item("Id"), 0).ToString)
                                Continue For
                            End If
                            'KatalogVersion 
                            kat.KatalogVersionen = New List(Of KatalogVersion)
                            kat.Id = katId 'ID hat hier noch Gültigkeit für den SprechText und die Zeilen!
                            If verSpaltenVorhanden Then
                                katView = New DataView(Daten)
                                ' Filters Daten to the rows of this catalog, and the distinct
                                ' projection then yields one row per version; for example, 12 line
                                ' rows spread over 2 versions give 2 rows.
                                katView.RowFilter = "Katalog_Id=" & kat.Id
                                verTable.Clear()
                                For Each vers As DataRow In katView.ToTable(True, verSpalten.ToArray).Rows
                                    verTable.Rows.Add(vers.ItemArray)
                                Next
                                ' With no version rows, Redaktion mode drops the whole catalog,
                                ' while other modes keep it without versions.
                                If verTable.Rows.Count = 0 Then
                                    NLogger.Log.Debug("Keine aktiven KatalogVersionen gefunden für Katalog " & kat.Id)
                                    If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                                        Continue For
                                    End If
                                ElseIf verTable.Rows.Count = 1 AndAlso verTable.Rows(0).Item("Id").ToString.Trim = "" Then
                                    NLogger.Log.Debug("Die einzige KatalogVersion für Katalog " & kat.Id & " ist leer.")
                                    verTable.Rows.Clear()
                                Else
                                    NLogger.Log.Debug(verTable.Rows.Count & " aktive KatalogVersionen gefunden für Katalog " & kat.Id)
                                End If
                                For Each vers As DataRow In verTable.Rows
                                    ' katId is reused here for the version's old Id, with the same
                                    ' clear-then-restore handling as the catalog.
                                    katId = vers.Item("Id") 'AlteId wird für die Relationen aus den SprechTexten/Zeilen benötigt.
                                    vers.Item("Id") = 0 'Die Id gibt es noch nicht, wird erst beim Speichern vergeben!
                                    Dim ver As KatalogVersion = New KatalogVersion(vers)
                                    If ver Is Nothing Then
                                        NLogger.Log.Debug("Version konnte nicht geladen werden " & IstDBNull(vers.Item("Id"), 0).ToString)
                                        Continue For
                                    End If

                                    ver.KatalogZeilen = New List(Of KatalogZeile)
                                    ver.Id = katId 'ID hat hier noch Gültigkeit für die Zeilen!

                                    'KatalogZeile
                                    If zeSpaltenVorhanden Then
                                        katView = New DataView(Daten)
                                        katView.RowFilter = "KatalogVersion_Id=" & ver.Id
                                        zeilTable.Clear()
                                        For Each zeile As DataRow In katView.ToTable(True, zeSpalten.ToArray).Rows
                                            zeilTable.Rows.Add(zeile.ItemArray)
                                        Next
                                        If zeilTable.Rows.Count = 0 Then
                                            NLogger.Log.Debug("Keine KatalogZeile gefunden für KatalogVersionId " & ver.Id)
                                            ' Here Continue For belongs to the version loop, so in
                                            ' Redaktion mode a version without lines is dropped
                                            ' while its catalog is kept.
                                            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                                                Continue For
                                            End If
                                        ElseIf zeilTable.Rows.Count = 1 AndAlso zeilTable.Rows(0).Item("Id").ToString.Trim = "" Then
                                            NLogger.Log.Debug("Die einzige KatalogZeile für KatalogVersionId " & ver.Id & " ist leer.")
                                            zeilTable.Rows.Clear()
                                        Else
                                            NLogger.Log.Debug(zeilTable.Rows.Count & " KatalogZeilen gefunden für KatalogVersionId " & ver.Id)
                                        End If

                                        For Each zeile As DataRow In zeilTable.Rows
                                            Dim kz As New KatalogZeile(zeile)
                                            ' Line rows keep their Id, so a line whose object ends
                                            ' up with Id 0 is skipped.
                                            If kz Is Nothing OrElse kz.Id = 0 Then
                                                NLogger.Log.Debug("Zeile konnte nicht geladen werden " & IstDBNull(zeile.Item("Id"), 0).ToString)
                                                Continue For
                                            End If
                                            ver.KatalogZeilen.Add(kz)
                                        Next
                                    End If

                                    kat.KatalogVersionen.Add(ver)
                                Next
                            End If
                            ' Every catalog that reaches this point is added, including those kept
                            ' without versions outside Redaktion mode.
                            _Kataloge.Add(kat)
                        Next
                    End If
                    If _Kataloge IsNot Nothing AndAlso _Kataloge.Any Then
                        returnValue.Success = True
                        returnValue.Message &= vbNewLine & "Laden der Objekte aus Katalog-Daten erfolgreich."
                    Else
                        returnValue.Message &= vbNewLine & "Laden der Objekte aus Katalog-Daten fehlgeschlagen."
                    End If
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                End Try
            Else
                Try
                    ' Reloads all catalogs from the database, replacing the Kataloge cache, before
                    ' Daten is rebuilt from scratch with typed columns.
                    KatalogeLaden()
                    ' The new table also drops any filter set on the old table's DefaultView.
                    Daten = New DataTable
                    With Daten
                        .Columns.Add("Katalog_Id", GetType(Integer))
                        .Columns.Add("Katalog_Uuid", GetType(Guid))
                        .Columns.Add("Katalog_Bezeichnung", GetType(String))
                        .Columns.Add("Katalog_AktivStatusCode", GetType(Integer))
                        .Columns.Add("Katalog_KatalogTypCode", GetType(Integer))
                        .Columns.Add("Katalog_BrancheCode", GetType(Integer))
                        .Columns.Add("Katalog_KatalogThema", GetType(String))
                        .Columns.Add("Katalog_GesperrtAm", GetType(Date))
                        .Columns.Add("Katalog_GesperrtDurchBenutzerId", GetType(Integer))
                        .Columns.Add("Katalog_GeaendertAm", GetType(Date))
                        .Columns.Add("Katalog_GeaendertDurchBenutzerId", GetType(Integer))

                        .Columns.Add("KatalogVersion_Id", GetType(Integer))
                        .Columns.Add("KatalogVersion_Uuid", GetType(Guid))
                        .Columns.Add("KatalogVersion_Bezeichnung", GetType(String))
                        .Columns.Add("KatalogVersion_AktivStatusCode", GetType(Integer))
                        .Columns.Add("KatalogVersion_VersionsNummer", GetType(String))
                        .Columns.Add("KatalogVersion_Kommentar", GetType(String))
                        .Columns.Add("KatalogVersion_KatalogZeilenSortierung", GetType(String))
                        .Columns.Add("KatalogVersion_GesperrtAm", GetType(Date))
                        .Columns.Add("KatalogVersion_GesperrtDurchBenutzerId", GetType(Integer))
                        .Columns.Add("KatalogVersion_GeaendertAm", GetType(Date))
                        .Columns.Add("KatalogVersion_GeaendertDurchBenutzerId", GetType(Integer))

                        .Columns.Add("KatalogZeile_Id", GetType(Integer))
                        .Columns.Add("KatalogZeile_Uuid", GetType(Guid))
                        .Columns.Add("Arbeitsbereich", GetType(String))
                        .Columns.Add("Arbeitsumgebung", GetType(String))
                        .Columns.Add("Teilbereich", GetType(String))
                        .Columns.Add("Gefaehrdung", GetType(String))
                        .Columns.Add("GefaehrdungTEXT", GetType(String))
                        .Columns.Add("Schutzmassnahmen", GetType(String))
                        .Columns.Add("SchutzmassnahmenTEXT", GetType(String))
                        .Columns.Add("Infotexte", GetType(String))
                        .Columns.Add("InfotexteTEXT", GetType(String))
                    End With

                    ' Adds one row per line of each catalog's current version; catalogs without an
                    ' Aktuell version, or whose current version has no lines, add no rows.
                    For Each kat As Katalog In Kataloge
                        Dim version As KatalogVersion = kat.KatalogVersionAktuell
                        If version Is Nothing Then Continue For
                        For Each zeile In version.KatalogZeilen
                            ' A failure on one row is logged, and only that row is skipped.
                            Try
                                Dim dr = Daten.NewRow
                                dr.Item("Katalog_Id") = kat.Id
                                dr.Item("Katalog_Uuid") = kat.Uuid
                                dr.Item("Katalog_Bezeichnung") = kat.Bezeichnung
                                dr.Item("Katalog_AktivStatusCode") = kat.AktivStatusCode
                                dr.Item("Katalog_KatalogTypCode") = kat.KatalogTypCode
                                dr.Item("Katalog_BrancheCode") = IstDBNull(kat.BrancheCode, DBNull.Value)
                                dr.Item("Katalog_KatalogThema") = kat.KatalogThema
                                dr.Item("Katalog_GesperrtAm") = IstDBNull(kat.GesperrtAm, DBNull.Value)
                                dr.Item("Katalog_GesperrtDurchBenutzerId") = IstDBNull(kat.GesperrtDurchBenutzerId, DBNull.Value)
                                dr.Item("Katalog_GeaendertAm") = IstDBNull(kat.GeaendertAm, DBNull.Value)
                                dr.Item("Katalog_GeaendertDurchBenutzerId") = IstDBNull(kat.GeaendertDurchBenutzerId, DBNull.Value)

                                dr.Item("KatalogVersion_Id") = version.Id
                                dr.Item("KatalogVersion_Uuid") = version.Uuid
                                dr.Item("KatalogVersion_Bezeichnung") = version.Bezeichnung
                                dr.Item("KatalogVersion_AktivStatusCode") = version.AktivStatusCode
                                dr.Item("KatalogVersion_VersionsNummer") = version.VersionsNummer
                                dr.Item("KatalogVersion_Kommentar") = version.Kommentar
                                dr.Item("KatalogVersion_KatalogZeilenSortierung") = version.KatalogZeilenSortierung
                                dr.Item("KatalogVersion_GesperrtAm") = IstDBNull(version.GesperrtAm, DBNull.Value)
                                dr.Item("KatalogVersion_GesperrtDurchBenutzerId") = IstDBNull(version.GesperrtDurchBenutzerId, DBNull.Value)
                                dr.Item("KatalogVersion_GeaendertAm") = IstDBNull(version.GeaendertAm, DBNull.Value)
                                dr.Item("KatalogVersion_GeaendertDurchBenutzerId") = IstDBNull(version.GeaendertDurchBenutzerId, DBNull.Value)

                                dr.Item("KatalogZeile_Id") = zeile.Id
                                dr.Item("KatalogZeile_Uuid") = zeile.Uuid

                                dr.Item("Arbeitsbereich") = zeile.Arbeitsbereich
                                dr.Item("Arbeitsumgebung") = zeile.Arbeitsumgebung
                                dr.Item("Teilbereich") = zeile.Teilbereich
                                dr.Item("Gefaehrdung") = zeile.Gefaehrdung
                                dr.Item("GefaehrdungTEXT") = zeile.GefaehrdungTEXT
                                dr.Item("Schutzmassnahmen") = zeile.Schutzmassnahmen
                                dr.Item("SchutzmassnahmenTEXT") = zeile.SchutzmassnahmenTEXT
                                dr.Item("Infotexte") = zeile.Infotexte
                                dr.Item("InfotexteTEXT") = zeile.InfotexteTEXT

                                Daten.Rows.Add(dr)
                            Catch ex As Exception
                                NLogger.Log.Error(ex)
                            End Try
                        Next
                    Next
                    ' Success here means at least one row was produced.
                    If Daten.Rows.Count > 0 Then
                        returnValue.Success = True
                        returnValue.Message &= vbNewLine & "Laden der Katalog-Daten aus Objekten erfolgreich."
                    Else
                        returnValue.Message &= vbNewLine & "Laden der Katalog-Daten aus Objekten fehlgeschlagen."
                    End If
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                    returnValue.Message &= vbNewLine & "Fehler beim Laden der Katalog-Daten aus Objekten."
                End Try
            End If
        End If

        If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
            Try
                If Daten.Columns.Count > 0 Then
                    ' Keeps rows whose catalog and version status codes both equal 1. ToTable
                    ' copies them into a new table that replaces Daten, so the other rows stay
                    ' gone until Daten is rebuilt.
                    Daten.DefaultView.RowFilter = "Katalog_AktivStatusCode = 1 AND KatalogVersion_AktivStatusCode = 1"
                    Daten = Daten.DefaultView.ToTable
                Else
                    ' A Daten without columns was never filled, so a warning is shown instead of
                    ' filtering.
                    AuswahlDialog.SingleUse("Warnung: Die Katalog-Daten konnten nicht geladen werden!", MsgBoxStyle.Exclamation, "Warnung")
                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns a DataView over Daten that shows rows where the term occurs in the theme or in any
    ''' of six line columns. Single quotes are doubled so the term stays inside its string literal:
    ''' Bauer's becomes '%Bauer''s%'. A Nothing term becomes empty, which gives LIKE '%%' and
    ''' matches every non-null value. The filter names Daten's columns, so Daten must already hold
    ''' them.
    ''' </summary>
    Public Shared Function DatenFiltern(suchbegriff As String)
        Dim dv As DataView
        Dim filter As String =
                        "Katalog_KatalogThema LIKE '%{0}%' OR
                        Arbeitsbereich LIKE '%{0}%' OR 
                                Arbeitsumgebung LIKE '%{0}%' OR
                                Teilbereich LIKE '%{0}%' OR 
                                GefaehrdungTEXT LIKE '%{0}%'  OR 
                                SchutzmassnahmenTEXT LIKE '%{0}%' OR 
                                InfotexteTEXT LIKE '%{0}%'"
        dv = New DataView(Daten, String.Format(filter, If(suchbegriff, "").Replace("'", "''")), "", DataViewRowState.CurrentRows)
        Return dv
    End Function

    ''' <summary>
    ''' Backing list for the theme cache.
    ''' </summary>
    Private Shared Property _KatalogThemen As List(Of String)
    ''' <summary>
    ''' Reloads whenever the list is Nothing or empty, so an empty result queries the database again
    ''' on every read.
    ''' </summary>
    Public Shared Property KatalogThemen As List(Of String)
        Get
            If _KatalogThemen Is Nothing OrElse _KatalogThemen.Count = 0 Then
                _KatalogThemen = KatalogThemenListeLadenAusDB()
            End If
            Return _KatalogThemen
        End Get
        Set(value As List(Of String))
            _KatalogThemen = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the distinct KatalogThema values; errors are logged and the values read so far are
    ''' returned.
    ''' </summary>
    Public Shared Function KatalogThemenListeLadenAusDB() As List(Of String)
        NLogger.Log.Trace("")
        Dim returnValue As New ReturnValue
        Dim THemenListe As New List(Of String)
        Dim dataTable As DataTable
        Try
            Using cmd As New SqlCommand("SELECT DISTINCT(KatalogThema) FROM Katalog", DatabaseConnectionManager.CurrentConnection)
                dataTable = New DataTable
                Dim da As New SqlDataAdapter(cmd)
                da.Fill(dataTable)
                For Each dr As DataRow In dataTable.Rows
                    THemenListe.Add(dr.Item(0))
                Next
                returnValue.SetValues(True, dataTable.Rows.Count.ToString & " KatalogThemen geladen")
            End Using
        Catch ex As Exception
            returnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von " & THemenListe.Count & " KatalogThemen " & If(returnValue.Success, "erfolgreich.", "fehlgeschlagen."))
        Return THemenListe
    End Function

End Class
