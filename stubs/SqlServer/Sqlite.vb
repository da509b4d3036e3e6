' Stand-in for SQL Server (not the real server): SQLite access (P/Invoke into Debian's libsqlite3) and the data folder.
Imports System.Globalization
Imports System.Runtime.InteropServices

Friend Module Native
    Private Const L As String = "libsqlite3.so.0"
    Public Const SQLITE_ROW As Integer = 100, SQLITE_DONE As Integer = 101
    Public ReadOnly Transient As New IntPtr(-1)
    <UnmanagedFunctionPointer(CallingConvention.Cdecl)>
    Public Delegate Function CompareFn(arg As IntPtr, len1 As Integer, p1 As IntPtr, len2 As Integer, p2 As IntPtr) As Integer
    <DllImport(L)> Public Function sqlite3_open_v2(file As Byte(), ByRef db As IntPtr, flags As Integer, vfs As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_close_v2(db As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_busy_timeout(db As IntPtr, ms As Integer) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_create_collation_v2(db As IntPtr, name As Byte(), rep As Integer, arg As IntPtr, fn As CompareFn, destroy As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_prepare16_v2(db As IntPtr, sql As IntPtr, nBytes As Integer, ByRef stmt As IntPtr, ByRef tail As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_errmsg16(db As IntPtr) As IntPtr
    End Function
    <DllImport(L)> Public Function sqlite3_step(stmt As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_finalize(stmt As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_changes(db As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_get_autocommit(db As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_bind_parameter_count(stmt As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_bind_parameter_name(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(L)> Public Function sqlite3_bind_null(stmt As IntPtr, i As Integer) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_bind_int64(stmt As IntPtr, i As Integer, v As Long) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_bind_double(stmt As IntPtr, i As Integer, v As Double) As Integer
    End Function
    <DllImport(L, CharSet:=CharSet.Unicode)> Public Function sqlite3_bind_text16(stmt As IntPtr, i As Integer, <MarshalAs(UnmanagedType.LPWStr)> v As String, nBytes As Integer, d As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_bind_blob(stmt As IntPtr, i As Integer, v As Byte(), n As Integer, d As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_column_count(stmt As IntPtr) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_column_name16(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(L)> Public Function sqlite3_column_decltype16(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(L)> Public Function sqlite3_column_type(stmt As IntPtr, i As Integer) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_column_int64(stmt As IntPtr, i As Integer) As Long
    End Function
    <DllImport(L)> Public Function sqlite3_column_double(stmt As IntPtr, i As Integer) As Double
    End Function
    <DllImport(L)> Public Function sqlite3_column_text16(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(L)> Public Function sqlite3_column_bytes16(stmt As IntPtr, i As Integer) As Integer
    End Function
    <DllImport(L)> Public Function sqlite3_column_blob(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(L)> Public Function sqlite3_column_bytes(stmt As IntPtr, i As Integer) As Integer
    End Function

    Public Function Utf8Z(s As String) As Byte()
        Return Encoding.UTF8.GetBytes(s & ChrW(0))
    End Function

    Public Function PtrUtf8(p As IntPtr) As String
        If p = IntPtr.Zero Then Return Nothing
        Dim n = 0
        While Marshal.ReadByte(p, n) <> 0 : n += 1 : End While
        Dim b(n - 1) As Byte
        Marshal.Copy(p, b, 0, n)
        Return Encoding.UTF8.GetString(b)
    End Function
End Module

''' <summary>An error that reaches the client as an ERROR token.</summary>
Friend Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer, Klass As Byte
    Public Sub New(number As Integer, message As String, Optional klass As Byte = 16)
        MyBase.New(message)
        Me.Number = number : Me.Klass = klass
    End Sub
End Class

''' <summary>One open SQLite file (one per session and database).</summary>
Friend Class SqliteDb
    Implements IDisposable
    Public Handle As IntPtr
    Public ReadOnly Name As String
    ' SQL Server's default collation compares text case-insensitively; NOCASE is replaced by a culture-aware one.
    Private Shared ReadOnly CiCompare As CompareFn = AddressOf CompareCi
    Private textCols As HashSet(Of String), schemaVersion As Long = -1

    Public Sub New(path As String, name As String)
        Me.Name = name
        Dim rc = sqlite3_open_v2(Utf8Z(path), Handle, &H6 Or &H10000, IntPtr.Zero) ' READWRITE|CREATE|FULLMUTEX
        If rc <> 0 Then Throw New SqlError(4060, $"Cannot open database ""{name}"" requested by the login. The login failed.", 11)
        ' The busy timeout means a locked database is waited on for at most 15 seconds and then
        ' gives error 1222 through MapError, whereas SQL Server's default lock timeout of -1 waits
        ' without limit.
        sqlite3_busy_timeout(Handle, 15000)
        sqlite3_create_collation_v2(Handle, Utf8Z("NOCASE"), 1, IntPtr.Zero, CiCompare, IntPtr.Zero)
        Exec("PRAGMA journal_mode=WAL")
        Exec("PRAGMA foreign_keys=ON")
    End Sub

    Private Shared Function CompareCi(arg As IntPtr, len1 As Integer, p1 As IntPtr, len2 As Integer, p2 As IntPtr) As Integer
        Dim a = Utf8(p1, len1).TrimEnd(" "c), b = Utf8(p2, len2).TrimEnd(" "c) ' trailing blanks do not count, as in SQL Server
        Return String.Compare(a, b, CultureInfo.InvariantCulture, CompareOptions.IgnoreCase Or CompareOptions.IgnoreKanaType Or CompareOptions.IgnoreWidth)
    End Function

    Private Shared Function Utf8(p As IntPtr, n As Integer) As String
        Dim b(n - 1) As Byte
        If n > 0 Then Marshal.Copy(p, b, 0, n)
        Return Encoding.UTF8.GetString(b)
    End Function

    Public ReadOnly Property InTransaction As Boolean
        Get
            Return sqlite3_get_autocommit(Handle) = 0
        End Get
    End Property

    Public Function ErrorText() As String
        Return Marshal.PtrToStringUni(sqlite3_errmsg16(Handle))
    End Function

    ''' <summary>Prepares every statement in the text (SQLite splits them).</summary>
    Public Function Prepare(sql As String) As List(Of IntPtr)
        Dim res As New List(Of IntPtr)
        Dim buf = Marshal.StringToHGlobalUni(sql)
        Try
            Dim p = buf, endP = buf.ToInt64() + sql.Length * 2
            While p.ToInt64() < endP
                Dim st As IntPtr, tail As IntPtr
                If sqlite3_prepare16_v2(Handle, p, CInt(endP - p.ToInt64()), st, tail) <> 0 Then
                    Dim msg = ErrorText()
                    res.ForEach(Sub(s) sqlite3_finalize(s))
                    Throw MapError(msg)
                End If
                If st <> IntPtr.Zero Then res.Add(st)
                If tail.ToInt64() <= p.ToInt64() Then Exit While
                p = tail
            End While
        Finally
            Marshal.FreeHGlobal(buf)
        End Try
        Return res
    End Function

    Public Sub Exec(sql As String)
        For Each st In Prepare(sql)
            Dim rc = sqlite3_step(st)
            sqlite3_finalize(st)
            If rc <> SQLITE_ROW AndAlso rc <> SQLITE_DONE Then Throw MapError(ErrorText())
        Next
    End Sub

    ''' <summary>Rows of a small query as raw values (for the catalogue).</summary>
    Public Function Query(sql As String) As List(Of Object())
        Dim rows As New List(Of Object())
        For Each st In Prepare(sql)
            Try
                While sqlite3_step(st) = SQLITE_ROW
                    rows.Add(Enumerable.Range(0, sqlite3_column_count(st)).Select(Function(i) Raw(st, i)).ToArray())
                End While
            Finally
                sqlite3_finalize(st)
            End Try
        Next
        Return rows
    End Function

    Public Shared Function Raw(st As IntPtr, i As Integer) As Object
        Select Case sqlite3_column_type(st, i)
            Case 1 : Return sqlite3_column_int64(st, i)
            Case 2 : Return sqlite3_column_double(st, i)
            Case 3 : Return Marshal.PtrToStringUni(sqlite3_column_text16(st, i), sqlite3_column_bytes16(st, i) \ 2)
            Case 4
                Dim n = sqlite3_column_bytes(st, i), b(n - 1) As Byte
                If n > 0 Then Marshal.Copy(sqlite3_column_blob(st, i), b, 0, n)
                Return b
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>Declared type of a table's columns (name -> type), for RETURNING results.</summary>
    Public Function ColumnTypes(table As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each r In Query("SELECT name, type FROM pragma_table_info('" & table.Replace("'", "''") & "')")
            d(CStr(r(0))) = CStr(r(1))
        Next
        Return d
    End Function

    ''' <summary>Names of columns declared with a text type in any table (for + between strings).</summary>
    Public Function TextColumns() As HashSet(Of String)
        Dim v = CLng(Query("PRAGMA schema_version")(0)(0))
        If v <> schemaVersion OrElse textCols Is Nothing Then
            textCols = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each r In Query("SELECT p.name, p.type FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table'")
                If TdsType.IsTextType(CStr(If(r(1), ""))) Then textCols.Add(CStr(r(0)))
            Next
            schemaVersion = v
        End If
        Return textCols
    End Function

    ''' <summary>Turns a SQLite message into the SQL Server error a client would see.</summary>
    Public Shared Function MapError(msg As String) As SqlError
        Dim m As Text.RegularExpressions.Match
        Dim rx = Function(p As String) Text.RegularExpressions.Regex.Match(msg, p)
        m = rx("^no such table: (?:\w+\.)?(.+)$")
        If m.Success Then Return New SqlError(208, $"Invalid object name '{m.Groups(1).Value}'.")
        m = rx("^no such column: (?:.*\.)?(.+)$")
        If m.Success Then Return New SqlError(207, $"Invalid column name '{m.Groups(1).Value}'.")
        m = rx("^ambiguous column name: (?:.*\.)?(.+)$")
        If m.Success Then Return New SqlError(209, $"Ambiguous column name '{m.Groups(1).Value}'.")
        m = rx("^(?:table|index) ""?(.+?)""? already exists$")
        If m.Success Then Return New SqlError(2714, $"There is already an object named '{m.Groups(1).Value}' in the database.")
        m = rx("^near ""(.*)"": syntax error$")
        If m.Success Then Return New SqlError(102, $"Incorrect syntax near '{m.Groups(1).Value}'.", 15)
        If msg.Contains("incomplete input") Then Return New SqlError(102, "Incorrect syntax near the end of the batch.", 15)
        m = rx("^NOT NULL constraint failed: (.+)\.(.+)$")
        If m.Success Then Return New SqlError(515, $"Cannot insert the value NULL into column '{m.Groups(2).Value}', table '{m.Groups(1).Value}'; column does not allow nulls. INSERT fails.")
        m = rx("^UNIQUE constraint failed: (.+?)\.")
        ' Every UNIQUE failure, primary keys included, gets error 2627 with fixed UNIQUE KEY
        ' wording and a dbo. prefix. SQL Server names the constraint and the duplicate key value,
        ' uses PRIMARY KEY wording for primary keys, and reports unique index violations as error
        ' 2601.
        If m.Success Then Return New SqlError(2627, $"Violation of UNIQUE KEY constraint. Cannot insert duplicate key in object 'dbo.{m.Groups(1).Value}'.", 14)
        ' The text names no constraint, table or column, unlike SQL Server's error 547 message.
        If msg.StartsWith("FOREIGN KEY constraint failed") Then Return New SqlError(547, "The statement conflicted with a FOREIGN KEY constraint.")
        If msg.Contains("database is locked") OrElse msg.Contains("database table is locked") Then Return New SqlError(1222, "Lock request time out period exceeded.")
        ' Any other SQLite message passes through as error 50000 with SQLite's own wording, not
        ' the number and text SQL Server would give for the same fault.
        Return New SqlError(50000, msg)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Handle <> IntPtr.Zero Then sqlite3_close_v2(Handle) : Handle = IntPtr.Zero
    End Sub
End Class

''' <summary>The data folder: one SQLite file per database name; master always exists.</summary>
Friend Module Catalog
    Public DataDir As String
    Public ReadOnly Gate As New Object

    Public Function PathOf(name As String) As String
        Dim sb As New StringBuilder
        For Each c In name.ToLowerInvariant()
            If (c >= "a"c AndAlso c <= "z"c) OrElse (c >= "0"c AndAlso c <= "9"c) OrElse c = "_"c OrElse c = "-"c Then sb.Append(c) Else sb.Append("%" & AscW(c).ToString("X4"))
        Next
        Return Path.Combine(DataDir, sb.ToString() & ".sqlite")
    End Function

    Public Function Exists(name As String) As Boolean
        Return String.Equals(name, "master", StringComparison.OrdinalIgnoreCase) OrElse File.Exists(PathOf(name))
    End Function

    Public Function Open(name As String) As SqliteDb
        SyncLock Gate
            If Not Exists(name) Then Throw New SqlError(4060, $"Cannot open database ""{name}"" requested by the login. The login failed.", 11)
            Return New SqliteDb(PathOf(name), name)
        End SyncLock
    End Function

    Public Sub Create(name As String)
        SyncLock Gate
            If Exists(name) Then
                Throw New SqlError(1801, $"Database '{name}' already exists. Choose a different database name.")
            End If
            Using db As New SqliteDb(PathOf(name), name)
                db.Exec("PRAGMA user_version = 1")
            End Using
        End SyncLock
    End Sub

    Public Sub Drop(name As String)
        SyncLock Gate
            If name.Equals("master", StringComparison.OrdinalIgnoreCase) OrElse Not File.Exists(PathOf(name)) Then
                Throw New SqlError(3701, $"Cannot drop the database '{name}', because it does not exist or you do not have permission.", 11)
            End If
            ' The files are deleted without checking for sessions that still have the database
            ' open, whereas SQL Server refuses to drop a database that is in use.
            For Each suffix In {"", "-wal", "-shm"}
                If File.Exists(PathOf(name) & suffix) Then File.Delete(PathOf(name) & suffix)
            Next
        End SyncLock
    End Sub
End Module
