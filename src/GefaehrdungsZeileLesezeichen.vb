' Holds one bookmark record that links a GefaehrdungsZeile, a LesezeichenTyp and a user, and reads
' and writes it through the shared CurrentConnection. Loading by id runs a joined query that also
' returns the owning OrganisationsEinheit id and OrgIdUnternehmen, and the resulting row is copied
' into the fields by reflection. Saving first counts other records with the same row, type and
' user, then inserts when Id <= 0 and updates otherwise. Deleting works by Id. A shared list
' loader returns the current user's bookmarks, optionally for one row. Every database method
' catches its exceptions and reports through a ReturnValue or a log entry rather than throwing.
Imports System.Data.SqlClient

Public Class GefaehrdungsZeileLesezeichen

    ''' <summary>
    ''' Zero means the record is not stored yet: SpeichernInDB inserts while Id &lt;= 0 and then
    ''' stores the generated key here, so a second save on the same object becomes an update.
    ''' </summary>
    Public Id As Integer = 0

    Public GefaehrdungsZeileId As Integer = 0
    Public LesezeichenTypId As Integer = 0
    Public BenutzerId As Integer = 0

    ''' <summary>
    ''' These audit values are set by the database with GETDATE() and the current user id. After an
    ''' insert none of them is read back into this object; after an update only GeaendertAm is
    ''' refreshed.
    ''' </summary>
    Public ErstelltAm As DateTime? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As DateTime? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing

    ''' <summary>
    ''' These are not columns of GefaehrdungsZeileLesezeichen. They are filled only from the joined
    ''' OrganisationsEinheit in the load queries, and SpeichernInDB never writes them.
    ''' </summary>
    Public OrgId As Integer
    Public OrgIdUnternehmen As Integer

    ''' <summary>
    ''' Cache for Typ, filled lazily from BenutzerLesezeichenTypen on first read.
    ''' </summary>
    Private Property _Typ As LesezeichenTyp = Nothing
    Public Property Typ As LesezeichenTyp
        Get
            ' The lookup runs only while the cache is empty. If no type in the list matches
            ' LesezeichenTypId, FirstOrDefault yields Nothing and the search repeats on the next
            ' read. Once a type is cached, later direct changes to LesezeichenTypId do not reach
            ' _Typ; only this setter updates both together.
            If _Typ Is Nothing Then
                _Typ = (From o As LesezeichenTyp
                        In BenutzerLesezeichenTypen
                        Where o.Id = LesezeichenTypId).FirstOrDefault
            End If
            Return _Typ
        End Get
        Set(value As LesezeichenTyp)
            _Typ = value
            ' Keeps the id column in step with the cached object. value must not be Nothing,
            ' because its Id is read here.
            LesezeichenTypId = value.Id
        End Set
    End Property

    Public Sub New()
        NLogger.Log.Trace("")
    End Sub

    Public Sub New(ByVal id As Integer)
        NLogger.Log.Trace("")
        ' The ReturnValue is discarded. If the id is not found or loading fails, the object keeps
        ' its default field values.
        LadenAusDB(id)
    End Sub

    Public Sub New(ByVal row As DataRow)
        NLogger.Log.Trace("")
        LadenAusDataRowReflection(row)
    End Sub

    Private Function LadenAusDataRowReflection(ByVal dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        ' Passes this instance, a new default instance and the row to the shared reflection
        ' loader, which fills the fields from matching columns.
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New GefaehrdungsZeileLesezeichen, dr)
    End Function

    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        ' Reloads using the Id already held by the object.
        Return LadenAusDB(Id)
    End Function

    Public Function LadenAusDB(ByVal id As Integer) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False)
        Try
            ' Because these are inner joins, a bookmark whose GefaehrdungsZeile,
            ' GefaehrdungsBeurteilung or OrganisationsEinheit row is missing returns no result and
            ' is reported as not found.
            Using command As New SqlCommand("SELECT gzl.*, oe.Id AS OrgId, OrgIdUnternehmen FROM GefaehrdungsZeileLesezeichen AS gzl INNER JOIN GefaehrdungsZeile AS gz ON gzl.GefaehrdungsZeileId = gz.id INNER JOIN GefaehrdungsBeurteilung GB ON gz.GefaehrdungsbeurteilungId = gb.id INNER JOIN OrganisationsEinheit OE ON gb.OrgId = oe.id WHERE gzl.Id = @Id", CurrentConnection)
                command.Parameters.AddWithValue("@Id", id)
                Dim table = New DataTable()
                Dim adapter = New SqlDataAdapter(command)
                adapter.Fill(table)
                If table.Rows.Count > 0 Then
                    ' Only the Success flag of the reflection load is carried over, not its
                    ' message.
                    rv.Success = LadenAusDataRowReflection(table.Rows(0)).Success
                Else
                    rv.SetValues(False, "GefaehrdungsZeileLesezeichen mit der ID " & id & " nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Laden von GefaehrdungsZeileLesezeichen ID '" + id.ToString + "' " + If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function

    ' Speichern in der Datenbank. 
    Public Function SpeichernInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False)
        ' Stays Nothing when no user is logged in. The audit parameters then go through IstDBNull
        ' with DBNull.Value as the fallback.
        Dim currentUserId As Integer? = Nothing
        If AktuellerBenutzer IsNot Nothing Then
            currentUserId = AktuellerBenutzer.Id
        End If

        ' -1 marks a failed duplicate check. If the count query throws, the value stays -1, no
        ' insert or update is attempted, and the error message set in the Catch is returned.
        Dim lesezeichenAnzahlAufZeile As Integer = -1
        Try
            ' Excluding the record's own Id lets an update keep its own values. Example: user 5
            ' already owns bookmark Id 7 of type 2 on row 10. A new object with those values and
            ' Id 0 counts 1 and is rejected, while saving record 7 itself counts 0 and goes
            ' through.
            Using command As New SqlCommand("SELECT COUNT(*) As Anzahl FROM GefaehrdungsZeileLesezeichen WHERE GefaehrdungsZeileId = @GefaehrdungsZeileId AND LesezeichenTypId = @LesezeichenTypId and BenutzerId = @BenutzerId AND Id <> @Id", CurrentConnection)
                command.Parameters.AddWithValue("@Id", Id)
                command.Parameters.AddWithValue("@GefaehrdungsZeileId", GefaehrdungsZeileId)
                command.Parameters.AddWithValue("@LesezeichenTypId", LesezeichenTypId)
                command.Parameters.AddWithValue("@BenutzerId", BenutzerId)
                DebugPrintSqlQuery(command)
                lesezeichenAnzahlAufZeile = CInt(command.ExecuteScalar)
            End Using
        Catch ex As Exception
            rv.SetValues(False, "Es konnte nicht ermittelt werden, ob es bereits ein Lesezeichen vom Typ '" & LesezeichenTypId.ToString & "' für Benutzer-ID '" & BenutzerId.ToString & "' auf GefährdungsZeile-ID '" & GefaehrdungsZeileId.ToString & "' gibt: " & vbCrLf & ex.Message)
            NLogger.Log.Error(ex)
        End Try
        If lesezeichenAnzahlAufZeile >= 0 Then
            If Id <= 0 Then
                'Insert

                ' Nicht mehr als ein Vorlage und eine Zusammenstellung pro Zeile für einen Benutzer zulassen.
                If lesezeichenAnzahlAufZeile > 0 Then
                    rv.SetValues(False, "Es gibt bereits ein Lesezeichen von diesem Typ auf dieser Zeile.")
                Else

                    Try

                        Using command As New SqlCommand("INSERT INTO GefaehrdungsZeileLesezeichen 
                                                                (GefaehrdungsZeileId, 
                                                                LesezeichenTypId, 
                                                                BenutzerId,
                                                                ErstelltAm,
                                                                ErstelltDurchBenutzerId,
                                                                GeaendertAm,
                                                                GeaendertDurchBenutzerId) 
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (@GefaehrdungsZeileId,
                                                                @LesezeichenTypId, 
                                                                @BenutzerId,
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId,
                                                                GETDATE(),
                                                                @GeaendertDurchBenutzerId)", CurrentConnection)
                            command.Parameters.AddWithValue("@GefaehrdungsZeileId", GefaehrdungsZeileId)
                            command.Parameters.AddWithValue("@LesezeichenTypId", LesezeichenTypId)
                            command.Parameters.AddWithValue("@BenutzerId", BenutzerId)
                            command.Parameters.AddWithValue("@ErstelltDurchBenutzerId", IstDBNull(currentUserId, DBNull.Value))
                            command.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(currentUserId, DBNull.Value))
                            DebugPrintSqlQuery(command)
                            ' OUTPUT Inserted.Id makes ExecuteScalar return the new key, which
                            ' switches this object into update mode.
                            Id = CInt(command.ExecuteScalar)
                            rv.Success = True
                        End Using
                    Catch ex As Exception
                        rv.SetValues(False, ex.Message)
                        NLogger.Log.Error(ex)
                    End Try
                End If
            Else
                'Update

                ' Nicht mehr als ein Vorlage und eine Zusammenstellung pro Zeile für einen Benutzer zulassen.
                If lesezeichenAnzahlAufZeile > 0 Then
                    rv.SetValues(False, "Es gibt bereits ein Lesezeichen von diesem Typ auf dieser Zeile.")
                Else
                    Try
                        ' LoginAm is always set to GETDATE(), because @LoginAm is always passed as
                        ' DBNull. OUTPUT INSERTED.GeaendertAm returns the new timestamp so it can
                        ' be stored without a reload.
                        Using command As New SqlCommand("UPDATE GefaehrdungsZeileLesezeichen SET 
                                                            GefaehrdungsZeileId = @GefaehrdungsZeileId, 
                                                            LesezeichenTypId = @LesezeichenTypId, 
                                                            BenutzerId = @BenutzerId,
                                                            GeaendertAm = GETDATE(),
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId,
                                                            LoginAm = ISNULL(@LoginAm, GETDATE())
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", CurrentConnection)
                            command.Parameters.AddWithValue("@Id", Id)
                            command.Parameters.AddWithValue("@GefaehrdungsZeileId", GefaehrdungsZeileId)
                            command.Parameters.AddWithValue("@LesezeichenTypId", LesezeichenTypId)
                            command.Parameters.AddWithValue("@BenutzerId", BenutzerId)
                            command.Parameters.AddWithValue("@ErstelltDurchBenutzerId", IstDBNull(currentUserId, DBNull.Value))
                            command.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(currentUserId, DBNull.Value))
                            command.Parameters.AddWithValue("@LoginAm", DBNull.Value)

                            DebugPrintSqlQuery(command)
                            Dim changedDate = command.ExecuteScalar
                            ' When no row has this Id, the OUTPUT clause produces no result and
                            ' ExecuteScalar returns Nothing, so an update of a deleted record is
                            ' reported as a failure.
                            If changedDate Is Nothing Then
                                rv.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                            Else
                                GeaendertAm = CDate(changedDate)
                                rv.Success = True
                            End If
                        End Using
                    Catch ex As Exception
                        rv.SetValues(False, ex.Message)
                        NLogger.Log.Error(ex)
                    End Try
                End If
            End If
        End If
        NLogger.Log.Debug("Speichern von Lesezeichen vom Typ '" & LesezeichenTypId & "' für Benutzer-ID '" & BenutzerId & "' " + If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function

    ''' <summary>
    ''' Deletes by Id. If no row is affected, for example with Id 0 or a record already deleted, the
    ''' call fails. Id is not reset afterwards.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False)
        Try
            Dim query As String =
               "DELETE FROM GefaehrdungsZeileLesezeichen " +
               "WHERE Id = @Id"

            Using cmd As New SqlCommand()
                cmd.CommandText = query
                cmd.Connection = CurrentConnection
                cmd.Parameters.AddWithValue("@Id", Id)
                DebugPrintSqlQuery(cmd)
                If cmd.ExecuteNonQuery = 0 Then
                    rv.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    rv.Success = True
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Löschen von ID '" & Id.ToString & "' " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function

    ''' <summary>
    ''' Always restricted to the current user's bookmarks, optionally narrowed to one
    ''' GefaehrdungsZeileId. Errors are only logged. The caller receives an empty list or the items
    ''' collected so far, which it cannot tell apart from having no bookmarks.
    ''' </summary>
    Public Shared Function ListeLadenAusDB(Optional ByVal GefaehrdungsZeileId As Integer? = Nothing) As List(Of GefaehrdungsZeileLesezeichen)
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False)
        Dim result As New List(Of GefaehrdungsZeileLesezeichen)
        Try
            Using cmdZeilen As New SqlCommand()
                cmdZeilen.Connection = CurrentConnection
                If GefaehrdungsZeileId.HasValue Then
                    cmdZeilen.CommandText = "SELECT gzl.*, oe.Id AS OrgId, OrgIdUnternehmen FROM GefaehrdungsZeileLesezeichen AS gzl INNER JOIN GefaehrdungsZeile AS gz ON gzl.GefaehrdungsZeileId = gz.id INNER JOIN GefaehrdungsBeurteilung GB ON gz.GefaehrdungsbeurteilungId = gb.id INNER JOIN OrganisationsEinheit OE ON gb.OrgId = oe.id WHERE BenutzerId = @BenutzerId AND GefaehrdungsZeileId = @GefaehrdungsZeileId ORDER BY Id ASC"
                    cmdZeilen.Parameters.AddWithValue("@GefaehrdungsZeileId", GefaehrdungsZeileId)
                Else
                    cmdZeilen.CommandText = "SELECT gzl.*, oe.Id AS OrgId, OrgIdUnternehmen FROM GefaehrdungsZeileLesezeichen AS gzl INNER JOIN GefaehrdungsZeile AS gz ON gzl.GefaehrdungsZeileId = gz.id INNER JOIN GefaehrdungsBeurteilung GB ON gz.GefaehrdungsbeurteilungId = gb.id INNER JOIN OrganisationsEinheit OE ON gb.OrgId = oe.id WHERE BenutzerId = @BenutzerId ORDER BY Id ASC"
                End If
                ' Both query variants need this parameter. If AktuellerBenutzer is Nothing,
                ' reading .Id throws a NullReferenceException, which the Catch turns into an empty
                ' result.
                cmdZeilen.Parameters.AddWithValue("@BenutzerId", AktuellerBenutzer.Id)
                DebugPrintSqlQuery(cmdZeilen)
                Dim tableZeilen As New DataTable()
                Dim adapter = New SqlDataAdapter(cmdZeilen)
                adapter.Fill(tableZeilen)

                For Each row As DataRow In tableZeilen.Rows
                    ' Each row goes through the DataRow constructor and therefore the same
                    ' reflection load as a single record, in ascending Id order.
                    Dim gf As New GefaehrdungsZeileLesezeichen(row)
                    result.Add(gf)
                Next
                ' This ReturnValue only feeds the debug log below; the method returns the list
                ' itself.
                rv.SetValues(True, tableZeilen.Rows.Count.ToString() + " Zeilen geladen")

            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von Lesezeichenliste " + If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return result

    End Function

End Class
