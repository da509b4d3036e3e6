' Holds one GefaehrdungsBild record: an image file at Pfad linked to a GefaehrdungszeileId, with a
' label, notes and a RotateFlipType. The record is loaded from SQL Server by Id or from a DataRow,
' and SpeichernInDB writes it back, choosing delete, insert or update from LoeschenVorgemerkt and
' Id. Grafik reads the file (HEIC/HEIF through the Heif library, other formats through GDI+),
' scales it to fit 800x600 and applies BildAusrichtung, while PathInf and Hash cache values
' derived from Pfad. ImportAusString and ExportAlsString convert label, notes and path to and from
' a tag-delimited text block. All SQL runs on the shared CurrentConnection, and exceptions are
' logged and caught rather than passed to the caller.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports GefBU_ALLEVAN.GefaehrdungsBild
Imports FileOnQ.Imaging.Heif

Public Class GefaehrdungsBild
    ''' <summary>
    ''' Zero means the record has never been inserted; SpeichernInDB takes the insert branch for it
    ''' and only the insert assigns a real value.
    ''' </summary>
    Public Id As Integer = 0
    ''' <summary>
    ''' Must be non-zero before a new record can be inserted.
    ''' </summary>
    Public GefaehrdungszeileId As Integer = 0
    Public Bezeichnung As String = ""
    Public Hinweise As String = ""
    Public Pfad As String = ""
    Public BildAusrichtung As RotateFlipType
    Public ReadOnly Property ValueMember As Integer
        Get
            Return Id
        End Get
    End Property
    Public ReadOnly Property DisplayMember As String
        Get
            ' Example: Bezeichnung " Riss " with FileName "IMG_1" gives "Riss (IMG_1)"; a blank or
            ' all-space Bezeichnung gives just "IMG_1".
            If Bezeichnung.Trim <> "" Then
                Return Bezeichnung.Trim & " (" & FileName & ")"
            Else
                Return FileName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Zum Löschen vormerken
    ''' </summary>
    ''' <returns></returns>
    Property LoeschenVorgemerkt As Boolean = False
    ''' <summary>
    ''' Built from Pfad on first access and cached until Pfad changes.
    ''' </summary>
    Private Property _PathInfo As PathInfo = Nothing
    Public Property PathInf As PathInfo
        Get
            ' Comparing against Pfad on every access rebuilds the cache whenever Pfad was
            ' reassigned directly, so FileName and DirectoryName follow the current path.
            If _PathInfo Is Nothing OrElse _PathInfo.FullPath <> Pfad Then
                _PathInfo = New PathInfo(Pfad)
            End If
            Return _PathInfo
        End Get
        Set(value As PathInfo)
            _PathInfo = value
            ' Pfad is updated from the assigned object so the getter's comparison matches and the
            ' cache is kept; assigning Nothing throws here.
            Pfad = _PathInfo.FullPath
        End Set
    End Property
    ''' <summary>
    ''' Gibt den Dateinamen zurück (ohne Pfad und Extension)
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property FileName As String
        Get
            Return PathInf.FileName
        End Get
    End Property
    ''' <summary>
    ''' Gibt den Verzeichnisnamen zurück
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property DirectoryName As String
        Get
            Return PathInf.PathWithoutFilename
        End Get
    End Property


    Public ReadOnly Property Grafik As Bitmap
        Get
            ' Inside a property Get, assigning to Grafik sets the local return value, so each
            ' access rereads and rescales the file and hands out a new Bitmap.
            Try
                Dim Tmp As Bitmap
                If Pfad.EndsWith(".heic", StringComparison.OrdinalIgnoreCase) Or Pfad.EndsWith(".heif", StringComparison.OrdinalIgnoreCase) Then
                    Using heifBild = New FileOnQ.Imaging.Heif.HeifImage(Pfad)
                        Dim ms = New System.IO.MemoryStream
                        ' The HEIF primary image is encoded into a stream at quality 90 so GDI+
                        ' can decode it, then copied into a Bitmap that outlives the disposed HEIF
                        ' objects.
                        Using heifPrimaer = heifBild.PrimaryImage, heifStream = heifPrimaer.ToStream(90), heifGrafik = Image.FromStream(heifStream)
                            Tmp = New Bitmap(heifGrafik)
                        End Using
                    End Using
                Else
                    Tmp = Image.FromFile(Pfad)
                End If
                Dim size = 800
                If Tmp.Width > size Or Tmp.Height > 600 Then
                    ' Both sides keep the aspect ratio and fit within 800x600. For example,
                    ' 1600x1200 becomes 800 x CInt(1200 / (1600 / 800)) = 800x600.
                    Dim faktor = Math.Max(Tmp.Width / size, Tmp.Height / 600)
                    Dim newHeigth = CInt(Tmp.Height / faktor)
                    Grafik = ResizeImage(Tmp, CInt(Tmp.Width / faktor), newHeigth)
                Else
                    Grafik = New Bitmap(Tmp)
                End If
                Tmp.Dispose()
                Tmp = Nothing
                ' The empty Then branch leaves unrotated images untouched; only other orientations
                ' are rotated.
                If BildAusrichtung = RotateFlipType.RotateNoneFlipNone Then
                Else
                    Grafik.RotateFlip(BildAusrichtung)
                    Dim anId As Integer = 274 ' EXIF Property Tag for rotation
                    ' Tag 274 is the EXIF orientation tag; it is removed after the pixels are
                    ' rotated, and only when present, because RemovePropertyItem throws for an id
                    ' the image does not carry.
                    If Grafik.PropertyIdList.Contains(anId) Then
                        Grafik.RemovePropertyItem(anId)
                    End If
                End If
            Catch myException As System.Exception
                ' Any failure, such as a missing file or an unreadable format, is logged and
                ' yields a 1x1 placeholder, so callers always receive a Bitmap.
                NLogger.Log.Error(myException)
                Grafik = New Bitmap(1, 1)
            End Try
        End Get
    End Property
    Public Property Hash As String
        Get
            ' An empty string counts as not yet computed, so a failed HashPfad (which returns "")
            ' is retried on the next access; once set, the cached value is kept even if Pfad later
            ' changes.
            If _Hash = "" Then
                _Hash = HashPfad()
            End If
            Return _Hash
        End Get
        Set(value As String)
            _Hash = value
        End Set
    End Property
    Private Property _Hash As String = ""
    ''' <summary>
    ''' MD5 over the UTF-16 bytes of Pfad, written as lowercase hex: 16 bytes give a 32-character
    ''' string. Equal paths give equal hashes; the file contents are not read.
    ''' </summary>
    Public Function HashPfad()
        Dim Sb As New StringBuilder
        Try
            Using md5Hash As MD5 = MD5.Create
                Dim data As Byte() = md5Hash.ComputeHash(Encoding.Unicode.GetBytes(Pfad))
                For Each b As Byte In data
                    Sb.Append(b.ToString("x2"))
                Next
            End Using
        Catch myException As System.Exception
            NLogger.Log.Error(myException)
        End Try
        Return Sb.ToString
    End Function
