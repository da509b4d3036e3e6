Imports System.Configuration
Imports System.Runtime.CompilerServices
Imports GefBU_ALLEVAN.Globales

''' <summary>
''' Dokumentation zu den Verwendeten Klassen: https://www.tutorialspoint.com/vb.net/vb.net_encapsulation.htm
''' </summary>
Public Class Benutzer


    ''' <summary>
    ''' Zero marks an object that has no database row yet: SpeichernInDB inserts when Id is 0 or
    ''' less and updates otherwise, and LoeschenInDB and LadenAusDB() address the row by this value.
    ''' </summary>
    Public Id As Integer = 0
    Public Benutzername As String = ""
    ''' <summary>
    ''' Holds the encrypted form that PasswortVerschluesseln produces. LadenAusDB(benutzername,
    ''' passwort, ...) compares it as a plain string with the passwort argument, so callers must
    ''' pass the encrypted value, not clear text.
    ''' </summary>
    Public Passwort As String = ""
    Public Vorname As String = ""
    Public Nachname As String = ""
    Public Kommentar As String = ""
    Public Berechtigung As Globales.BenutzerBerechtigung = ProgrammVerwaltung.StandardBenutzerBerechtigung
    Public Rolle As Globales.BenutzerRolle = Globales.BenutzerRolle.Keine

    ''' <summary>
    ''' A preset user still has its password compared at login in every mode except Windows login
    ''' without password entry, where the login condition accepts any candidate.
    ''' </summary>
    Public IstVorgabe As Boolean = False
    Public IstGesperrt As Boolean = False
    ''' <summary>
    ''' Soft-delete flag. The default LoeschenInDB sets it, login rejects such rows, and the
    ''' duplicate-name check in SpeichernInDB ignores them, so a deleted user's name can be used
    ''' again.
    ''' </summary>
    Public IstGeloescht As Boolean = False

    Public MussPasswortAendern As Boolean = False
    ''' <summary>
    ''' ErstelltAm is written with GETDATE() on insert but is not read back into the object.
    ''' GeaendertAm is refreshed from the UPDATE's OUTPUT clause.
    ''' </summary>
    Public ErstelltAm As Date? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As Date? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing
    Public LoginAm As Date? = Nothing

    Private _BranchenRollen As BranchenRollen

    Public Property BranchenRollen As BranchenRollen
        Get
            Return _BranchenRollen
        End Get
        Set(value As BranchenRollen)
            _BranchenRollen = value
        End Set
    End Property

    Private _LoginStatus As Globales.BenutzerLoginStatus
    Public Property LoginStatus As Globales.BenutzerLoginStatus
        Get
            Return _LoginStatus
        End Get
        Set(value As Globales.BenutzerLoginStatus)
            _LoginStatus = value
        End Set
    End Property


    Private Shared _BenutzerListe As List(Of Benutzer)
    ''' <summary>
    ''' Shared cache of all users, filled lazily from the database on the first read. Setting it to
    ''' Nothing makes the next read reload it, and BenutzerlisteBenutzerZuIdErmitteln reloads it
    ''' when an id is missing.
    ''' </summary>
    Public Shared Property BenutzerListe As List(Of Benutzer)
        Get
            If _BenutzerListe Is Nothing Then
                BenutzerListeLadenAusDb()
            End If

            Return _BenutzerListe
        End Get
        Set(value As List(Of Benutzer))
            _BenutzerListe = value
        End Set
    End Property


    ''' <summary>
    ''' An in-memory user with Id 1, full rights and LoginStatus OK. It is not loaded from the
    ''' database, and BenutzerAusEinstellungenLaden hands it to the caller only through the
    ''' JV_DEBUG_DEV dialog choice.
    ''' </summary>
    Private Shared _Administrator As New Benutzer With {.Id = 1, .Benutzername = "Administrator", .Passwort = Benutzer.PasswortVerschluesseln("allevan"), .Berechtigung = BenutzerBerechtigung.SuperUser, .Rolle = Globales.BenutzerRolle.Chefredakteur, .IstVorgabe = True, .LoginStatus = BenutzerLoginStatus.OK}
    Public Shared ReadOnly Property Administrator As Benutzer
        Get
            Return _Administrator
        End Get
    End Property

    ''' <summary>
    ''' Returns a new random 32-character hex string on every read, the 36-character GUID text minus
    ''' its four hyphens. It is untyped, so it comes back as Object.
    ''' </summary>
    Public Shared ReadOnly Property PasswortGenerieren
        Get
            Return Guid.NewGuid.ToString().Replace("-", "")
        End Get
    End Property

    ''' <summary>
    ''' Every constructor creates an empty BranchenRollen and resets LoginStatus before any loading,
    ''' so a failed load still leaves a usable, non-null BranchenRollen.
    ''' </summary>
    Sub New()

        Me.BranchenRollen = New BranchenRollen
        Me.LoginStatus = Globales.BenutzerLoginStatus.Keiner

        NLogger.Log.Trace("")
    End Sub

    Public Sub New(id As Integer)

        Me.BranchenRollen = New BranchenRollen
        Me.LoginStatus = Globales.BenutzerLoginStatus.Keiner

        NLogger.Log.Trace("")

        ' The ReturnValue is discarded, so when the id is not found the object keeps its defaults,
        ' including Id 0.
        Me.LadenAusDB(id)
    End Sub

    Public Sub New(row As DataRow)

        Me.BranchenRollen = New BranchenRollen
        Me.LoginStatus = Globales.BenutzerLoginStatus.Keiner

        NLogger.Log.Trace("")

        Me.LadenAusDataRowReflection(row)
    End Sub

    ''' <summary>
    ''' Fills the fields of this instance from a Benutzer table row through the shared reflection
    ''' helper. The fresh Benutzer is passed along as the helper requires.
    ''' </summary>
    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue

        NLogger.Log.Trace("")

        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New Benutzer, dr)
    End Function

    ''' <summary>
    ''' Reloads this object from the row of its current Id.
    ''' </summary>
    Function LadenAusDB() As ReturnValue

        NLogger.Log.Trace("")

        Return Me.LadenAusDB(Me.Id)
    End Function

    Function LadenAusDB(id As Integer) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue
        Try
            Using cmd As New SqlClient.SqlCommand("SELECT * FROM Benutzer WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                cmd.Parameters.AddWithValue("@Id", id)

                Dim tempTable As New DataTable

                Dim adapter As New SqlClient.SqlDataAdapter(cmd)
                adapter.Fill(tempTable)

                ' Only the first row is used. An id with no row gives a failed result with a
                ' message and leaves the fields unchanged.
                If tempTable.Rows.Count > 0 Then
                    rv.Success = Me.LadenAusDataRowReflection(tempTable.Rows(0)).Success
                Else
                    rv.SetValues(False, "Benutzer mit der ID " & id & " nicht gefunden.")
                End If
            End Using

            ' Branch and role assignments are loaded only in Redaktion mode. In other modes the
            ' empty BranchenRollen from the constructor stays.
            If rv = True _
            AndAlso Globales.AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Me.BranchenRollen = New BranchenRollen(Me.Id)
            End If
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Laden von Benutzer ID '" & id.ToString & "' " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function

    ''' <summary>
    ''' Login lookup: rows with this name are checked in ascending Id order and the first one that
    ''' passes ends the search. A failing row only sets the result and LoginStatus and moves on, so
    ''' after a failed search both reflect the last row checked.
    ''' </summary>
    Function LadenAusDB(benutzername As String, passwort As String, Optional passwortEingabeMoeglich As Boolean = False) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue
        Try
            Using cmd As New SqlClient.SqlCommand("SELECT * FROM Benutzer WHERE Benutzername = @Benutzername ORDER BY Id ASC", DatabaseConnectionManager.CurrentConnection)
                cmd.Parameters.AddWithValue("@Benutzername", benutzername)
                DatabaseOperations.DebugPrintSqlQuery(cmd)

                Dim tempTable As New DataTable

                Dim adapter As New SqlClient.SqlDataAdapter(cmd)
                adapter.Fill(tempTable)

                ' Example: two rows share the name. The first is deleted and sets FehlerGeloescht;
                ' the second is active with a matching password and ends with LoginStatus OK.
                If tempTable.Rows.Count > 0 Then
                    For i = 0 To tempTable.Rows.Count - 1
                        ' Each row is first loaded into a throwaway candidate, so this instance is
                        ' overwritten only by the row that passes every check.
                        Dim kandidat As New Benutzer
                        rv = kandidat.LadenAusDataRowReflection(tempTable.Rows(i))


                        If rv.Success = True Then

                            If kandidat.IstGeloescht = False Then

                                If kandidat.IstGesperrt = False Then


                                    ' Taken together, the four clauses accept a candidate whose
                                    ' stored password equals passwort. They also accept any
                                    ' candidate without a password check when
                                    ' WindowsLoginsSindUsernamen is set and
                                    ' passwortEingabeMoeglich is False.
                                    If (kandidat.IstVorgabe = True _
                                    And kandidat.Passwort = passwort) _
                                    Or (ProgrammVerwaltung.WindowsLoginsSindUsernamen = False _
                                    And kandidat.Passwort = passwort) _
                                    Or (ProgrammVerwaltung.WindowsLoginsSindUsernamen = True _
                                    And passwortEingabeMoeglich = True _
                                    And kandidat.Passwort = passwort) _
                                    Or (ProgrammVerwaltung.WindowsLoginsSindUsernamen = True _
                                    And passwortEingabeMoeglich = False) Then

                                        ' The matching row is loaded a second time, now into Me,
                                        ' so this instance gets the accepted user's fields.
                                        rv = Me.LadenAusDataRowReflection(tempTable.Rows(i))

                                        If rv = True _
                                        AndAlso Globales.AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                                            Me.BranchenRollen = New BranchenRollen(Me.Id)
                                        End If

                                        ' Saving here records the login time and also writes every
                                        ' other field back. In Redaktion mode it saves
                                        ' BranchenRollen too. The save result is not checked, so a
                                        ' failed save does not fail the login.
                                        Dim _LoginAm = Me.LoginAm
                                        Me.LoginAm = Nothing
                                        Me.SpeichernInDB()
                                        Me.LoginAm = _LoginAm

                                        Me.LoginStatus = BenutzerLoginStatus.OK

                                        Exit For
                                    Else
                                        rv.SetValues(False, "Benutzername und Passwort sind in dieser Kombination nicht bekannt.")
                                        Me.LoginStatus = BenutzerLoginStatus.FehlerPasswortFalsch
                                    End If
                                Else
                                    rv.SetValues(False, "Benutzer ist gesperrt.")
                                    Me.LoginStatus = BenutzerLoginStatus.FehlerGesperrt
                                End If
                            Else
                                rv.SetValues(False, "Benutzer ist deaktiviert.")
                                Me.LoginStatus = BenutzerLoginStatus.FehlerGeloescht
                            End If
                        Else
                            rv.SetValues(False, "Benutzer konnte nicht geladen werden.")
                            Me.LoginStatus = BenutzerLoginStatus.FehlerNichtGeladen
                        End If
                    Next
                Else
                    rv.SetValues(False, "Benutzer unbekannt oder Passwort passt nicht zum Benutzernamen.")
                    Me.LoginStatus = BenutzerLoginStatus.FehlerNichtGefunden
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Laden von Benutzer '" & benutzername & "' " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function


    ''' <summary>
    ''' Inserts when Id is 0 or less and updates otherwise, after first counting other non-deleted
    ''' rows with the same name. In Redaktion mode, after a successful write it also saves
    ''' BranchenRollen.
    ''' </summary>
    Function SpeichernInDB() As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue

        ' The logged-in user, if there is one, is recorded as creator or editor. During a first
        ' login none exists yet and the column gets a database null.
        Dim benutzerId As Integer? = Nothing
        If Globales.AktuellerBenutzer IsNot Nothing Then
            benutzerId = AktuellerBenutzer.Id
        End If


        ' Stays -1 when the count query throws. The check on doesUsernameExist >= 0 then skips
        ' every write, and rv carries the error message.
        Dim doesUsernameExist As Integer = -1
        Try
            ' The Id <> @Id filter excludes this user's own row on update. For a new user with Id
            ' 0 it matches no row, so every non-deleted row with the name counts.
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) As Anzahl FROM Benutzer WHERE Benutzername = @Benutzername AND IstGeloescht = 0 AND Id <> @Id", DatabaseConnectionManager.CurrentConnection)
                cmd.Parameters.AddWithValue("@Benutzername", Me.Benutzername)
                cmd.Parameters.AddWithValue("@Id", Me.Id)
                DatabaseOperations.DebugPrintSqlQuery(cmd)

                doesUsernameExist = cmd.ExecuteScalar
            End Using
        Catch ex As Exception
            rv.SetValues(False, "Es konnte nicht ermittelt werden, ob es bereits einen Benutzer mit diesem Namen gibt: " & vbNewLine & ex.Message)
            NLogger.Log.Error(ex)
        End Try

        If doesUsernameExist >= 0 Then

            ' Example: a new user whose name already belongs to one non-deleted row gets a count
            ' of 1 and is rejected without an insert.
            If Me.Id <= 0 Then
                If doesUsernameExist > 0 Then
                    rv.SetValues(False, "Es gibt bereits einen Benutzer mit diesem Benutzernamen.")
                Else
                    Try
                        Using cmd As New SqlClient.SqlCommand("INSERT INTO Benutzer 
                                                                (Benutzername, 
                                                                Passwort, 
                                                                Vorname, 
                                                                Nachname,
                                                                Kommentar,
                                                                Berechtigung,
                                                                Rolle,
                                                                IstVorgabe,
                                                                IstGesperrt,
                                                                IstGeloescht,
                                                                MussPasswortAendern,
                                                                ErstelltAm,
                                                                ErstelltDurchBenutzerId,
                                                                GeaendertAm,
                                                                GeaendertDurchBenutzerId) 
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (@Benutzername, 
                                                                @Passwort, 
                                                                @Vorname, 
                                                                @Nachname,
                                                                @Kommentar,
                                                                @Berechtigung,
                                                                @Rolle,
                                                                @IstVorgabe,
                                                                @IstGesperrt,
                                                                @IstGeloescht,
                                                                @MussPasswortAendern,
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId,
                                                                GETDATE(),
                                                                @GeaendertDurchBenutzerId)", DatabaseConnectionManager.CurrentConnection)
                            cmd.Parameters.AddWithValue("@Benutzername", Me.Benutzername)
                            cmd.Parameters.AddWithValue("@Passwort", Me.Passwort)
                            cmd.Parameters.AddWithValue("@Vorname", Me.Vorname)
                            cmd.Parameters.AddWithValue("@Nachname", Me.Nachname)
                            cmd.Parameters.AddWithValue("@Kommentar", Me.Kommentar)
                            cmd.Parameters.AddWithValue("@Berechtigung", CInt(Me.Berechtigung))
                            cmd.Parameters.AddWithValue("@Rolle", CInt(Me.Rolle))
                            cmd.Parameters.AddWithValue("@IstVorgabe", Me.IstVorgabe)
                            cmd.Parameters.AddWithValue("@IstGesperrt", Me.IstGesperrt)
                            cmd.Parameters.AddWithValue("@IstGeloescht", Me.IstGeloescht)
                            cmd.Parameters.AddWithValue("@MussPasswortAendern", Me.MussPasswortAendern)
                            cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", Globales.IstDBNull(benutzerId))
                            cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", Globales.IstDBNull(benutzerId))
                            DatabaseOperations.DebugPrintSqlQuery(cmd)

                            ' OUTPUT Inserted.Id returns the identity the database assigned, and
                            ' it becomes this object's Id. A later SpeichernInDB therefore updates
                            ' instead of inserting again.
                            Me.Id = cmd.ExecuteScalar()

                            ' A new user gets a BranchenRollen object bound to its new Id,
                            ' replacing the empty one from the constructor. It is saved below.
                            If Globales.AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                                Me.BranchenRollen = New BranchenRollen(Me.Id)
                            End If

                            rv.Success = True
                        End Using
                    Catch ex As Exception
                        rv.SetValues(False, ex.Message)
                        NLogger.Log.Error(ex)
                    End Try
                End If

            Else
                If doesUsernameExist > 0 Then
                    rv.SetValues(False, "Es gibt einen anderen Benutzer mit diesem Benutzernamen.")
                Else
                    'Update
                    Try
                        ' LoginAm is written unchanged when the object holds a value and set to
                        ' the server time when it is null. OUTPUT INSERTED.GeaendertAm returns one
                        ' row per updated record.
                        Using cmd As New SqlClient.SqlCommand("UPDATE Benutzer SET 
                                                            Benutzername = @Benutzername, 
                                                            Passwort = @Passwort, 
                                                            Vorname = @Vorname, 
                                                            Nachname = @Nachname,
                                                            Kommentar = @Kommentar,
                                                            Berechtigung = @Berechtigung,
                                                            Rolle = @Rolle,
                                                            IstVorgabe = @IstVorgabe,
                                                            IstGesperrt = @IstGesperrt,
                                                            IstGeloescht = @IstGeloescht,
                                                            MussPasswortAendern = @MussPasswortAendern,
                                                            GeaendertAm = GETDATE(),
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId,
                                                            LoginAm = ISNULL(@LoginAm, GETDATE())
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                            cmd.Parameters.AddWithValue("@Id", Me.Id)
                            cmd.Parameters.AddWithValue("@Benutzername", Me.Benutzername)
                            cmd.Parameters.AddWithValue("@Passwort", Me.Passwort)
                            cmd.Parameters.AddWithValue("@Vorname", Me.Vorname)
                            cmd.Parameters.AddWithValue("@Nachname", Me.Nachname)
                            cmd.Parameters.AddWithValue("@Kommentar", Me.Kommentar)
                            cmd.Parameters.AddWithValue("@Berechtigung", CInt(Me.Berechtigung))
                            cmd.Parameters.AddWithValue("@Rolle", CInt(Me.Rolle))
                            cmd.Parameters.AddWithValue("@IstVorgabe", Me.IstVorgabe)
                            cmd.Parameters.AddWithValue("@IstGesperrt", Me.IstGesperrt)
                            cmd.Parameters.AddWithValue("@IstGeloescht", Me.IstGeloescht)
                            cmd.Parameters.AddWithValue("@MussPasswortAendern", Me.MussPasswortAendern)
                            cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", Globales.IstDBNull(benutzerId))
                            cmd.Parameters.AddWithValue("@LoginAm", Globales.IstDBNull(Me.LoginAm))
                            DatabaseOperations.DebugPrintSqlQuery(cmd)

                            Dim ergebnis = cmd.ExecuteScalar
                            ' With no row for this Id the OUTPUT clause yields no row,
                            ' ExecuteScalar returns Nothing, and the save is reported as failed.
                            If ergebnis Is Nothing Then
                                rv.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                            Else
                                Me.GeaendertAm = ergebnis
                                rv.Success = True
                            End If
                        End Using
                    Catch ex As Exception
                        rv.SetValues(False, ex.Message)
                        NLogger.Log.Error(ex)
                    End Try
                End If
            End If

            ' Runs after both insert and update. A rejected name or a failed write skips saving
            ' the assignments.
            If rv = True _
            AndAlso Globales.AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                Me.BranchenRollen.SpeichernInDB()
            End If
        End If

        NLogger.Log.Debug("Speichern von Benutzer '" & Me.Benutzername & "' " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function

    ''' <summary>
    ''' By default only sets IstGeloescht in the row, which hides the user from login and from the
    ''' name check. With realDelete the row is removed, and in Redaktion mode the branch and role
    ''' assignments are removed as well.
    ''' </summary>
    Function LoeschenInDB(Optional realDelete As Boolean = False) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue
        Try
            Const sqlDeleteCommand = "DELETE FROM Benutzer WHERE Id = @Id"
            Const sqlToggleDeleteCommand = "UPDATE Benutzer SET IstGeloescht = 'true' WHERE Id = @Id"

            Using cmd As New SqlClient.SqlCommand
                cmd.CommandText = sqlToggleDeleteCommand
                If realDelete = True Then
                    cmd.CommandText = sqlDeleteCommand
                End If
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                cmd.Parameters.AddWithValue("@Id", Me.Id)
                DatabaseOperations.DebugPrintSqlQuery(cmd)

                ' Zero affected rows means no row has this Id. That counts as failure in both
                ' modes.
                If cmd.ExecuteNonQuery = 0 Then
                    If realDelete = True Then
                        rv.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                    Else
                        rv.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                    End If
                Else
                    'Wenn in der Benutzertabelle gelöscht wurde, dann auch die Zugehörigkeit zu Branchen und Rollen löschen
                    If Globales.AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then

                        ' A soft delete keeps the assignments, so restoring the flag brings the
                        ' user back complete.
                        If realDelete = True Then
                            Me.BranchenRollen.LoeschenInDB()
                        End If
                    End If

                    ' Set after both kinds of delete, so the in-memory object matches what login
                    ' would now refuse.
                    Me.IstGeloescht = True

                    rv.Success = True
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Löschen von ID '" & Me.Id.ToString & "' " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function

    ''' <summary>
    ''' Delegates to the AES helper. Its output is what Passwort stores and what the login
    ''' comparison expects.
    ''' </summary>
    Shared Function PasswortVerschluesseln(passwort As String) As String

        NLogger.Log.Trace("")

        Dim pw As String = passwort

        pw = Kryptographie.AES.AESVerschluesseln(passwort)

        Return pw
    End Function

    ''' <summary>
    ''' Reverses PasswortVerschluesseln with the same AES helper.
    ''' </summary>
    Shared Function PasswortEntschluesseln(passwort As String) As String

        NLogger.Log.Trace("")

        Dim pw As String = passwort

        pw = Kryptographie.AES.AESEntschluesseln(passwort)

        Return pw
    End Function

    ''' <summary>
    ''' Returns every user, including deleted and locked ones, sorted by name and then Id. On an
    ''' exception the error is only logged, and the list is returned empty or as far as it was
    ''' filled.
    ''' </summary>
    Public Shared Function ListeLadenAusDB() As List(Of Benutzer)

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue
        Dim liste As New List(Of Benutzer)

        Try
            Using cmd As New SqlClient.SqlCommand()
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                cmd.CommandText = "SELECT * FROM Benutzer ORDER BY Benutzername ASC, Id ASC"
                DatabaseOperations.DebugPrintSqlQuery(cmd)

                Dim tempTable As New DataTable
                Dim adapter As New SqlClient.SqlDataAdapter(cmd)
                adapter.Fill(tempTable)

                ' The shared branch and role list is loaded once here, before the per-user
                ' BranchenRollen objects are built in the loop.
                If Globales.AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    BenutzerBrancheRolle.BenutzerBrancheRolleListeLadenAusDb()
                End If

                For Each aktDr As DataRow In tempTable.Rows
                    ' The row constructor already created an empty BranchenRollen. In Redaktion
                    ' mode it is replaced by one for this user's Id.
                    Dim user As New Benutzer(aktDr)

                    If Globales.AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                        user.BranchenRollen = New BranchenRollen(user.Id)
                    End If

                    liste.Add(user)
                Next

                ' The row count reaches only the debug log, because the function returns the list
                ' and not rv.
                rv.SetValues(True, tempTable.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Laden von Benutzern " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return liste
    End Function

    ''' <summary>
    ''' Reads the name of the current principal from the VB My.User object. It is used as the user
    ''' name when WindowsLoginsSindUsernamen is set.
    ''' </summary>
    Shared Function WindowsLoginNameErmitteln() As String

        Return My.User.Name
    End Function

    ''' <summary>
    ''' Replaces the shared cache directly without going through the property setter.
    ''' </summary>
    Public Shared Sub BenutzerListeLadenAusDb()

        NLogger.Log.Trace("")

        _BenutzerListe = Benutzer.ListeLadenAusDB
    End Sub

    ''' <summary>
    ''' Returns "" for Nothing and the user name for a cached or reloadable id. Otherwise it returns
    ''' a placeholder: for id 42 with no user it returns "ID 42", and ids of 0 or less give "ID 0"
    ''' and the like because the lookup returns Nothing for them.
    ''' </summary>
    Public Shared Function BenutzerlisteNameZuIdErmitteln(benutzerId As Integer?) As String

        NLogger.Log.Trace("")

        Dim rv As String = ""

        Try
            If benutzerId Is Nothing _
                Then Exit Try


            Dim b = Benutzer.BenutzerlisteBenutzerZuIdErmitteln(benutzerId)

            ' The Id > 0 check keeps a default Benutzer object from supplying its empty name.
            If b IsNot Nothing AndAlso b.Id > 0 Then

                rv = b.Benutzername
            Else

                rv = "ID " & benutzerId.ToString

            End If

        Catch ex As Exception

            NLogger.Log.Error(ex)

        End Try

        Return rv

    End Function

    ''' <summary>
    ''' Looks the id up in the shared cache and reloads the cache once from the database when the id
    ''' is missing. Nothing, zero or negative ids return Nothing without any lookup.
    ''' </summary>
    Public Shared Function BenutzerlisteBenutzerZuIdErmitteln(benutzerId As Integer?) As Benutzer

        NLogger.Log.Trace("")

        Dim rv As Benutzer = Nothing

        Try
            If benutzerId Is Nothing _
                OrElse benutzerId <= 0 Then Exit Try

            ' Two passes: the first searches the current cache and reloads it on a miss; the
            ' second searches the reloaded list. A miss on the second pass also reloads the cache
            ' before the function returns Nothing.
            For i As Integer = 0 To 1

                Try
                    ' Reading BenutzerListe loads the cache first if it is still Nothing.
                    rv = Benutzer.BenutzerListe.Where(Function(b) b.Id = benutzerId).FirstOrDefault

                    If rv Is Nothing Then
                        Benutzer.BenutzerListeLadenAusDb()
                    Else
                        Exit For
                    End If
                Catch
                    rv = Nothing

                    NLogger.Log.Error("")

                End Try
            Next

        Catch ex As Exception

            rv = Nothing
            NLogger.Log.Error(ex)

        End Try

        Return rv
    End Function

    ''' <summary>
    ''' ByRef: the caller's variable may be replaced by a new instance or by the shared
    ''' Administrator. On success the user name is remembered in the settings for the next start.
    ''' </summary>
    Public Shared Function BenutzerAusEinstellungenLaden(ByRef benutzer As Benutzer) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue

        Try

            ' Falls benutzer NULL ist, neue Instanz erstellen
            If benutzer Is Nothing Then benutzer = New Benutzer

            ' Gespeicherten Benutzer laden
            Dim nutzerWindowsName As String = ""

            ' In Windows mode a fresh random encrypted password is passed. With
            ' passwortEingabeMoeglich False the login condition accepts the candidate without
            ' comparing it, so only the name decides.
            If ProgrammVerwaltung.WindowsLoginsSindUsernamen = True Then
                nutzerWindowsName = Benutzer.WindowsLoginNameErmitteln()
                rv = benutzer.LadenAusDB(nutzerWindowsName, Benutzer.PasswortVerschluesseln(Benutzer.PasswortGenerieren), False)
            Else
                ' Outside Windows mode the name is the one saved by the last successful call.
                nutzerWindowsName = ConfigurationManager.ProgrammBenutzerName

                ' An object that was already loaded logs in again with its stored name and its
                ' already encrypted password.
                If benutzer.Id > 0 Then
                    rv = benutzer.LadenAusDB(benutzer.Benutzername, benutzer.Passwort, False)
                Else
                    benutzer.Benutzername = nutzerWindowsName
                    ' A new object's Passwort is encrypted first, because the login compares
                    ' against the stored encrypted form.
                    rv = benutzer.LadenAusDB(benutzer.Benutzername, Benutzer.PasswortVerschluesseln(benutzer.Passwort), False)
                End If
                ' Every failure message outside Windows mode is replaced by this one, while
                ' LoginStatus keeps the specific reason.
                If rv = False _
                Then rv.SetValues(False, "Benutzer werden nicht automatisch über den Windows-Login angemeldet.")
            End If

            ' Falls nutzer ungültig ist, neue Instanz erstellen, und rv zurück setzen,
            ' damit beim nächsten Verwenden des Loginfensters nicht die PW_Falsch Warnung angezeigt wird.
            If rv = False _
            AndAlso benutzer.LoginStatus = BenutzerLoginStatus.FehlerNichtGefunden Then

                ' Offers to create the user only when registration is allowed and a name is known.
                ' An empty saved name in non-Windows mode therefore never creates a user.
                If ProgrammVerwaltung.BenutzerRegistrierungErlauben _
                    And Not nutzerWindowsName.Trim = "" Then

                    Dim dialog As AuswahlDialog

                    ' The extra choice that continues as Administrator appears only with
                    ' JV_DEBUG_DEV set and at most one user in the cache.
                    If Globales.JV_DEBUG_DEV = True _
                    AndAlso BenutzerListe.Count <= 1 Then

                        dialog = New AuswahlDialog("Möchten Sie den Benutzer '" & nutzerWindowsName & "' anlegen?", New List(Of String) From {"Ja", "Nein", "Erstmal 'als admin' weiter machen [JV_DEBUG_DEV]"}, "Ja", "", "Benutzer anlegen?")
                    Else

                        dialog = New AuswahlDialog("Möchten Sie den Benutzer '" & nutzerWindowsName & "' anlegen?", New List(Of String) From {"Ja", "Nein"}, "Ja", "", "Benutzer anlegen?")
                    End If

                    ' Am NetzwerkArbeitsplatz dem Benutzer die Option lassen, den Benutzer nicht anzulegen
                    If ProgrammVerwaltung.ProduktFassung = ProduktFassung.Netzwerk Then
                        ' Only the Netzwerk edition shows the dialog. Every other edition takes
                        ' the path below, which presets "immer" and creates the user without
                        ' asking.
                        dialog.TopMost = True
                        dialog.ShowDialog()
                    Else
                        ' Im anderen Fall (Kanzlei) soll der Benutzer im Standardmodus den eigenen User anlegen
                        dialog.SelectedOption = "immer"
                    End If

                    ' "Ja" from the dialog and the preset "immer" are handled the same way.
                    Select Case dialog.SelectedOption
                        Case "Ja", "immer"
                            benutzer.Benutzername = nutzerWindowsName
                            ' The new user gets a random encrypted password. It can still log in
                            ' later through the Windows-login path, where the password is not
                            ' compared.
                            benutzer.Passwort = Benutzer.PasswortVerschluesseln(Benutzer.PasswortGenerieren)
                            ' First and last name are filled from the Windows user name and domain
                            ' name so the record is not blank.
                            benutzer.Vorname = Environment.UserName
                            benutzer.Nachname = Environment.UserDomainName

                            ' Id is still 0 from the failed login, so this inserts a new row. The
                            ' duplicate-name check passes because the lookup found no row with
                            ' this name.
                            rv = benutzer.SpeichernInDB()

                            If rv = True Then
                                benutzer.LoginStatus = BenutzerLoginStatus.OK
                            End If

                            ' Creation messages are set only for the Netzwerk edition, where the
                            ' user made the choice in the dialog.
                            If ProgrammVerwaltung.ProduktFassung = ProduktFassung.Netzwerk Then
                                If rv = False Then
                                    rv.Message = "Benutzer '" & nutzerWindowsName & "' konnte nicht angelegt werden."
                                Else
                                    rv.Message = "Benutzer '" & nutzerWindowsName & "' wurde angelegt."
                                End If
                            End If
                        Case "Erstmal 'als admin' weiter machen [JV_DEBUG_DEV]"
                            ' The caller's variable now points to the shared Administrator object,
                            ' so changes made through it affect that shared instance.
                            benutzer = Administrator
                            rv.Success = True
                        Case Else
                            ' The string "False" converts to Boolean False, so any other choice
                            ' leaves the result failed.
                            rv.Success = "False"
                    End Select

                    dialog.Dispose()

                End If

            End If

            If rv = True Then
                ' Only a successful login or creation stores the name. A failed attempt keeps the
                ' previously saved name for the next start.
                ConfigurationManager.ProgrammBenutzerName = nutzerWindowsName

                rv.SetValues(True, "Benutzer '" & nutzerWindowsName & "' angemeldet.")
            End If

            NLogger.Log.Debug("Laden von Benutzer " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Any exception, including one from the dialog or the save, ends in a failed result
            ' that carries the exception text.
            rv.SetValues(False, "Benutzer konnte nicht aus Einstellungen geladen werden: " & vbNewLine & ex.Message)
        End Try

        Return rv
    End Function


End Class
