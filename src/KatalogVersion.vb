' Maps one row of the KatalogVersion table to an object and back, and manages the KatalogZeile
' rows that belong to that version. Loading goes through LadenAusDB or a DataRow, and the rows are
' loaded lazily the first time KatalogZeilen is read. SpeichernInDB inserts when Id is not yet
' positive and updates otherwise; with untergeordneteSpeichern it also saves the rows and then
' their order. The order of the rows is kept as a comma-separated Id list in
' KatalogZeilenSortierung. Sperren and Entsperren change the lock columns through SpeichernInDB
' and pass it a private flag, so that the stored GeaendertAm is kept and the lock check is
' skipped. ImportAusString and ExportAlsString convert the version and its rows to and from a
' tagged text format.
Imports System.Data.SqlClient
Imports GefBU_ALLEVAN.Driver

Partial Public Class KatalogVersion 
    ''' <summary>
    ''' A value of zero or less means the record has not been stored yet. SpeichernInDB inserts in
    ''' that case, and KatalogZeilenSortierungSpeichernInDB refuses to write.
    ''' </summary>
    Public Id As Integer = 0
    ''' <summary>
    ''' SpeichernInDB refuses to save while this is 0. A copy made with idNullSetzen therefore needs
    ''' a new KatalogId before it can be stored.
    ''' </summary>
    Public KatalogId As Integer = 0
    ''' <summary>
    ''' SpeichernInDB replaces an empty value with a new Guid. LadenAusDB searches by this value
    ''' only when no positive Id is given.
    ''' </summary>
    Public Uuid As System.Guid = Guid.Empty
    Public Bezeichnung As String = ""
    Public VersionsNummer As String = ""
    Public Kommentar As String = ""
    ''' <summary>
    ''' These integer codes are stored as they are. The enum properties below convert them, and each
    ''' falls back to a default value when the conversion fails.
    ''' </summary>
    Public AktivStatusCode As Integer = 0
    Public BearbeitungsstatusCode As Integer = 0
    Public ErstelltAm As Date? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As Date? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing
    ''' <summary>
    ''' GesperrtDurchBenutzerId and this field together form the record lock. SperrStatus evaluates
    ''' the user id, and Sperren and Entsperren set or clear both fields.
    ''' </summary>
    Public GesperrtAm As Date? = Nothing
    Public GesperrtDurchBenutzerId As Integer? = Nothing
    ''' <summary>
    ''' Holds the KatalogZeile Ids joined by commas in display order, for example "12,7,3".
    ''' KatalogZeilenLaden sorts the loaded rows by this list.
    ''' </summary>
    Public KatalogZeilenSortierung As String = ""

    Public Sub New()
        NLogger.Log.Trace("")
    End Sub

    ''' <summary>
    ''' Any result of the load is discarded. If the id is not found, the object keeps its default
    ''' field values.
    ''' </summary>
    Public Sub New(id As Integer)
        NLogger.Log.Trace("")
        LadenAusDB(id, Nothing)
    End Sub

    ''' <summary>
    ''' Passing -1 as the id forces LadenAusDB to search by Uuid instead.
    ''' </summary>
    Public Sub New(uuid As Guid)
        NLogger.Log.Trace("")
        LadenAusDB(-1, uuid)
    End Sub

    ''' <summary>
    ''' Fills the fields from a row that has already been read, for example by ListeLadenAusDB,
    ''' without another query.
    ''' </summary>
    Public Sub New(dr As DataRow)
        NLogger.Log.Trace("")
        LadenAusDataRowReflection(dr)
    End Sub

    Public Property Bearbeitungsstatus As Globales.Bearbeitungsstatus
        Get
            Dim ret_val As Globales.Bearbeitungsstatus = Globales.Bearbeitungsstatus.Unbearbeitet
            ' The integer is formatted as text and parsed back. Enum.TryParse accepts any numeric
            ' string, so Unbearbeitet is only returned when the parse itself fails.
            If Not System.Enum.TryParse(BearbeitungsstatusCode.ToString(), ret_val) Then ret_val = Globales.Bearbeitungsstatus.Unbearbeitet
            Return ret_val
        End Get
        Set(value As Globales.Bearbeitungsstatus)
            ' Stores the numeric value of the enum member in the code field that is written to the
            ' database.
            BearbeitungsstatusCode = value
        End Set
    End Property

    Public Property AktivStatus As Globales.AktivStatus
        Get
            Dim ret_val As Globales.AktivStatus = Globales.AktivStatus.Neu
            If Not System.Enum.TryParse(AktivStatusCode.ToString(), ret_val) Then ret_val = Globales.AktivStatus.Neu
            Return ret_val
        End Get
        Set(value As Globales.AktivStatus)
            AktivStatusCode = value
        End Set
    End Property

    Public Property Katalog As Katalog
        Get
            ' Looks for the catalog in the shared Katalog.Kataloge list first. If it is missing
            ' there, a new Katalog is built from KatalogId on every read.
            Dim ret_val As Katalog = Katalog.Kataloge.Where(Function(kk) kk.Id = KatalogId).FirstOrDefault
            If ret_val Is Nothing Then ret_val = New Katalog(KatalogId)

            Return ret_val
        End Get
        Set(value As Katalog)
            ' Catalogs with an Id of 0 or less leave KatalogId unchanged. A Nothing value throws
            ' when its Id is accessed.
            If value.Id > 0 Then KatalogId = value.Id
        End Set
    End Property

    Private _KatalogZeilen As List(Of KatalogZeile) = Nothing
    Public Property KatalogZeilen() As List(Of KatalogZeile)
        Get
            ' The first read loads the rows from the database and sorts them. Later reads return
            ' the same list instance, so changes made to it go straight into the object.
            If _KatalogZeilen Is Nothing Then KatalogZeilenLaden()
            Return _KatalogZeilen
        End Get
        Set(value As List(Of KatalogZeile))
            _KatalogZeilen = value
            ' Assigning a new list rewrites the sort string to the new list order at once.
            KatalogZeilenSortierungErmitteln()
        End Set
    End Property

    ''' <summary>
    ''' Rows with Ids 7, 3 and 12, in that order, produce "7,3,12". An empty list produces "", and a
    ''' list that was never loaded leaves the string unchanged.
    ''' </summary>
    Private Sub KatalogZeilenSortierungErmitteln()
        NLogger.Log.Trace("")
        Try
            If _KatalogZeilen IsNot Nothing Then
                KatalogZeilenSortierung = String.Join(",", _KatalogZeilen.Select(Function(z) z.Id))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes only the order string and the change stamp. With sortierungNeuErmitteln set, the
    ''' string is first rebuilt from the current list order.
    ''' </summary>
    Public Function KatalogZeilenSortierungSpeichernInDB(Optional sortierungNeuErmitteln As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim ret_val As New ReturnValue(False, "")
        Try
            ' speichern, nur wenn bereits indizierter Datensatz aus DB
            ' Sperrstatus bei datenbank-backend zu berücksichtigen
            If Id > 0 Then
                ' Continues only while the numeric lock status is above -1. Otherwise the record
                ' is reported as locked.
                If Me.SperrStatus > -1 Then
                    ' Before a positive Id is passed, the string is rebuilt here, in the middle of
                    ' the lock check.
                    If sortierungNeuErmitteln Then KatalogZeilenSortierungErmitteln()
                    Using cmd As New SqlCommand("UPDATE KatalogVersion SET 
                                                            KatalogZeilenSortierung = @KatalogZeilenSortierung, 
                                                            GeaendertAm = GETDATE(), 
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId 
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", CurrentConnection)
                        cmd.Parameters.AddWithValue("@KatalogZeilenSortierung", KatalogZeilenSortierung)
                        ' In Redaktion mode the current user's Id is written, or the stored
                        ' GeaendertDurchBenutzerId when there is no user. In every other mode NULL
                        ' is written.
                        If AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(AktuellerBenutzer Is Nothing, IstDBNull(GeaendertDurchBenutzerId, DBNull.Value), IstDBNull(AktuellerBenutzer.Id, DBNull.Value)))
                        Else
                            cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", DBNull.Value)
                        End If
                        cmd.Parameters.AddWithValue("@Id", Id)
                        DatabaseOperations.DebugPrintSqlQuery(cmd)
                        ' OUTPUT INSERTED.GeaendertAm returns the server time that was set. When
                        ' no row has this Id, no row is output, ExecuteScalar returns Nothing and
                        ' the call fails.
                        Dim result = cmd.ExecuteScalar
                        If result Is Nothing Then
                            ret_val.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                        Else
                            GeaendertAm = result
                            ret_val.Success = True
                        End If
                    End Using
                Else
                    ret_val.SetValues(False, "Der Datensatz ist momentan gesperrt und kann nicht aktualisiert werden.")
                End If
            Else
                ret_val.SetValues(False, "Der Datensatz wurde nocht nicht in der Datenbank gespeichert und kann deshalb nicht aktualisiert werden.")
            End If
        Catch ex As Exception
            ret_val.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return ret_val
    End Function

    Public Sub KatalogZeilenLaden()
        NLogger.Log.Trace("")

        ' Reads the rows of this version by its Id. A version that has not been saved (Id 0)
        ' therefore gets whatever rows the database holds for Id 0.
        _KatalogZeilen = KatalogZeile.ListeLadenAusDB(Id)
        ' Without a stored order, the order in which the rows came from the database becomes the
        ' order.
        If KatalogZeilenSortierung = "" Then KatalogZeilenSortierungErmitteln()

        ' Each row is ranked by the position of its Id in the sort string. For example, "12,7"
        ' with loaded rows 7, 3, 12 gives 12 (0), 7 (1) and 3 (Integer.MaxValue), so the result is
        ' 12, 7, 3.
        _KatalogZeilen = _KatalogZeilen.OrderBy(Function(d)
                                                    Dim index As Integer = KatalogZeilenSortierung.Split(","c).ToList.IndexOf(d.Id)
                                                    ' Rows that do not appear in the sort string go to
                                                    ' the end. OrderBy is stable, so among themselves
                                                    ' they keep their database order.
                                                    If index < 0 Then index = Integer.MaxValue
                                                    Return index
                                                End Function).ToList

        ' When the number of entries differs from the number of rows, the string is rebuilt from
        ' the sorted list. In the example above, "12,7" against three rows becomes "12,7,3". An
        ' empty string splits into one entry, so zero rows also trigger a rebuild, which gives ""
        ' again.
        If KatalogZeilenSortierung.Split(","c).Count <> _KatalogZeilen.Count Then
            KatalogZeilenSortierungErmitteln()
        End If
    End Sub

    ''' <summary>
    ''' Saves each row of an already loaded list one after another and reports all failures in a
    ''' single dialog. If the list was never loaded, nothing is saved and only a warning is logged.
    ''' </summary>
    Public Sub KatalogZeilenSpeichern(Optional untergeordneteSpeichern As Boolean = False)
        NLogger.Log.Trace("")

        Dim anzahlFehler As Integer = 0
        Dim fehlermeldung As New ReturnValue(False, "")

        Try
            If Not _KatalogZeilen Is Nothing Then
                For Each zeile As KatalogZeile In _KatalogZeilen
                    ' The version Id is only final after this version has been inserted. It is
                    ' therefore assigned to every row before that row is saved.
                    zeile.KatalogVersionId = Id 'Reihenfolge Trigger Id und Uuid, deshalb immer setzen
                    Dim retval = zeile.SpeichernInDB(untergeordneteSpeichern)
                    If retval.Success = False Then
                        ' Only the message of the first failed row is kept for the dialog. Later
                        ' failures only increase the count.
                        If anzahlFehler = 0 Then fehlermeldung = retval
                        anzahlFehler += 1
                    End If
                Next
            Else
                NLogger.Log.Warn("_KatalogZeilen sind leer")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            anzahlFehler += 1
            fehlermeldung.Message = ex.Message
        End Try

        ' An exception stops the loop, so the rows after the failing one are not saved. The dialog
        ' then shows the exception message instead of a row message.
        If anzahlFehler > 0 Then
            AuswahlDialog.SingleUse("Fehler! Mindestens ein Datensatz konnte nicht gespeichert werden!" & vbNewLine & fehlermeldung.Message, MsgBoxStyle.Exclamation, "Fehler")
        End If

    End Sub

    ''' <summary>
    ''' Network edition with a logged-in user: if someone else holds the lock, the result is
    ''' Gesperrt; if the current user holds it, FreiFuerAktuellenBenutzer; if there is no lock,
    ''' Frei. A SuperUser always gets FreiFuerAdmin, and without a current user the result stays
    ''' Frei. All other editions return FreiFuerAktuellenBenutzer.
    ''' </summary>
    Public ReadOnly Property SperrStatus As Globales.GefbuSperrstatus
        Get
            NLogger.Log.Trace("")
            Dim ret_val As Globales.GefbuSperrstatus = Globales.GefbuSperrstatus.Frei
            Dim sperrMeldung As New ReturnValue(True, "")

            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Then
                If Not AktuellerBenutzer Is Nothing Then
                    If AktuellerBenutzer.Berechtigung <> Globales.BenutzerBerechtigung.SuperUser Then
                        'kein superuser
                        With Me
                            ' The lock counts only through the user id. GesperrtAm is used only in
                            ' the message text.
                            If .GesperrtDurchBenutzerId IsNot Nothing Then
                                If .GesperrtDurchBenutzerId <> AktuellerBenutzer.Id Then
                                    sperrMeldung.SetValues(False, "Der Datensatz wurde bereits am " & .GesperrtAm & " durch " & Benutzer.BenutzerlisteNameZuIdErmitteln(.GesperrtDurchBenutzerId) & " gesperrt.")
                                    ret_val = Globales.GefbuSperrstatus.Gesperrt
                                Else
                                    ret_val = Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer
                                End If
                            End If
                        End With
                    Else
                        ret_val = Globales.GefbuSperrstatus.FreiFuerAdmin
                        sperrMeldung.SetValues(True, "Für den Administrator gibt es keine gesperrten Datensätze.")
                    End If
                End If
            Else
                ret_val = Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer
                sperrMeldung.SetValues(True, "In der Einzelplatzfassung gibt es nur einen Benutzer, der von schnelleren Abfragen profitiert.")
            End If
            Return ret_val
        End Get
    End Property

    ''' <summary>
    ''' True for normal saves, which set GeaendertAm to the server time and check the lock. Sperren
    ''' and Entsperren clear it for the duration of their save, so the stored GeaendertAm is kept
    ''' and the lock check is skipped.
    ''' </summary>
    Private Property GeaendertAmAktualisieren As Boolean = True

    ''' <summary>
    ''' Passes this object, a new blank instance and the row to the shared reflection loader and
    ''' returns its result unchanged.
    ''' </summary>
    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")

        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New KatalogVersion, dr)

    End Function

    ''' <summary>
    ''' A positive id takes precedence over the Uuid. If neither is given, the method fails without
    ''' running a query. Only the first matching row is loaded.
    ''' </summary>
    Public Function LadenAusDB(Optional katalogVersionId As Integer = -1, Optional katalogVersionUuid As Guid = Nothing) As ReturnValue
        NLogger.Log.Trace("")

        Dim ret_val As New ReturnValue(False, "")
        Try
            Using cmd As New SqlCommand()
                cmd.Connection = CurrentConnection
                If katalogVersionId > 0 Then
                    cmd.CommandText = "SELECT * FROM KatalogVersion WHERE Id = @katalogVersionId"
                    cmd.Parameters.AddWithValue("@katalogVersionId", katalogVersionId)
                ElseIf katalogVersionUuid <> Guid.Empty Then
                    cmd.CommandText = "SELECT * FROM KatalogVersion WHERE Uuid = @katalogVersionUUID"
                    cmd.Parameters.AddWithValue("@katalogVersionUUID", katalogVersionUuid)
                Else
                    ' Exit Try skips the query but still reaches the debug log and the return
                    ' below.
                    ret_val.SetValues(False, "KatalogVersion ID " & katalogVersionId & " {" & katalogVersionUuid.ToString & "} nicht gültig.")
                    Exit Try
                End If
                DatabaseOperations.DebugPrintSqlQuery(cmd)
                Dim datenTabelle As New DataTable
                Dim dataadapter As New SqlDataAdapter(cmd)
                dataadapter.Fill(datenTabelle)

                If datenTabelle.Rows.Count > 0 Then
                    ' The result of the reflection loader decides success. A "found" row can
                    ' therefore still fail when its values cannot be mapped.
                    ret_val.Success = LadenAusDataRowReflection(datenTabelle.Rows(0)).Success
                Else
                    ret_val.SetValues(False, "KatalogVersion ID " & katalogVersionId & " {" & katalogVersionUuid.ToString & "} nicht gefunden.")
                End If
            End Using

        Catch ex As Exception
            ret_val.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Laden von ID '" & katalogVersionId & "' {" & katalogVersionUuid.ToString & "} " & If(ret_val.Success = True, "erfolgreich.", "fehlgeschlagen."))
        Return ret_val
    End Function

    ''' <summary>
    ''' Reloads the current record by Id. On an unsaved object (Id 0) this fails as an invalid id.
    ''' </summary>
    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        Return LadenAusDB(Id)
    End Function

    ''' <summary>
    ''' Inserts when Id is 0 or less and updates otherwise. Only a successful save goes on to save
    ''' the rows and their order, and only if untergeordneteSpeichern is set.
    ''' </summary>
    Public Function SpeichernInDB(Optional untergeordneteSpeichern As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim ret_val As New ReturnValue(False, "")

        ' Without a catalog no save is attempted at all, not even an insert.
        If Me.KatalogId = 0 Then
            ret_val.SetValues(False, "KatalogId nicht gesetzt")
            Return ret_val
        End If

        ' Ensures that every inserted or updated row has a Uuid. The value is also kept on the
        ' object afterwards.
        If Me.Uuid = Guid.Empty Then Me.Uuid = Guid.NewGuid

        ' The insert branch does not check SperrStatus. Only updates are refused for locked
        ' records.
        If Id <= 0 Then
            Try
                Using cmd As New SqlCommand("INSERT INTO KatalogVersion 
                                                                (KatalogId, 
                                                                Uuid, 
                                                                VersionsNummer,
                                                                Bezeichnung,
                                                                Kommentar,
                                                                BearbeitungsstatusCode,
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
                                                                (@KatalogId, 
                                                                @Uuid, 
                                                                @VersionsNummer,
                                                                @Bezeichnung,
                                                                @Kommentar,
                                                                @BearbeitungsstatusCode,
                                                                @AktivStatusCode,
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId, 
                                                                GETDATE(), 
                                                                @GeaendertDurchBenutzerId,
                                                                @GesperrtAm,
                                                                @GesperrtDurchBenutzerId)", CurrentConnection)
                    '@GeaendertAm gleich wie ErstelltAm -> DB Trigger 
                    cmd.Parameters.AddWithValue("@KatalogId", KatalogId)
                    cmd.Parameters.AddWithValue("@Uuid", Uuid)
                    cmd.Parameters.AddWithValue("@VersionsNummer", VersionsNummer)
                    cmd.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                    cmd.Parameters.AddWithValue("@Kommentar", Kommentar)
                    cmd.Parameters.AddWithValue("@BearbeitungsstatusCode", BearbeitungsstatusCode)
                    cmd.Parameters.AddWithValue("@AktivStatusCode", AktivStatusCode)
                    cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", IstDBNull(ErstelltDurchBenutzerId, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(GeaendertDurchBenutzerId, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GesperrtAm", IstDBNull(GesperrtAm, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GesperrtDurchBenutzerId", IstDBNull(GesperrtDurchBenutzerId, DBNull.Value))
                    DatabaseOperations.DebugPrintSqlQuery(cmd)
                    ' The new identity from OUTPUT INSERTED.Id becomes the object's Id, so the
                    ' next call updates instead of inserting. ErstelltAm and GeaendertAm are set
                    ' on the server only and remain unchanged in this object.
                    Id = cmd.ExecuteScalar
                    ret_val.Success = True
                End Using
            Catch ex As Exception
                ret_val.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        Else
            ' Updates are allowed when the lock status is above -1, or whenever
            ' GeaendertAmAktualisieren is False. Sperren and Entsperren can therefore write even
            ' on records another user holds.
            Try
                ' speichern, nur wenn bereits indizierter Datensatz aus DB
                ' Sperrstatus bei datenbank-backend zu berücksichtigen
                If Me.SperrStatus > -1 Or Not GeaendertAmAktualisieren Then
                    Using cmd As New SqlCommand("UPDATE KatalogVersion SET 
                                                                KatalogId = @KatalogId, 
                                                                Uuid = @Uuid,
                                                                VersionsNummer = @VersionsNummer,
                                                                Bezeichnung = @Bezeichnung,
                                                                Kommentar = @Kommentar,
                                                                BearbeitungsstatusCode = @BearbeitungsstatusCode,
                                                                AktivStatusCode = @AktivStatusCode,
                                                                ErstelltAm = ISNULL(@ErstelltAm, GETDATE()),
                                                                ErstelltDurchBenutzerId = @ErstelltDurchBenutzerId,
                                                                GeaendertAm = ISNULL(@GeaendertAm, GETDATE()),
                                                                GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId,
                                                                GesperrtAm = @GesperrtAm,
                                                                GesperrtDurchBenutzerId = @GesperrtDurchBenutzerId
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", CurrentConnection)
                        cmd.Parameters.AddWithValue("@KatalogId", KatalogId)
                        cmd.Parameters.AddWithValue("@Uuid", Uuid)
                        cmd.Parameters.AddWithValue("@VersionsNummer", VersionsNummer)
                        cmd.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                        cmd.Parameters.AddWithValue("@Kommentar", Kommentar)
                        cmd.Parameters.AddWithValue("@BearbeitungsstatusCode", BearbeitungsstatusCode)
                        cmd.Parameters.AddWithValue("@AktivStatusCode", AktivStatusCode)
                        ' Through ISNULL on the server, a missing ErstelltAm becomes the current
                        ' time, and a known value is kept.
                        cmd.Parameters.AddWithValue("@ErstelltAm", IstDBNull(ErstelltAm, DBNull.Value))
                        cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", IstDBNull(ErstelltDurchBenutzerId, DBNull.Value))
                        ' A normal save sends NULL, so the server writes GETDATE(). A lock change
                        ' sends the stored value, so the change time stays as it was; if that
                        ' value is empty, it still becomes the current time.
                        cmd.Parameters.AddWithValue("@GeaendertAm", If(GeaendertAmAktualisieren, DBNull.Value, IstDBNull(GeaendertAm, DBNull.Value)))
                        cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(GeaendertDurchBenutzerId, DBNull.Value))
                        cmd.Parameters.AddWithValue("@GesperrtAm", IstDBNull(GesperrtAm, DBNull.Value))
                        cmd.Parameters.AddWithValue("@GesperrtDurchBenutzerId", IstDBNull(GesperrtDurchBenutzerId, DBNull.Value))
                        cmd.Parameters.AddWithValue("@Id", Me.Id)
                        DatabaseOperations.DebugPrintSqlQuery(cmd)
                        ' As with the order update, a missing row yields Nothing. On success the
                        ' server's GeaendertAm is taken over into the object.
                        Dim result = cmd.ExecuteScalar
                        If result Is Nothing Then
                            ret_val.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                        Else
                            GeaendertAm = result
                            ret_val.Success = True
                        End If
                    End Using
                Else
                    ret_val.SetValues(False, "Der Datensatz ist momentan gesperrt und kann nicht aktualisiert werden.")
                End If
            Catch ex As Exception
                    ret_val.SetValues(False, ex.Message)
                    NLogger.Log.Error(ex)
                End Try
        End If

        If ret_val = True Then
            If untergeordneteSpeichern Then
                ' Saves the rows first and then the order with a rebuilt string. The order
                ' therefore matches the list as it was at the moment of saving.
                KatalogZeilenSpeichern(untergeordneteSpeichern)
                KatalogZeilenSortierungSpeichernInDB(True)
            End If
        End If

        NLogger.Log.Debug("Speichern von ID '" & Id.ToString & "' " & If(ret_val.Success = True, "erfolgreich.", "fehlgeschlagen."))
        Return ret_val
    End Function

    ''' <summary>
    ''' Deletes the rows first and then the version record. Reading KatalogZeilen loads the rows if
    ''' they have not been loaded yet.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim ret_val As New ReturnValue(False, "")
        Try
            ' Goes backwards so that RemoveAt does not shift the indices that are still to be
            ' visited. Rows that could not be deleted stay in the list.
            For iz = KatalogZeilen.Count - 1 To 0 Step -1
                If KatalogZeilen(iz).LoeschenInDB.Success = True Then
                    KatalogZeilen.RemoveAt(iz)
                End If
            Next
            ' The version is deleted even if some rows could not be deleted.
            Using cmd As New SqlCommand("DELETE FROM KatalogVersion WHERE Id = @Id", CurrentConnection)
                cmd.Parameters.AddWithValue("@Id", Id)
                DatabaseOperations.DebugPrintSqlQuery(cmd)
                Dim result As Integer = cmd.ExecuteNonQuery
                ' ExecuteNonQuery returns the number of deleted rows. 0 means no record with this
                ' Id existed.
                If result = 0 Then
                    ret_val.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    ret_val.Success = True
                End If
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Löschen von " & NameOf(GefaehrdungsBeurteilung) & " ID '" & Id.ToString & "' " & If(ret_val.Success = True, "erfolgreich.", "fehlgeschlagen."))
        Return ret_val
    End Function

    ''' <summary>
    ''' Sets the lock to the current user, or keeps an existing holder, and stores it through
    ''' SpeichernInDB without updating GeaendertAm.
    ''' </summary>
    Public Function Sperren() As ReturnValue
        NLogger.Log.Trace("")
        Dim ret_val As New ReturnValue(False, "")
        Try

            GeaendertAmAktualisieren = False

            ' An existing holder is kept, so on a record that is already locked only GesperrtAm is
            ' renewed.
            If Me.GesperrtDurchBenutzerId Is Nothing Then
                ' Without a current user with an Id of 0 or more, nothing is saved and the method
                ' fails.
                If AktuellerBenutzer IsNot Nothing AndAlso AktuellerBenutzer.Id >= 0 Then
                    GesperrtDurchBenutzerId = AktuellerBenutzer.Id
                Else
                    ret_val.SetValues(False, "Kein Benutzer festgelegt, der den Datensatz bearbeiten soll.")
                    Exit Try
                End If
            End If

            ' Uses the local time of the client, unlike GeaendertAm, which is set by the server.
            GesperrtAm = Now()
            ret_val = SpeichernInDB()
        Catch ex As Exception
            ret_val.SetValues(False, ex.Message)
        Finally
            ' Resets the flag on every path, including Exit Try and exceptions, so later normal
            ' saves update GeaendertAm again.
            GeaendertAmAktualisieren = True
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' Clears both lock fields and saves without updating GeaendertAm. No user check is made.
    ''' </summary>
    Public Function Entsperren() As ReturnValue
        NLogger.Log.Trace("")
        Dim ret_val As New ReturnValue(False, "")
        Try
            GeaendertAmAktualisieren = False

            Me.GesperrtDurchBenutzerId = Nothing
            Me.GesperrtAm = Nothing
            ret_val = SpeichernInDB()
        Catch ex As Exception
            ret_val.SetValues(False, ex.Message)
        Finally
            GeaendertAmAktualisieren = True
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' Returns a new object with the same field values. With idNullSetzen, Id, KatalogId and Uuid
    ''' are cleared, so a later SpeichernInDB inserts, but only after a KatalogId has been set.
    ''' </summary>
    Public Function Copy(Optional idNullSetzen As Boolean = False, Optional untergeordneteZeilenKopieren As Boolean = True) As KatalogVersion
        NLogger.Log.Trace("")
        Dim ret_val As New KatalogVersion
        Try
            ' MemberwiseClone copies the fields shallowly. Without the next assignment, the copy
            ' would share the same row list.
            ret_val = Me.MemberwiseClone
            If idNullSetzen Then
                ret_val.Id = 0
                ret_val.KatalogId = 0
                ret_val.Uuid = Guid.Empty
            End If
            ' Gives the copy its own list, so adding or removing rows in the copy does not change
            ' the original.
            ret_val._KatalogZeilen = New List(Of KatalogZeile)
            ret_val._KatalogZeilen.Clear()
            If untergeordneteZeilenKopieren Then
                ' Reading KatalogZeilen loads the original's rows if needed. Each row is copied
                ' with the same idNullSetzen setting.
                For Each kZ In KatalogZeilen
                    ret_val._KatalogZeilen.Add(kZ.Copy(idNullSetzen))
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren der GefährdungsBeurteilung!" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
        Return ret_val
    End Function

    ''' <summary>
    ''' Fills this object from the tagged text produced by ExportAlsString. The rows found in the
    ''' text are appended to KatalogZeilen.
    ''' </summary>
    Public Function ImportAusString(input As String, Optional ausDbLaden As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim ret_val As New ReturnValue(False, "")
        Try
            If input.Trim <> "" Then
                ' The version fields are read only from inside the KATALOGVERSION block.
                Dim tmpStr As String = StringZuschneiden(input, "<KATALOGVERSION>", "</KATALOGVERSION>", True, False, False).Trim
                ' A missing or unreadable Uuid leaves the Uuid empty, so a later save creates a
                ' new one.
                If Not Guid.TryParse(StringZuschneiden(tmpStr, "<KATALOGVERSIONUUID>", "</KATALOGVERSIONUUID>", True, False, True).Trim, Me.Uuid) Then
                    Me.Uuid = Guid.Empty
                ElseIf ausDbLaden Then
                    ' Loads the existing record with this Uuid first. The fields below then
                    ' overwrite the loaded values with those from the text.
                    If Me.LadenAusDB(-1, Me.Uuid) = True Then
                        ret_val.SetValues(True, "Aus DB geladen.")
                    End If
                End If

                Me.Bezeichnung = StringZuschneiden(tmpStr, "<BEZEICHNUNG>", "</BEZEICHNUNG>", True, False, True).Trim
                Me.VersionsNummer = StringZuschneiden(tmpStr, "<VERSIONSNUMMER>", "</VERSIONSNUMMER>", True, False, True).Trim

                ' Enum.TryParse writes into the property through VB's copy-back for ByRef
                ' properties. A value that parses but is not a defined member, for example "99",
                ' also falls back to Aktuell.
                If Not [Enum].TryParse(Of Globales.AktivStatus)(StringZuschneiden(tmpStr, "<AKTIVSTATUSCODE>", "</AKTIVSTATUSCODE>", True, False, True).Trim, True, Me.AktivStatus) OrElse Not [Enum].IsDefined(GetType(Globales.AktivStatus), Me.AktivStatusCode) Then Me.AktivStatus = Globales.AktivStatus.Aktuell

                ' Comment, processing status and lock are only taken over in Redaktion mode. Other
                ' modes keep their existing values.
                If AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    Me.Kommentar = StringZuschneiden(tmpStr, "<KOMMENTAR>", "</KOMMENTAR>", True, False, True).Trim

                    If Not [Enum].TryParse(Of Globales.Bearbeitungsstatus)(StringZuschneiden(tmpStr, "<BEARBEITUNGSSTATUS>", "</BEARBEITUNGSSTATUS>", True, False, True).Trim, True, Me.Bearbeitungsstatus) OrElse Not [Enum].IsDefined(GetType(Globales.Bearbeitungsstatus), Me.BearbeitungsstatusCode) Then Me.Bearbeitungsstatus = Globales.Bearbeitungsstatus.Unbearbeitet

                    'Datensatz sperren
                    If AktuellerBenutzer IsNot Nothing Then
                        ' The imported record is marked as created, changed and locked by the
                        ' current user.
                        ErstelltDurchBenutzerId = AktuellerBenutzer.Id
                        GeaendertDurchBenutzerId = AktuellerBenutzer.Id
                        GesperrtDurchBenutzerId = AktuellerBenutzer.Id
                        GesperrtAm = Now
                    End If
                End If

                ' The rows are read from the whole input, not from the KATALOGVERSION block.
                Dim tmpStrZeilen As String = StringZuschneiden(input, "<KATALOGZEILEN>", "</KATALOGZEILEN>", True, False, True).Trim
                Dim importErrZaehler As Integer = 0
                Dim importErrMaxAnzahl As Integer = 10
                While tmpStrZeilen.Length > 0
                    ' The loop ends only when tmpStrZeilen has become empty or when ten rows have
                    ' failed to import.
                    If importErrZaehler >= importErrMaxAnzahl Then Exit While
                    Dim Zeile As New KatalogZeile
                    If Zeile.ImportAusString(StringZuschneiden(tmpStrZeilen, "<KATALOGZEILE>", "</KATALOGZEILE>", True, True, True), False) = True Then
                        ' Reading KatalogZeilen on an object that has not been loaded first loads
                        ' the rows stored under its Id. The imported rows are appended after them.
                        Me.KatalogZeilen.Add(Zeile)
                    Else
                        importErrZaehler += 1
                    End If
                End While
                ' Success with Nothing as message, which also replaces the "Aus DB geladen."
                ' message from above.
                ret_val.SetValues(True, Nothing)
            Else
                ret_val.SetValues(False, "Leerer String kann nicht geladen werden.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret_val.SetValues(False, ex.Message)
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' On success the exported text is returned in the message of the ReturnValue, not in a
    ''' separate field.
    ''' </summary>
    Public Function ExportAlsString() As ReturnValue
        NLogger.Log.Trace("")
        Dim ret_val As New ReturnValue(False, "")
        Dim sB As New Text.StringBuilder

        Try
            sB.AppendLine("<KATALOGVERSION>")

            sB.AppendLine(StringZusammenfuegen(Me.Bezeichnung, "<BEZEICHNUNG>", "</BEZEICHNUNG>"))
            ' The Uuid is written in upper case. ImportAusString reads it back with Guid.TryParse,
            ' which ignores case.
            sB.AppendLine(StringZusammenfuegen(Me.Uuid.ToString.ToUpper, "<KATALOGVERSIONUUID>", "</KATALOGVERSIONUUID>"))

            sB.AppendLine(StringZusammenfuegen(Me.VersionsNummer, "<VERSIONSNUMMER>", "</VERSIONSNUMMER>"))
            sB.AppendLine(StringZusammenfuegen(Me.AktivStatusCode.ToString, "<AKTIVSTATUSCODE>", "</AKTIVSTATUSCODE>"))

            sB.AppendLine("<KATALOGZEILEN>")
            For Each kZeile In Me.KatalogZeilen
                Dim retVal = kZeile.ExportAlsString
                ' Rows that fail or produce empty text are left out silently. The export can
                ' therefore have fewer rows than the list.
                If retVal.Success = True AndAlso retVal.Message.Trim <> "" Then
                    sB.AppendLine(retVal.Message.Trim)
                End If
            Next
            sB.AppendLine("</KATALOGZEILEN>")

            sB.AppendLine("</KATALOGVERSION>")

            ret_val.SetValues(True, sB.ToString)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret_val.SetValues(False, ex.Message)
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' Returns a new KatalogVersion for each matching row. After an error the rows read so far are
    ''' returned and the error is only logged.
    ''' </summary>
    Public Shared Function ListeLadenAusDB(Optional katalogId As Integer = -1) As List(Of KatalogVersion)
        NLogger.Log.Trace("")
        Dim ret_val_rV As New ReturnValue(False, "")
        Dim ret_val As New List(Of KatalogVersion)
        Try
            Using cmd As New SqlCommand()
                ' A negative katalogId loads all versions sorted by Id. Any other value filters by
                ' catalog, including 0.
                If katalogId < 0 Then
                    cmd.CommandText = "SELECT * FROM KatalogVersion ORDER BY Id ASC"
                Else
                    ' The filtered query has no ORDER BY, so the order of the list is the one the
                    ' server delivers.
                    cmd.CommandText = "SELECT * FROM KatalogVersion WHERE KatalogId = @KatalogId"
                    cmd.Parameters.AddWithValue("@KatalogId", katalogId)
                End If
                cmd.Connection = CurrentConnection
                DatabaseOperations.DebugPrintSqlQuery(cmd)
                Dim datenTabelle As New DataTable
                Dim dataadapter As New SqlDataAdapter(cmd)
                dataadapter.Fill(datenTabelle)

                ' Each row is mapped through the DataRow constructor, without any further query
                ' per version.
                For Each dr As DataRow In datenTabelle.Rows
                    ret_val.Add(New KatalogVersion(dr))
                Next
                ret_val_rV.SetValues(True, datenTabelle.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch ex As Exception
            ret_val_rV.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von " & ret_val.Count & " " & NameOf(KatalogVersion) & "en " & If(ret_val_rV.Success = True, "erfolgreich.", "fehlgeschlagen."))
        Return ret_val
    End Function
End Class
