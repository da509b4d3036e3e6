''' <summary>
''' Maps rows of the LesezeichenTyp table to objects and saves, deletes and lists them through
''' SqlCommand on DatabaseConnectionManager.CurrentConnection. A single object is filled either by
''' querying its Id or from a DataRow, and both paths end in
''' DatabaseOperations.ObjektLadenAusDataRowReflection. SpeichernInDB inserts when Id is not
''' positive and updates otherwise, then writes the new Id or the change time back into the object.
''' The shared LesezeichenTypListe is loaded on its first read through ListeLadenAusDB, which saves
''' default categories until at least three exist. Instance methods report their outcome as a
''' ReturnValue and log exceptions instead of rethrowing them.
''' </summary>
Public Class LesezeichenTyp

    ''' <summary>
    ''' 0 marks an object that has not been stored yet. SpeichernInDB inserts whenever Id is 0 or
    ''' negative and afterwards holds the generated key here.
    ''' </summary>
    Public Id As Integer = 0
    ''' <summary>
    ''' Written unchanged on both insert and update. ListeLadenAusDB filters on this column when it
    ''' is given a user id.
    ''' </summary>
    Public BenutzerId As Integer = 0 ' Wenn nicht 0, dann gehört der Typ nur einem Benutzer
    ''' <summary>
    ''' The packed ARGB integer is the value that is stored in and loaded from the FarbeARGB column.
    ''' Farbe is only a view over it.
    ''' </summary>
    Public FarbeARGB As Integer
    ''' <summary>
    ''' Converts on every access, so setting Farbe changes at once what SpeichernInDB writes.
    ''' Color.FromArgb returns an unnamed color, so a value read back never equals Color.Red with =
    ''' even when the ARGB matches. Compare ToArgb values instead.
    ''' </summary>
    Public Property Farbe As Color
        Get
            Return Color.FromArgb(FarbeARGB)
        End Get
        Set(value As Color)
            FarbeARGB = value.ToArgb
        End Set
    End Property
    Public Bezeichnung As String = ""
    ''' <summary>
    ''' Sent as a parameter on insert and update. The defaults created by ListeLadenAusDB leave it
    ''' False.
    ''' </summary>
    Public IstVorgabe As Boolean = False

    ''' <summary>
    ''' SpeichernInDB never sends these four values from the object. The database fills the dates
    ''' with GETDATE() and takes the user ids from the current user. Only an update copies
    ''' GeaendertAm back, so after an insert the dates stay Nothing until the object is reloaded.
    ''' </summary>
    Public ErstelltAm As DateTime? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As DateTime? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing

    ''' <summary>
    ''' Lazy shared cache for all callers. A read while the backing field is Nothing triggers a
    ''' database load, which may also insert default rows. Assigning Nothing forces a reload on the
    ''' next read.
    ''' </summary>
    Public Shared Property LesezeichenTypListe As List(Of LesezeichenTyp)
        Get
            If _LesezeichenTypListe Is Nothing Then
                LesezeichenTypListeLadenAusDb()
            End If
            Return _LesezeichenTypListe
        End Get
        Set(value As List(Of LesezeichenTyp))
            _LesezeichenTypListe = value
        End Set
    End Property
    ''' <summary>
    ''' LesezeichenTypListeLadenAusDb writes this field directly and bypasses the property setter.
    ''' </summary>
    Private Shared _LesezeichenTypListe As List(Of LesezeichenTyp)

    Public Sub New()
        NLogger.Log.Trace("")
    End Sub

    ''' <summary>
    ''' The ReturnValue of LadenAusDB is discarded here. When no row is found, the Id field stays 0,
    ''' and that is the only visible sign of the failure.
    ''' </summary>
    Public Sub New(id As Integer)
        NLogger.Log.Trace("")
        LadenAusDB(id)
    End Sub

    ''' <summary>
    ''' ListeLadenAusDB uses this constructor for each result row.
    ''' </summary>
    Public Sub New(row As DataRow)
        NLogger.Log.Trace("")
        LadenAusDataRowReflection(row)
    End Sub

    ''' <summary>
    ''' Laden Objekt ID, wenn über Id nicht aufrufbar
    ''' </summary>
    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        ' Passes Me, a freshly constructed instance and the row to the shared reflection helper,
        ' and returns the helper's ReturnValue unchanged.
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New LesezeichenTyp, dr)
    End Function

    ''' <summary>
    ''' Reloads from the object's current Id, which overwrites any unsaved changes in memory.
    ''' </summary>
    Public Overloads Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        Return LadenAusDB(Id)
    End Function

    Public Overloads Function LadenAusDB(id As Integer) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False)

        Try
            Using command As New SqlClient.SqlCommand("SELECT * FROM LesezeichenTyp WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                command.Parameters.AddWithValue("@Id", id)

                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(command)
                da.Fill(dt)
                ' Only the first row is used. When no row is found, the object is left untouched
                ' and the message names the missing id.
                If dt.Rows.Count > 0 Then
                    rv.Success = LadenAusDataRowReflection(dt.Rows(0)).Success
                Else
                    rv.SetValues(False, "Lesezeichen-Typ mit der ID " & id & " nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            ' Errors such as a closed connection become a failed ReturnValue with the exception
            ' text, so callers must check Success.
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Laden von Lesezeichen-Typ ID '" & id.ToString & "' " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv

    End Function

    ''' <summary>
    ''' Each branch runs a single statement with an OUTPUT clause, so the value that is written back
    ''' comes from ExecuteScalar without a second query.
    ''' </summary>
    Public Function SpeichernInDB() As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False)

        ' With no current user, the nullable id goes through IstDBNull with DBNull.Value as the
        ' alternative for both audit user parameters.
        Dim AktuellerBenutzerId As Integer? = Nothing
        If AktuellerBenutzer IsNot Nothing Then
            AktuellerBenutzerId = AktuellerBenutzer.Id
        End If

        If Id <= 0 Then
            'Neuer Datensatz
            Try
                ' OUTPUT Inserted.Id returns the identity generated for the new row as the only
                ' scalar.
                Using command As New SqlClient.SqlCommand("INSERT INTO LesezeichenTyp 
                                                                (BenutzerId,
                                                                FarbeARGB, 
                                                                Bezeichnung,
                                                                IstVorgabe,
                                                                ErstelltAm,
                                                                ErstelltDurchBenutzerId,
                                                                GeaendertAm,
                                                                GeaendertDurchBenutzerId) 
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (@BenutzerId,
                                                                @FarbeARGB, 
                                                                @Bezeichnung,
                                                                @IstVorgabe,
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId,
                                                                GETDATE(),
                                                                @GeaendertDurchBenutzerId)", DatabaseConnectionManager.CurrentConnection)

                    command.Parameters.AddWithValue("@BenutzerId", BenutzerId)
                    command.Parameters.AddWithValue("@FarbeARGB", FarbeARGB)
                    command.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                    command.Parameters.AddWithValue("@IstVorgabe", IstVorgabe)

                    command.Parameters.AddWithValue("@ErstelltDurchBenutzerId", IstDBNull(AktuellerBenutzerId, DBNull.Value))
                    command.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(AktuellerBenutzerId, DBNull.Value))

                    DatabaseOperations.DebugPrintSqlQuery(command)

                    ' Once Id is assigned, later calls take the update branch. If ExecuteScalar
                    ' throws, Id keeps its previous value.
                    Id = CInt(command.ExecuteScalar)
                    rv.Success = True

                End Using

            Catch ex As Exception
                rv.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try

        Else

            'Update
            Try
                ' OUTPUT Inserted.GeaendertAm returns the new change time. When WHERE matches no
                ' row, there is no result row and ExecuteScalar returns Nothing.
                Using command As New SqlClient.SqlCommand("UPDATE LesezeichenTyp SET 
                                                            BenutzerId = @BenutzerId,
                                                            FarbeARGB = @FarbeARGB, 
                                                            Bezeichnung = @Bezeichnung, 
                                                            IstVorgabe = @IstVorgabe,
                                                            GeaendertAm = GETDATE(),
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId
                                                            OUTPUT Inserted.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)


                    command.Parameters.AddWithValue("@Id", Id)
                    command.Parameters.AddWithValue("@BenutzerId", BenutzerId)
                    command.Parameters.AddWithValue("@FarbeARGB", FarbeARGB)
                    command.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                    command.Parameters.AddWithValue("@IstVorgabe", IstVorgabe)
                    command.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(AktuellerBenutzerId, DBNull.Value))

                    DatabaseOperations.DebugPrintSqlQuery(command)

                    Dim geandertAmAusDb = command.ExecuteScalar()
                    ' Nothing means no row had this Id, for example after a deletion. GeaendertAm
                    ' in the object is then left unchanged.
                    If geandertAmAusDb Is Nothing Then
                        rv.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                    Else
                        GeaendertAm = CDate(geandertAmAusDb)
                        rv.Success = True
                    End If

                End Using

            Catch ex As Exception
                rv.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try

        End If

        NLogger.Log.Debug("Speichern von Lesezeichen-Typ '" & Bezeichnung & "' " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv

    End Function

    ''' <summary>
    ''' Deletes by the current Id but does not reset it. A later SpeichernInDB then takes the update
    ''' branch, finds no row and reports failure.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue

        NLogger.Log.Trace("")

        Dim myReturnValue As New ReturnValue(False)
        Try

            Dim sql = "DELETE FROM LesezeichenTyp WHERE Id = @Id"
            Using command As New SqlClient.SqlCommand
                command.CommandText = sql
                command.Connection = DatabaseConnectionManager.CurrentConnection
                command.Parameters.AddWithValue("@Id", Id)
                DatabaseOperations.DebugPrintSqlQuery(command)
                Dim AnzahlGeloeschterZeilen = command.ExecuteNonQuery()

                ' Zero affected rows means no record had this Id, for example an unsaved object
                ' with Id 0.
                If AnzahlGeloeschterZeilen = 0 Then
                    myReturnValue.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    myReturnValue.Success = True
                End If
            End Using
        Catch ex As Exception
            myReturnValue.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Löschen von Lesezeichen-Typ '" & Bezeichnung & "' (ID '" & Id.ToString & "') " & If(myReturnValue.Success, "erfolgreich.", "fehlgeschlagen."))
        Return myReturnValue

    End Function

    ''' <summary>
    ''' Without BenutzerId every row is read; with it, only that user's rows are read, ordered by
    ''' Id. On an exception the error is only logged and the list built so far is returned, possibly
    ''' empty.
    ''' </summary>
    Public Shared Function ListeLadenAusDB(Optional BenutzerId As Integer? = Nothing) As List(Of LesezeichenTyp)

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False)

        Dim myList = New List(Of LesezeichenTyp)()

        Dim dt As DataTable
        Try
            Using command As New SqlClient.SqlCommand


                command.Connection = DatabaseConnectionManager.CurrentConnection

                ' Passing 0 explicitly selects the rows whose BenutzerId is 0, not all rows.
                If BenutzerId Is Nothing Then
                    command.CommandText = "SELECT * FROM LesezeichenTyp ORDER BY Id ASC"
                Else
                    command.CommandText = "SELECT * FROM LesezeichenTyp WHERE BenutzerId = @BenutzerId ORDER BY Id ASC"
                    command.Parameters.AddWithValue("@BenutzerId", BenutzerId)
                End If

                DatabaseOperations.DebugPrintSqlQuery(command)

                dt = New DataTable
                Dim da = New SqlClient.SqlDataAdapter(command)
                da.Fill(dt)

                For Each dr As DataRow In dt.Rows
                    Dim lesezeichenTyp = New LesezeichenTyp(dr)
                    myList.Add(lesezeichenTyp)
                Next

                ' The three chained checks fill the list up to three entries. With 0 rows all
                ' three defaults are created, with 1 row Kategorie 2 and 3, with 2 rows only
                ' Kategorie 3, and with 3 or more none. Each default is saved at once for
                ' AktuellerBenutzer.Id and added even if saving fails.
                If myList.Count = 0 Then
                    Dim lsTyp1 As New LesezeichenTyp With {
                            .BenutzerId = AktuellerBenutzer.Id,
                            .Farbe = Color.Red,
                            .Bezeichnung = "Kategorie 1"
                        }
                    lsTyp1.SpeichernInDB()
                    myList.Add(lsTyp1)
                End If

                If myList.Count = 1 Then
                    Dim lsTyp2 As New LesezeichenTyp With {
                            .BenutzerId = AktuellerBenutzer.Id,
                            .Farbe = Color.Yellow,
                            .Bezeichnung = "Kategorie 2"
                        }
                    lsTyp2.SpeichernInDB()
                    myList.Add(lsTyp2)
                End If

                If myList.Count = 2 Then
                    Dim lsTyp3 As New LesezeichenTyp With {
                            .BenutzerId = AktuellerBenutzer.Id,
                            .Farbe = Color.LightGreen,
                            .Bezeichnung = "Kategorie 3"
                        }
                    lsTyp3.SpeichernInDB()
                    myList.Add(lsTyp3)
                End If

                ' The count covers database rows only, not added defaults. rv is used only for the
                ' log line below.
                rv.SetValues(True, dt.Rows.Count().ToString & " Zeilen geladen") ' Gebe mir die Anzahl geladener Zeilen zurück


            End Using

        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Laden von Lesezeichentypen " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return myList

    End Function

    ''' <summary>
    ''' Replaces the shared cache with a fresh unfiltered load. Call it after changes so that
    ''' LesezeichenTypListe reflects the database.
    ''' </summary>
    Public Shared Sub LesezeichenTypListeLadenAusDb()

        NLogger.Log.Trace("")

        _LesezeichenTypListe = ListeLadenAusDB()

    End Sub

End Class
