' Holds one row of the GefaehrdungsDokument table, which links a file path with a label and notes
' to a GefaehrdungszeileId. An instance can be filled by Id, filled from a DataRow, or built from
' a tag-delimited string. SpeichernInDB then picks insert, update or delete from Id and
' LoeschenVorgemerkt. Every query runs on the shared CurrentConnection. PathInf and Hash are
' derived from Pfad on first read and then cached.
Imports GefBU_ALLEVAN.DatabaseConnectionManager
Imports System.Data.SqlClient
Imports System.Security.Cryptography

Public Class GefaehrdungsDokument
    ''' <summary>
    ''' Id 0 marks a record that has never been stored. After an insert, SpeichernInDB replaces it
    ''' with the database-generated key.
    ''' </summary>
    Public Id As Integer = 0
    Public GefaehrdungszeileId As Integer = 0
    Public Bezeichnung As String = ""
    Public Hinweise As String = ""
    Public Pfad As String = ""
    ''' <summary>
    ''' When set, SpeichernInDB deletes the row instead of saving it. A record that was never stored
    ''' (Id 0) simply reports success.
    ''' </summary>
    Public Property LoeschenVorgemerkt As Boolean = False
    ''' <summary>
    ''' Backing cache for PathInf. It is created from Pfad on the first read.
    ''' </summary>
    Private Property _PathInfo As PathInfo = Nothing
    ''' <summary>
    ''' Builds an MD5 digest over the UTF-16 bytes of Pfad and writes each byte as two lowercase hex
    ''' digits, so the result is 32 characters (byte 10 becomes "0a"). Any exception, such as a
    ''' Nothing Pfad, is logged, and the string built so far is returned, possibly empty.
    ''' </summary>
    Public Function HashPfad()
        Dim sb As New Text.StringBuilder()
        Try
            Using HashMd5 As MD5 = MD5.Create()
                Dim data As Byte() = HashMd5.ComputeHash(Text.Encoding.Unicode.GetBytes(Pfad))
                For Each b As Byte In data
                    sb.Append(b.ToString("x2"))
                Next
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return sb.ToString()
    End Function
    Property PathInf As PathInfo
        Get
            ' The PathInfo is built only once. If Pfad is assigned directly afterwards, PathInf,
            ' FileName and DirectoryName keep reporting the old path.
            If _PathInfo Is Nothing Then _PathInfo = New PathInfo(Pfad)
            Return _PathInfo
        End Get
        Set
            ' Assigning a PathInfo also overwrites Pfad with its FullPath, so saving and hashing
            ' use the new path.
            _PathInfo = Value
            Pfad = _PathInfo.FullPath
        End Set
    End Property
    ReadOnly Property FileName As String
        Get
            Return PathInf.FileName
        End Get
    End Property
    ReadOnly Property DirectoryName As String
        Get
            Return PathInf.PathWithoutFilename
        End Get
    End Property
    ReadOnly Property DisplayMember As String
        Get
            ' The label is trimmed and the file name is added in brackets. For example,
            ' Bezeichnung " Plan " with file "a.pdf" gives "Plan (a.pdf)". A blank label shows
            ' only the file name.
            If Bezeichnung.Trim <> "" Then
                Return Bezeichnung.Trim & " (" & FileName & ")"
            Else
                Return FileName
            End If
        End Get
    End Property
    ReadOnly Property ValueMember As Integer
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Cached digest of Pfad. An empty value means it has not been computed yet.
    ''' </summary>
    Private Property _Hash As String = ""
    Public Property Hash As String
        Get
            ' Computed on the first read only. Assigning "" forces a new computation on the next
            ' read, while a later change to Pfad alone leaves the old digest in place.
            If _Hash = "" Then _Hash = HashPfad()
            Return _Hash
        End Get
        Set(value As String)
            _Hash = value
        End Set
    End Property

    Public Sub New()
        NLogger.Log.Trace("")
    End Sub

    ''' <summary>
    ''' Loads the row with this id. The ReturnValue is discarded, so if the row is missing the
    ''' fields keep their defaults.
    ''' </summary>
    Public Sub New(ByVal [id] As Integer)
        NLogger.Log.Trace("")
        LadenAusDB([id])
    End Sub

    Public Sub New(ByVal row As DataRow)
        NLogger.Log.Trace("")
        ' Fills the fields by reflection from the row's columns, via DatabaseOperations.
        LadenAusDataRowReflection(row)
    End Sub
    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New GefaehrdungsDokument, dr)
    End Function

    ''' <summary>
    ''' Reloads using the Id already set on this instance.
    ''' </summary>
    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        Return LadenAusDB(Me.Id)
    End Function
    Public Function LadenAusDB(ByVal [id] As Integer) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue

        Try
            Using cmdSelect = New SqlCommand("SELECT * FROM GefaehrdungsDokument WHERE Id = @Id",
                                             CurrentConnection)
                cmdSelect.Parameters.AddWithValue("@Id", [id])
                DatabaseOperations.DebugPrintSqlQuery(cmdSelect)

                Dim tbl As New DataTable
                Dim dataAdap = New SqlDataAdapter(cmdSelect)
                dataAdap.Fill(tbl)

                ' Only the first returned row is used. If no row matches, the fields stay
                ' unchanged and the result carries a "not found" message.
                If tbl.Rows.Count > 0 Then
                    rv.Success = LadenAusDataRowReflection(tbl.Rows(0)).Success
                Else
                    rv.SetValues(False, "ID '" & [id].ToString & "' nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            ' Any database error becomes a failed result with the exception text, after being
            ' logged.
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        Return rv
    End Function
    Public Function SpeichernInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue
        ' Order of the decision: a pending delete wins over saving. Otherwise Id 0 leads to an
        ' insert and any other Id leads to an update.
        If LoeschenVorgemerkt Then
            If Id > 0 Then
                rv = LoeschenInDB()
            Else
                rv.SetValues(True, "")
            End If
        Else
            If Id = 0 Then
                ' An insert needs the parent id. Without it the method returns early and nothing
                ' is sent to the database.
                If GefaehrdungszeileId = 0 Then
                    rv.SetValues(False, "GefaehrdungszeileId nicht gesetzt")
                    Return rv
                End If
                ' id ist 0, d.h. Eintrag noch nicht in db
                Try
                    Using sqlCommand As SqlCommand = New SqlCommand("INSERT INTO GefaehrdungsDokument 
                                                                (GefaehrdungszeileId,
                                                                Bezeichnung, 
                                                                Hinweise,
                                                                Pfad) 
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (@GefaehrdungszeileId,
                                                                @Bezeichnung, 
                                                                @Hinweise, 
                                                                @Pfad)", CurrentConnection)
                        sqlCommand.Parameters.AddWithValue("@GefaehrdungszeileId", Me.GefaehrdungszeileId)
                        sqlCommand.Parameters.AddWithValue("@Bezeichnung", Me.Bezeichnung)
                        sqlCommand.Parameters.AddWithValue("@Hinweise", Me.Hinweise)
                        sqlCommand.Parameters.AddWithValue("@Pfad", Me.Pfad)
                        DatabaseOperations.DebugPrintSqlQuery(sqlCommand)
                        ' The OUTPUT Inserted.Id clause makes ExecuteScalar return the new key,
                        ' which is stored in Id. A later save therefore takes the update branch.
                        Me.Id = CInt(sqlCommand.ExecuteScalar())
                        rv.Success = True
                    End Using

                Catch ex As Exception
                    rv.SetValues(False, ex.Message)
                    NLogger.Log.Error(ex)
                End Try
            Else
                Try
                    Using sqlCommand As SqlCommand = New SqlCommand("UPDATE GefaehrdungsDokument SET 
                                                                GefaehrdungszeileId = @GefaehrdungszeileId,
                                                                Bezeichnung = @Bezeichnung, 
                                                                Hinweise = @Hinweise, 
                                                                Pfad = @Pfad
                                                                WHERE Id = @Id", CurrentConnection)
                        sqlCommand.Parameters.AddWithValue("@Id", Me.Id)
                        sqlCommand.Parameters.AddWithValue("@GefaehrdungszeileId", Me.GefaehrdungszeileId)
                        sqlCommand.Parameters.AddWithValue("@Bezeichnung", Me.Bezeichnung)
                        sqlCommand.Parameters.AddWithValue("@Hinweise", Me.Hinweise)
                        sqlCommand.Parameters.AddWithValue("@Pfad", Me.Pfad)
                        DatabaseOperations.DebugPrintSqlQuery(sqlCommand)
                        Dim rowsAffected = sqlCommand.ExecuteNonQuery
                        ' Zero affected rows means no row had this Id. This is reported as a
                        ' failure, not as an exception.
                        If rowsAffected = 0 Then
                            rv.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                        Else
                            rv.Success = True
                        End If
                    End Using

                Catch ex As Exception
                    rv.SetValues(False, ex.Message)
                    NLogger.Log.Error(ex)
                End Try
            End If
        End If

        Return rv
    End Function
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue
        Try
            Using cmdDelete = New SqlCommand("DELETE FROM GefaehrdungsDokument WHERE Id = @Id", CurrentConnection)
                cmdDelete.Parameters.AddWithValue("@Id", Id)
                DatabaseOperations.DebugPrintSqlQuery(cmdDelete)
                Dim rowsAffected = cmdDelete.ExecuteNonQuery
                ' As with the update, deleting an Id that does not exist gives a failed result.
                If rowsAffected = 0 Then
                    rv.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    rv.Success = True
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        Return rv
    End Function
    Public Function Copy(Optional idNullSetzen As Boolean = False) As GefaehrdungsDokument
        ' MemberwiseClone makes a shallow copy. The clone shares the cached PathInfo object and
        ' starts with the same cached Hash.
        Dim ret As GefaehrdungsDokument = MemberwiseClone()
        ' Clearing both ids makes the copy save as a new row. The caller must first set
        ' GefaehrdungszeileId, or SpeichernInDB rejects the insert.
        If idNullSetzen Then
            ret.Id = 0
            ret.GefaehrdungszeileId = 0
        End If
        Return ret
    End Function

    Public Function ImportAusString(input As String, Optional ausDbLaden As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue
        Try
            ' Whitespace-only input fails. A Nothing input throws on Trim and ends up as a failed
            ' result through the catch block.
            If input.Trim <> "" Then
                ' The outer GEFAEHRDUNGSDOKUMENT block is cut out first, and each field is then
                ' read from that block. Id, GefaehrdungszeileId and Hash are not changed by the
                ' import.
                Dim inputTrimmed As String = Globales.StringZuschneiden(input, "<GEFAEHRDUNGSDOKUMENT>", "</GEFAEHRDUNGSDOKUMENT>", True, False, False).Trim
                Me.Bezeichnung = Globales.StringZuschneiden(inputTrimmed, "<BEZEICHNUNG>", "</BEZEICHNUNG>", True, False, True).Trim
                Me.Hinweise = Globales.StringZuschneiden(inputTrimmed, "<HINWEISE>", "</HINWEISE>", True, False, True).Trim
                Me.Pfad = Globales.StringZuschneiden(inputTrimmed, "<PFAD>", "</PFAD>", True, False, True).Trim
                rv.SetValues(True, Nothing)

            Else
                rv.SetValues(False, "Leerer String kann nicht geladen werden.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try

        Return rv
    End Function

    Public Function ExportAlsString() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue
        Dim sb As New Text.StringBuilder
        Try
            sb.AppendLine("<GEFAEHRDUNGSDOKUMENT>")
            ' Each field is wrapped in its own tags, in the same tag names that ImportAusString
            ' reads back.
            sb.AppendLine(Globales.StringZusammenfuegen(Bezeichnung, "<BEZEICHNUNG>", "</BEZEICHNUNG>"))
            sb.AppendLine(Globales.StringZusammenfuegen(Hinweise, "<HINWEISE>", "</HINWEISE>"))
            sb.AppendLine(Globales.StringZusammenfuegen(Pfad, "<PFAD>", "</PFAD>"))
            ' The HASH element is always written empty, and ImportAusString reads no HASH element.
            sb.AppendLine(Globales.StringZusammenfuegen("", "<HASH>", "</HASH>"))
            sb.AppendLine("</GEFAEHRDUNGSDOKUMENT>")
            ' On success, the second value of the result carries the exported text, not a status
            ' message.
            rv.SetValues(True, sb.ToString)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Builds one instance per row that has the given parent id. On an error, it logs it and
    ''' returns the list collected so far, which may be empty; callers cannot tell this apart from a
    ''' parent with no documents.
    ''' </summary>
    Public Shared Function ListeLadenAusDB(gefaehrdungszeileId As Integer) As List(Of GefaehrdungsDokument)
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue
        Dim ret As New List(Of GefaehrdungsDokument)
        Try
            Using cmdSelect = New SqlCommand("SELECT * FROM GefaehrdungsDokument WHERE GefaehrdungszeileId = @GefaehrdungszeileId",
                                             CurrentConnection)
                cmdSelect.Parameters.AddWithValue("@GefaehrdungszeileId", gefaehrdungszeileId)
                DatabaseOperations.DebugPrintSqlQuery(cmdSelect)

                Dim tbl As New DataTable
                Dim dataAdap = New SqlDataAdapter(cmdSelect)
                dataAdap.Fill(tbl)
                For Each dataRow As DataRow In tbl.Rows
                    ' Each row goes through the DataRow constructor, so no further query is run
                    ' per document.
                    ret.Add(New GefaehrdungsDokument(dataRow))
                Next
                rv.SetValues(True, tbl.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return ret
    End Function
End Class