#Region "Konstruktor"
    ''' <summary>
    ''' Creates an empty record with Id 0, ready to be filled and inserted.
    ''' </summary>
    Public Sub New()
        NLogger.Log.Trace("")
    End Sub
    Public Sub New(id As Integer)
        NLogger.Log.Trace("")
        ' The ReturnValue of the load is discarded, so a missing row or a database error is not
        ' reported to the caller of this constructor.
        LadenAusDB(id)
    End Sub
    Public Sub New(row As DataRow)
        NLogger.Log.Trace("")
        LadenAusDataRowReflection(row)
    End Sub
#End Region

#Region "Laden/Speichern in die Datenbank"

    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        ' Passes this instance, a fresh default instance and the row to the shared reflection
        ' helper.
        Return ObjektLadenAusDataRowReflection(Me, New GefaehrdungsBild, dr)
    End Function


    ''' <summary>
    ''' Lädt aus der Datenbank den Datensatz mit der gesetzten ID
    ''' </summary>
    ''' <returns></returns>
    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        ' Reloads using the current Id, so Id must be set first.
        Return LadenAusDB(Id)
    End Function

    ''' <summary>
    ''' Lädt aus der Datenbank den Datensatz mit der übergebenen ID
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    Public Function LadenAusDB(id As Integer) As ReturnValue
        NLogger.Log.Trace("")
        Dim Tmp As New ReturnValue(False, "")
        Try
            ' Id is the lookup key, so at most the first returned row is used.
            Using Cmd As New SqlClient.SqlCommand("SELECT * FROM GefaehrdungsBild WHERE Id = @Id", CurrentConnection)
                Cmd.Parameters.AddWithValue("@Id", id)
                DebugPrintSqlQuery(Cmd)
                Dim Dt As New DataTable
                Dim Da As New SqlClient.SqlDataAdapter(Cmd)
                Da.Fill(Dt)
                If Dt.Rows.Count > 0 Then
                    ' Only the success flag of the row load is copied; its message is dropped.
                    Tmp.Success = LadenAusDataRowReflection(Dt.Rows(0)).Success
                Else
                    Tmp.SetValues(False, "ID '" & id.ToString & "' nicht gefunden.")
                End If
            End Using
        Catch myException As System.Exception
            Tmp.SetValues(False, myException.Message)
            NLogger.Log.Error(myException)
        End Try
        Return Tmp
    End Function


    ''' <summary>
    ''' Speichert den Datensatz in der Datenbank, je nach Datenstatus wird ein Insert, Update oder ein Loeschvorgang durchgeführt
    ''' </summary>
    ''' <returns></returns>
    Public Function SpeichernInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim Tmp As New ReturnValue(False, "")
        ' Deletion is checked first: a marked record with Id 0 was never stored, so nothing is
        ' deleted and success is returned.
        If LoeschenVorgemerkt Then
            If Id > 0 Then
                Tmp = LoeschenInDB()
            Else
                Tmp.SetValues(True, "")
            End If
        ElseIf Id = 0 Then
            'NEU
            If GefaehrdungszeileId = 0 Then
                Tmp.SetValues(False, "GefaehrdungszeileId nicht gesetzt")
                Return Tmp
            End If
            Try
                Using Cmd As New SqlClient.SqlCommand("INSERT INTO GefaehrdungsBild 
                                                                (GefaehrdungszeileId,
                                                                Bezeichnung, 
                                                                Hinweise,
                                                                Pfad,
                                                                BildAusrichtung) 
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (@GefaehrdungszeileId,
                                                                @Bezeichnung, 
                                                                @Hinweise,
                                                                @Pfad,
                                                                @BildAusrichtung)", CurrentConnection)
                    Cmd.Parameters.AddWithValue("@GefaehrdungszeileId", GefaehrdungszeileId)
                    Cmd.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                    Cmd.Parameters.AddWithValue("@Hinweise", Hinweise)
                    Cmd.Parameters.AddWithValue("@Pfad", Pfad)
                    Cmd.Parameters.AddWithValue("@BildAusrichtung", BildAusrichtung)

                    DebugPrintSqlQuery(Cmd)
                    ' Storing the new key means a later SpeichernInDB on this object takes the
                    ' update branch instead of inserting a duplicate.
                    Id = Cmd.ExecuteScalar
                    Tmp.Success = True
                End Using
            Catch myException As System.Exception
                Tmp.SetValues(False, myException.Message)
                NLogger.Log.Error(myException)
            End Try

        Else
            'UPDATE
            Try
                ' Any non-zero Id reaches this branch, including negative values; an Id with no
                ' matching row updates nothing and is reported as a failure below.
                Using Cmd As New SqlClient.SqlCommand("UPDATE GefaehrdungsBild SET 
                                                                GefaehrdungszeileId = @GefaehrdungszeileId,
                                                                Bezeichnung = @Bezeichnung, 
                                                                Hinweise = @Hinweise, 
                                                                Pfad = @Pfad,
                                                                BildAusrichtung = @BildAusrichtung
                                                                WHERE Id = @Id", CurrentConnection)
                    Cmd.Parameters.AddWithValue("@Id", Id)
                    Cmd.Parameters.AddWithValue("@GefaehrdungszeileId", GefaehrdungszeileId)
                    Cmd.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                    Cmd.Parameters.AddWithValue("@Hinweise", Hinweise)
                    Cmd.Parameters.AddWithValue("@Pfad", Pfad)
                    Cmd.Parameters.AddWithValue("@BildAusrichtung", BildAusrichtung)

                    DebugPrintSqlQuery(Cmd)
                    If Cmd.ExecuteNonQuery = 0 Then
                        Tmp.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                    Else
                        Tmp.Success = True
                    End If
                End Using
            Catch myException As System.Exception
                Tmp.SetValues(False, myException.Message)
                NLogger.Log.Error(myException)
            End Try
        End If
        Return Tmp
    End Function


    ''' <summary>
    ''' Löscht den Datensatz mit der ID aus der Datenbank
    ''' </summary>
    ''' <returns></returns>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim Tmp As New ReturnValue(False, "")
        Try
            Using Cmd As New SqlClient.SqlCommand("DELETE FROM GefaehrdungsBild WHERE Id = @Id", CurrentConnection)
                Cmd.Parameters.AddWithValue("@Id", Id)
                DebugPrintSqlQuery(Cmd)
                ' Zero affected rows, for example because the row was already deleted, is reported
                ' as failure.
                If Cmd.ExecuteNonQuery = 0 Then
                    Tmp.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    Tmp.Success = True
                End If
            End Using
        Catch myException As System.Exception
            Tmp.SetValues(False, myException.Message)
            NLogger.Log.Error(myException)
        End Try
        Return Tmp
    End Function

#End Region

#Region "Kopieren"
    ''' <summary>
    ''' Kopiert das GefaehrdungsBild
    ''' </summary>
    Public Function Copy(Optional idNullSetzen As Boolean = False) As GefaehrdungsBild
        ' MemberwiseClone is a shallow copy: the clone shares the cached PathInfo object and
        ' starts with the same cached hash.
        Dim Tmp = DirectCast(Me.MemberwiseClone, GefaehrdungsBild)
        If idNullSetzen Then
            ' With both ids zeroed, SpeichernInDB will insert the copy, but only after the caller
            ' sets a new GefaehrdungszeileId, since the insert rejects zero.
            Tmp.Id = 0
            Tmp.GefaehrdungszeileId = 0
        End If
        Return Tmp
    End Function
