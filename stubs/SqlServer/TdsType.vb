' Stand-in for SQL Server (not the real server): column types, value conversion and their TDS encoding ([MS-TDS] 2.2.5).
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>A SQL Server column type as sent in COLMETADATA.</summary>
Friend Class ColType
    ' int bigint smallint tinyint bit float real decimal datetime datetime2 date guid nvarchar varbinary
    Public Kind As String
    Public Length As Integer = -1 ' nvarchar: characters, varbinary: bytes, -1 = max
    Public Precision As Byte = 18, Scale As Byte = 0
    Public Sub New(kind As String, Optional length As Integer = -1)
        Me.Kind = kind : Me.Length = length
    End Sub
    Public ReadOnly Property IsMax As Boolean
        Get
            Return Length < 0 OrElse (Kind = "nvarchar" AndAlso Length > 4000) OrElse (Kind = "varbinary" AndAlso Length > 8000)
        End Get
    End Property
End Class

Friend Module TdsType
    ' SQL_Latin1_General_CP1_CI_AS (tds.md): LCID 0x0409, IgnoreCase|IgnoreKana|IgnoreWidth, SortId 52.
    Public ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly Day1900 As New DateTime(1900, 1, 1)
    Private ReadOnly DateRx As New Regex("^\d{4}-\d\d-\d\d[ T]\d\d:\d\d(:\d\d(\.\d+)?)?$")

    Public Function IsTextType(decl As String) As Boolean
        Dim d = decl.ToLowerInvariant()
        Return d.Contains("char") OrElse d.Contains("text") OrElse d.StartsWith("uniqueidentifier") OrElse d.StartsWith("sysname") OrElse d.StartsWith("xml")
    End Function

    ''' <summary>Maps a declared column type (as kept by SQLite) to the TDS type; Nothing if unknown.</summary>
    Public Function Parse(decl As String) As ColType
        If String.IsNullOrWhiteSpace(decl) Then Return Nothing
        Dim m = Regex.Match(decl.Trim().ToLowerInvariant(), "^([a-z_0-9]+)\s*(?:\(\s*(-?\d+|max)\s*(?:,\s*(\d+)\s*)?\))?")
        If Not m.Success Then Return Nothing
        Dim n = m.Groups(1).Value, a = m.Groups(2).Value, len = If(a = "" OrElse a = "max", -1, CInt(Math.Min(Long.Parse(a), Integer.MaxValue)))
        Select Case n
            Case "int", "integer" : Return New ColType("int")
            ' A declared datetime2 scale is dropped, so every datetime2 column is sent with scale
            ' 7 in this stub, while SQL Server keeps the declared scale of 0 to 7.
            Case "bigint", "smallint", "tinyint", "bit", "float", "real", "date", "datetime2" : Return New ColType(n)
            Case "double" : Return New ColType("float")
            ' smalldatetime becomes datetime in this stub, while SQL Server keeps it as its own
            ' type and sends it as a 4-byte DATETIMN value.
            Case "datetime", "smalldatetime" : Return New ColType("datetime")
            ' datetimeoffset loses its offset and is sent as datetime2 in this stub, while SQL
            ' Server sends it as its own type that carries the offset.
            Case "datetimeoffset" : Return New ColType("datetime2")
            Case "uniqueidentifier" : Return New ColType("guid")
            Case "decimal", "numeric", "money", "smallmoney"
                Dim t As New ColType("decimal")
                ' money and smallmoney become decimal columns in this stub, while SQL Server sends
                ' them as MONEYN values.
                If n = "money" Then t.Precision = 19 : t.Scale = 4
                If n = "smallmoney" Then t.Precision = 10 : t.Scale = 4
                If a <> "" Then t.Precision = CByte(Math.Min(38, Math.Max(1, len)))
                If m.Groups(3).Success Then t.Scale = CByte(m.Groups(3).Value)
                Return t
            Case "varbinary", "binary", "image", "blob", "rowversion", "timestamp"
                Return New ColType("varbinary", If(n = "image" OrElse n = "blob", -1, If(a = "", If(n = "varbinary", 1, 8), len)))
            Case "nvarchar", "varchar", "nchar", "char", "text", "ntext", "xml", "sysname", "time", "clob"
                ' time becomes nvarchar(16) in this stub, while SQL Server sends time as its own
                ' date-and-time type.
                Return New ColType("nvarchar", If(n = "sysname", 128, If(n.EndsWith("text") OrElse n = "xml" OrElse n = "clob", -1, If(a = "", If(n = "time", 16, 1), len))))
        End Select
        Return Nothing
    End Function

    ''' <summary>A sensible type for an expression column, from its raw SQLite values.</summary>
    Public Function Infer(values As IEnumerable(Of Object)) As ColType
        Dim vals = values.Where(Function(v) v IsNot Nothing).ToList()
        If vals.Count = 0 Then Return New ColType("int")
        If vals.All(Function(v) TypeOf v Is Long) Then Return New ColType(If(vals.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), "int", "bigint"))
        If vals.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then Return New ColType("float")
        If vals.All(Function(v) TypeOf v Is Byte()) Then Return New ColType("varbinary")
        If vals.All(Function(v) TypeOf v Is String AndAlso DateRx.IsMatch(CStr(v))) Then Return New ColType("datetime")
        Return New ColType("nvarchar", If(vals.Any(Function(v) TypeOf v Is String AndAlso CStr(v).Length > 4000), -1, 4000))
    End Function

    Private Function ToLong(raw As Object) As Long
        If TypeOf raw Is Long Then Return CLng(raw)
        If TypeOf raw Is Double Then Return CLng(Math.Truncate(CDbl(raw)))
        Dim s = CStr(raw).Trim()
        ' 'true' and 'false' give 1 and 0 here for every integer kind. SQL Server accepts these
        ' strings only when converting to bit and fails when converting them to int.
        If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1
        If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0
        Dim l As Long
        If Long.TryParse(s, NumberStyles.Integer, Inv, l) Then Return l
        Dim d As Double
        ' A decimal string such as '1.5' is truncated to 1 in this stub, while SQL Server refuses
        ' to convert it to int and raises error 245.
        If Double.TryParse(s, NumberStyles.Float, Inv, d) Then Return CLng(Math.Truncate(d))
        Throw New SqlError(245, $"Conversion failed when converting the nvarchar value '{s}' to data type int.")
    End Function

    Public Function ToDate(raw As Object) As DateTime
        If TypeOf raw Is String Then
            Dim d As DateTime
            Dim s = CStr(raw).Trim()
            If DateTime.TryParseExact(s, {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd'T'HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm", "yyyy-MM-dd"}, Inv, DateTimeStyles.None, d) Then Return d
            If DateTime.TryParse(s, Inv, DateTimeStyles.None, d) OrElse DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
        End If
        Return Day1900.AddDays(If(TypeOf raw Is Long, CLng(raw), CDbl(raw)))
    End Function

    ''' <summary>Converts a raw SQLite value (Long, Double, String, Byte(), Nothing) to the column's .NET value.</summary>
    Public Function Convert(raw As Object, t As ColType) As Object
        If raw Is Nothing Then Return Nothing
        Select Case t.Kind
            ' No range check is made, so a value outside the smallint or tinyint range passes
            ' here, while SQL Server raises an arithmetic overflow.
            Case "int", "bigint", "smallint", "tinyint" : Return ToLong(raw)
            Case "bit" : Return ToLong(raw) <> 0
            Case "float", "real" : Return If(TypeOf raw Is String, Double.Parse(CStr(raw), Inv), CDbl(raw))
            Case "decimal" : Return Math.Round(If(TypeOf raw Is String, Decimal.Parse(CStr(raw), NumberStyles.Float, Inv), CDec(raw)), t.Scale)
            Case "datetime", "datetime2", "date" : Return ToDate(raw)
            Case "guid"
                If TypeOf raw Is Byte() AndAlso CType(raw, Byte()).Length = 16 Then Return New Guid(CType(raw, Byte()))
                Dim g As Guid
                If Guid.TryParse(CStr(raw), g) Then Return g
                Throw New SqlError(8169, "Conversion failed when converting from a character string to uniqueidentifier.")
            Case "varbinary" : Return If(TypeOf raw Is Byte(), raw, Encoding.Unicode.GetBytes(If(TypeOf raw Is String, CStr(raw), System.Convert.ToString(raw, Inv))))
            Case Else
                If TypeOf raw Is Double Then Return CDbl(raw).ToString("R", Inv)
                If TypeOf raw Is Byte() Then Return "0x" & BitConverter.ToString(CType(raw, Byte())).Replace("-", "")
                Return System.Convert.ToString(raw, Inv)
        End Select
    End Function

    ''' <summary>A parameter value as SQLite stores it.</summary>
    Public Function ToSqlite(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return CLng(v)
        If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then Return CDbl(v)
        If TypeOf v Is DateTime Then Return CDate(v).ToString(If(CDate(v).Ticks Mod 10000 = 0, "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-dd HH:mm:ss.fffffff"), Inv)
        If TypeOf v Is Guid Then Return CType(v, Guid).ToString("D").ToUpperInvariant()
        If TypeOf v Is TimeSpan Then Return CType(v, TimeSpan).ToString("c", Inv)
        Return v
    End Function

    Public Sub WriteBVarchar(w As BinaryWriter, s As String)
        s = If(s, "")
        w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub WriteUsVarchar(w As BinaryWriter, s As String)
        s = If(s, "")
        w.Write(CUShort(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Function FixedSize(t As ColType) As Byte
        Select Case t.Kind
            Case "bigint", "float" : Return 8
            Case "smallint" : Return 2
            Case "tinyint", "bit" : Return 1
            Case Else : Return 4
        End Select
    End Function

    Private Function DecimalSize(p As Byte) As Byte
        Return If(p <= 9, 5, If(p <= 19, 9, If(p <= 28, 13, 17)))
    End Function

    ''' <summary>TYPE_INFO of a column (always nullable variable-length types).</summary>
    Public Sub WriteTypeInfo(w As BinaryWriter, t As ColType)
        Select Case t.Kind
            Case "int", "bigint", "smallint", "tinyint" : w.Write(CByte(&H26)) : w.Write(FixedSize(t))
            Case "bit" : w.Write(CByte(&H68)) : w.Write(CByte(1))
            Case "float", "real" : w.Write(CByte(&H6D)) : w.Write(FixedSize(t))
            Case "decimal" : w.Write(CByte(&H6A)) : w.Write(DecimalSize(t.Precision)) : w.Write(t.Precision) : w.Write(t.Scale)
            Case "datetime" : w.Write(CByte(&H6F)) : w.Write(CByte(8))
            Case "datetime2" : w.Write(CByte(&H2A)) : w.Write(CByte(7))
            Case "date" : w.Write(CByte(&H28))
            Case "guid" : w.Write(CByte(&H24)) : w.Write(CByte(16))
            Case "varbinary" : w.Write(CByte(&HA5)) : w.Write(If(t.IsMax, &HFFFFUS, CUShort(t.Length)))
            Case Else : w.Write(CByte(&HE7)) : w.Write(If(t.IsMax, &HFFFFUS, CUShort(t.Length * 2))) : w.Write(Collation)
        End Select
    End Sub

    Private Sub WriteBytes(w As BinaryWriter, t As ColType, b As Byte())
        If Not t.IsMax Then
            If b Is Nothing Then w.Write(&HFFFFUS) Else w.Write(CUShort(b.Length)) : w.Write(b)
        ElseIf b Is Nothing Then
            w.Write(ULong.MaxValue)
        Else ' PLP: total length, one chunk, terminator
            w.Write(CULng(b.Length))
            If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
            w.Write(0)
        End If
    End Sub

    ''' <summary>One value of a ROW token.</summary>
    Public Sub WriteValue(w As BinaryWriter, t As ColType, v As Object)
        Select Case t.Kind
            Case "nvarchar" : WriteBytes(w, t, If(v Is Nothing, Nothing, Encoding.Unicode.GetBytes(CStr(v))))
            Case "varbinary" : WriteBytes(w, t, If(v Is Nothing, Nothing, CType(v, Byte())))
            Case Else
                If v Is Nothing Then w.Write(CByte(0)) : Return
                Select Case t.Kind
                    Case "int" : w.Write(CByte(4)) : w.Write(CInt(v))
                    Case "bigint" : w.Write(CByte(8)) : w.Write(CLng(v))
                    Case "smallint" : w.Write(CByte(2)) : w.Write(CShort(v))
                    Case "tinyint" : w.Write(CByte(1)) : w.Write(CByte(v))
                    Case "bit" : w.Write(CByte(1)) : w.Write(If(CBool(v), CByte(1), CByte(0)))
                    Case "float" : w.Write(CByte(8)) : w.Write(CDbl(v))
                    Case "real" : w.Write(CByte(4)) : w.Write(CSng(v))
                    Case "guid" : w.Write(CByte(16)) : w.Write(CType(v, Guid).ToByteArray())
                    Case "decimal"
                        Dim d = CDec(v), size = DecimalSize(t.Precision)
                        Dim mag = Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, t.Scale)))
                        Dim bits = Decimal.GetBits(mag)
                        w.Write(size) : w.Write(If(d < 0, CByte(0), CByte(1)))
                        Dim raw(15) As Byte
                        For i = 0 To 2 : BitConverter.GetBytes(bits(i)).CopyTo(raw, i * 4) : Next
                        w.Write(raw, 0, size - 1)
                    Case "datetime"
                        Dim d = CDate(v)
                        Dim ticks = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                        Dim days = CInt((d.Date - Day1900).TotalDays)
                        If ticks >= 25920000 Then ticks -= 25920000 : days += 1
                        w.Write(CByte(8)) : w.Write(days) : w.Write(CUInt(ticks))
                    Case "datetime2"
                        Dim d = CDate(v)
                        w.Write(CByte(8)) : w.Write(BitConverter.GetBytes(d.TimeOfDay.Ticks), 0, 5)
                        w.Write(BitConverter.GetBytes(CInt((d.Date - DateTime.MinValue).TotalDays)), 0, 3)
                    Case "date"
                        w.Write(CByte(3)) : w.Write(BitConverter.GetBytes(CInt((CDate(v).Date - DateTime.MinValue).TotalDays)), 0, 3)
                End Select
        End Select
    End Sub
End Module
