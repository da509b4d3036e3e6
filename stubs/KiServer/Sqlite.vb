' Stand-in for the AI service (not the real service): reads the SQL Server stand-in's SQLite file (P/Invoke into Debian's libsqlite3).
Imports System.Runtime.InteropServices

Friend Module Sqlite
    Private Const L As String = "libsqlite3.so.0"
    <DllImport(L)> Private Function sqlite3_open_v2(file As Byte(), ByRef db As IntPtr, flags As Integer, vfs As IntPtr) As Integer
    End Function
    <DllImport(L)> Private Function sqlite3_close_v2(db As IntPtr) As Integer
    End Function
    <DllImport(L)> Private Function sqlite3_busy_timeout(db As IntPtr, ms As Integer) As Integer
    End Function
    <DllImport(L)> Private Function sqlite3_errmsg16(db As IntPtr) As IntPtr
    End Function
    <DllImport(L, CharSet:=CharSet.Unicode)> Private Function sqlite3_prepare16_v2(db As IntPtr, <MarshalAs(UnmanagedType.LPWStr)> sql As String, nBytes As Integer, ByRef stmt As IntPtr, ByRef tail As IntPtr) As Integer
    End Function
    <DllImport(L)> Private Function sqlite3_step(stmt As IntPtr) As Integer
    End Function
    <DllImport(L)> Private Function sqlite3_finalize(stmt As IntPtr) As Integer
    End Function
    <DllImport(L)> Private Function sqlite3_column_count(stmt As IntPtr) As Integer
    End Function
    <DllImport(L)> Private Function sqlite3_column_type(stmt As IntPtr, i As Integer) As Integer
    End Function
    <DllImport(L)> Private Function sqlite3_column_int64(stmt As IntPtr, i As Integer) As Long
    End Function
    <DllImport(L)> Private Function sqlite3_column_text16(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(L)> Private Function sqlite3_column_bytes16(stmt As IntPtr, i As Integer) As Integer
    End Function
    <DllImport(L)> Private Function sqlite3_column_blob(stmt As IntPtr, i As Integer) As IntPtr
    End Function
    <DllImport(L)> Private Function sqlite3_column_bytes(stmt As IntPtr, i As Integer) As Integer
    End Function

    ''' <summary>All rows of one query on a file opened read-only (integers, text, blobs or Nothing).</summary>
    Public Function Abfragen(datei As String, sql As String) As List(Of Object())
        Dim db As IntPtr, st As IntPtr, tail As IntPtr
        Dim zeilen As New List(Of Object())
        If sqlite3_open_v2(Encoding.UTF8.GetBytes(datei & ChrW(0)), db, &H1 Or &H10000, IntPtr.Zero) <> 0 Then ' READONLY|FULLMUTEX
            sqlite3_close_v2(db)
            Throw New IOException("Datenbank nicht lesbar: " & datei)
        End If
        Try
            sqlite3_busy_timeout(db, 15000)
            ' Only the first statement in sql is compiled and run. The tail pointer is never read,
            ' so any statements after the first semicolon are silently skipped, unlike
            ' sqlite3_exec, which runs them all.
            If sqlite3_prepare16_v2(db, sql, -1, st, tail) <> 0 Then Throw New IOException(Marshal.PtrToStringUni(sqlite3_errmsg16(db)))
            Try
                Dim rc As Integer = sqlite3_step(st)
                While rc = 100 ' SQLITE_ROW
                    Dim z(sqlite3_column_count(st) - 1) As Object
                    For i = 0 To z.Length - 1
                        ' REAL columns (type 2) match no case and stay Nothing, just like NULL
                        ' (type 5), so floating-point values are lost here, whereas SQLite itself
                        ' returns them as doubles.
                        Select Case sqlite3_column_type(st, i)
                            Case 1 : z(i) = sqlite3_column_int64(st, i)
                            Case 3 : z(i) = Marshal.PtrToStringUni(sqlite3_column_text16(st, i), sqlite3_column_bytes16(st, i) \ 2)
                            Case 4
                                Dim b(sqlite3_column_bytes(st, i) - 1) As Byte
                                If b.Length > 0 Then Marshal.Copy(sqlite3_column_blob(st, i), b, 0, b.Length)
                                z(i) = b
                        End Select
                    Next
                    zeilen.Add(z)
                    rc = sqlite3_step(st)
                End While
                If rc <> 101 Then Throw New IOException(Marshal.PtrToStringUni(sqlite3_errmsg16(db))) ' SQLITE_DONE
            Finally
                sqlite3_finalize(st)
            End Try
        Finally
            sqlite3_close_v2(db)
        End Try
        Return zeilen
    End Function
End Module