#End Region
#Region "Import/Export"
    ''' <summary>
    ''' Lädt das GefaehrdungsBild aus dem angegebenen String
    ''' </summary>
    ''' <param name="input">String, aus dem das GefaehrdungsBild geladen werden soll.</param>
    ''' <returns></returns>
    Public Function ImportAusString(input As String, Optional ausDbLaden As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim Tmp As New ReturnValue(False, "")
        Try
            ' A Nothing input throws on Trim, which the Catch turns into a failed ReturnValue.
            If input.Trim <> "" Then
                ' The outer block is cut out first so the inner tags are searched only inside it;
                ' the HASH tag written by ExportAlsString is not read back, and Id,
                ' GefaehrdungszeileId and BildAusrichtung stay unchanged.
                Dim Tmp2 = StringZuschneiden(input, "<GEFAEHRDUNGSBILD>", "</GEFAEHRDUNGSBILD>", True, False, False).Trim()
                Bezeichnung = StringZuschneiden(Tmp2, "<BEZEICHNUNG>", "</BEZEICHNUNG>", True, False, True).Trim()
                Hinweise = StringZuschneiden(Tmp2, "<HINWEISE>", "</HINWEISE>", True, False, True).Trim()
                Pfad = StringZuschneiden(Tmp2, "<PFAD>", "</PFAD>", True, False, True).Trim()
                Tmp.SetValues(True)
            Else
                Tmp.SetValues(False, "Leerer String kann nicht geladen werden.")
            End If
        Catch myException As System.Exception
            NLogger.Log.Error(myException)
            Tmp.SetValues(False, myException.Message)
        End Try
        Return Tmp
    End Function

    ''' <summary>
    ''' Gibt das GefaehrdungsBild als String zurück
    ''' </summary>
    ''' <returns></returns>
    Public Function ExportAlsString() As ReturnValue
        NLogger.Log.Trace("")
        Dim Tmp As New ReturnValue(False, "")
        Dim Sb As New StringBuilder
        Try
            Sb.AppendLine("<GEFAEHRDUNGSBILD>")
            Sb.AppendLine(StringZusammenfuegen(Bezeichnung, "<BEZEICHNUNG>", "</BEZEICHNUNG>"))
            Sb.AppendLine(StringZusammenfuegen(Hinweise, "<HINWEISE>", "</HINWEISE>"))
            Sb.AppendLine(StringZusammenfuegen(Pfad, "<PFAD>", "</PFAD>"))
            ' The hash is computed freshly from the current Pfad rather than taken from the cached
            ' Hash property.
            Sb.AppendLine(StringZusammenfuegen(HashPfad, "<HASH>", "</HASH>"))
            Sb.AppendLine("</GEFAEHRDUNGSBILD>")
            ' On success the exported text travels in the ReturnValue message; on failure that
            ' message holds the exception text instead.
            Tmp.SetValues(True, Sb.ToString)
        Catch myException As System.Exception
            NLogger.Log.Error(myException)
            Tmp.SetValues(False, myException.Message)
        End Try
        Return Tmp
    End Function
#End Region

    ''' <summary>
    ''' Builds one object per row through the DataRow constructor; the status collected in Tmp is
    ''' not returned, so on an error the caller receives only the rows added before it, possibly
    ''' none.
    ''' </summary>
    Public Shared Function ListeLadenAusDB(gefaehrdungszeileId As Integer) As List(Of GefaehrdungsBild)
        NLogger.Log.Trace("")
        Dim Tmp As New ReturnValue(False, "")
        Dim ErgListe As New List(Of GefaehrdungsBild)
        Try
            Using Cmd As New SqlClient.SqlCommand("SELECT * FROM GefaehrdungsBild WHERE GefaehrdungszeileId = @GefaehrdungszeileId", CurrentConnection)
                Cmd.Parameters.AddWithValue("@GefaehrdungszeileId", gefaehrdungszeileId)
                DebugPrintSqlQuery(Cmd)
                Dim Dt As New DataTable
                Dim Da As New SqlClient.SqlDataAdapter(Cmd)
                Da.Fill(Dt)
                For Each Dr As DataRow In Dt.Rows
                    ErgListe.Add(New GefaehrdungsBild(Dr))
                Next
                Tmp.SetValues(True, Dt.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch myException As System.Exception
            Tmp.SetValues(False, myException.Message)
            NLogger.Log.Error(myException)
        End Try
        Return ErgListe
    End Function

End Class
