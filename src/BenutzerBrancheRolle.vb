' Keeps each user's role per Branche value in a shared in-memory list of BenutzerBrancheRolle
' entries, which is loaded from the BenutzerBrancheRolle table the first time it is read.
' BranchenRollen is tied to one user Id and works only on that user's entries in the list. It sets
' roles, looks them up with StandardBenutzerRolle as the fallback, and filters branches by how
' their role compares to a given role. Changes stay in memory until BranchenRollen.SpeichernInDB
' adds entries for any missing branches and writes each entry through
' BenutzerBrancheRolle.SpeichernInDB, which inserts or updates by Id. All BranchenRollen instances
' share the same list, so entries of different users sit side by side in it.
Imports System.Data.SqlClient

Public Class BranchenRollen
    ''' <summary>
    ''' User whose entries every method filters on. It stays 0 with the parameterless constructor.
    ''' RolleSetzen and SpeichernInDB refuse to work while it is not positive, but the lookup and
    ''' delete methods simply match entries carrying that value.
    ''' </summary>
    Private Property BenutzerIdWert As Integer = 0

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal benutzerId As Integer)
        MyBase.New()
        Me.BenutzerIdWert = benutzerId
    End Sub

    ''' <summary>
    ''' Finds this user's entry for the branch in the shared list, or creates and appends one, then
    ''' assigns the role in memory only. Nothing is written to the database here. Exceptions are
    ''' caught and reported through the returned ReturnValue.
    ''' </summary>
    Public Function RolleSetzen(ByVal benutzerBranche As Branche, ByVal benutzerRolle As BenutzerRolle) As ReturnValue
        NLogger.Log.Trace("")
        Dim rueckgabe As New ReturnValue(False)
        Try
            If Me.BenutzerIdWert > 0 Then
                Dim bbr As BenutzerBrancheRolle = BenutzerBrancheRolle.BenutzerBrancheRolleListe.Where(Function(b) b.BenutzerId = Me.BenutzerIdWert And b.BrancheCode = benutzerBranche).FirstOrDefault()
                If bbr Is Nothing Then
                    bbr = New BenutzerBrancheRolle With {.BenutzerId = Me.BenutzerIdWert, .Branche = benutzerBranche}
                    BenutzerBrancheRolle.BenutzerBrancheRolleListe.Add(bbr)
                End If
                bbr.BenutzerRolle = benutzerRolle
                rueckgabe.SetValues(True, "Benutzer ID " & Me.BenutzerIdWert & " wurde für Branche '" & Globales.ToDescription(benutzerBranche) & "' die Rolle '" & ToDescription(benutzerRolle) & "' vergeben.")
            Else
                rueckgabe.SetValues(False, "BenutzerID nicht gesetzt")
                NLogger.Log.Warn("BenutzerID nicht gesetzt")
            End If
        Catch ex As Exception
            rueckgabe.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return rueckgabe
    End Function
    ''' <summary>
    ''' Applies one role to every Branche value. When vorhandeneUeberschreiben is False, it only
    ''' touches branches whose current role compares less than or equal to StandardBenutzerRolle, so
    ''' any higher role already given is kept.
    ''' </summary>
    Public Function RollenSetzen(ByVal rolle As BenutzerRolle, ByVal vorhandeneUeberschreiben As Boolean) As ReturnValue
        NLogger.Log.Trace("")
        Dim rueckgabe As New ReturnValue(False)
        ' Success starts as Nothing so that the first processed branch decides it; after that it
        ' can only fall from True to False. For branch results True, False, True it goes True,
        ' False, False. If no branch qualifies, it stays Nothing and Message gets nothing
        ' appended.
        rueckgabe.Success = Nothing
        Try
            Dim rv As New ReturnValue(False)
            For Each aktuelleBranche As Branche In System.Enum.GetValues(GetType(Branche))
                If vorhandeneUeberschreiben OrElse RolleErmitteln(aktuelleBranche) <= StandardBenutzerRolle Then
                    rv = RolleSetzen(aktuelleBranche, rolle)
                    ' Messages of all processed branches are collected, one per line.
                    rueckgabe.Message += rv.Message + vbNewLine
                    If Not rueckgabe.Success Is Nothing Then
                        If rueckgabe.Success Then
                            rueckgabe.Success = rv.Success
                        End If
                    Else
                        rueckgabe.Success = rv.Success
                    End If
                End If
            Next
        Catch ex As Exception
            rueckgabe.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return rueckgabe
    End Function
    ''' <summary>
    ''' Returns this user's role for the branch. It falls back to StandardBenutzerRolle when no
    ''' entry exists, when the entry's RolleCode is not a defined BenutzerRolle value, or when an
    ''' exception occurs.
    ''' </summary>
    Public Function RolleErmitteln(ByVal branche As Branche) As BenutzerRolle
        NLogger.Log.Trace("")
        Dim rolle As BenutzerRolle = StandardBenutzerRolle
        Try
            Dim bbr As BenutzerBrancheRolle = BenutzerBrancheRolle.BenutzerBrancheRolleListe.Where(Function(b) b.BenutzerId = Me.BenutzerIdWert And b.BrancheCode = branche).FirstOrDefault()
            If Not bbr Is Nothing AndAlso [Enum].IsDefined(GetType(BenutzerRolle), bbr.RolleCode) Then
                rolle = bbr.BenutzerRolle
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return rolle
    End Function
    ''' <summary>
    ''' Lists this user's branches whose role compares to benutzerRolle as chosen by the sign of
    ''' rollenVergleich: negative keeps lower roles, 0 keeps equal ones, positive keeps higher ones.
    ''' With rollenVergleich = 1 and benutzerRolle = Leser, only entries whose role value is above
    ''' Leser's are returned.
    ''' </summary>
    Public Function BranchenErmitteln(ByVal benutzerRolle As BenutzerRolle, Optional ByVal rollenVergleich As Integer = 0) As List(Of Branche)
        NLogger.Log.Trace("")
        Dim branchenListe As New List(Of Branche)
        Try
            Dim bbrListe As List(Of BenutzerBrancheRolle) = Nothing
            Select Case rollenVergleich
                Case Is < 0
                    bbrListe = BenutzerBrancheRolle.BenutzerBrancheRolleListe.Where(Function(b) b.BenutzerId = Me.BenutzerIdWert And b.BenutzerRolle < benutzerRolle).ToList()
                Case 0
                    bbrListe = BenutzerBrancheRolle.BenutzerBrancheRolleListe.Where(Function(b) b.BenutzerId = Me.BenutzerIdWert And b.BenutzerRolle = benutzerRolle).ToList()
                Case Is > 0
                    bbrListe = BenutzerBrancheRolle.BenutzerBrancheRolleListe.Where(Function(b) b.BenutzerId = Me.BenutzerIdWert And b.BenutzerRolle > benutzerRolle).ToList()
            End Select
            If Not bbrListe Is Nothing AndAlso bbrListe.Count > 0 Then
                For Each bbr As BenutzerBrancheRolle In bbrListe
                    ' Entries whose BrancheCode is not a defined Branche value are skipped,
                    ' because the Branche property would hand back the raw number.
                    If [Enum].IsDefined(GetType(Branche), bbr.BrancheCode) Then
                        branchenListe.Add(bbr.Branche)
                    End If
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return branchenListe
    End Function
    ''' <summary>
    ''' Writes this user's assignments in two passes. First, every Branche value without an entry
    ''' gets one with StandardBenutzerRolle, so the stored set covers all branches. Then each entry
    ''' is saved, or deleted when its branch or role code is not a defined enum value.
    ''' </summary>
    Public Function SpeichernInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim rueckgabe As New ReturnValue(False)
        Try
            If Me.BenutzerIdWert > 0 Then
                For Each aktuelleBranche As Branche In System.Enum.GetValues(GetType(Branche))
                    Dim bbr As BenutzerBrancheRolle = BenutzerBrancheRolle.BenutzerBrancheRolleListe.Where(Function(b) b.BenutzerId = Me.BenutzerIdWert And b.BrancheCode = aktuelleBranche).FirstOrDefault()
                    If bbr Is Nothing Then
                        bbr = New BenutzerBrancheRolle With {.BenutzerId = Me.BenutzerIdWert, .Branche = aktuelleBranche, .BenutzerRolle = StandardBenutzerRolle}
                        BenutzerBrancheRolle.BenutzerBrancheRolleListe.Add(bbr)
                    End If
                Next

                Dim alleGespeichert As Boolean = True
                Dim meldungen As String = ""
                ' ToList takes a snapshot of this user's entries, which decouples the loop from
                ' the shared list. Only failed saves add to meldungen, so a fully successful run
                ' returns True with an empty message.
                For Each bbr As BenutzerBrancheRolle In BenutzerBrancheRolle.BenutzerBrancheRolleListe.Where(Function(bb) bb.BenutzerId = Me.BenutzerIdWert).ToList()
                    If [Enum].IsDefined(GetType(Branche), bbr.BrancheCode) AndAlso [Enum].IsDefined(GetType(BenutzerRolle), bbr.RolleCode) Then
                        Dim rv As ReturnValue = bbr.SpeichernInDB()
                        If Not rv.Success Then
                            alleGespeichert = False
                            meldungen = meldungen & rv.Message & vbNewLine
                        End If
                    Else
                        ' The result of this delete does not count toward alleGespeichert.
                        bbr.LoeschenInDB()
                    End If
                Next
                rueckgabe.SetValues(alleGespeichert, meldungen)
            Else
                rueckgabe.SetValues(False, "BenutzerID nicht gesetzt")
                NLogger.Log.Warn("BenutzerID nicht gesetzt")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rueckgabe.SetValues(False, ex.Message)
        End Try
        Return rueckgabe
    End Function
    ''' <summary>
    ''' Deletes the table rows of all this user's entries one by one, while the entries themselves
    ''' stay in the shared list. The outcome of each delete is not inspected, so success only means
    ''' no exception escaped.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim rueckgabe As New ReturnValue(False)
        Try
            For Each bbr As BenutzerBrancheRolle In BenutzerBrancheRolle.BenutzerBrancheRolleListe.Where(Function(bb) bb.BenutzerId = Me.BenutzerIdWert).ToList()
                bbr.LoeschenInDB()
            Next
            rueckgabe.SetValues(True)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rueckgabe.SetValues(False, ex.Message)
        End Try
        Return rueckgabe
    End Function
End Class
''' <summary>
''' One row of the BenutzerBrancheRolle table: a user, a branch code, a role code and audit fields.
''' The raw integer codes are what gets stored; the Branche and BenutzerRolle properties convert
''' them to and from the enums.
''' </summary>
Public Class BenutzerBrancheRolle
    Public Id As Integer
    Public BenutzerId As Integer
    Public BrancheCode As Integer
    ''' <summary>
    ''' Defaults to -1 until a role is assigned. RolleErmitteln and BranchenRollen.SpeichernInDB use
    ''' the code only when it is a defined BenutzerRolle value.
    ''' </summary>
    Public RolleCode As Integer = -1
    Public Property Branche As Branche
        Get
            Dim ergebnis As Branche = Branche.Keine
            ' Enum.TryParse accepts any numeric string. An undefined BrancheCode such as 999
            ' therefore comes back as Branche 999 rather than Keine, which is why callers test
            ' Enum.IsDefined on BrancheCode themselves.
            If Not [Enum].TryParse(Me.BrancheCode.ToString(), ergebnis) Then ergebnis = Branche.Keine
            Return ergebnis
        End Get
        Set(value As Branche)
            Me.BrancheCode = value
        End Set
    End Property
    Public Property BenutzerRolle As BenutzerRolle
        Get
            Dim rolle As BenutzerRolle = BenutzerRolle.Keine
            If Not [Enum].TryParse(Of Branche)(Me.RolleCode.ToString(), rolle) Then rolle = BenutzerRolle.Leser
            Return rolle
        End Get
        Set(value As BenutzerRolle)
            Me.RolleCode = value
        End Set
    End Property
    Public ErstelltAm As DateTime?
    Public ErstelltDurchBenutzerId As Integer?
    Public GeaendertAm As DateTime?
    Public GeaendertDurchBenutzerId As Integer?

    ''' <summary>
    ''' Cache shared by all instances and all users. The first read loads the whole table, and later
    ''' reads return the same list object. Assigning Nothing makes the next read load it again.
    ''' </summary>
    Public Shared Property BenutzerBrancheRolleListe As List(Of BenutzerBrancheRolle)
        Get
            If _BenutzerBrancheRolleListe Is Nothing Then
                BenutzerBrancheRolleListeLadenAusDb()
            End If
            Return _BenutzerBrancheRolleListe
        End Get
        Set(value As List(Of BenutzerBrancheRolle))
            _BenutzerBrancheRolleListe = value
        End Set
    End Property

    Private Shared _BenutzerBrancheRolleListe As List(Of BenutzerBrancheRolle)

    ''' <summary>
    ''' Replaces the cache with a fresh load, dropping any unsaved in-memory changes.
    ''' ListeLadenAusDB returns an empty list on failure, so a failed load leaves an empty,
    ''' non-Nothing cache that the getter will not retry.
    ''' </summary>
    Public Shared Sub BenutzerBrancheRolleListeLadenAusDb()
        _BenutzerBrancheRolleListe = BenutzerBrancheRolle.ListeLadenAusDB()
    End Sub

    Public Sub New()
        MyBase.New()
        NLogger.Log.Trace("")
    End Sub


    ''' <summary>
    ''' Fills the fields from a result row through DatabaseOperations. Both ListeLadenAusDB
    ''' overloads build their entries this way.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        NLogger.Log.Trace("")
        Me.LadenAusDataRowReflection(row)
    End Sub

