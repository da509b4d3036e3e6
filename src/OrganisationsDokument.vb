' Holds a document entry that belongs to an organisation unit (OrgId), with a label, notes and a
' file path, and persists it in the OrganisationsDokument table. Values derived from the path
' (file name, directory, display text and an MD5 hash of Pfad) are computed on first use and
' cached in private members. SpeichernInDB checks the deletion mark first, then inserts when Id is
' 0, which requires OrgId, or updates otherwise. ImportAusString and ExportAlsString move the
' three text fields to and from a tagged text block. ListeLadenAusDB builds objects from rows for
' one unit or, through a join with Organisationseinheit, for every unit whose OrgIdUnternehmen
' matches.
Imports System.Security.Cryptography
Imports System.Text

Public Class OrganisationsDokument

    Public Id As Integer = 0
    Public OrgId As Integer = 0
    Public Bezeichnung As String = ""
    Public Hinweise As String = ""
    Public Pfad As String = ""
    ''' <summary>
    ''' Not stored in the table. It only switches SpeichernInDB into delete mode.
    ''' </summary>
    Public Property LoeschenVorgemerkt As Boolean = False

    ''' <summary>
    ''' Id and a display text are exposed under these names so that list controls can bind to them.
    ''' </summary>
    Public ReadOnly Property ValueMember As Integer
        Get
            Return Id
        End Get
    End Property

    Public ReadOnly Property DisplayMember As String
        Get
            ' A blank or whitespace-only Bezeichnung falls back to the file name alone. Otherwise
            ' the trimmed label is followed by the file name in parentheses.
            If Bezeichnung.Trim <> "" Then
                Return Bezeichnung.Trim & " (" & FileName & ")"
            Else
                Return FileName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Built from Pfad on first use and then kept. Changing Pfad directly afterwards leaves
    ''' FileName and DirectoryName on the old path, while assigning PathInf keeps them in step.
    ''' </summary>
    Private Property _PathInfo As PathInfo = Nothing
    Public Property PathInf As PathInfo
        Get
            If _PathInfo Is Nothing Then
                _PathInfo = New PathInfo(Pfad)
            End If
            Return _PathInfo
        End Get
        Set(value As PathInfo)
            ' Copies FullPath into Pfad so that the saved column matches the assigned path.
            _PathInfo = value
            Pfad = _PathInfo.FullPath
        End Set
    End Property

    ''' <summary>
    ''' Gibt den Dateinamen zurück
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            Return PathInf.FileName
        End Get
    End Property

    ''' <summary>
    ''' Gibt das Verzeichnis zur Datei zurück
    ''' </summary>
    Public ReadOnly Property DirectoryName As String
        Get
            Return PathInf.PathWithoutFilename
        End Get
    End Property

    ''' <summary>
    ''' Hash: Identifiziert eindeutig den Pfad und Dateinamen
    ''' </summary>
    Private Property _Hash As String = ""
    ''' <summary>
    ''' An empty string means the hash has not been computed yet. Setting "" forces a recompute on
    ''' the next read. Once cached, the hash does not follow later changes to Pfad.
    ''' </summary>
    Public Property Hash As String
        Get
            If _Hash = "" Then
                _Hash = HashPfad()
            End If
            Return _Hash
        End Get
        Set(value As String)
            _Hash = value
        End Set
    End Property
    ''' <summary>
    ''' MD5 over Pfad encoded as UTF-16 (Encoding.Unicode), returned as 32 lowercase hex characters.
    ''' Paths that differ only in case therefore give different hashes. On an exception the result
    ''' is "", and the Hash getter tries again on its next read.
    ''' </summary>
    Public Function HashPfad()

        Dim hash1 As New StringBuilder()

        Try
            Using md5Hash = MD5.Create()
                Dim inputBytes As Byte() = Encoding.Unicode.GetBytes(Pfad)
                Dim hashBytes As Byte() = md5Hash.ComputeHash(inputBytes)

                For Each x As Byte In hashBytes
                    ' "x2" gives two lowercase hex digits per byte, with a leading zero, so byte
                    ' 10 becomes "0a".
                    hash1.Append(x.ToString("x2"))
                Next
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        Return hash1.ToString()

    End Function

    Public Sub New()
        NLogger.Log.Trace("")
    End Sub

    Public Sub New(id As Integer)
        NLogger.Log.Trace("")
        ' The ReturnValue is discarded. If no row is found, Id stays 0.
        LadenAusDB(id)
    End Sub

    Public Sub New(row As DataRow)
        NLogger.Log.Trace("")
        LadenAusDataRowReflection(row)
    End Sub

    ''' <summary>
    ''' Laden Objekt Id, wenn über Id nicht aufrufbar
    ''' </summary>
    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        ' Hands Me, a fresh instance and the row to the shared reflection helper and returns its
        ' result.
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New OrganisationsDokument, dr)
    End Function

    Public Overloads Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        ' Reloads from the current Id and overwrites unsaved changes.
        Return LadenAusDB(Id)
    End Function

    Public Overloads Function LadenAusDB(id As Integer) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False)

        Try
            Using command As New SqlClient.SqlCommand("SELECT * FROM OrganisationsDokument WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                command.Parameters.AddWithValue("@Id", id)
                DatabaseOperations.DebugPrintSqlQuery(command)

                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(command)
                da.Fill(dt)
                ' Only the first row is used. Without a row, the object keeps its current values.
                If dt.Rows.Count > 0 Then
                    rv.Success = LadenAusDataRowReflection(dt.Rows(0)).Success
                Else
                    rv.SetValues(False, "ID '" & id.ToString & "' nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        Return rv

    End Function

    ''' <summary>
    ''' The deletion mark is checked before anything else. A marked object with Id 0 or lower
    ''' succeeds without database access. Only Id exactly 0 inserts, so a negative Id goes to the
    ''' update branch, matches no row and reports failure.
    ''' </summary>
    Public Function SpeichernInDB(Optional untergeordneteSpeichern As Boolean = False) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False)

        If LoeschenVorgemerkt Then
            ' Löschenflag
            If Id > 0 Then
                ' Returns straight after deleting and does not insert or update. Id keeps its
                ' value.
                rv = LoeschenInDB()
            Else
                ' Kein Speicherbedarf, da Neuanlage und löschen vorgemerkt
                rv.SetValues(True)
            End If
            Return rv
        End If

        If Id = 0 Then
            'Neuer Datensatz

            If OrgId = 0 Then

                ' A new record needs its owning unit. This is checked before the database is
                ' touched.
                rv.SetValues(False, "OrgId nicht gesetzt")
                Return rv

            End If

            Try
                ' OUTPUT Inserted.Id returns the generated key as the scalar result.
                Using command As New SqlClient.SqlCommand("INSERT INTO OrganisationsDokument 
                                                                (OrgId,
                                                                Bezeichnung, 
                                                                Hinweise,
                                                                Pfad) 
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (@OrgId,
                                                                @Bezeichnung, 
                                                                @Hinweise, 
                                                                @Pfad)", DatabaseConnectionManager.CurrentConnection)
                    command.Parameters.AddWithValue("@OrgId", OrgId)
                    command.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                    command.Parameters.AddWithValue("@Hinweise", Hinweise)
                    command.Parameters.AddWithValue("@Pfad", Pfad)
                    DatabaseOperations.DebugPrintSqlQuery(command)

                    ' Once Id is set, the next call updates this row instead of inserting again.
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
                Using command As New SqlClient.SqlCommand("UPDATE OrganisationsDokument SET 
                                                                OrgId = @OrgId,
                                                                Bezeichnung = @Bezeichnung, 
                                                                Hinweise = @Hinweise, 
                                                                Pfad = @Pfad
                                                                WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                    command.Parameters.AddWithValue("@Id", Id)
                    command.Parameters.AddWithValue("@OrgId", OrgId)
                    command.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                    command.Parameters.AddWithValue("@Hinweise", Hinweise)
                    command.Parameters.AddWithValue("@Pfad", Pfad)
                    DatabaseOperations.DebugPrintSqlQuery(command)

                    ' ExecuteNonQuery returns the number of affected rows, and 0 means no row has
                    ' this Id.
                    If command.ExecuteNonQuery = 0 Then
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

        Return rv

    End Function

    ''' <summary>
    ''' Deletes by Id whether or not LoeschenVorgemerkt is set, and leaves Id unchanged.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False)

        Try

            Using command As New SqlClient.SqlCommand("DELETE FROM OrganisationsDokument WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                command.Parameters.AddWithValue("@Id", Id)
                DatabaseOperations.DebugPrintSqlQuery(command)
                Dim AnzahlGeloeschterZeilen = command.ExecuteNonQuery()

                If AnzahlGeloeschterZeilen = 0 Then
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

    Public Function Copy(Optional idNullSetzen As Boolean = False) As OrganisationsDokument

        ' MemberwiseClone is shallow, so the copy shares the cached PathInfo object with the
        ' original and takes over _Hash and LoeschenVorgemerkt.
        Dim myNewCopy As OrganisationsDokument = MemberwiseClone()

        ' Resetting both ids makes a later save insert a new row. OrgId must be set again first,
        ' or SpeichernInDB fails with "OrgId nicht gesetzt".
        If idNullSetzen = True Then
            myNewCopy.Id = 0
            myNewCopy.OrgId = 0
        End If

        Return myNewCopy

    End Function

    ''' <summary>
    ''' Fills only Bezeichnung, Hinweise and Pfad; Id and OrgId stay as they are. Whitespace-only
    ''' input fails without changing anything. Nothing as input throws on Trim, and the exception is
    ''' caught and turned into a failed ReturnValue.
    ''' </summary>
    Public Function ImportAusString(input As String, Optional ausDbLaden As Boolean = False) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False)

        Try

            If input.Trim <> "" Then

                ' The outer block is cut out first, and each field tag is then searched only
                ' inside it.
                Dim inputDokument As String = StringZuschneiden(input, "<ORGANISATIONSDOKUMENT>", "</ORGANISATIONSDOKUMENT>", True, False, False).Trim

                Me.Bezeichnung = StringZuschneiden(inputDokument, "<BEZEICHNUNG>", "</BEZEICHNUNG>", True, False, True).Trim
                Me.Hinweise = StringZuschneiden(inputDokument, "<HINWEISE>", "</HINWEISE>", True, False, True).Trim
                ' Setting Pfad here does not refresh a PathInf or Hash that has already been
                ' cached.
                Me.Pfad = StringZuschneiden(inputDokument, "<PFAD>", "</PFAD>", True, False, True).Trim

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

    ''' <summary>
    ''' The produced text is returned as the second value of SetValues(True, ...), the same slot
    ''' that carries error messages elsewhere. Id and OrgId are not exported, so an object imported
    ''' from this text needs OrgId before it can be saved.
    ''' </summary>
    Public Function ExportAlsString() As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False)

        Dim Result As New StringBuilder

        Try

            ' Each AppendLine ends its part with a line break, so the block has one line per tag
            ' pair.
            Result.AppendLine("<ORGANISATIONSDOKUMENT>")
            Result.AppendLine(StringZusammenfuegen(Bezeichnung, "<BEZEICHNUNG>", "</BEZEICHNUNG>"))
            Result.AppendLine(StringZusammenfuegen(Hinweise, "<HINWEISE>", "</HINWEISE>"))
            Result.AppendLine(StringZusammenfuegen(Pfad, "<PFAD>", "</PFAD>"))
            Result.AppendLine("</ORGANISATIONSDOKUMENT>")

            rv.SetValues(True, Result.ToString)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try

        Return rv

    End Function

    ''' <summary>
    ''' With orgIdIstUnternehmensId False, only documents whose OrgId equals the argument are read.
    ''' With True, the inner join returns documents whose unit is the argument or whose unit's
    ''' OrgIdUnternehmen equals it. Documents whose OrgId has no Organisationseinheit row are
    ''' dropped. On error, the list built so far is returned.
    ''' </summary>
    Public Shared Function ListeLadenAusDB(orgId As Integer, orgIdIstUnternehmensId As Boolean) As List(Of OrganisationsDokument)

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False)

        Dim returnList = New List(Of OrganisationsDokument)()

        Dim dt As DataTable
        Try

            Using command As New SqlClient.SqlCommand

                command.Connection = DatabaseConnectionManager.CurrentConnection

                If orgIdIstUnternehmensId = False Then
                    command.CommandText = "SELECT * FROM OrganisationsDokument WHERE OrgId = @orgId"
                Else
                    command.CommandText = "SELECT OrganisationsDokument.* FROM OrganisationsDokument 
                                                INNER JOIN Organisationseinheit ON OrganisationsDokument.OrgId = Organisationseinheit.Id
                                                WHERE OrganisationsDokument.OrgId = @orgId OR Organisationseinheit.OrgIdUnternehmen = @orgId"
                End If

                ' One parameter serves both conditions of the joined query.
                command.Parameters.AddWithValue("@orgId", orgId)

                DatabaseOperations.DebugPrintSqlQuery(command)

                dt = New DataTable
                Dim da = New SqlClient.SqlDataAdapter(command)
                da.Fill(dt)

                For Each dr As DataRow In dt.Rows
                    returnList.Add(New OrganisationsDokument(dr))
                Next

                ' rv is neither returned nor logged. Callers see only the list.
                rv.SetValues(True, dt.Rows.Count().ToString & " Zeilen geladen") ' Gebe mir die Anzahl geladener Zeilen zurück

            End Using

        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        Return returnList

    End Function

End Class
