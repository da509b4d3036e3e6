' Maps one row of the IDatenbankObjekt table, with its key Id and audit fields, to an object that
' can load, save, delete and copy itself, and can also load the whole table as a list. Id chooses
' the path: zero or less means no stored row, so SpeichernInDB inserts and then keeps the
' generated key, and later calls update. Every query runs on CurrentConnection, and exceptions are
' caught and logged instead of propagating.
Option Explicit On

Public Class IDatenbankObjekt

    ''' <summary>
    ''' SpeichernInDB chooses between INSERT and UPDATE by testing for an Id of zero or less. The
    ''' audit fields are Nullable, so an object that was never loaded has no dates or user ids.
    ''' </summary>
    Public Id As Integer = 0
    Public ErstelltAm As Date? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As Date? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing

    Public Sub New()
        log.Trace("")
    End Sub

    ''' <summary>
    ''' The ReturnValue is discarded. LadenAusDB never assigns Id itself, so when no row is found Id
    ''' stays 0, and a later SpeichernInDB inserts a new row.
    ''' </summary>
    Public Sub New(id As Integer)
        log.Trace("")
        LadenAusDB(id)
    End Sub

    ''' <summary>
    ''' No query runs here, which lets ListeLadenAusDB build one object per row of its single result
    ''' without extra round trips.
    ''' </summary>
    Public Sub New(row As DataRow)
        log.Trace("")
        LadenAusDataRowReflection(row)
    End Sub

    ' -----------------------------------------------------------------------------
    ' Methoden für die Zugriffe auf die Datenbank
    ' -----------------------------------------------------------------------------
    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue
        log.Trace("")
        ' The fresh instance is built with the parameterless constructor, which only logs.
        ' Building it with either of the other constructors here would call back into loading and
        ' recurse without end.
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New IDatenbankObjekt, dr)
    End Function


    Public Function LadenAusDB() As ReturnValue
        log.Trace("")
        Return LadenAusDB(Id)
    End Function

    Public Function LadenAusDB(objektId As Integer) As ReturnValue
        log.Trace("")

        ' Zunächst einmal wird der Rückgabewert auf FAlSE gesetzt, 
        ' also dass ein Fehler aufgetreten ist. Dies wird dann auf 
        ' TRUE gesetzt, wenn wir alles ordnungsgemäß ausgeführt haben. 
        Dim rc As New ReturnValue(False, "")

        Try
            ' SqlDataAdapter.Fill opens a closed connection itself and closes it again, whereas
            ' the ExecuteScalar and ExecuteNonQuery calls below need CurrentConnection already
            ' open.
            Using cmd As New SqlClient.SqlCommand("SELECT * FROM IDatenbankObjekt WHERE Id = @Id", CurrentConnection)
                cmd.Parameters.AddWithValue("@Id", objektId)

                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(cmd)

                da.Fill(dt)

                If (dt.Rows.Count > 0) Then
                    ' Only the Success flag of the row loader is taken over, not its message. For
                    ' a missing objectId such as 42, the else branch reports "Objekt mit der ID 42
                    ' nicht gefunden."
                    rc.Success = LadenAusDataRowReflection(dt.Rows(0)).Success
                Else
                    rc.SetValues(False, "Objekt mit der ID " & objektId & " nicht gefunden.")
                End If
            End Using

        Catch ex As Exception
            rc.SetValues(False, ex.Message)
            log.Error(ex)
        End Try

        log.Debug("Laden von ID '" & objektId.ToString & "' " & If(rc.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rc
    End Function

    Public Function SpeichernInDB() As ReturnValue
        log.Trace("")

        ' Zunächst einmal wird der Rückgabewert auf FAlSE gesetzt, 
        ' also dass ein Fehler aufgetreten ist. Dies wird dann auf 
        ' TRUE gesetzt, wenn wir alles ordnungsgemäß ausgeführt haben. 
        Dim rc As New ReturnValue(False, "")

        If (Id <= 0) Then
            ' Objekt wird neu erzeugt, INSERT

            Try
                ' Both timestamps come from the server's GETDATE() and both user ids from
                ' AktuellerBenutzer.Id. Only Id is written back below, so this object's date and
                ' user fields keep their old values until the next LadenAusDB.
                Using cmd As New SqlClient.SqlCommand("INSERT INTO IDatenbankObjekt 
                                                                (
                                                                ErstelltAm,
                                                                ErstelltDurchBenutzerId,
                                                                GeaendertAm,
                                                                GeaendertDurchBenutzerId) 
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId,
                                                                GETDATE(),
                                                                @GeaendertDurchBenutzerId)", CurrentConnection)
                    cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", AktuellerBenutzer.Id)
                    cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", AktuellerBenutzer.Id)

                    DebugPrintSqlQuery(cmd)

                    ' OUTPUT Inserted.Id returns the new key as a single-row result, which
                    ' ExecuteScalar reads from the first column.
                    Me.Id = CType(cmd.ExecuteScalar(), Integer)
                    rc.Success = True
                End Using
            Catch ex As Exception
                rc.SetValues(False, ex.Message)
                log.Error(ex)
            End Try
        Else
            ' Objekt ist in der Datenbank bereits vorhanden, UPDATE
            Try
                Using cmd As New SqlClient.SqlCommand("UPDATE IDatenbankObjekt SET 
                                                                GeaendertAm = GETDATE(),
                                                                GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId
                                                                OUTPUT INSERTED.GeaendertAm
                                                                WHERE Id = @Id", CurrentConnection)
                    cmd.Parameters.AddWithValue("@Id", Id)
                    cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", AktuellerBenutzer.Id)

                    DebugPrintSqlQuery(cmd)

                    Dim o As Object = cmd.ExecuteScalar
                    ' When no row has this Id, the OUTPUT clause yields no row and ExecuteScalar
                    ' returns Nothing. That case is reported as failure rather than cast.
                    If (o Is Nothing) Then
                        rc.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                    Else
                        ' Only GeaendertAm is refreshed in memory; GeaendertDurchBenutzerId keeps
                        ' its previous local value.
                        GeaendertAm = CType(o, DateTime)
                        rc.Success = True
                    End If
                End Using
            Catch ex As Exception
                rc.SetValues(False, ex.Message)
                log.Error(ex)
            End Try
        End If

        log.Debug("Speichern von ID '" & Id & "' " & If(rc.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rc
    End Function

    Public Function LoeschenInDB() As ReturnValue
        log.Trace("")

        Dim rc As New ReturnValue(False, "")

        Try
            Using cmd As New SqlClient.SqlCommand("DELETE FROM IDatenbankObjekt WHERE Id = @Id", CurrentConnection)

                cmd.Parameters.AddWithValue("@Id", Id)

                DebugPrintSqlQuery(cmd)

                Dim anzahl As Integer = cmd.ExecuteNonQuery
                ' Zero affected rows means no row with this Id existed. Id is not reset after a
                ' delete, so a later SpeichernInDB takes the UPDATE path and fails with its
                ' not-updated message.
                If (anzahl = 0) Then
                    rc.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    rc.Success = True
                End If
            End Using

        Catch ex As Exception
            rc.SetValues(False, ex.Message)
            log.Error(ex)
        End Try

        log.Debug("Löschen von ID '" & Id.ToString & "' " & If(rc.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rc
    End Function

    Public Function Copy(Optional idNullSetzen As Boolean = False) As IDatenbankObjekt
        ' The fields declared in this class are all value types, so the copy shares no state with
        ' the original. With idNullSetzen True the copy has Id 0, and saving it inserts a new row
        ' instead of updating the original's.
        Dim obj = DirectCast(MemberwiseClone(), IDatenbankObjekt)
        If idNullSetzen = True Then
            obj.Id = 0
        End If
        Return obj
    End Function

    ''' <summary>
    ''' The list is returned, not the ReturnValue, which only feeds the log line. A caller therefore
    ''' gets an empty list both for an empty table and after a failed query, and any rows added
    ''' before an exception remain in the list.
    ''' </summary>
    Public Shared Function ListeLadenAusDB() As List(Of IDatenbankObjekt)

        log.Trace("")
        Dim rc As New ReturnValue(False, "")
        Dim result As New List(Of IDatenbankObjekt)

        Try
            Using cmd As New SqlClient.SqlCommand

                cmd.Connection = CurrentConnection
                cmd.CommandText = "SELECT * FROM IDatenbankObjekt"

                DebugPrintSqlQuery(cmd)

                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                da.Fill(dt)

                For Each dr As DataRow In dt.Rows
                    result.Add(New IDatenbankObjekt(dr))
                Next
                rc.SetValues(True, dt.Rows.Count.ToString & " Zeilen geladen")
            End Using

        Catch ex As Exception
            rc.SetValues(False, ex.Message)
            log.Error(ex)
        End Try

        log.Debug("Laden von Liste " & If(rc.Success, "erfolgreich.", "fehlgeschlagen."))
        Return result
    End Function


End Class