#Region "Datenbankzugriff"
    Private Function LadenAusDataRowReflection(ByVal dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New BenutzerBrancheRolle, dr)
    End Function

    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        Return LadenAusDB(Me.Id)
    End Function
    ''' <summary>
    ''' Loads the row with the given Id into this instance. An empty result yields failure with a
    ''' message; otherwise Success follows the row mapping.
    ''' </summary>
    Public Function LadenAusDB(ByVal id As Integer) As ReturnValue
        NLogger.Log.Trace("")
        Dim rueckgabe As New ReturnValue(False)
        Try
            Using cmd As New SqlCommand("SELECT * FROM BenutzerBrancheRolle WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                cmd.Parameters.AddWithValue("@Id", id)
                Dim tabelle As New DataTable
                Dim dataAdapter As New SqlDataAdapter(cmd)
                dataAdapter.Fill(tabelle)
                If tabelle.Rows.Count > 0 Then
                    rueckgabe.Success = Me.LadenAusDataRowReflection(tabelle.Rows(0)).Success
                Else
                    rueckgabe.SetValues(False, "Benutzer mit der ID " & id & " nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            rueckgabe.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von Benutzer ID '" & id.ToString & "' " & If(rueckgabe.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rueckgabe
    End Function

    ''' <summary>
    ''' Reads all rows, sorted by user, branch code and role code. Errors are logged and the list
    ''' built so far is returned, so a caller cannot tell an empty table from a failed query.
    ''' </summary>
    Public Shared Function ListeLadenAusDB() As List(Of BenutzerBrancheRolle)
        NLogger.Log.Trace("")
        Dim rueckgabe As New ReturnValue(False)
        Dim _listOfTestdatabaseTypes As New List(Of BenutzerBrancheRolle)
        Try
            Using cmd As New SqlCommand
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                cmd.CommandText = "SELECT * FROM BenutzerBrancheRolle ORDER BY BenutzerId ASC, BrancheCode ASC, RolleCode ASC"
                DatabaseOperations.DebugPrintSqlQuery(cmd)
                Dim tabelle As New DataTable
                Dim dataAdapter As New SqlDataAdapter(cmd)
                dataAdapter.Fill(tabelle)
                For Each row As DataRow In tabelle.Rows
                    _listOfTestdatabaseTypes.Add(New BenutzerBrancheRolle(row))
                Next
                rueckgabe.SetValues(True, tabelle.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch ex As Exception
            rueckgabe.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von BenutzerBrancheRolle " & If(rueckgabe.Success, "erfolgreich.", "fehlgeschlagen."))
        Return _listOfTestdatabaseTypes
    End Function
    ''' <summary>
    ''' Same as the parameterless overload, but limited to one user and without ordering.
    ''' </summary>
    Public Shared Function ListeLadenAusDB(ByVal benutzerId As Integer) As List(Of BenutzerBrancheRolle)
        NLogger.Log.Trace("")
        Dim rueckgabe As New ReturnValue(False)
        Dim _listOfTestdatabaseTypes As New List(Of BenutzerBrancheRolle)
        Try
            Using cmd As New SqlCommand
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                cmd.CommandText = "SELECT * FROM BenutzerBrancheRolle WHERE benutzerId = @benutzerId"
                cmd.Parameters.AddWithValue("@benutzerId", benutzerId)
                DatabaseOperations.DebugPrintSqlQuery(cmd)
                Dim tabelle As New DataTable
                Dim dataAdapter As New SqlDataAdapter(cmd)
                dataAdapter.Fill(tabelle)
                For Each row As DataRow In tabelle.Rows
                    _listOfTestdatabaseTypes.Add(New BenutzerBrancheRolle(row))
                Next
                rueckgabe.SetValues(True, tabelle.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch ex As Exception
            rueckgabe.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von BenutzerBrancheRolle " & If(rueckgabe.Success, "erfolgreich.", "fehlgeschlagen."))
        Return _listOfTestdatabaseTypes
    End Function

    ''' <summary>
    ''' Inserts when Id is not positive and updates otherwise. The insert reads the new identity
    ''' through OUTPUT Inserted.Id and stores it in Id, so a second call on the same object updates
    ''' that row instead of inserting again. The current user's Id, left Nothing when
    ''' AktuellerBenutzer is Nothing, is passed through IstDBNull together with DBNull.Value for the
    ''' audit columns.
    ''' </summary>
    Public Function SpeichernInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim rueckgabe As New ReturnValue(False)
        Dim aktuellerBenutzerOderNix As Integer? = Nothing
        If Not AktuellerBenutzer Is Nothing Then aktuellerBenutzerOderNix = AktuellerBenutzer.Id
        If Me.Id <= 0 Then
            Try
                Using cmd As New SqlCommand("INSERT INTO BenutzerBrancheRolle 
                                                                (BenutzerId, 
                                                                BrancheCode, 
                                                                RolleCode, 
                                                                ErstelltAm,
                                                                ErstelltDurchBenutzerId,
                                                                GeaendertAm,
                                                                GeaendertDurchBenutzerId) 
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (@BenutzerId, 
                                                                @BrancheCode,
                                                                @RolleCode,
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId,
                                                                GETDATE(),
                                                                @GeaendertDurchBenutzerId)", DatabaseConnectionManager.CurrentConnection)
                    cmd.Parameters.AddWithValue("@BenutzerId", Me.BenutzerId)
                    cmd.Parameters.AddWithValue("@BrancheCode", Me.BrancheCode)
                    cmd.Parameters.AddWithValue("@RolleCode", Me.RolleCode)
                    cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", IstDBNull(aktuellerBenutzerOderNix, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(aktuellerBenutzerOderNix, DBNull.Value))
                    DatabaseOperations.DebugPrintSqlQuery(cmd)
                    Me.Id = CType(cmd.ExecuteScalar(), Integer)
                    rueckgabe.Success = True
                End Using
            Catch ex As Exception
                rueckgabe.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        Else
            Try
                Using cmd As New SqlCommand("UPDATE BenutzerBrancheRolle SET 
                                                            BenutzerId = @BenutzerId, 
                                                            BrancheCode = @BrancheCode, 
                                                            RolleCode = @RolleCode, 
                                                            GeaendertAm = GETDATE(),
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                    cmd.Parameters.AddWithValue("@Id", Me.Id)
                    cmd.Parameters.AddWithValue("@BenutzerId", Me.BenutzerId)
                    cmd.Parameters.AddWithValue("@BrancheCode", Me.BrancheCode)
                    cmd.Parameters.AddWithValue("@RolleCode", Me.RolleCode)
                    cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", IstDBNull(aktuellerBenutzerOderNix, DBNull.Value))
                    DatabaseOperations.DebugPrintSqlQuery(cmd)
                    ' OUTPUT INSERTED.GeaendertAm yields a row only when the WHERE clause matched.
                    ' ExecuteScalar therefore returns Nothing when no row has this Id, and that is
                    ' reported as failure; otherwise the new timestamp is kept in GeaendertAm.
                    Dim geaendertAmWert As Object = cmd.ExecuteScalar()
                    If geaendertAmWert Is Nothing Then
                        rueckgabe.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                    Else
                        Me.GeaendertAm = CType(geaendertAmWert, DateTime)
                        rueckgabe.Success = True
                    End If
                End Using
            Catch ex As Exception
                rueckgabe.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        End If
        NLogger.Log.Debug("Speichern von Id '" & CStr(Me.Id) & "' " & If(rueckgabe.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rueckgabe
    End Function
    ''' <summary>
    ''' Deletes the row with this Id. An affected-row count of 0 means no row had that Id and is
    ''' reported as failure. The entry stays in the shared list.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim rueckgabe As New ReturnValue(False)
        Try
            Dim sqlQuery As String = "DELETE FROM BenutzerBrancheRolle WHERE Id = @Id"
            Using cmd As New SqlCommand
                cmd.CommandText = sqlQuery
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                cmd.Parameters.AddWithValue("@Id", Me.Id)
                DatabaseOperations.DebugPrintSqlQuery(cmd)
                If cmd.ExecuteNonQuery() = 0 Then
                    rueckgabe.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    rueckgabe.Success = True
                End If
            End Using
        Catch ex As Exception
            rueckgabe.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Löschen von ID '" & Me.Id.ToString() & "' " & If(rueckgabe.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rueckgabe
    End Function
#End Region
End Class
