' Holds program-wide settings in shared fields and copies them to and from the ProgrammVerwaltung
' table over DatabaseConnectionManager.CurrentConnection. LadenAusDb fills the fields from the
' lowest-Id row, or resets them to their initial values when the table is empty. SpeichernInDB
' writes them back: it inserts a first row when no Id is known and otherwise updates the row with
' that Id. The shared Id links the two methods, because its value after a load or insert decides
' which save branch runs. Both methods catch exceptions and report the outcome through a
' ReturnValue instead of throwing.
Imports System.Data.SqlClient
Imports System.Reflection
Imports GefBU_ALLEVAN.DatabaseOperations
Imports GefBU_ALLEVAN.Globales

Public Class ProgrammVerwaltung

    ''' <summary>
    ''' Key of the loaded or inserted row. 0 means neither has happened yet, and any value &lt;= 0
    ''' makes SpeichernInDB try an insert instead of an update.
    ''' </summary>
    Private Shared Id As Integer = 0

    Public Shared WindowsLoginsSindUsernamen As Boolean = True
    Public Shared BenutzerRegistrierungErlauben As Boolean = True
    ''' <summary>
    ''' The fields below are overwritten by LadenAusDb. Each initializer matches the fallback that
    ''' LadenAusDb passes for its column and the values it restores when the table is empty, so a
    ''' change here should be made in both places.
    ''' </summary>
    Public Shared StandardBenutzerBerechtigung As BenutzerBerechtigung = BenutzerBerechtigung.Schreiben
    ''' <summary>
    ''' Neither LadenAusDb nor SpeichernInDB reads or writes this value, so it keeps its initializer
    ''' for the whole run.
    ''' </summary>
    Public Shared ReadOnly StandardBenutzerRolle As BenutzerRolle = BenutzerRolle.Leser
    Public Shared UpdateIntervall As UpdateIntervall = UpdateIntervall.Manuell
    Public Shared UpdateGesuchtAm As Date = #01/01/2018#
    Public Shared GemeinsameDateienPfad As String = ConfigurationManager.AppDataPath

    ''' <summary>
    ''' Audit fields. They are Nothing until a row is loaded, and the database fills the timestamps
    ''' through GETDATE() on save.
    ''' </summary>
    Public Shared ErstelltAm As Date? = Nothing
    Public Shared ErstelltDurchBenutzerId As Integer? = Nothing
    Public Shared GeaendertAm As Date? = Nothing
    Public Shared GeaendertDurchBenutzerId As Integer? = Nothing

    ''' <summary>
    ''' No method shown here assigns this backing field, so the property always returns its
    ''' initializer.
    ''' </summary>
    Private Shared _ZusaetzlicheFunktionenBeiSchnellerVerbindung As Boolean = True
    Public Shared ReadOnly Property ZusaetzlicheFunktionenBeiSchnellerVerbindung As Boolean
        Get
            Return _ZusaetzlicheFunktionenBeiSchnellerVerbindung
        End Get
    End Property

    Public Shared ProgrammStand As String = "00000000"
    Public Shared KatalogStand As String = "00000000"
    Public Shared MusterStand As String = "00000000"

    Public Shared ReadOnly Property ProgrammVersion As Version
        Get
            ' GetCallingAssembly returns the assembly of the code that called this getter, so the
            ' result is that caller's assembly version and not necessarily this class's.
            Return Reflection.Assembly.GetCallingAssembly().GetName().Version
        End Get
    End Property

    Public Shared Property ProgrammStandVersion As Version
        Get
            ' Each getter parses the current string through Updater.VersionAusDateinamen on every
            ' call, so a change to ProgrammStand shows up at the next read.
            Return Updater.VersionAusDateinamen(ProgrammStand)
        End Get
        Set(value As Version)
            ProgrammStand = value.ToString()
        End Set
    End Property
    Public Shared Property KatalogStandVersion As Version
        Get
            Return Updater.VersionAusDateinamen(KatalogStand)
        End Get
        Set(value As Version)
            KatalogStand = value.ToString()
        End Set
    End Property
    Public Shared Property MusterStandVersion As Version
        Get
            Return Updater.VersionAusDateinamen(MusterStand)
        End Get
        Set(value As Version)
            MusterStand = value.ToString()
        End Set
    End Property

    ''' <summary>
    ''' Computed from the configured database type on every read and never loaded. SqlServer gives
    ''' Netzwerk and every other type gives Einzelplatz. SpeichernInDB writes this value into its
    ''' column on each insert and update.
    ''' </summary>
    Public Shared ReadOnly Property ProduktFassung As ProduktFassung
        Get
            If ConfigurationManager.DBTyp = DatenbankTyp.SqlServer Then
                Return ProduktFassung.Netzwerk
            Else
                Return ProduktFassung.Einzelplatz
            End If
        End Get
    End Property

    Public Shared Function LadenAusDb() As ReturnValue

        NLogger.Log.Trace("")

        Dim returnValue As New ReturnValue(False)

        Try

            ' Only row 0 of the result is read, so ORDER BY Id ASC makes the lowest Id win if the
            ' table ever holds more than one row.
            Using sqlCommand As New SqlCommand("SELECT * FROM ProgrammVerwaltung ORDER BY Id ASC", DatabaseConnectionManager.CurrentConnection)

                sqlCommand.Parameters.AddWithValue("@Id", Id)

                DebugPrintSqlQuery(sqlCommand)

                Dim dt As New DataTable()
                Dim sda As New SqlDataAdapter(sqlCommand)
                ' SqlDataAdapter.Fill opens a closed connection itself and closes it again
                ' afterwards, so loading also works when CurrentConnection is not open.
                sda.Fill(dt)

                If dt.Rows.Count > 0 Then

                    ' Id is converted without a fallback, and SpeichernInDB later updates the row
                    ' with exactly this Id.
                    Id = CType(dt.Rows(0)("Id"), Integer)
                    WindowsLoginsSindUsernamen = CType(IstDBNull(dt.Rows(0)("WindowsLoginsSindUsernamen"), True), Boolean)
                    BenutzerRegistrierungErlauben = CType(IstDBNull(dt.Rows(0)("BenutzerRegistrierungErlauben"), True), Boolean)
                    StandardBenutzerBerechtigung = CType(IstDBNull(dt.Rows(0)("StandardBenutzerBerechtigung"), BenutzerBerechtigung.Schreiben), BenutzerBerechtigung)
                    UpdateIntervall = CType(IstDBNull(dt.Rows(0)("UpdateIntervall"), UpdateIntervall.Manuell), UpdateIntervall)
                    UpdateGesuchtAm = CType(IstDBNull(dt.Rows(0)("UpdateGesuchtAm"), #01/01/2018#), Date)

                    ' A fallback of Nothing lets a NULL column become an empty Date? or Integer?
                    ' instead of a default value.
                    ErstelltAm = CType(IstDBNull(dt.Rows(0)("ErstelltAm"), Nothing), Date?)
                    ErstelltDurchBenutzerId = CType(IstDBNull(dt.Rows(0)("ErstelltDurchBenutzerId"), Nothing), Integer?)
                    GeaendertAm = CType(IstDBNull(dt.Rows(0)("GeaendertAm"), Nothing), Date?)
                    GeaendertDurchBenutzerId = CType(IstDBNull(dt.Rows(0)("GeaendertDurchBenutzerId"), Nothing), Integer?)

                    ProgrammStand = CType(IstDBNull(dt.Rows(0)("ProgrammStand"), "00000000"), String)
                    KatalogStand = CType(IstDBNull(dt.Rows(0)("KatalogStand"), "00000000"), String)
                    MusterStand = CType(IstDBNull(dt.Rows(0)("MusterStand"), "00000000"), String)

                    ' The fields are assigned one after another. If a conversion throws partway
                    ' through, the Catch reports failure but the fields assigned before it keep
                    ' their new values.
                    returnValue.Success = True

                Else

                    ' With an empty table every field returns to its initial value, and Id = 0
                    ' sends the next SpeichernInDB into the insert path.
                    Id = 0
                    WindowsLoginsSindUsernamen = True
                    BenutzerRegistrierungErlauben = True
                    StandardBenutzerBerechtigung = BenutzerBerechtigung.Schreiben
                    UpdateIntervall = UpdateIntervall.Manuell
                    UpdateGesuchtAm = #01/01/2018#
                    ErstelltAm = Nothing
                    ErstelltDurchBenutzerId = Nothing
                    GeaendertAm = Nothing
                    GeaendertDurchBenutzerId = Nothing

                    ProgrammStand = "00000000"
                    KatalogStand = "00000000"
                    MusterStand = "00000000"

                    ' This case is reported with the message below and not through the Catch path.
                    ' The success flag is set to Nothing rather than False or True.
                    returnValue.Success = Nothing
                    returnValue.Message = "BenutzerVerwaltung leer."

                End If

            End Using

        Catch ex As Exception

            ' Any exception, whether from SQL or from a conversion, ends up here, so callers must
            ' check the ReturnValue because nothing is rethrown.
            returnValue.SetValues(False, ex.Message)

            NLogger.Log.Error(ex)

        End Try

        ' The log line uses the Id after the load. That is the row that was read, or 0 when the
        ' table was empty.
        NLogger.Log.Debug("Laden von BenutzerVerwaltung ID '" & Id.ToString & "' " & If(returnValue.Success, "erfolgreich.", "fehlgeschlagen."))

        Return returnValue

    End Function
    ''' <summary>
    ''' The insert path runs only when Id &lt;= 0 and the table is empty. Unlike Fill, ExecuteScalar
    ''' needs CurrentConnection to be open already. If it is not, the exception lands in the
    ''' matching Catch and the method returns a failure.
    ''' </summary>
    Public Shared Function SpeichernInDB() As ReturnValue

        NLogger.Log.Trace("")

        Dim returnValue As New ReturnValue(False)

        ' Before inserting, the rows are counted so that the table never receives a second
        ' settings row from a session that never loaded the first one.
        If Id <= 0 Then ' Wenn keine ID gesetzt ist, versuchen wir einen neuen Datensatz anzulegen

            Dim anzahlEintraegeVorhanden As Integer = 0

            ' Zuvor versuchen wir aber die Anzahl vorhandener Datensätze zu bestimmen
            Try
                Using sqlCommand As New SqlCommand("SELECT COUNT(*) As Anzahl FROM ProgrammVerwaltung", DatabaseConnectionManager.CurrentConnection)

                    DebugPrintSqlQuery(sqlCommand)

                    ' COUNT(*) returns an int, so the conversion always succeeds when the query
                    ' runs.
                    anzahlEintraegeVorhanden = CType(sqlCommand.ExecuteScalar, Integer)

                End Using

            Catch ex As Exception

                ' After this error the count is set to -1, so neither the insert nor the
                ' already-initialised branch below runs.
                anzahlEintraegeVorhanden = -1
                returnValue.SetValues(False, "Es konnte nicht ermittelt werden, ob die Verwaltung in der DB bereits initialisiert wurde." & vbNewLine &
                                      ex.Message)

                NLogger.Log.Error(ex)

            End Try

            ' Only a count of exactly 0 inserts. A count of -1 after a failed count matches
            ' neither branch and keeps the error already set in the Catch.
            If anzahlEintraegeVorhanden = 0 Then  ' wenn kein Datensatz, dann darf OK sein

                Try
                    Using sqlCommand As New SqlCommand("INSERT INTO ProgrammVerwaltung 
                                                                (
                                                                WindowsLoginsSindUsernamen, 
                                                                BenutzerRegistrierungErlauben, 
                                                                StandardBenutzerBerechtigung, 
                                                                ProduktFassung,
                                                                UpdateIntervall,
                                                                UpdateGesuchtAm,
                                                                ProgrammStand,
                                                                KatalogStand,
                                                                MusterStand,
                                                                ErstelltAm, 
                                                                ErstelltDurchBenutzerId,
                                                                GeaendertAm, 
                                                                GeaendertDurchBenutzerId
                                                                ) 
                                                                OUTPUT INSERTED.Id 
                                                                VALUES 
                                                                (
                                                                @WindowsLoginsSindUsernamen, 
                                                                @BenutzerRegistrierungErlauben, 
                                                                @StandardBenutzerBerechtigung, 
                                                                @ProduktFassung, 
                                                                @UpdateIntervall, 
                                                                @UpdateGesuchtAm, 
                                                                @ProgrammStand,
                                                                @KatalogStand,
                                                                @MusterStand,
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId,
                                                                GETDATE(), 
                                                                @GeaendertDurchBenutzerId
                                                                )", DatabaseConnectionManager.CurrentConnection)

                        sqlCommand.Parameters.AddWithValue("@WindowsLoginsSindUsernamen", WindowsLoginsSindUsernamen)
                        sqlCommand.Parameters.AddWithValue("@BenutzerRegistrierungErlauben", BenutzerRegistrierungErlauben)
                        sqlCommand.Parameters.AddWithValue("@StandardBenutzerBerechtigung", StandardBenutzerBerechtigung)
                        sqlCommand.Parameters.AddWithValue("@ProduktFassung", ProduktFassung)
                        sqlCommand.Parameters.AddWithValue("@UpdateIntervall", UpdateIntervall)
                        sqlCommand.Parameters.AddWithValue("@UpdateGesuchtAm", UpdateGesuchtAm)
                        sqlCommand.Parameters.AddWithValue("@ProgrammStand", ProgrammStand)
                        sqlCommand.Parameters.AddWithValue("@KatalogStand", KatalogStand)
                        sqlCommand.Parameters.AddWithValue("@MusterStand", MusterStand)

                        ' erstellt durch Benutzer
                        If Not AktuellerBenutzer Is Nothing AndAlso AktuellerBenutzer.Id > 0 Then
                            sqlCommand.Parameters.AddWithValue("@ErstelltDurchBenutzerId", AktuellerBenutzer.Id)
                            sqlCommand.Parameters.AddWithValue("@GeaendertDurchBenutzerId", AktuellerBenutzer.Id)
                        Else
                            sqlCommand.Parameters.AddWithValue("@ErstelltDurchBenutzerId", DBNull.Value)
                            sqlCommand.Parameters.AddWithValue("@GeaendertDurchBenutzerId", DBNull.Value)
                        End If

                        DebugPrintSqlQuery(sqlCommand)

                        ' OUTPUT INSERTED.Id returns the new key. Storing it here makes the next
                        ' save on this session an update. Only Id is read back: ErstelltAm and
                        ' GeaendertAm in memory stay as they were until the next LadenAusDb.
                        Id = CType(sqlCommand.ExecuteScalar, Integer)

                        returnValue.Success = True

                    End Using

                Catch ex2 As Exception

                    returnValue.SetValues(False, ex2.Message)

                    NLogger.Log.Error(ex2)

                End Try

            ElseIf anzahlEintraegeVorhanden > 0 Then

                ' Wenn schon ein Datensatz existiert, können wir hier kein neuen anlegen
                returnValue.SetValues(False, "Die Verwaltung ist in der DB bereits initialisiert. Versuchen Sie die Verwaltung zuvor zu laden.")

            End If

        Else

            ' Update des vorhandenen Datensatzes

            Try
                ' OUTPUT INSERTED.GeaendertAm returns one value per updated row. If no row has
                ' this Id, the result set is empty.
                Using sqlCommand As New SqlCommand("UPDATE ProgrammVerwaltung SET 
                                                                WindowsLoginsSindUsernamen = @WindowsLoginsSindUsernamen, 
                                                                BenutzerRegistrierungErlauben = @BenutzerRegistrierungErlauben,
                                                                StandardBenutzerBerechtigung = @StandardBenutzerBerechtigung,
                                                                ProduktFassung = @ProduktFassung,
                                                                UpdateIntervall = @UpdateIntervall,
                                                                UpdateGesuchtAm = @UpdateGesuchtAm,
                                                                ProgrammStand = @ProgrammStand,
                                                                KatalogStand = @KatalogStand,
                                                                MusterStand = @MusterStand,
                                                                GeaendertAm = GETDATE(),
                                                                GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)

                    sqlCommand.Parameters.AddWithValue("@WindowsLoginsSindUsernamen", WindowsLoginsSindUsernamen)
                    sqlCommand.Parameters.AddWithValue("@BenutzerRegistrierungErlauben", BenutzerRegistrierungErlauben)
                    sqlCommand.Parameters.AddWithValue("@StandardBenutzerBerechtigung", StandardBenutzerBerechtigung)
                    sqlCommand.Parameters.AddWithValue("@ProduktFassung", ProduktFassung)
                    sqlCommand.Parameters.AddWithValue("@UpdateIntervall", UpdateIntervall)
                    sqlCommand.Parameters.AddWithValue("@UpdateGesuchtAm", UpdateGesuchtAm)
                    sqlCommand.Parameters.AddWithValue("@ProgrammStand", ProgrammStand)
                    sqlCommand.Parameters.AddWithValue("@KatalogStand", KatalogStand)
                    sqlCommand.Parameters.AddWithValue("@MusterStand", MusterStand)

                    ' Only the modifier is written on update, so the creator columns of the
                    ' existing row stay unchanged.
                    If Not AktuellerBenutzer Is Nothing AndAlso AktuellerBenutzer.Id > 0 Then
                        sqlCommand.Parameters.AddWithValue("@GeaendertDurchBenutzerId", AktuellerBenutzer.Id)
                    Else
                        sqlCommand.Parameters.AddWithValue("@GeaendertDurchBenutzerId", DBNull.Value)
                    End If

                    sqlCommand.Parameters.AddWithValue("@Id", Id)

                    DebugPrintSqlQuery(sqlCommand)

                    ' ExecuteScalar returns Nothing for an empty result set, which here means the
                    ' WHERE Id = @Id clause matched no row, for example because the row was
                    ' deleted after it was loaded.
                    Dim h As Object = sqlCommand.ExecuteScalar

                    If h Is Nothing Then

                        returnValue.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")

                    Else

                        ' The in-memory GeaendertAm takes the server's GETDATE() value.
                        ' GeaendertDurchBenutzerId in memory is not updated here.
                        GeaendertAm = CType(h, Date)

                        returnValue.Success = True

                    End If

                End Using

            Catch ex As Exception

                returnValue.SetValues(False, ex.Message)

                NLogger.Log.Error(ex)

            End Try

        End If

        ' This logs the Id after the save, so a successful insert shows the newly returned key.
        NLogger.Log.Debug("Speichern von ID '" & Id.ToString & "' " & If(returnValue.Success, "erfolgreich.", "fehlgeschlagen."))

        Return returnValue

    End Function


End Class
