''' <summary>
''' Maps one row of the SQL Server table Personal to an object and keeps a shared, lazily loaded
''' cache of every row in PersonalListe, which the shared lookup and filter methods read from.
''' Instances are filled either by a constructor that loads by Id, by Uuid or from a DataRow, or by
''' ImportAusString from a tagged text block that ExportAlsString produces. SpeichernInDB picks
''' INSERT or UPDATE from whether Id is positive, and LoeschenInDB picks a hard DELETE or a soft
''' delete from the result of LoeschbarkeitPruefen. The cache is not refreshed by saves or deletes
''' on single objects; only PersonalListeLadenAusDb, the setter, or a cache miss in
''' PersonallistePersonZuIdErmitteln replaces it.
''' </summary>
Public Class Personal

    ''' <summary>
    ''' Zero or less marks an object that has not been stored yet; SpeichernInDB inserts in that
    ''' case and afterwards holds the identity value returned by the server.
    ''' </summary>
    Public Id As Integer = 0
    ''' <summary>
    ''' Guid.Empty means no Uuid has been assigned; SpeichernInDB generates one before writing, and
    ''' the export and import markers are built from this value in upper case.
    ''' </summary>
    Public Uuid As Guid = Guid.Empty
    ''' <summary>
    ''' Raw integer stored in the database; the Anrede property converts it to and from the enum.
    ''' </summary>
    Public AnredeCode As Integer = 0                           '<=> Globales.Anrede
    ''' <summary>
    ''' Stored as text holding the numeric enum value; the Geschlecht property writes it as
    ''' CStr(CInt(value)) and parses it back.
    ''' </summary>
    Public GeschlechtCode As String = 0            '<=> Globales.Geschlecht
    Public Vorname As String = ""
    Public Nachname As String = ""
    Public Funktion As String = ""
    Public Titel As String = ""
    Public Geburtsdatum As Date? = Nothing
    Public Geburtsort As String = ""
    Public Adresse As String = ""
    Public Adresszusatz As String = ""
    Public Plz As String = ""
    Public Ort As String = ""
    Public Land As String = ""
    Public Kommentar As String = ""
    ''' <summary>
    ''' The three role flags default to True, so a newly created object qualifies for every role
    ''' filter in the selection lists until a flag is cleared.
    ''' </summary>
    Public IstErsteller As Boolean = True
    Public IstVerantwortlicher As Boolean = True
    Public IstPruefer As Boolean = True
    ''' <summary>
    ''' Soft-delete flag: LoeschenInDB sets it when dependent entries prevent a real DELETE, and the
    ''' filter methods use it to hide such entries.
    ''' </summary>
    Public IstGeloescht As Boolean = False
    ''' <summary>
    ''' Company the entry belongs to; PersonalListeGefiltert compares it with a company id, and
    ''' Nothing is stored as NULL.
    ''' </summary>
    Public UnternehmensId As Integer? = Nothing
    Public ErstelltAm As DateTime? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As DateTime? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing
    '##################################Globale Variable ?
    Private Shared _PersonalListe As List(Of Personal)
    ''' <summary>
    ''' Shared cache of all rows, including soft-deleted ones and those of every company; the first
    ''' read loads it from the database, and assigning Nothing makes the next read load it again.
    ''' </summary>
    Public Shared Property PersonalListe As List(Of Personal)
        Get
            If _PersonalListe Is Nothing Then
                PersonalListeLadenAusDb()
            End If
            Return _PersonalListe
        End Get
        Set(ByVal value As List(Of Personal))
            _PersonalListe = value
        End Set
    End Property
    ''' <summary>
    ''' Replaces the whole shared cache with a fresh list; objects held elsewhere from the old list
    ''' are not updated.
    ''' </summary>
    Public Shared Sub PersonalListeLadenAusDb()
        _PersonalListe = ListeLadenAusDB()
    End Sub
    '################################## nur Helfer
    Public Property Anrede As Globales.Anrede
        Get
            Dim Anr As Globales.Anrede = Globales.Anrede.Keine
            ' Enum.TryParse accepts any integer string, so an AnredeCode with no matching member
            ' still comes back as that numeric enum value; only unparsable text falls back to
            ' Keine.
            If [Enum].TryParse(AnredeCode.ToString, Anr) = False Then Anr = Globales.Anrede.Keine
            Return Anr
        End Get
        Set(value As Globales.Anrede)
            AnredeCode = CInt(value)
        End Set
    End Property
    Public Property Geschlecht As Globales.Geschlecht
        Get
            Dim Gesc As Globales.Geschlecht = Globales.Geschlecht.Keines
            ' Same rule as Anrede: GeschlechtCode "2" yields member 2, an undefined number such as
            ' "99" is returned as is, and non-numeric text yields Keine.
            If [Enum].TryParse(GeschlechtCode.ToString, Gesc) = False Then Gesc = Globales.Geschlecht.Keines
            Return Gesc
        End Get
        Set(value As Globales.Geschlecht)
            GeschlechtCode = CStr(CInt(value))
        End Set
    End Property
    ''' <summary>
    ''' Value for list controls: placeholder entries created with Id 0 or -1 give Nothing, so a
    ''' selected placeholder maps to no id.
    ''' </summary>
    Public ReadOnly Property ValueMember As Integer?
        Get
            If Id > 0 Then
                Return Id
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Joins the non-empty trimmed parts with spaces and puts the function in brackets; for example
    ''' Titel "Dr.", Vorname "A", Nachname "B", Funktion "Leitung" gives "Dr. A B (Leitung)". With
    ''' Funktion empty, the trailing space after the last name is removed by the final Trim, and
    ''' all-empty fields give "". The lists are also sorted by this text.
    ''' </summary>
    Public ReadOnly Property DisplayMember As String
        Get
            Dim DisplayMemberString As String =
                (If(Titel.Trim <> "", Titel.Trim & " ", "")) &
                (If(Vorname.Trim <> "", Vorname.Trim & " ", "")) &
                (If(Nachname.Trim <> "", Nachname.Trim & " ", "")) &
                (If(Funktion.Trim <> "", "(" & Funktion.Trim & ")", ""))

            If DisplayMemberString <> "" Then
                'Do nothing
            End If

            Return DisplayMemberString.Trim
        End Get
    End Property

    '##################################Für Import aus String/Klipoard
    Public Property UuidImport As Guid = Guid.Empty

    '##################################
    Public Sub New()
        NLogger.Log.Trace("")
    End Sub
    Public Sub New(id As Integer)
        NLogger.Log.Trace("")
        ' The result of the load is discarded, so on failure the object keeps its default field
        ' values with Id 0.
        LadenAusDB(id)
    End Sub
    Public Sub New(uuid As Guid)
        NLogger.Log.Trace("")
        ' The first optional argument is skipped so that -1 is passed as the id, which makes
        ' LadenAusDB search by Uuid.
        LadenAusDB(, uuid)
    End Sub
    Public Sub New(ByVal row As DataRow)
        NLogger.Log.Trace("")
        LadenAusDataRowReflection(row)
    End Sub
    ''' <summary>
    ''' Hands this instance, a fresh Personal and the row to
    ''' DatabaseOperations.ObjektLadenAusDataRowReflection, which fills the fields from the row's
    ''' columns; only its ReturnValue comes back.
    ''' </summary>
    Private Function LadenAusDataRowReflection(ByVal dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New Personal, dr)
    End Function

    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        ' Reloads using the current Id only; an object with Id 0 fails with the "nicht gültig"
        ' message even when it has a Uuid.
        Return LadenAusDB(Id)
    End Function
    ''' <summary>
    ''' A positive id takes precedence over the Uuid; with neither usable, no query is run and the
    ''' result is False. Guid.Empty counts as no Uuid because the optional default Nothing is
    ''' Guid.Empty.
    ''' </summary>
    Public Function LadenAusDB(Optional personalId As Integer = -1, Optional personalUUID As Guid = Nothing) As ReturnValue
        NLogger.Log.Trace("")
        '***
        Dim ReturnValue As New ReturnValue(False)
        '***
        Try
            Using Sqlcmd As New SqlClient.SqlCommand
                With Sqlcmd
                    .Connection = CurrentConnection
                    If personalId > 0 Then
                        .CommandText = "SELECT * FROM Personal WHERE Id = @personalId"
                        .Parameters.AddWithValue("@personalId", personalId)
                    ElseIf personalUUID <> Nothing Then
                        .CommandText = "SELECT * FROM Personal WHERE Uuid = @personalUUID"
                        .Parameters.AddWithValue("@personalUUID", personalUUID)
                    Else
                        ReturnValue.SetValues(False, "Personal ID " & personalId & " {" & personalUUID.ToString & "} nicht gültig.")
                        ' Leaves the Try at once, which disposes the command through the Using
                        ' block and keeps the error message already set.
                        Exit Try
                    End If
                End With
                Dim DTPerson As New DataTable
                Dim SDAPerson As New SqlClient.SqlDataAdapter(Sqlcmd)
                SDAPerson.Fill(DTPerson)
                If DTPerson.Rows.Count > 0 Then
                    ' Only the first row is used; Id is unique, and for a Uuid that matches
                    ' several rows the result depends on the row order the server returns.
                    ReturnValue.Success = LadenAusDataRowReflection(DTPerson.Rows(0)).Success
                Else
                    ' An empty result is a failure with a message but is not logged as an
                    ' exception.
                    ReturnValue.SetValues(False, "Personal ID " & personalId & " {" & personalUUID.ToString & "} nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            ReturnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        '***
        NLogger.Log.Debug("Laden von Personal ID '" & personalId.ToString & "' " & If(ReturnValue.Success, "erfolgreich.", "fehlgeschlagen."))
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Inserts when Id is zero or less and updates otherwise; the audit user ids come from
    ''' Globales.AktuellerBenutzer and the timestamps from the server clock through GETDATE().
    ''' </summary>
    Public Function SpeichernInDB() As ReturnValue
        NLogger.Log.Trace("")
        '***
        Dim ReturnValue As New ReturnValue(False)
        '***
        If UnternehmensId IsNot Nothing AndAlso UnternehmensId <= 0 Then : End If 'Nothing
        ' Runs before the branch so that both a new row and an updated row without a Uuid receive
        ' one.
        If Uuid = Nothing Then Uuid = Guid.NewGuid()
        '***
        If Id <= 0 Then
            'Es ist ein neuer Datensatz > ohne übergeben der Id wird der Datensatz neu angelegt!
            '***Speichern in Datenbank
            Try
                ' OUTPUT Inserted.Id makes ExecuteScalar return the new identity value in the same
                ' round trip.
                Using SQLInsertcmd As New SqlClient.SqlCommand("INSERT INTO Personal 
                                                                (Uuid,
                                                                AnredeCode, 
                                                                GeschlechtCode, 
                                                                Vorname, 
                                                                Nachname,
                                                                Funktion,
                                                                Titel,
                                                                GeburtsDatum,
                                                                GeburtsOrt,
                                                                Adresse,
                                                                AdressZusatz,
                                                                Plz,
                                                                Ort,
                                                                Land,
                                                                Kommentar,
                                                                IstErsteller,
                                                                IstVerantwortlicher,
                                                                IstPruefer,
                                                                IstGeloescht,
                                                                UnternehmensId,
                                                                ErstelltAm,
                                                                ErstelltDurchBenutzerId,
                                                                GeaendertAm,
                                                                GeaendertDurchBenutzerId)
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (@Uuid,
                                                                @AnredeCode, 
                                                                @GeschlechtCode, 
                                                                @Vorname, 
                                                                @Nachname,
                                                                @Funktion,
                                                                @Titel,
                                                                @GeburtsDatum,
                                                                @GeburtsOrt,
                                                                @Adresse,
                                                                @AdressZusatz,
                                                                @Plz,
                                                                @Ort,
                                                                @Land,
                                                                @Kommentar,
                                                                @IstErsteller,
                                                                @IstVerantwortlicher,
                                                                @IstPruefer,
                                                                @IstGeloescht,
                                                                @UnternehmensId,
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId,
                                                                GETDATE(),
                                                                @GeaendertDurchBenutzerId)", CurrentConnection)
                    With SQLInsertcmd
                        .Parameters.AddWithValue("@Uuid", Uuid)
                        .Parameters.AddWithValue("@AnredeCode", AnredeCode)
                        .Parameters.AddWithValue("@GeschlechtCode", GeschlechtCode)
                        .Parameters.AddWithValue("@Vorname", Vorname)
                        .Parameters.AddWithValue("@Nachname", Nachname)
                        .Parameters.AddWithValue("@Funktion", Funktion)
                        .Parameters.AddWithValue("@Titel", Titel)
                        ' Globales.IstDBNull is called with DBNull.Value as the fallback, so an
                        ' unset birth date is sent as NULL instead of Nothing, which AddWithValue
                        ' would not pass as a value.
                        .Parameters.AddWithValue("@GeburtsDatum", Globales.IstDBNull(Geburtsdatum, DBNull.Value))
                        .Parameters.AddWithValue("@GeburtsOrt", Geburtsort)
                        .Parameters.AddWithValue("@Adresse", Adresse)
                        .Parameters.AddWithValue("@AdressZusatz", Adresszusatz)
                        .Parameters.AddWithValue("@Plz", Plz)
                        .Parameters.AddWithValue("@Ort", Ort)
                        .Parameters.AddWithValue("@Land", Land)
                        .Parameters.AddWithValue("@Kommentar", Kommentar)
                        .Parameters.AddWithValue("@IstErsteller", IstErsteller)
                        .Parameters.AddWithValue("@IstVerantwortlicher", IstVerantwortlicher)
                        .Parameters.AddWithValue("@IstPruefer", IstPruefer)
                        .Parameters.AddWithValue("@IstGeloescht", IstGeloescht)
                        .Parameters.AddWithValue("@UnternehmensId", Globales.IstDBNull(UnternehmensId, DBNull.Value))
                        ' Both audit columns get the current user on insert, while ErstelltAm and
                        ' GeaendertAm are set by the server.
                        .Parameters.AddWithValue("@ErstelltDurchBenutzerId", Globales.AktuellerBenutzer.Id)
                        .Parameters.AddWithValue("@GeaendertDurchBenutzerId", Globales.AktuellerBenutzer.Id)
                        ' Lets DatabaseOperations print the command and its parameters before it
                        ' runs.
                        DatabaseOperations.DebugPrintSqlQuery(SQLInsertcmd)
                        '
                        Id = .ExecuteScalar
                        '
                        ReturnValue.Success = True
                    End With
                End Using
            Catch ex As Exception
                ReturnValue.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
            '
        Else
            'Der Datensatz hat eine ID > dieser wird aktualisiert!
            'Speichern in Datenbank
            Try
                ' OUTPUT INSERTED.GeaendertAm returns a row only when the WHERE clause matched, so
                ' a missing Id shows up as a Nothing scalar. Uuid is written too, so the stored
                ' value is replaced by the object's.
                Using SQLUpdatecmd As New SqlClient.SqlCommand("UPDATE Personal SET 
                                                                Uuid = @Uuid,
                                                                AnredeCode = @AnredeCode, 
                                                                GeschlechtCode = @GeschlechtCode, 
                                                                Vorname = @Vorname, 
                                                                Nachname = @Nachname,
                                                                Funktion = @Funktion,
                                                                Titel = @Titel,
                                                                GeburtsDatum = @GeburtsDatum,
                                                                GeburtsOrt = @GeburtsOrt,
                                                                Adresse = @Adresse,
                                                                AdressZusatz = @AdressZusatz,
                                                                Plz = @Plz,
                                                                Ort = @Ort,
                                                                Land = @Land,
                                                                Kommentar = @Kommentar,
                                                                IstErsteller = @IstErsteller,
                                                                IstVerantwortlicher = @IstVerantwortlicher,
                                                                IstPruefer = @IstPruefer,
                                                                IstGeloescht = @IstGeloescht,
                                                                UnternehmensId = @UnternehmensId,
                                                                GeaendertAm = GETDATE(),
                                                                GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId
                                                                OUTPUT INSERTED.GeaendertAm
                                                                WHERE Id = @Id", CurrentConnection)
                    With SQLUpdatecmd
                        .Parameters.AddWithValue("@Uuid", Uuid)
                        .Parameters.AddWithValue("@Id", Id)
                        .Parameters.AddWithValue("@AnredeCode", AnredeCode)
                        .Parameters.AddWithValue("@GeschlechtCode", GeschlechtCode)
                        .Parameters.AddWithValue("@Vorname", Vorname)
                        .Parameters.AddWithValue("@Nachname", Nachname)
                        .Parameters.AddWithValue("@Funktion", Funktion)
                        .Parameters.AddWithValue("@Titel", Titel)
                        .Parameters.AddWithValue("@GeburtsDatum", Globales.IstDBNull(Geburtsdatum, DBNull.Value))
                        .Parameters.AddWithValue("@GeburtsOrt", Geburtsort)
                        .Parameters.AddWithValue("@Adresse", Adresse)
                        .Parameters.AddWithValue("@AdressZusatz", Adresszusatz)
                        .Parameters.AddWithValue("@Plz", Plz)
                        .Parameters.AddWithValue("@Ort", Ort)
                        .Parameters.AddWithValue("@Land", Land)
                        .Parameters.AddWithValue("@Kommentar", Kommentar)
                        .Parameters.AddWithValue("@IstErsteller", IstErsteller)
                        .Parameters.AddWithValue("@IstVerantwortlicher", IstVerantwortlicher)
                        .Parameters.AddWithValue("@IstPruefer", IstPruefer)
                        .Parameters.AddWithValue("@IstGeloescht", IstGeloescht)
                        .Parameters.AddWithValue("@UnternehmensId", Globales.IstDBNull(UnternehmensId, DBNull.Value))
                        .Parameters.AddWithValue("@GeaendertDurchBenutzerId", Globales.AktuellerBenutzer.Id)
                        DatabaseOperations.DebugPrintSqlQuery(SQLUpdatecmd)
                        '
                        Dim Output = .ExecuteScalar
                        ' No returned row means no record with this Id exists, for example after
                        ' it was deleted elsewhere.
                        If Output Is Nothing Then
                            ReturnValue.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                        Else
                            ' Copies the server timestamp back so that the object and the row
                            ' agree without a reload; ErstelltAm is not written on update.
                            GeaendertAm = CDate(Output)
                            ReturnValue.Success = True
                        End If
                    End With
                End Using
            Catch ex As Exception
                ReturnValue.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        End If
        '***
        NLogger.Log.Debug("Speichern von ID '" & Id & "' " & If(ReturnValue.Success, "erfolgreich.", "fehlgeschlagen."))
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Removes the row with DELETE when LoeschbarkeitPruefen finds no dependent entries, and
    ''' otherwise only sets IstGeloescht in the database so that references elsewhere stay valid. In
    ''' both cases a success also sets IstGeloescht on the object.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        '***
        Dim ReturnValue As New ReturnValue(False)
        Dim DiesesObjektIstLoeschbar As Boolean = False
        '***
        Try
            Dim deleteCommand As String = "DELETE FROM Personal WHERE Id = @Id"
            Dim updateCommand As String = "UPDATE Personal SET IstGeloescht = 'true' WHERE Id = @Id"
            '***
            Using Sqlcmd As New SqlClient.SqlCommand
                With Sqlcmd
                    ' The soft-delete UPDATE is the default; it is swapped for DELETE only after
                    ' the dependency check succeeds.
                    .CommandText = updateCommand
                    ' A failed check, including one caused by an exception inside it, also leads
                    ' to the soft delete.
                    If LoeschbarkeitPruefen.Success = True Then
                        DiesesObjektIstLoeschbar = True
                        .CommandText = deleteCommand
                    End If
                    .Connection = CurrentConnection
                    .Parameters.AddWithValue("@Id", Id)
                    DatabaseOperations.DebugPrintSqlQuery(Sqlcmd)
                    ' ExecuteNonQuery returns the affected row count and Nothing compares as 0
                    ' here, so an Id with no row, for example 0 for an unsaved object, is reported
                    ' as a failure.
                    If .ExecuteNonQuery = Nothing Then
                        ReturnValue.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                    Else
                        IstGeloescht = True
                        ReturnValue.Success = True
                    End If
                End With
            End Using
        Catch ex As Exception
            ReturnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        '***
        NLogger.Log.Debug((If(DiesesObjektIstLoeschbar, "Löschen", "Deaktivieren") & " von ID '" & Id.ToString & "' " & If(ReturnValue.Success, "erfolgreich.", "fehlgeschlagen.")))
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Starts as success and turns to failure once dependent entries are found; the message then
    ''' lists where they were found.
    ''' </summary>
    Public Function LoeschbarkeitPruefen() As ReturnValue
        NLogger.Log.Trace("")
        '***
        Dim ReturnValue As New ReturnValue(True)
        '***
        Try
            Dim anzahlVerknuepfungen As Integer = 0
            Dim contextHinweise As New List(Of String)
            '***Gefährdungsbeurteilung --------------------------------------------------
            Using Sqlcmd As New SqlClient.SqlCommand
                With Sqlcmd
                    .Connection = CurrentConnection
                    .Parameters.AddWithValue("@Id", Id)
                    ' Nothing for an Integer is 0, so this guard is true on entry and the query
                    ' always runs.
                    If anzahlVerknuepfungen = Nothing Then
                        ' The LEFT JOIN yields one row per line of an assessment, so the count can
                        ' exceed the number of assessments; only whether it is above zero matters.
                        ' A match on the creator of the assessment or on the MassnahmeWer or
                        ' WirksamkeitWer column of any line counts.
                        .CommandText = "SELECT COUNT(*)FROM GefaehrdungsBeurteilung As GB 
                                                LEFT JOIN GefaehrdungsZeile AS GZ 
                                                ON GB.Id = GZ.GefaehrdungsbeurteilungId 
                                                WHERE GB.ErstelltDurchPersonalId = @Id 
                                                OR GZ.MassnahmeWer = @Id 
                                                OR GZ.WirksamkeitWer = @Id"
                        DatabaseOperations.DebugPrintSqlQuery(Sqlcmd)
                        ' COUNT(*) always returns one value, so the implicit conversion gets a
                        ' number even when nothing matches.
                        anzahlVerknuepfungen = .ExecuteScalar
                        '
                        If anzahlVerknuepfungen > 0 Then
                            ReturnValue.Success = False
                            contextHinweise.Add("in den GefaehrdungsBeurteilungen")
                            ' Resets the counter to 0 after the hint has been recorded.
                            anzahlVerknuepfungen = Nothing
                        End If
                    End If
                End With
            End Using
            '***
            If ReturnValue.Success = False Then
                ' Joins the collected hints with a comma and a line break after the lead text.
                ReturnValue.Message = ("Für den Datensatz gibt es von diesem abhängige Einträge " & vbNewLine & String.Join(", " & vbNewLine, contextHinweise.ToArray)) & "."
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' An exception makes the check fail, which LoeschenInDB treats as not deletable.
            ReturnValue.SetValues(False, ex.Message)
        End Try
        '***
        Return (ReturnValue)
    End Function
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy; with idNullSetzen the copy gets Id 0 and Guid.Empty,
    ''' so its next SpeichernInDB inserts a new row with a new Uuid instead of overwriting the
    ''' source.
    ''' </summary>
    Public Function Copy(Optional idNullSetzen As Boolean = False) As Personal
        Dim ObjektKopieren As Personal = Me.MemberwiseClone
        If idNullSetzen = True Then
            ObjektKopieren.Id = 0
            ObjektKopieren.Uuid = Guid.Empty
        End If
        Return ObjektKopieren
    End Function
    ''' <summary>
    ''' Reads a block of the form "&lt;PERSONAL {UUID}&gt;" plus tagged fields plus "&lt;/PERSONAL
    ''' {UUID}&gt;" as written by ExportAlsString into this object. It does not touch Id or the
    ''' database and registers the object in BereichImport.PersonalImport.
    ''' </summary>
    Public Function ImportAusString(ByRef input As String) As ReturnValue
        NLogger.Log.Trace("")
        Dim RV As New ReturnValue(False)
        Try
            '---
            If input.Trim <> "" Then
                Dim spaltenString As String = ""
                Dim uuidString As String = ""
                Dim veraenderungsDatumString As String = ""
                Dim veraenderungsDatum As DateTime = Nothing
                '--- UUID auslesen und testen
                If input.Trim.IndexOf("<PERSONAL {") = 0 Then
                    uuidString = Globales.StringZuschneiden(input, "<" & "PERSONAL {", "}>", True, False)
                End If
                ' Guid.TryParse writes directly into Me.Uuid, and a failed parse leaves
                ' Guid.Empty, which the next check turns into the error result.
                If uuidString = "" OrElse Guid.TryParse(uuidString, Me.Uuid) = False Then Me.Uuid = Guid.Empty
                '--- Datenzeile finden
                If Me.Uuid <> Nothing Then
                    ' The closing marker repeats the Uuid in upper case, matching the form
                    ' ExportAlsString writes.
                    spaltenString = Globales.StringZuschneiden(input, "<" & "PERSONAL {" & Me.Uuid.ToString.ToUpper & "}>", "</" & "PERSONAL {" & Me.Uuid.ToString.ToUpper & "}>", True, True)
                    UuidImport = Me.Uuid
                    '--- Anrede auslesen
                    Dim uuidString1 = Globales.StringZuschneiden(spaltenString, "<ANREDEID>", "</ANREDEID>", True, False).Trim
                    ' Passing the Anrede property ByRef makes VB write the parsed value back
                    ' through its setter. TryParse accepts names without regard to case and any
                    ' number, so text "99" parses; IsDefined on the stored code then rejects it
                    ' and Keine is set.
                    If [Enum].TryParse(Of Globales.Anrede)(uuidString1, True, Me.Anrede) = False OrElse
                    [Enum].IsDefined(GetType(Globales.Anrede), Me.AnredeCode) = False Then
                        Me.Anrede = Globales.Anrede.Keine
                    End If
                    '--- Geschlecht auslesen
                    Dim geschlechtString As String = Globales.StringZuschneiden(spaltenString, "<GESCHLECHTID>", "</GESCHLECHTID>", True, False).Trim
                    ' Same check for Geschlecht, so an empty, unknown or undefined numeric value
                    ' ends as Keines.
                    If [Enum].TryParse(Of Globales.Geschlecht)(geschlechtString, True, Me.Geschlecht) = False OrElse
                    [Enum].IsDefined(GetType(Globales.Geschlecht), Me.Geschlecht) = False Then
                        Me.Geschlecht = Globales.Geschlecht.Keines
                    End If
                    '--- Vorname auslesen
                    Me.Vorname = Globales.StringZuschneiden(spaltenString, "<VORNAME>", "</VORNAME>", True, False).Trim
                    '--- Nachname auslesen
                    Me.Nachname = Globales.StringZuschneiden(spaltenString, "<NACHNAME>", "</NACHNAME>", True, False).Trim
                    '--- Funktion auslesen
                    Me.Funktion = Globales.StringZuschneiden(spaltenString, "<FUNKTION>", "</FUNKTION>", True, False).Trim
                    '--- Titel auslesen
                    Me.Titel = Globales.StringZuschneiden(spaltenString, "<TITEL>", "</TITEL>", True, False).Trim
                    '--- Geburtsdatum auslesen
                    Dim dateString As String = Globales.StringZuschneiden(spaltenString, "<GEBURTSDATUM>", "</GEBURTSDATUM>", True, False).Trim
                    Dim geburtsdatumWert As Date = Nothing
                    ' The date must match yyyyMMddHHmmss exactly; for example "19800315000000"
                    ' gives 15 March 1980 at midnight, while an empty or differently formatted
                    ' text clears the birth date.
                    If dateString <> "" AndAlso Date.TryParseExact(dateString,
                                                         "yyyyMMddHHmmss",
                                                         Globalization.CultureInfo.GetCultureInfo("de-DE"),
                                                         Globalization.DateTimeStyles.None,
                                                         geburtsdatumWert) Then
                        Me.Geburtsdatum = geburtsdatumWert
                    Else
                        Me.Geburtsdatum = Nothing
                    End If
                    '--- Geburtsort auslesen
                    Me.Geburtsort = Globales.StringZuschneiden(spaltenString, "<GEBURTSORT>", "</GEBURTSORT>", True, False).Trim
                    '--- Adresse auslesen
                    Me.Adresse = Globales.StringZuschneiden(spaltenString, "<ADRESSE>", "</ADRESSE>", True, False).Trim
                    '--- Adresszusatz auslesen
                    Me.Adresszusatz = Globales.StringZuschneiden(spaltenString, "<ADRESSZUSATZ>", "</ADRESSZUSATZ>", True, False).Trim
                    '--- Plz auslesen
                    Me.Plz = Globales.StringZuschneiden(spaltenString, "<PLZ>", "</PLZ>", True, False).Trim
                    '--- Ort auslesen
                    Me.Ort = Globales.StringZuschneiden(spaltenString, "<ORT>", "</ORT>", True, False).Trim
                    '--- Land auslesen
                    Me.Land = Globales.StringZuschneiden(spaltenString, "<LAND>", "</LAND>", True, False).Trim
                    '--- Kommentar auslesen
                    Me.Kommentar = Globales.StringZuschneiden(spaltenString, "<KOMMENTAR>", "</KOMMENTAR>", True, False).Trim
                    '--- IstErsteller auslesen
                    Boolean.TryParse(Globales.StringZuschneiden(spaltenString, "<ISTERSTELLER>", "</ISTERSTELLER>", True, False).Trim, Me.IstErsteller)
                    '--- IstVerantwortlicher auslesen
                    Boolean.TryParse(Globales.StringZuschneiden(spaltenString, "<ISTVERANTWORTLICHER>", "</ISTVERANTWORTLICHER>", True, False).Trim, Me.IstVerantwortlicher)
                    '--- IstPruefer auslesen
                    Boolean.TryParse(Globales.StringZuschneiden(spaltenString, "<ISTPRUEFER>", "</ISTPRUEFER>", True, False).Trim, Me.IstPruefer)
                    '--- IstGeloescht auslesen
                    Boolean.TryParse(Globales.StringZuschneiden(spaltenString, "<ISTGELOESCHT>", "</ISTGELOESCHT>", True, False).Trim, Me.IstGeloescht)
                    '--- VeraenderungsDatum auslesen und testen
                    veraenderungsDatumString = Globales.StringZuschneiden(spaltenString, "<GEAENDERTAM>", "</GEAENDERTAM>", True, False).Trim
                    ' Uses the same fixed format as the birth date; an empty or invalid text
                    ' leaves GeaendertAm as Nothing.
                    If veraenderungsDatumString = "" OrElse DateTime.TryParseExact(veraenderungsDatumString,
                        "yyyyMMddHHmmss",
                        Globalization.CultureInfo.GetCultureInfo("de-DE"),
                        Globalization.DateTimeStyles.None,
                        veraenderungsDatum) = False Then
                        Me.GeaendertAm = Nothing
                    Else
                        Me.GeaendertAm = veraenderungsDatum
                    End If
                    '
                    '--- Objekt in Import hinzufügen
                    If (From p As Personal In BereichImport.PersonalImport
                        Where p.UuidImport = UuidImport).Any = False Then
                        '--- Objekt in Import hinzufügen
                        BereichImport.PersonalImport.Add(Me)
                    End If
                Else
                    RV.SetValues(False, "UUID nicht gefunden")
                    Exit Try
                End If
                ' Reached only on the path where a Uuid was found; the Exit Try above skips it.
                RV.SetValues(True)
            Else
                ' Input made only of whitespace also ends here.
                RV.SetValues(False, "Leerer String kann nicht geladen werden.")
            End If
            '---
        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV.SetValues(False, ex.Message)
        End Try
        Return RV
    End Function
    ''' <summary>
    ''' Writes each field between its own tags, one per line, between opening and closing markers
    ''' that carry the upper-case Uuid; with nurUuid only the two markers are written. The text is
    ''' returned through the ReturnValue.
    ''' </summary>
    Public Function ExportAlsString(Optional nurUuid As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim RV As New ReturnValue(False)
        Dim sb As New System.Text.StringBuilder
        Try
            sb.AppendLine("<" & "PERSONAL {" & Me.Uuid.ToString.ToUpper & "}>")
            If nurUuid = False Then
                '--- Anrede hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.AnredeCode.ToString, "<ANREDEID>", "</ANREDEID>"))
                '--- Geschlecht hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.GeschlechtCode.ToString, "<GESCHLECHTID>", "</GESCHLECHTID>"))
                '--- Vorname hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Vorname, "<VORNAME>", "</VORNAME>"))
                '--- Nachname hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Nachname, "<NACHNAME>", "</NACHNAME>"))
                '--- Funktion hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Funktion, "<FUNKTION>", "</FUNKTION>"))
                '--- Titel hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Titel, "<TITEL>", "</TITEL>"))
                '--- Geburtsdatum hinzufügen
                If Me.Geburtsdatum Is Nothing = False Then
                    ' Uses the same yyyyMMddHHmmss format that ImportAusString expects.
                    sb.AppendLine(Globales.StringZusammenfuegen(Me.Geburtsdatum.Value.ToString("yyyyMMddHHmmss"), "<GEBURTSDATUM>", "</GEBURTSDATUM>"))
                Else
                    ' An empty tag is still written, so the import reads an empty value and clears
                    ' the date.
                    sb.AppendLine(Globales.StringZusammenfuegen("", "<GEBURTSDATUM>", "</GEBURTSDATUM>"))
                End If
                '--- Geburtsort hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Geburtsort, "<GEBURTSORT>", "</GEBURTSORT>"))
                '--- Adresse hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Adresse, "<ADRESSE>", "</ADRESSE>"))
                '--- Adresszusatz hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Adresszusatz, "<ADRESSZUSATZ>", "</ADRESSZUSATZ>"))
                '--- Plz hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Plz, "<PLZ>", "</PLZ>"))
                '--- Ort hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Ort, "<ORT>", "</ORT>"))
                '--- Land hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Land, "<LAND>", "</LAND>"))
                '--- Kommentar hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.Kommentar, "<KOMMENTAR>", "</KOMMENTAR>"))
                '--- IstErsteller hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.IstErsteller, "<ISTERSTELLER>", "</ISTERSTELLER>"))
                '--- IstVerantwortlicher hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.IstVerantwortlicher, "<ISTVERANTWORTLICHER>", "</ISTVERANTWORTLICHER>"))
                '--- IstPruefer hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.IstPruefer, "<ISTPRUEFER>", "</ISTPRUEFER>"))
                '--- IstGeloescht hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(Me.IstGeloescht, "<ISTGELOESCHT>", "</ISTGELOESCHT>"))
                '--- VeraenderungsDatum hinzufügen
                sb.AppendLine(Globales.StringZusammenfuegen(If(Me.GeaendertAm Is Nothing, "", Me.GeaendertAm.Value.ToString("yyyyMMddHHmmss")), "<GEAENDERTAM>", "</GEAENDERTAM>"))
            End If
            sb.AppendLine("</" & "PERSONAL {" & Me.Uuid.ToString.ToUpper & "}>")
            RV.SetValues(True, sb.ToString)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV.SetValues(False, ex.Message)
        End Try
        Return RV
    End Function
    ''' <summary>
    ''' Loads every row without a filter, deleted and all companies included, and always returns a
    ''' list: empty when the query fails. The local ReturnValue serves only the log line.
    ''' </summary>
    Public Shared Function ListeLadenAusDB() As List(Of Personal)
        NLogger.Log.Trace("")
        '***
        Dim ReturnValue As New ReturnValue(False)
        Dim geladeneListe As New List(Of Personal)
        Try
            Using Sqlcmd As New SqlClient.SqlCommand
                With Sqlcmd
                    .Connection = CurrentConnection
                    .CommandText = "SELECT * FROM Personal"
                    DatabaseOperations.DebugPrintSqlQuery(Sqlcmd)
                    Dim DTPersonal As New DataTable
                    Dim SDAPersonal As New SqlClient.SqlDataAdapter(Sqlcmd)
                    SDAPersonal.Fill(DTPersonal)
                    For Each TempDRPERSONAL As DataRow In DTPersonal.Rows
                        ' Each row goes through the DataRow constructor, so the columns are mapped
                        ' by ObjektLadenAusDataRowReflection.
                        geladeneListe.Add(New Personal(TempDRPERSONAL))
                    Next
                    ReturnValue.SetValues(True, DTPersonal.Rows.Count.ToString & " Zeilen geladen")
                End With
            End Using
        Catch ex As Exception
            ReturnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von Personal " & If(ReturnValue.Success, "erfolgreich.", "fehlgeschlagen."))
        Return geladeneListe
    End Function
    ''' <summary>
    ''' Despite the name of the parameter, id is a company id that is compared with UnternehmensId.
    ''' The default -1 stands for the current company, and any other value of zero or less, or -1
    ''' with no current company, returns an empty list.
    ''' </summary>
    Public Shared Function PersonalListeGefiltert(Optional id As Integer = -1,
                                             Optional ohneGeloeschte As Boolean = True) As List(Of Personal)
        Dim gefilterteListe As List(Of Personal) = New List(Of Personal)
        Try
            If id = -1 AndAlso AktuellesUnternehmen IsNot Nothing Then id = AktuellesUnternehmen.Id
            If id > 0 Then
                If ohneGeloeschte = True Then
                    ' Entries whose UnternehmensId is Nothing do not match any id, and the result
                    ' is sorted by DisplayMember.
                    gefilterteListe = New List(Of Personal)(PersonalListe.Where(Function(p) p.UnternehmensId = id AndAlso p.IstGeloescht = False).OrderBy(Function(p) p.DisplayMember))
                Else
                    gefilterteListe = New List(Of Personal)(PersonalListe.Where(Function(p) p.UnternehmensId = id).OrderBy(Function(p) p.DisplayMember))
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return gefilterteListe
    End Function
    ''' <summary>
    ''' Builds a list for selection controls from the current company's undeleted entries. The role
    ''' flags combine with OR, so with mussErstellerSein and mussPrueferSein an entry that is only a
    ''' Pruefer is kept, and with no flag set every entry is kept. Extra persons and placeholder
    ''' rows are then put in front of the sorted list.
    ''' </summary>
    Public Shared Function PersonalListeGefiltertFuerAuswahl(Optional leereintraegeAnzeigeNamen As List(Of String) = Nothing,
                                                             Optional zusatzPersonen As List(Of Personal) = Nothing,
                                                             Optional mussErstellerSein As Boolean = False,
                                                             Optional mussVerantwortlicherSein As Boolean = False,
                                                             Optional mussPrueferSein As Boolean = False) As List(Of Personal)
        Dim Liste As New List(Of Personal)
        Try
            '***
            For Each p As Personal In PersonalListeGefiltert()
                If ((mussErstellerSein Or mussVerantwortlicherSein Or mussPrueferSein) = False) OrElse
                    (mussErstellerSein And p.IstErsteller = True) OrElse
                    (mussVerantwortlicherSein And p.IstVerantwortlicher = True) OrElse
                    (mussPrueferSein And p.IstPruefer = True) Then
                    Liste.Add(p)
                End If
            Next
            Liste = Liste.OrderBy(Function(p) p.DisplayMember).ToList
            '***
            If zusatzPersonen Is Nothing = False Then
                ' Walking backwards while inserting at index 0 keeps the caller's order; persons
                ' that are Nothing, have no positive Id or are already in the list are skipped, so
                ' a later duplicate in zusatzPersonen wins over an earlier one.
                For i As Integer = zusatzPersonen.Count - 1 To 0 Step -1
                    Dim p As Personal = zusatzPersonen(i)
                    If p IsNot Nothing AndAlso p.Id > 0 AndAlso
                        (From vg In Liste
                         Where vg.Id = p.Id).Any = False Then
                        Liste.Insert(0, p)
                    End If
                Next
            End If
            '***
            If leereintraegeAnzeigeNamen Is Nothing = False Then
                ' Placeholders are inserted last and so come before everything else, in the given
                ' order; for ["(alle)", "(keine)"] the list starts with "(alle)", "(keine)", then
                ' the extra persons, then the sorted entries. They have Id 0, so their ValueMember
                ' is Nothing.
                For i As Integer = leereintraegeAnzeigeNamen.Count - 1 To 0 Step -1
                    Dim p As New Personal With {.Nachname = leereintraegeAnzeigeNamen(i)}
                    Liste.Insert(0, p)
                Next
            End If
            '***
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return Liste
    End Function
    ''' <summary>
    ''' Builds the ids for a filter of the current company from one SQL UNION and resolves them
    ''' against the shared cache; without a current company the list stays empty. Besides undeleted
    ''' entries, people referenced in assessments of this company are included even if they are
    ''' deleted now.
    ''' </summary>
    Public Shared Function PersonalListeFuerFilter(Optional leereintraegeAnzeigeNamen As List(Of String) = Nothing,
                                                  Optional mussErstellerSein As Boolean = False,
                                                  Optional mussVerantwortlicherSein As Boolean = False,
                                                  Optional mussPrueferSein As Boolean = False) As List(Of Personal)
        Dim Liste As New List(Of Personal)
        Try
            If AktuellesUnternehmen IsNot Nothing Then
                Dim textSQL1 As String = "SELECT Id AS PersonalId
                                              FROM Personal 
                                              WHERE IstGeloescht = 0 AND UnternehmensId = @OrgId"
                Dim textSQL2 As String = "SELECT GefaehrdungsBeurteilung.ErstelltDurchPersonalId AS PersonalId 
                                                FROM GefaehrdungsBeurteilung 
                                                WHERE GefaehrdungsBeurteilung.ErstelltDurchPersonalId IS NOT NULL 
                                                AND GefaehrdungsBeurteilung.OrgId = @OrgId"
                Dim textSQL3 As String = "SELECT GefaehrdungsZeile.MassnahmeWer AS PersonalId 
                                                        FROM GefaehrdungsBeurteilung INNER JOIN GefaehrdungsZeile 
                                                        On GefaehrdungsBeurteilung.Id = GefaehrdungsZeile.GefaehrdungsBeurteilungId 
                                                        WHERE GefaehrdungsZeile.MassnahmeWer IS NOT NULL 
                                                        AND GefaehrdungsBeurteilung.OrgId = @OrgId"
                Dim textSQL4 As String = "SELECT GefaehrdungsZeile.WirksamkeitWer AS PersonalId 
                                            FROM GefaehrdungsBeurteilung INNER JOIN GefaehrdungsZeile 
                                            ON GefaehrdungsBeurteilung.Id = GefaehrdungsZeile.GefaehrdungsBeurteilungId 
                                            WHERE GefaehrdungsZeile.WirksamkeitWer IS NOT NULL 
                                            AND GefaehrdungsBeurteilung.OrgId = @OrgId"
                'Union
                Dim finalSQL As String = textSQL1
                If mussErstellerSein Then
                    finalSQL += " AND IstErsteller=1"
                End If
                If mussVerantwortlicherSein Then
                    finalSQL += " AND IstVerantwortlicher=1"
                End If
                If mussPrueferSein Then
                    finalSQL += " AND IstPruefer=1"
                End If

                ' The AND conditions must be appended before any UNION, or they would bind to the
                ' last query instead of the first. For mussErstellerSein and mussPrueferSein the
                ' text becomes textSQL1 with both conditions, then UNION textSQL2, then UNION
                ' textSQL4.
                If mussErstellerSein Then
                    finalSQL += " UNION 
"
                    finalSQL += textSQL2
                End If
                If mussVerantwortlicherSein Then
                    finalSQL += " UNION 
"
                    finalSQL += textSQL3
                End If
                If mussPrueferSein Then
                    finalSQL += " UNION 
"
                    finalSQL += textSQL4
                End If
                '***
                Using sqlcmd As New SqlClient.SqlCommand(finalSQL, CurrentConnection)
                    ' A single parameter serves every part of the UNION, since each part uses
                    ' @OrgId.
                    sqlcmd.Parameters.AddWithValue("@OrgId", AktuellesUnternehmen.Id)
                    Dim DT As New DataTable
                    Dim SDA As New SqlClient.SqlDataAdapter(sqlcmd)
                    SDA.Fill(DT)
                    For Each dr As DataRow In DT.Rows
                        ' UNION already removes duplicate ids; an id that is missing from the
                        ' cache is dropped, and a NULL maps to 0, which matches no stored entry.
                        Dim gefundenePerson As Personal = PersonalListe.Where(Function(p) p.Id = Globales.IstDBNull(dr("PersonalId"), 0)).FirstOrDefault
                        If gefundenePerson IsNot Nothing Then Liste.Add(gefundenePerson)
                    Next
                    Liste = Liste.OrderBy(Function(p) p.DisplayMember).ToList
                    '***
                    If leereintraegeAnzeigeNamen Is Nothing = False Then
                        ' Placeholders are put in front in the given order, as in
                        ' PersonalListeGefiltertFuerAuswahl.
                        For i As Integer = leereintraegeAnzeigeNamen.Count - 1 To 0 Step -1
                            Dim p As New Personal With {.Nachname = leereintraegeAnzeigeNamen(i)}
                            Liste.Insert(0, p)
                        Next
                    End If
                    '***
                End Using
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return Liste
    End Function
    '*******************************************************************************************************************************
    Public Shared Function PersonalAusBenutzerErstellen(benutzerId As Integer) As ReturnValue
        NLogger.Log.Trace("")
        Dim ReturnValue = New ReturnValue(False)
        Try
            Dim gefundenerBenutzer = Benutzer.BenutzerlisteBenutzerZuIdErmitteln(benutzerId)
            If gefundenerBenutzer IsNot Nothing Then
                Dim Personal = New Personal With {
                    .Vorname = gefundenerBenutzer.Vorname,
                    .Nachname = gefundenerBenutzer.Nachname,
                    .Kommentar = "Entspricht BENUTZER '" & gefundenerBenutzer.Benutzername & "'",
                    .UnternehmensId = AktuellesUnternehmen.Id
                }
                If Personal.SpeichernInDB = True Then
                    ReturnValue.SetValues(True, Personal.Id)
                End If
            End If
        Catch ex As Exception
            ReturnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Finds an entry in the cache and reloads the cache when it is missing, at most twice: the
    ''' loop has two passes, and each pass that misses reloads. Id 42 missing from an old cache is
    ''' found on the second pass after one reload; if it is still missing after the second reload,
    ''' the result is Nothing. Nothing or an id of zero or less returns Nothing without a query.
    ''' </summary>
    Public Shared Function PersonallistePersonZuIdErmitteln(personalId As Integer?, Optional immerObjektZurueckgeben As Boolean = False) As Personal
        NLogger.Log.Trace("")
        Dim Personal As Personal = Nothing
        Try
            If personalId Is Nothing OrElse personalId <= 0 Then Exit Try
            For index As Integer = 0 To 1
                Try
                    Personal = PersonalListe.Where(Function(b) b.Id = personalId).FirstOrDefault
                    If Personal Is Nothing Then
                        PersonalListeLadenAusDb()
                    Else
                        Exit For
                    End If
                Catch ex As Exception
                    Personal = Nothing
                    ' An error in one pass is logged and the loop goes on with the next pass.
                    NLogger.Log.Error("")
                End Try
            Next
        Catch ex As Exception
            Personal = Nothing
            NLogger.Log.Error(ex)
        End Try
        If Personal Is Nothing Then
            If immerObjektZurueckgeben = True Then
                ' With immerObjektZurueckgeben the caller gets a placeholder with Id -1 instead of
                ' Nothing, whose ValueMember is Nothing.
                Personal = New Personal With {.Id = -1}
            End If
        End If
        Return Personal
    End Function
    ''' <summary>
    ''' Returns "" for Nothing, the DisplayMember when the entry exists, and otherwise "ID " plus
    ''' the number; for example 0 or an unknown 42 gives "ID 0" or "ID 42", since the lookup returns
    ''' Nothing for them.
    ''' </summary>
    Public Shared Function PersonallisteNameZuIdErmitteln(personalId As Integer?) As String
        NLogger.Log.Trace("")
        Dim PersonalName As String = ""
        Try
            If personalId Is Nothing Then Return ""
            Dim Personal = PersonallistePersonZuIdErmitteln(personalId)
            If Personal IsNot Nothing Then
                PersonalName = Personal.DisplayMember
            Else
                PersonalName = "ID " & personalId.ToString
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return PersonalName
    End Function

End Class
