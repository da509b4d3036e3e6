Partial Public Class KatalogVersion 
    ''' <summary>
    ''' Id 0 means the version has not been stored yet, so SpeichernInDB inserts it instead of
    ''' updating it.
    ''' </summary>
    Public Id As Integer = 0
    Public KatalogId As Integer = 0
    Public Uuid As System.Guid = Guid.Empty
    Public Bezeichnung As String = ""
    Public VersionsNummer As String = ""
    Public Kommentar As String = ""
    Public AktivStatusCode As Integer = 0
    Public BearbeitungsstatusCode As Integer = 0
    Public ErstelltAm As Date? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As Date? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing
    Public GesperrtAm As Date? = Nothing
    Public GesperrtDurchBenutzerId As Integer? = Nothing
    ''' <summary>
    ''' Row ids joined with commas in display order, for example "12,5,8". Rows whose ids are not
    ''' listed go to the end.
    ''' </summary>
    Public KatalogZeilenSortierung As String = ""

    Public Sub New()
        NLogger.Log.Trace("")
    End Sub

    Public Sub New(id As Integer)
        NLogger.Log.Trace("")
        ' A failed load is not reported here; the object keeps its default values.
        LadenAusDB(id, Nothing)
    End Sub

    Public Sub New(uuid As Guid)
        NLogger.Log.Trace("")
        ' The -1 makes LadenAusDB look the version up by Uuid.
        LadenAusDB(-1, uuid)
    End Sub

    Public Sub New(dr As DataRow)
        NLogger.Log.Trace("")
        LadenAusDataRowReflection(dr)
    End Sub
End Class
