' Models one hazard assessment record (GefaehrdungsBeurteilung) together with its
' GefaehrdungsZeile rows. It loads and saves the record in the GefaehrdungsBeurteilung table
' through the shared connection, and converts it to and from a tag-delimited text format. Rows are
' loaded lazily on first access to GefaehrdungsZeilen. Their display order is kept as a
' comma-separated Id string, and a summary status text is derived from their states; both are
' written back by separate updates after a cascaded save. In the network edition every update
' first reads the record's current lock columns from the database through SperrStatus, and
' Sperren/Entsperren change those columns through the normal save path while holding the change
' timestamp still.
Imports System.Text

Public Class GefaehrdungsBeurteilung

#Region "Properties"
    ''' <summary>
    ''' Id is the database key. A value of 0 or below means the record has never been inserted,
    ''' which makes SpeichernInDB insert instead of update and makes the two partial update methods
    ''' refuse to run.
    ''' </summary>
    Public Id As Integer = 0

    ''' <summary>
    ''' Uuid identifies the record across databases in export and import. Guid.Empty means none has
    ''' been assigned yet, and SpeichernInDB assigns one before the first insert.
    ''' </summary>
    Public Uuid As Guid = Guid.Empty

    ''' <summary>
    ''' OrgId must be positive for SpeichernInDB to do anything. It also drives Brotkrumen and,
    ''' during cascaded saves, the company lookup used to match imported persons.
    ''' </summary>
    Public OrgId As Integer = 0

    Public Bezeichnung As String = ""

    Public Stand As String = ""

    Public ErgaenzendeAngaben As String = ""
    ''' <summary>
    ''' The Erweitert* text fields and ErweitertesDeckblatt travel together: they are exported only
    ''' when names are included and not in Redaktion mode, and import falls back to an empty string
    ''' or False when a tag is missing.
    ''' </summary>
    Public ErweitertesDeckblatt As Boolean = False
    Public ErweitertBetriebsarzt As String = ""
    Public ErweitertBetriebsrat As String = ""
    Public ErweitertFasi As String = ""
    Public ErweitertFuehrunskraft As String = ""
    Public ErweitertMitarbeiter As String = ""
    Public ErweitertSicherheitsbeauftragte As String = ""
    Public ErweitertWeitere As String = ""

    ''' <summary>
    ''' The Standard* fields are row defaults. Person references are stored only as nullable Ids,
    ''' and the matching Personal objects are reached through the wrapper properties below.
    ''' </summary>
    Public StandardwerteZeilen As Boolean = False
    ''' <summary>
    ''' Holds a Personal Id or Nothing; Nothing is written to the database as NULL.
    ''' </summary>
    Public StandardMassnahmeWer As Integer? = Nothing
    Private Property _StandardMassnahmeWerPersonal As Personal
    ''' <summary>
    ''' The getter re-resolves the person from StandardMassnahmeWer on every read, so the object
    ''' passed to the setter is not what a later read returns; only its Id survives. Setting
    ''' Nothing, or a person whose Id is 0, clears the stored Id. An imported person that has no
    ''' local Id yet therefore leaves StandardMassnahmeWer as Nothing.
    ''' </summary>
    Public Property StandardMassnahmeWerPersonal As Personal
        Get
            _StandardMassnahmeWerPersonal = Personal.PersonallistePersonZuIdErmitteln(StandardMassnahmeWer, True)
            Return _StandardMassnahmeWerPersonal
        End Get
        Set(value As Personal)
            _StandardMassnahmeWerPersonal = value
            If value IsNot Nothing AndAlso value.Id > 0 Then
                StandardMassnahmeWer = value.Id
            Else
                StandardMassnahmeWer = Nothing
            End If
        End Set
    End Property

    Public StandardMassnahmeWann As Date? = Nothing
    ''' <summary>
    ''' A plain Boolean, so a missing import value becomes False. StandardWirksamkeitWie below is
    ''' nullable and keeps "not answered" distinct from False.
    ''' </summary>
    Public StandardMassnahmeWie As Boolean = False
    Public StandardWirksamkeitWer As Integer? = Nothing
    Private Property _StandardWirksamkeitWerPersonal As Personal
    ''' <summary>
    ''' Same shape as StandardMassnahmeWerPersonal: reads always resolve from
    ''' StandardWirksamkeitWer, and setting a person without a positive Id clears that Id.
    ''' </summary>
    Public Property StandardWirksamkeitWerPersonal As Personal
        Get
            _StandardWirksamkeitWerPersonal = Personal.PersonallistePersonZuIdErmitteln(StandardWirksamkeitWer, True)
            Return _StandardWirksamkeitWerPersonal
        End Get
        Set(value As Personal)
            _StandardWirksamkeitWerPersonal = value
            If value IsNot Nothing AndAlso value.Id > 0 Then
                StandardWirksamkeitWer = value.Id
            Else
                StandardWirksamkeitWer = Nothing
            End If
        End Set
    End Property
    Public StandardWirksamkeitWann As Date? = Nothing
    ''' <summary>
    ''' Nothing means the effectiveness check has not been answered. This is the state the dashboard
    ''' filters test with Is Nothing, and it is stored as NULL.
    ''' </summary>
    Public StandardWirksamkeitWie As Boolean? = Nothing

    ''' <summary>
    ''' The initializer runs while _GefaehrdungsZeilen is still Nothing, so a fresh object starts
    ''' with the bare Unbearbeitet description and no counts. Loading from the database then
    ''' overwrites it with the stored text.
    ''' </summary>
    Public BearbeitungsstatusText As String = BearbeitungsstatusTextErmitteln()
    ''' <summary>
    ''' Builds a status text from the rows' Bearbeitungsstatus values plus a "(x von n bearbeitet)"
    ''' suffix. It reads the backing field rather than the property, so it never triggers loading;
    ''' when rows are not loaded yet it returns only the Unbearbeitet description. Any exception is
    ''' logged and its message becomes the returned text.
    ''' </summary>
    Public Function BearbeitungsstatusTextErmitteln() As String
        NLogger.Log.Trace()
        Dim rv As ReturnValue = New ReturnValue(False, "")
        Try
            If _GefaehrdungsZeilen IsNot Nothing Then
                Dim msg As String = ""
                Dim anzahl As Integer = 0
                Dim anzahlInBearbeitung As Integer = 0
                Dim anzahlBearbeitet As Integer = 0

                anzahl = _GefaehrdungsZeilen.Count
                anzahlInBearbeitung = _GefaehrdungsZeilen.Where(Function(g) g.Bearbeitungsstatus = Globales.Bearbeitungsstatus.InBearbeitung).Count
                anzahlBearbeitet = _GefaehrdungsZeilen.Where(Function(g) g.Bearbeitungsstatus = Globales.Bearbeitungsstatus.Bearbeitet).Count

                ' Worked cases: 5 rows, none in progress and none done, give Unbearbeitet "(0 von
                ' 5 bearbeitet)"; a loaded but empty list gives "(0 von 0 bearbeitet)". All 5 done
                ' gives Bearbeitet. 2 done and the rest untouched fall through to InBearbeitung
                ' "(2 von 5 bearbeitet)", so any progress short of complete counts as in progress.
                If anzahlInBearbeitung = 0 And anzahlBearbeitet = 0 Then
                    msg = Globales.ToDescription(Globales.Bearbeitungsstatus.Unbearbeitet)
                    msg &= " (0 von " & anzahl & " bearbeitet)"
                Else
                    ' This branch is reached only when at least one row is in progress or done, so
                    ' anzahl is at least 1 and an empty list can never be reported as Bearbeitet.
                    If anzahlBearbeitet = anzahl Then
                        msg = Globales.ToDescription(Globales.Bearbeitungsstatus.Bearbeitet)
                        msg &= " (" & anzahlBearbeitet & " von " & anzahl & " bearbeitet)"
                    Else
                        msg = Globales.ToDescription(Globales.Bearbeitungsstatus.InBearbeitung)
                        msg &= " (" & anzahlBearbeitet & " von " & anzahl & " bearbeitet)"
                    End If
                End If

                rv.Message = msg
            Else

                rv.Message = Globales.ToDescription(Globales.Bearbeitungsstatus.Unbearbeitet)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.Message = ex.Message
        End Try
        Return rv.Message
    End Function
    ''' <summary>
    ''' Writes only BearbeitungsstatusText plus the change stamp, leaving every other column
    ''' untouched. It requires an inserted record and a lock status above -1. Pass False to store
    ''' the text already held in the field instead of recomputing it from the rows.
    ''' </summary>
    Public Function GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(Optional statusNeuErmitteln As Boolean = True) As ReturnValue
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")
        Try
            If Id > 0 Then
                ' In the network edition, reading SperrStatus loads a second copy of the record by
                ' Id to get the current lock columns, so this check costs a database round trip
                ' each time.
                If SperrStatus > -1 Then
                    If statusNeuErmitteln Then
                        BearbeitungsstatusText = BearbeitungsstatusTextErmitteln()
                    End If
                    ' OUTPUT INSERTED.GeaendertAm returns the server-side timestamp, which is
                    ' copied into the object so it matches the stored row. When no row has this Id
                    ' nothing is returned and the method reports failure.
                    Using cmd As New SqlClient.SqlCommand("UPDATE GefaehrdungsBeurteilung SET 
                                                            BearbeitungsstatusText = @BearbeitungsstatusText, 
                                                            GeaendertAm = GETDATE(), 
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId 
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                        cmd.Parameters.AddWithValue("@BearbeitungsstatusText", BearbeitungsstatusText)
                        ' The change author is the logged-in user when there is one. Without a
                        ' current user the object's existing GeaendertDurchBenutzerId is kept, and
                        ' Nothing becomes NULL.
                        cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(Globales.AktuellerBenutzer Is Nothing, Globales.IstDBNull(GeaendertDurchBenutzerId, DBNull.Value), Globales.IstDBNull(Globales.AktuellerBenutzer.Id, DBNull.Value)))
                        cmd.Parameters.AddWithValue("@Id", Id)

                        DatabaseOperations.DebugPrintSqlQuery(cmd)
                        Dim result = cmd.ExecuteScalar
                        If result Is Nothing Then
                            rv.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                        Else
                            GeaendertAm = CType(result, DateTime)
                            rv.Success = True
                        End If
                    End Using
                Else
                    rv.SetValues(False, "Der Datensatz ist momentan gesperrt und kann nicht aktualisiert werden.")
                End If
            Else
                rv.SetValues(False, "Der Datensatz wurde nocht nicht in der Datenbank gespeichert und kann deshalb nicht aktualisiert werden.")
            End If
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Rebuilds the order string from the current list order; rows with Ids 12, 4 and 9 in that
    ''' order yield "12,4,9". Each row contributes whatever Id it holds at that moment, so the
    ''' string should be rebuilt after the rows are saved, which is the order SpeichernInDB follows.
    ''' </summary>
    Private Sub GefaehrdungsZeilenSortierungErmitteln()
        NLogger.Log.Trace()
        Try
            If _GefaehrdungsZeilen IsNot Nothing Then
                GefaehrdungsZeilenSortierung = String.Join(",", _GefaehrdungsZeilen.Select(Function(z) z.Id))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same gates and change stamping as the status update, but writes
    ''' GefaehrdungsZeilenSortierung. With sortierungNeuErmitteln True the string is first rebuilt
    ''' from the in-memory list order.
    ''' </summary>
    Public Function GefaehrdungsZeilenSortierungSpeichernInDB(Optional sortierungNeuErmitteln As Boolean = True) As ReturnValue
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")
        Try
            If Id > 0 Then
                If SperrStatus > -1 Then
                    If sortierungNeuErmitteln Then
                        GefaehrdungsZeilenSortierungErmitteln()
                    End If
                    Using cmd As New SqlClient.SqlCommand("UPDATE GefaehrdungsBeurteilung SET 
                                                            GefaehrdungsZeilenSortierung = @GefaehrdungsZeilenSortierung, 
                                                            GeaendertAm = GETDATE(), 
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId 
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                        cmd.Parameters.AddWithValue("@GefaehrdungsZeilenSortierung", GefaehrdungsZeilenSortierung)
                        cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(Globales.AktuellerBenutzer Is Nothing, Globales.IstDBNull(GeaendertDurchBenutzerId, DBNull.Value), Globales.IstDBNull(Globales.AktuellerBenutzer.Id, DBNull.Value)))
                        cmd.Parameters.AddWithValue("@Id", Id)

                        DatabaseOperations.DebugPrintSqlQuery(cmd)
                        Dim result = cmd.ExecuteScalar
                        If result Is Nothing Then
                            rv.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                        Else
                            GeaendertAm = CType(result, DateTime)
                            rv.Success = True
                        End If
                    End Using
                Else
                    rv.SetValues(False, "Der Datensatz ist momentan gesperrt und kann nicht aktualisiert werden.")
                End If
            Else
                rv.SetValues(False, "Der Datensatz wurde nocht nicht in der Datenbank gespeichert und kann deshalb nicht aktualisiert werden.")
            End If
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Nothing means "not loaded yet", which the getter below turns into a database load. An empty
    ''' list means the rows were loaded and there are none.
    ''' </summary>
    Private _GefaehrdungsZeilen As List(Of GefaehrdungsZeile) = Nothing
    ''' <summary>
    ''' The first read loads the rows for the current Id, so reading it on an object whose Id is 0
    ''' queries rows for Id 0. Assigning a new list immediately rebuilds the order string from that
    ''' list.
    ''' </summary>
    Public Property GefaehrdungsZeilen As List(Of GefaehrdungsZeile)
        Get
            If _GefaehrdungsZeilen Is Nothing Then
                GefaehrdungsZeilenLaden()
            End If
            Return _GefaehrdungsZeilen
        End Get
        Set(value As List(Of GefaehrdungsZeile))
            _GefaehrdungsZeilen = value
            GefaehrdungsZeilenSortierungErmitteln()
        End Set
    End Property

    ''' <summary>
    ''' Computed on each read from a newly constructed Organisationseinheit for OrgId. Export writes
    ''' this value, while import stores a received path in BrotkrumenCache instead.
    ''' </summary>
    Public ReadOnly Property Brotkrumen As String
        Get
            Dim org As New Organisationseinheit(OrgId)
            Return Organisationseinheit.BrotkrumenpfadErmitteln(org)
        End Get
    End Property
    ''' <summary>
    ''' Holds the breadcrumb path received from an import file. It is not among the columns
    ''' SpeichernInDB writes, and export uses Brotkrumen rather than this field.
    ''' </summary>
    Public Property BrotkrumenCache As String = ""

    Public ErstelltDurchPersonalId As Integer? = Nothing
    Private Property _ErstelltDurchPersonal As Personal = Nothing
    ''' <summary>
    ''' The getter reloads from ErstelltDurchPersonalId whenever that Id is positive, so a person
    ''' assigned through the setter is kept as-is only while the Id is Nothing. Nothing &gt; 0 is
    ''' not True, so an imported person without a local Id keeps its cached object. SpeichernInDB
    ''' reads that cached object to find or create a matching local person.
    ''' </summary>
    Public Property ErstelltDurchPersonal As Personal
        Get
            If _ErstelltDurchPersonal Is Nothing OrElse ErstelltDurchPersonalId > 0 Then
                _ErstelltDurchPersonal = Personal.PersonallistePersonZuIdErmitteln(ErstelltDurchPersonalId, True)
            End If
            Return _ErstelltDurchPersonal
        End Get
        Set(value As Personal)
            _ErstelltDurchPersonal = value
            If value IsNot Nothing AndAlso value.Id > 0 Then
                ErstelltDurchPersonalId = value.Id
            Else
                ErstelltDurchPersonalId = Nothing
            End If
        End Set
    End Property


    ''' <summary>
    ''' Defaults to the Id of RisikoMatrix.DefaultMatrix; import falls back to the same Id when the
    ''' file's value is missing or unknown.
    ''' </summary>
    Public RisikoMatrixCode As Integer = RisikoMatrix.DefaultMatrix.Id
    ''' <summary>
    ''' The getter resolves the matrix from RisikoMatrixCode on each read; the setter stores only
    ''' the Id of the given matrix.
    ''' </summary>
    Public Property Matrix As Matrix
        Get
            Return RisikoMatrix.MatrixAusIdErmitteln(RisikoMatrixCode)
        End Get
        Set(value As Matrix)
            RisikoMatrixCode = value.Id
        End Set
    End Property

    ''' <summary>
    ''' Referenz auf den Katalog, mit dessen Inhalt die Gefährdungsbeurteilung erstellt wurde
    ''' </summary>
    Public KatalogVersionId As Integer? = Nothing

    ''' <summary>
    ''' ErstelltAm is set by the server clock on insert. On update the held value is written back,
    ''' with the server time used only when it is Nothing.
    ''' </summary>
    Public ErstelltAm As Date? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing

    Public GeaendertAm As Date? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing

    ''' <summary>
    ''' GesperrtAm, GesperrtDurchBenutzerId and GesperrtGrund form the lock. Sperren sets all three;
    ''' Entsperren clears the first two and writes the Frei description as the reason. SperrStatus
    ''' reads them from a fresh load rather than from this object.
    ''' </summary>
    Public GesperrtAm As Date? = Nothing
    Public GesperrtDurchBenutzerId As Integer? = Nothing
    Public GesperrtGrund As String = ""

    ''' <summary>
    ''' Comma-separated row Ids in display order. GefaehrdungsZeilenSortierungErmitteln rebuilds it,
    ''' and the sort in GefaehrdungsZeilenLaden consumes it.
    ''' </summary>
    Public GefaehrdungsZeilenSortierung As String = ""

    ''' <summary>
    ''' Lock duration used by SperrStatus: 480 minutes is eight hours. A lock older than that no
    ''' longer blocks other users.
    ''' </summary>
    Public Const SperrzeitInMinuten As Integer = 480

    Public Sortierreihenfolge As Integer = 0

    ''' <summary>
    ''' When False, the full update passes the object's own GeaendertAm instead of NULL, so the
    ''' change timestamp is preserved. Sperren and Entsperren set it to False only for their own
    ''' save and restore it in Finally.
    ''' </summary>
    Private Property GeaendertAmAktualisieren As Boolean = True

    ''' <summary>
    ''' Flag wird true wenn KatalogVersionId <> Nothing ist und wird false, wenn eine GEfaehrdungszeile 
    ''' im Katalog zu einer GefaehrdungsZeile geworden ist, die nicht mehr im Katalog verzeichnet ist.
    ''' Wenn also der Katalog, auf dessen Basis die Gefaehrdungsbeurteilung erarbeitet wurde, geändert wird, wird 
    ''' das Flag false. Wenn die Unterschiede zwischen Katalog und Gefaehrdungsbeurteilung ausgeraeumt wurden, 
    ''' wird das Flag wieder true. 
    ''' ( zB durch Hinzufügen einer Zeile aus dem Katalog )
    ''' </summary>
    Private _BasiertAufBasiskatalog As Boolean? = Nothing
    ''' <summary>
    ''' Computed on first read and cached in the private field, so later changes to KatalogVersionId
    ''' are not reflected for this object. Without a KatalogVersionId it is False. With one it
    ''' starts True and turns False only if a catalog holding a version with that Id has a
    ''' KatalogTypCode other than 1; an Id found in no catalog leaves it True. Example: version 15
    ''' inside a type 2 catalog gives False, and inside a type 1 catalog gives True.
    ''' </summary>
    Public ReadOnly Property BasiertAufBasiskatalog As Boolean
        Get
            If _BasiertAufBasiskatalog IsNot Nothing Then
                Return _BasiertAufBasiskatalog
            Else

                _BasiertAufBasiskatalog = False

                If KatalogVersionId IsNot Nothing Then
                    _BasiertAufBasiskatalog = True
                    For Each k In Katalog.Kataloge
                        For Each kv In k.KatalogVersionen
                            If KatalogVersionId = kv.Id Then
                                If k.KatalogTypCode <> 1 Then
                                    _BasiertAufBasiskatalog = False
                                End If
                            End If
                        Next
                    Next
                End If
                Return _BasiertAufBasiskatalog
            End If
        End Get
    End Property

    ''' <summary>
    ''' Holds the UUID read from an import. SpeichernInDB adopts it as Uuid only while Uuid is empty
    ''' and no local record already uses it.
    ''' </summary>
    Public Property UuidImport As Guid = Guid.Empty
#End Region

#Region "Konstruktoren"
    ''' <summary>
    ''' Parameterless constructor used for new records, import targets and copies; every field keeps
    ''' its declared default.
    ''' </summary>
    Public Sub New()
        NLogger.Log.Trace()
    End Sub

    ''' <summary>
    ''' Neuer Konstruktor, der eine Gefaehrdungsbeurteilung anhand der zugewiesenen ID aus der DB lädt. 
    ''' </summary>
    ''' <param name="id">ID der zu ladenden Gefaehrdungsbeurteilung.</param>
    Public Sub New(id As Integer)
        NLogger.Log.Trace()
        ' Load failures are not raised here. When no row matches, the object keeps its defaults,
        ' including Id 0.
        LadenAusDB(gefaehrdungsbeurteilungId:=id)
    End Sub
    ''' <summary>
    ''' Neuer Konstruktor, der eine Gefaehrdungsbeurteilung anhand der zugewiesenen UUID aus der DB lädt. 
    ''' </summary>
    ''' <param name="uuid">UUID der zu ladenden Gefaehrdungsbeurteilung.</param>
    Public Sub New(uuid As Guid)
        NLogger.Log.Trace()
        ' SpeichernInDB uses this constructor to test whether an import UUID is taken; a UUID
        ' matching no row leaves Id at 0.
        LadenAusDB(gefaehrdungsbeurteilungUUID:=uuid)
    End Sub

    ''' <summary>
    ''' Neuer Konstruktor, der direkt beim Erzeugen den übergebenen DataRow lädt. Sehr performant beim Laden mehrerer Datensätze.
    ''' </summary>
    ''' <param name="dr">Der DataRow aus einer Datenbankabfrage.</param>
    Public Sub New(dr As DataRow)
        NLogger.Log.Trace()
        ' Fills the object from a row already fetched by a list query, so building many objects
        ' needs no per-object query.
        LadenAusDataRowReflection(dr)
    End Sub
#End Region

#Region "Methoden"
    ''' <summary>
    ''' Delegates field filling to DatabaseOperations, passing this object and a fresh default
    ''' instance. The returned ReturnValue only feeds LadenAusDB's success flag.
    ''' </summary>
    Private Function LadenAusDataRowReflection(ByVal dr As DataRow) As ReturnValue
        NLogger.Log.Trace()
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New GefaehrdungsBeurteilung, dr)
    End Function

    ''' <summary>
    ''' Selects by Id when it is positive, otherwise by UUID; with neither given the method fails
    ''' without querying. Only the first matching row is used. The outcome is logged in every case,
    ''' including the early exit, because Exit Try continues after the Try block.
    ''' </summary>
    Public Function LadenAusDB(Optional ByVal gefaehrdungsbeurteilungId As Integer = -1, Optional ByVal gefaehrdungsbeurteilungUUID As Guid = Nothing) As ReturnValue
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")
        Try
            Using cmd As New SqlClient.SqlCommand
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                If gefaehrdungsbeurteilungId > 0 Then
                    cmd.CommandText = "SELECT * FROM GefaehrdungsBeurteilung WHERE Id = @gefaehrdungsbeurteilungId"
                    cmd.Parameters.AddWithValue("@gefaehrdungsbeurteilungId", gefaehrdungsbeurteilungId)
                ElseIf gefaehrdungsbeurteilungUUID <> Guid.Empty Then
                    cmd.CommandText = "SELECT * FROM GefaehrdungsBeurteilung WHERE Uuid = @gefaehrdungsbeurteilungUUID"
                    cmd.Parameters.AddWithValue("@gefaehrdungsbeurteilungUUID", gefaehrdungsbeurteilungUUID)
                Else
                    ' The doubled braces in the interpolated string emit literal braces, so the
                    ' message shows the UUID enclosed in braces.
                    rv.SetValues(False, $"GefaehrdungsBeurteilung ID {gefaehrdungsbeurteilungId} {{{gefaehrdungsbeurteilungUUID.ToString}}} nicht gültig.")
                    Exit Try
                End If

                DatabaseOperations.DebugPrintSqlQuery(cmd)

                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                da.Fill(dt)

                If dt.Rows.Count > 0 Then
                    rv.Success = LadenAusDataRowReflection(dt.Rows(0)).Success
                Else
                    rv.SetValues(False, $"GefaehrdungsBeurteilung ID {gefaehrdungsbeurteilungId} {{{gefaehrdungsbeurteilungUUID.ToString}}} nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug($"Laden von ID '{gefaehrdungsbeurteilungId}' {{{gefaehrdungsbeurteilungUUID.ToString}}} {If(rv.Success, "erfolgreich.", "fehlgeschlagen.")}")
        Return rv

    End Function
    ''' <summary>
    ''' Wrapper um LadenAusDB(ID).
    ''' </summary>
    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace()
        ' Reloads this record by its own Id, overwriting in-memory field values with the stored
        ' ones.
        Return LadenAusDB(Id)
    End Function

    ''' <summary>
    ''' Inserts when Id is not positive, otherwise updates all columns behind the lock gate. With
    ''' untergeordneteSpeichern True it first maps the creating person onto a local Personal record.
    ''' After a successful write it then saves the rows, then their order, then the status text. Row
    ''' failures are reported by dialog, not in the returned value.
    ''' </summary>
    Public Function SpeichernInDB(Optional untergeordneteSpeichern As Boolean = False) As ReturnValue
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")

        ' Without an organisation the record is rejected before any UUID is assigned or anything
        ' is written.
        If OrgId <= 0 Then
            rv.SetValues(False, "OrgId nicht gesetzt")
            Return rv
        End If

        ' UUID als neue GUID vergeben, wenn noch nicht gesetzt
        If Uuid = Guid.Empty Then
            ' An imported UUID is reused only if no local record holds it yet. Importing the same
            ' file twice therefore gives the second copy a new GUID, so the two copies do not
            ' share a Uuid.
            If UuidImport <> Guid.Empty Then
                ' Wenn UUID bereits vergeben und nicht in DB vorhanden, dann vergebene UUID verwenden
                Dim testLaden As New GefaehrdungsBeurteilung(uuid:=UuidImport)
                If testLaden.Id > 0 Then
                    Uuid = Guid.NewGuid
                Else
                    Uuid = UuidImport
                End If
            Else
                Uuid = Guid.NewGuid
            End If

        End If

        ' The person mapping works against the target company: the organisation itself when it is
        ' a company, otherwise its OrgIdUnternehmen, or 0 when that is Nothing.
        If untergeordneteSpeichern Then
            ' untergeordnete(s) Element(e) sichern
            Dim org As Organisationseinheit = New Organisationseinheit(OrgId)
            Dim unternehmensId As Integer = 0

            If org.IstUnternehmen Then
                unternehmensId = org.Id
            Else
                unternehmensId = org.OrgIdUnternehmen.GetValueOrDefault
            End If

            ' The staff list is reloaded from the database before matching, so the searches below
            ' run against the current stored state.
            Personal.PersonalListeLadenAusDb()

            Try
                ' Mapping runs only when no person Id is set, for example when the import assigned
                ' a person whose Id was not positive. A person that already resolved to a local Id
                ' is left alone, and no cached person means nothing to map.
                If Not (ErstelltDurchPersonalId.HasValue) Then
                    Dim relevantesPersonal As Personal = _ErstelltDurchPersonal

                    If relevantesPersonal IsNot Nothing Then

                        ' Relevantes Personal ist gesetzt (Keine Leere referenz)
                        Dim personalExistiertZuId As Boolean = True


                        Dim personalImportMatch As Personal = Nothing

                        ' Zielpersonal mit UUID ermitteln
                        personalImportMatch = Personal.PersonalListe.Where(Function(p) p.Uuid = relevantesPersonal.UuidImport).FirstOrDefault
                        If personalImportMatch Is Nothing Then
                            ' Noch nicht vorhanden - NUR exportierte UUID darf neu vergeben werden
                            NLogger.Log.Warn("ErstelltDurch - Personal {" & relevantesPersonal.Uuid.ToString.ToUpper & "} '" & relevantesPersonal.DisplayMember & "' nicht in DB gefunden!")
                            personalExistiertZuId = False
                        Else
                            ' Gefunden
                            If Not (unternehmensId = personalImportMatch.UnternehmensId) Then
                                ' ABER bei anderem Unternehmen
                                NLogger.Log.Warn("ErstelltDurch - Personal {" & relevantesPersonal.Uuid.ToString.ToUpper & "} '" & relevantesPersonal.DisplayMember & "' in DB gefunden - aber anderem Unternehmen zugeordnet!")
                                personalImportMatch = Nothing
                            End If
                        End If

                        ' Fallback match by exact first and last name within the target company.
                        ' The first hit is used when several persons share the name.
                        If personalImportMatch Is Nothing Then
                            ' Suche nach Namen im Unternehmen
                            personalImportMatch = Personal.PersonalListe.Where(Function(p) p.UnternehmensId = unternehmensId _
                                                    AndAlso p.Nachname = relevantesPersonal.Nachname _
                                                    AndAlso p.Vorname = relevantesPersonal.Vorname).FirstOrDefault
                            If personalImportMatch Is Nothing Then
                                ' Auch über Namen nicht gefunden
                                NLogger.Log.Warn("ErstelltDurch - Personal {" & relevantesPersonal.Uuid.ToString.ToUpper & "} '" & relevantesPersonal.DisplayMember & "' hat keine namentliche Entsprechung im Ziel-Unternehmen!")
                            End If
                        End If

                        ' On a match the imported object takes over the local Id, UUID and
                        ' company. Unless the PersonalImportAbgleich option is NichtImportieren or
                        ' 0, the local record then replaces the imported data, except when the
                        ' imported data is newer.
                        If personalImportMatch IsNot Nothing AndAlso personalImportMatch.Id > 0 Then
                            'Selbes/Bestehendes Personal in DB gefunden
                            relevantesPersonal.Uuid = personalImportMatch.Uuid
                            relevantesPersonal.Id = personalImportMatch.Id
                            relevantesPersonal.UnternehmensId = personalImportMatch.UnternehmensId

                            Dim abgleich As ImExport.ImportAbgleichOption = BereichImport.PersonalImportAbgleich
                            If abgleich <> ImExport.ImportAbgleichOption.NichtImportieren AndAlso abgleich <> 0 Then
                                ' The imported data survives only if its GeaendertAm is strictly
                                ' later. If either timestamp is Nothing, the comparison yields
                                ' Nothing and GetValueOrDefault gives False, so the local copy
                                ' wins.
                                If Not (relevantesPersonal.GeaendertAm > personalImportMatch.GeaendertAm).GetValueOrDefault Then
                                    ' Änderungs-Match -> relevantes Personal wird durch existierendes überschrieben, außer ist geänderter moderner Datensatz
                                    Dim importUuid As Guid = relevantesPersonal.UuidImport
                                    ' The reassignment affects only this local variable, not
                                    ' _ErstelltDurchPersonal. UuidImport is carried over so later
                                    ' lookups in the import list still find this person.
                                    relevantesPersonal = personalImportMatch.Copy(False)
                                    relevantesPersonal.UuidImport = importUuid
                                End If
                            End If
                        Else
                            'Kein Personal match in DB gefunden
                            relevantesPersonal.Id = 0
                        End If

                        Dim rvErstelltDurchImportPersonal As New ReturnValue(False, "")

                        ' For a person still to be created, an import-list entry with the same
                        ' UuidImport replaces the object, so repeated references share one object.
                        ' Its UUID becomes the import UUID only when no local person holds that
                        ' UUID; otherwise it is set to Guid.Empty.
                        If relevantesPersonal.Id = 0 Then
                            ' Importlistencheck nach Uuid dazwischenfunken
                            If BereichImport.PersonalImport IsNot Nothing AndAlso BereichImport.PersonalImport.Count > 0 Then
                                Dim personalAusImport As Personal = BereichImport.PersonalImport.Where(Function(p) p.UuidImport = relevantesPersonal.UuidImport).FirstOrDefault
                                If personalAusImport IsNot Nothing Then
                                    ' Gleiches Personal ist bereits in der Liste! Ersetzen und nichts hinzufügen.
                                    relevantesPersonal = personalAusImport
                                End If
                            End If

                            ' Wenn bereits unter UUID existiert, dann UUID neu vergeben, ansonsten UUIDImport in die Ziel-UUID übernehmen
                            If personalExistiertZuId Then
                                ' Personal existiert bereits unter UUID - neue UUID vergeben
                                relevantesPersonal.Uuid = Guid.Empty
                            Else
                                ' Personal existiert noch nicht unter UUID - Import-UUID übernehmen
                                relevantesPersonal.Uuid = relevantesPersonal.UuidImport
                            End If

                            relevantesPersonal.UnternehmensId = unternehmensId

                            ' The person is saved only when the target company is known. With
                            ' company 0 nothing is written, rvErstelltDurchImportPersonal stays
                            ' unsuccessful, and the reference is cleared below.
                            If relevantesPersonal.UnternehmensId.HasValue AndAlso relevantesPersonal.UnternehmensId > 0 Then
                                rvErstelltDurchImportPersonal = relevantesPersonal.SpeichernInDB
                            End If
                        Else
                            rvErstelltDurchImportPersonal.SetValues(True, "Datensatz in DB gefunden")
                        End If

                        ' After a successful find or save, the import-list entry with the same
                        ' UuidImport receives the resolved Id, company and UUID, so later
                        ' references to that person resolve to the same record. Only then is
                        ' ErstelltDurchPersonalId set; an Id still at 0 clears the reference.
                        If rvErstelltDurchImportPersonal.Success Then
                            ' Personal-Zuordnung in der Importliste überschreiben
                            If BereichImport.PersonalImport IsNot Nothing AndAlso BereichImport.PersonalImport.Count > 0 Then
                                Dim personalAusImport As Personal = BereichImport.PersonalImport.Where(Function(p) p.UuidImport = relevantesPersonal.UuidImport).FirstOrDefault
                                If personalAusImport IsNot Nothing Then
                                    ' Import-Personal nach POST-Speicher-Änderungen hinzufügen
                                    personalAusImport.Id = relevantesPersonal.Id
                                    personalAusImport.UnternehmensId = relevantesPersonal.UnternehmensId
                                    personalAusImport.Uuid = relevantesPersonal.Uuid
                                End If
                            End If

                            If relevantesPersonal.Id > 0 Then
                                ErstelltDurchPersonalId = relevantesPersonal.Id
                            Else
                                NLogger.Log.Warn("ErstelltDurchPersonalId - geleert weil Person nicht vorhanden.")
                                ErstelltDurchPersonalId = Nothing
                                _ErstelltDurchPersonal = Nothing
                            End If

                        Else

                            NLogger.Log.Warn("ErstelltDurchPersonalId - geleert weil Person nicht vorhanden.")
                            ErstelltDurchPersonalId = Nothing
                        End If

                    End If
                End If
            Catch ex As Exception
                ' Errors in the mapping are only logged; the record itself is still saved with
                ' whatever person Id was reached.
                NLogger.Log.Error(ex)
            End Try
        End If

        ' New records get ErstelltAm and GeaendertAm from the server clock. Creator and changer
        ' are the logged-in user when present, otherwise the object's own values. OUTPUT
        ' INSERTED.Id returns the new key, which is stored in Id so the row saves below can set it
        ' as their parent.
        If Id <= 0 Then
            Try
                Using cmd As New SqlClient.SqlCommand("INSERT INTO GefaehrdungsBeurteilung 
                                                                (Uuid,
                                                                OrgId, 
                                                                Bezeichnung, 
                                                                ErstelltDurchPersonalId, 
                                                                RisikoMatrixCode,
                                                                KatalogVersionId,
                                                                ErstelltAm, 
                                                                ErstelltDurchBenutzerId, 
                                                                GeaendertAm, 
                                                                GeaendertDurchBenutzerId, 
                                                                GesperrtAm, 
                                                                GesperrtDurchBenutzerId, 
                                                                GesperrtGrund, 
                                                                Stand,
                                                                BearbeitungsstatusText,
                                                                ErweitertesDeckblatt,
                                                                ErweitertBetriebsarzt,
                                                                ErweitertBetriebsrat,
                                                                ErweitertFasi,
                                                                ErweitertFuehrunskraft,
                                                                ErweitertMitarbeiter,
                                                                ErweitertSicherheitsbeauftragte,
                                                                ErweitertWeitere,
                                                                StandardwerteZeilen,
                                                                StandardMassnahmeWer,
                                                                StandardMassnahmeWann,
                                                                StandardMassnahmeWie,
                                                                StandardWirksamkeitWer,
                                                                StandardWirksamkeitWann,
                                                                StandardWirksamkeitWie,
                                                                ErgaenzendeAngaben,
                                                                GefaehrdungsZeilenSortierung
                                                                ) 
                                                                OUTPUT INSERTED.Id 
                                                                VALUES 
                                                                (@Uuid,
                                                                @OrgId, 
                                                                @Bezeichnung, 
                                                                @ErstelltDurchPersonalId, 
                                                                @RisikoMatrixCode,
                                                                @KatalogVersionId,
                                                                GETDATE(),
                                                                @ErstelltDurchBenutzerId, 
                                                                GETDATE(), 
                                                                @GeaendertDurchBenutzerId,
                                                                @GesperrtAm,
                                                                @GesperrtDurchBenutzerId,
                                                                @GesperrtGrund,
                                                                @Stand,
                                                                @BearbeitungsstatusText,
                                                                @ErweitertesDeckblatt,
                                                                @ErweitertBetriebsarzt,
                                                                @ErweitertBetriebsrat,
                                                                @ErweitertFasi,
                                                                @ErweitertFuehrunskraft,
                                                                @ErweitertMitarbeiter,
                                                                @ErweitertSicherheitsbeauftragte,
                                                                @ErweitertWeitere,
                                                                @StandardwerteZeilen,
                                                                @StandardMassnahmeWer,
                                                                @StandardMassnahmeWann,
                                                                @StandardMassnahmeWie,
                                                                @StandardWirksamkeitWer,
                                                                @StandardWirksamkeitWann,
                                                                @StandardWirksamkeitWie,
                                                                @ErgaenzendeAngaben,
                                                                @GefaehrdungsZeilenSortierung)", DatabaseConnectionManager.CurrentConnection)
                    cmd.Parameters.AddWithValue("@Uuid", Uuid)
                    cmd.Parameters.AddWithValue("@OrgId", OrgId)
                    cmd.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                    cmd.Parameters.AddWithValue("@ErstelltDurchPersonalId", Globales.IstDBNull(ErstelltDurchPersonalId, DBNull.Value))
                    cmd.Parameters.AddWithValue("@RisikoMatrixCode", RisikoMatrixCode)
                    cmd.Parameters.AddWithValue("@KatalogVersionId", Globales.IstDBNull(KatalogVersionId, DBNull.Value))
                    cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", If(Globales.AktuellerBenutzer Is Nothing, Globales.IstDBNull(ErstelltDurchBenutzerId, DBNull.Value), Globales.IstDBNull(Globales.AktuellerBenutzer.Id, DBNull.Value)))
                    cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(Globales.AktuellerBenutzer Is Nothing, Globales.IstDBNull(GeaendertDurchBenutzerId, DBNull.Value), Globales.IstDBNull(Globales.AktuellerBenutzer.Id, DBNull.Value)))
                    cmd.Parameters.AddWithValue("@GesperrtAm", Globales.IstDBNull(GesperrtAm, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GesperrtDurchBenutzerId", Globales.IstDBNull(GesperrtDurchBenutzerId, DBNull.Value))
                    cmd.Parameters.AddWithValue("@GesperrtGrund", Globales.IstDBNull(GesperrtGrund, ""))
                    cmd.Parameters.AddWithValue("@Stand", Stand)
                    cmd.Parameters.AddWithValue("@BearbeitungsstatusText", BearbeitungsstatusText)
                    cmd.Parameters.AddWithValue("@ErweitertesDeckblatt", ErweitertesDeckblatt)
                    cmd.Parameters.AddWithValue("@ErweitertBetriebsarzt", ErweitertBetriebsarzt)
                    cmd.Parameters.AddWithValue("@ErweitertBetriebsrat", ErweitertBetriebsrat)
                    cmd.Parameters.AddWithValue("@ErweitertFasi", ErweitertFasi)
                    cmd.Parameters.AddWithValue("@ErweitertFuehrunskraft", ErweitertFuehrunskraft)
                    cmd.Parameters.AddWithValue("@ErweitertMitarbeiter", ErweitertMitarbeiter)
                    cmd.Parameters.AddWithValue("@ErweitertSicherheitsbeauftragte", ErweitertSicherheitsbeauftragte)
                    cmd.Parameters.AddWithValue("@ErweitertWeitere", ErweitertWeitere)
                    cmd.Parameters.AddWithValue("@StandardwerteZeilen", StandardwerteZeilen)
                    cmd.Parameters.AddWithValue("@StandardMassnahmeWer", Globales.IstDBNull(StandardMassnahmeWer, DBNull.Value))
                    cmd.Parameters.AddWithValue("@StandardMassnahmeWann", Globales.IstDBNull(StandardMassnahmeWann, DBNull.Value))
                    cmd.Parameters.AddWithValue("@StandardMassnahmeWie", StandardMassnahmeWie)
                    cmd.Parameters.AddWithValue("@StandardWirksamkeitWer", Globales.IstDBNull(StandardWirksamkeitWer, DBNull.Value))
                    cmd.Parameters.AddWithValue("@StandardWirksamkeitWann", Globales.IstDBNull(StandardWirksamkeitWann, DBNull.Value))
                    cmd.Parameters.AddWithValue("@StandardWirksamkeitWie", Globales.IstDBNull(StandardWirksamkeitWie, DBNull.Value))
                    cmd.Parameters.AddWithValue("@ErgaenzendeAngaben", ErgaenzendeAngaben)
                    cmd.Parameters.AddWithValue("@GefaehrdungsZeilenSortierung", GefaehrdungsZeilenSortierung)
                    DatabaseOperations.DebugPrintSqlQuery(cmd)
                    Id = CType(cmd.ExecuteScalar, Integer)
                    rv.Success = True
                End Using
            Catch ex As Exception
                rv.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        Else
            Try
                ' The update is gated on SperrStatus, which the network edition reads fresh from
                ' the database. When the gate fails nothing is written and the "gesperrt" message
                ' is returned.
                If SperrStatus > -1 Then
                    ' ISNULL(@ErstelltAm, GETDATE()) keeps the creation time held by the object
                    ' and falls back to now only when it has none. GeaendertAm works the same way,
                    ' but its parameter is NULL in normal saves, so the stamp becomes the current
                    ' server time.
                    Using cmd As New SqlClient.SqlCommand("UPDATE GefaehrdungsBeurteilung SET 
                                                            Uuid = @Uuid,
                                                            OrgId = @OrgId,
                                                            Bezeichnung = @Bezeichnung, 
                                                            ErstelltDurchPersonalId = @ErstelltDurchPersonalId,
                                                            RisikoMatrixCode = @RisikoMatrixCode,
                                                            KatalogVersionId = @KatalogVersionId,
                                                            ErstelltAm = ISNULL(@ErstelltAm, GETDATE()),
                                                            ErstelltDurchBenutzerId = @ErstelltDurchBenutzerId,
                                                            GeaendertAm = ISNULL(@GeaendertAm, GETDATE()),
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId, 
                                                            GesperrtAm = @GesperrtAm,
                                                            GesperrtDurchBenutzerId = @GesperrtDurchBenutzerId, 
                                                            GesperrtGrund = @GesperrtGrund, 
                                                            Stand = @Stand,
                                                            BearbeitungsstatusText = @BearbeitungsstatusText,
                                                            ErweitertesDeckblatt = @ErweitertesDeckblatt,
                                                            ErweitertBetriebsarzt = @ErweitertBetriebsarzt,
                                                            ErweitertBetriebsrat = @ErweitertBetriebsrat,
                                                            ErweitertFasi = @ErweitertFasi,
                                                            ErweitertFuehrunskraft = @ErweitertFuehrunskraft,
                                                            ErweitertMitarbeiter = @ErweitertMitarbeiter,
                                                            ErweitertSicherheitsbeauftragte = @ErweitertSicherheitsbeauftragte,
                                                            ErweitertWeitere = @ErweitertWeitere,
                                                            StandardwerteZeilen = @StandardwerteZeilen,
                                                            StandardMassnahmeWer = @StandardMassnahmeWer,
                                                            StandardMassnahmeWann = @StandardMassnahmeWann,
                                                            StandardMassnahmeWie = @StandardMassnahmeWie,
                                                            StandardWirksamkeitWer = @StandardWirksamkeitWer,
                                                            StandardWirksamkeitWann = @StandardWirksamkeitWann,
                                                            StandardWirksamkeitWie = @StandardWirksamkeitWie,
                                                            ErgaenzendeAngaben = @ErgaenzendeAngaben,
                                                            GefaehrdungsZeilenSortierung = @GefaehrdungsZeilenSortierung
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                        cmd.Parameters.AddWithValue("@Uuid", Uuid)
                        cmd.Parameters.AddWithValue("@OrgId", OrgId)
                        cmd.Parameters.AddWithValue("@Bezeichnung", Bezeichnung)
                        cmd.Parameters.AddWithValue("@ErstelltDurchPersonalId", Globales.IstDBNull(ErstelltDurchPersonalId, DBNull.Value))
                        cmd.Parameters.AddWithValue("@RisikoMatrixCode", RisikoMatrixCode)
                        cmd.Parameters.AddWithValue("@KatalogVersionId", Globales.IstDBNull(KatalogVersionId, DBNull.Value))
                        cmd.Parameters.AddWithValue("@ErstelltAm", Globales.IstDBNull(ErstelltAm, DBNull.Value))
                        ' Unlike the insert, the update writes the object's own
                        ' ErstelltDurchBenutzerId rather than the logged-in user, so the creator
                        ' stays as loaded.
                        cmd.Parameters.AddWithValue("@ErstelltDurchBenutzerId", Globales.IstDBNull(ErstelltDurchBenutzerId, DBNull.Value))
                        ' Normal saves pass NULL so ISNULL stamps the current time. During
                        ' Sperren/Entsperren the held GeaendertAm is passed instead, so locking
                        ' does not count as a change.
                        cmd.Parameters.AddWithValue("@GeaendertAm", If(GeaendertAmAktualisieren, DBNull.Value, Globales.IstDBNull(GeaendertAm, DBNull.Value)))
                        cmd.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(Globales.AktuellerBenutzer Is Nothing, Globales.IstDBNull(GeaendertDurchBenutzerId, DBNull.Value), Globales.IstDBNull(Globales.AktuellerBenutzer.Id, DBNull.Value)))
                        cmd.Parameters.AddWithValue("@GesperrtAm", Globales.IstDBNull(GesperrtAm, DBNull.Value))
                        cmd.Parameters.AddWithValue("@GesperrtDurchBenutzerId", Globales.IstDBNull(GesperrtDurchBenutzerId, DBNull.Value))
                        cmd.Parameters.AddWithValue("@GesperrtGrund", Globales.IstDBNull(GesperrtGrund, ""))
                        cmd.Parameters.AddWithValue("@Stand", Stand)
                        cmd.Parameters.AddWithValue("@BearbeitungsstatusText", BearbeitungsstatusText)
                        cmd.Parameters.AddWithValue("@ErweitertesDeckblatt", ErweitertesDeckblatt)
                        cmd.Parameters.AddWithValue("@ErweitertBetriebsarzt", ErweitertBetriebsarzt)
                        cmd.Parameters.AddWithValue("@ErweitertBetriebsrat", ErweitertBetriebsrat)
                        cmd.Parameters.AddWithValue("@ErweitertFasi", ErweitertFasi)
                        cmd.Parameters.AddWithValue("@ErweitertFuehrunskraft", ErweitertFuehrunskraft)
                        cmd.Parameters.AddWithValue("@ErweitertMitarbeiter", ErweitertMitarbeiter)
                        cmd.Parameters.AddWithValue("@ErweitertSicherheitsbeauftragte", ErweitertSicherheitsbeauftragte)
                        cmd.Parameters.AddWithValue("@ErweitertWeitere", ErweitertWeitere)
                        cmd.Parameters.AddWithValue("@StandardwerteZeilen", StandardwerteZeilen)
                        cmd.Parameters.AddWithValue("@StandardMassnahmeWer", Globales.IstDBNull(StandardMassnahmeWer, DBNull.Value))
                        cmd.Parameters.AddWithValue("@StandardMassnahmeWann", Globales.IstDBNull(StandardMassnahmeWann, DBNull.Value))
                        cmd.Parameters.AddWithValue("@StandardMassnahmeWie", StandardMassnahmeWie)
                        cmd.Parameters.AddWithValue("@StandardWirksamkeitWer", Globales.IstDBNull(StandardWirksamkeitWer, DBNull.Value))
                        cmd.Parameters.AddWithValue("@StandardWirksamkeitWann", Globales.IstDBNull(StandardWirksamkeitWann, DBNull.Value))
                        cmd.Parameters.AddWithValue("@StandardWirksamkeitWie", Globales.IstDBNull(StandardWirksamkeitWie, DBNull.Value))
                        cmd.Parameters.AddWithValue("@ErgaenzendeAngaben", ErgaenzendeAngaben)
                        cmd.Parameters.AddWithValue("@GefaehrdungsZeilenSortierung", GefaehrdungsZeilenSortierung)
                        cmd.Parameters.AddWithValue("@Id", Id)

                        DatabaseOperations.DebugPrintSqlQuery(cmd)
                        Dim result = cmd.ExecuteScalar
                        If result Is Nothing Then
                            rv.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                        Else
                            ' The returned stamp is copied back so the in-memory GeaendertAm
                            ' matches the stored one, which is also the value export writes.
                            GeaendertAm = CType(result, DateTime)
                            rv.Success = True
                        End If
                    End Using
                Else
                    rv.SetValues(False, "Der Datensatz ist momentan gesperrt und kann nicht aktualisiert werden.")
                End If
            Catch ex As Exception
                rv.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        End If

        ' Child saves run only after the record itself was written, because rows take the parent
        ' Id and the two partial updates require an inserted record.
        If rv = True Then
            If untergeordneteSpeichern Then
                ' Rows are saved before the order is rebuilt, so the order string uses the Ids the
                ' rows hold after their own save.
                GefaehrdungsZeilenSpeichern(untergeordneteSpeichern)
                GefaehrdungsZeilenSortierungSpeichernInDB(True)
                ' The status text is stored last, recomputed from the in-memory rows. Each of the
                ' two partial updates stamps GeaendertAm again.
                GefaehrdungsZeilenBearbeitungsstatusSpeichernInDB(True)
            End If
        End If

        NLogger.Log.Debug($"Speichern von GefaehrdungsBeurteilung ID '{Id.ToString}' {If(rv.Success, "erfolgreich.", "fehlgeschlagen.")}")
        Return rv

    End Function

    ''' <summary>
    ''' Deletes the rows first, walking backwards so RemoveAt does not shift indices still to be
    ''' visited. Reading GefaehrdungsZeilen loads the rows if needed. The parent DELETE runs
    ''' whatever the individual row results are; rows whose delete failed stay in the list.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")
        Try
            ' Zuerst die Gefaehrdungszeilen löschen
            For i As Integer = GefaehrdungsZeilen.Count - 1 To 0 Step -1
                If GefaehrdungsZeilen(i).LoeschenInDB() = True Then
                    GefaehrdungsZeilen.RemoveAt(i)
                End If
            Next

            Using cmd As New SqlClient.SqlCommand("DELETE FROM GefaehrdungsBeurteilung WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                cmd.Parameters.AddWithValue("@Id", Id)

                DatabaseOperations.DebugPrintSqlQuery(cmd)
                ' ExecuteNonQuery returns 0 when no row has this Id, for example for an object
                ' that was never inserted.
                If cmd.ExecuteNonQuery = 0 Then
                    rv.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    rv.Success = True
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug($"Löschen von GefaehrdungsBeurteilung ID '{Id.ToString}' {If(rv.Success, "erfolgreich.", "fehlgeschlagen.")}")
        Return rv
    End Function

    ''' <summary>
    ''' Loads the rows, hands each one this assessment so it can take over the risk matrix, and
    ''' sorts them by their position in GefaehrdungsZeilenSortierung. Rows not listed go to the end;
    ''' OrderBy is stable, so they keep their loading order among themselves.
    ''' </summary>
    Public Sub GefaehrdungsZeilenLaden()
        NLogger.Log.Trace()

        ' Gefaehrdungszeilen der GefaehrdungsBeurteilung laden
        _GefaehrdungsZeilen = GefaehrdungsZeile.ListeLadenAusDB(Id)

        ' Sortierreihenfolge ermitteln, falls nicht festgelegt
        If GefaehrdungsZeilenSortierung = "" Then
            GefaehrdungsZeilenSortierungErmitteln()
        End If

        'Risikomatrizen setzen
        For Each z As GefaehrdungsZeile In _GefaehrdungsZeilen
            z.RisikoMatrixAusBeurteilungLaden(Me)
        Next

        'Sortieren
        _GefaehrdungsZeilen = _GefaehrdungsZeilen.OrderBy(Function(d) As Integer
                                                              ' Worked example: with "7,3,5" and rows 3, 5, 7, 9
                                                              ' the positions are 1, 2, 0 and, for the missing 9,
                                                              ' Integer.MaxValue, giving the order 7, 3, 5, 9. The
                                                              ' string is split anew for every row.
                                                              Dim index As Integer = GefaehrdungsZeilenSortierung.Split(",").ToList.IndexOf(d.Id)
                                                              If index < 0 Then
                                                                  ' Wurde der Gefaehrdungszeile keine index-ID zugewiesen, dann am Ende
                                                                  index = Integer.MaxValue
                                                              End If
                                                              Return index
                                                          End Function).ToList

        ' Sollte erst angelegt werden...daher die Standard-Sortierung ermitteln
        If GefaehrdungsZeilenSortierung.Split(",").Count <> _GefaehrdungsZeilen.Count Then
            ' Sollte erst angelegt werden...daher die Standard-Sortierung ermitteln
            GefaehrdungsZeilenSortierungErmitteln()
        End If

    End Sub
    ''' <summary>
    ''' Saves each row after giving it this record's Id as parent, continuing past failures. Only
    ''' the first failure's message is kept, and the user sees one dialog however many rows failed;
    ''' nothing is returned to the caller. When rows were never loaded there is nothing to save and
    ''' only a warning is logged.
    ''' </summary>
    Public Sub GefaehrdungsZeilenSpeichern(Optional untergeordneteSpeichern As Boolean = False)
        NLogger.Log.Trace()
        Dim fehler As Integer = 0
        Dim rv As New ReturnValue(False, "")

        Try
            If _GefaehrdungsZeilen IsNot Nothing Then
                For Each z As GefaehrdungsZeile In _GefaehrdungsZeilen
                    z.GefaehrdungsbeurteilungId = Id
                    Dim result As ReturnValue = z.SpeichernInDB(untergeordneteSpeichern)
                    If Not result.Success Then
                        If fehler = 0 Then
                            rv = result
                        End If
                        fehler += 1
                    End If
                Next
            Else
                NLogger.Log.Warn("_GefaehrdungsZeilen sind leer")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Ein Fehler reicht aus, um alles während des Speichervorgangs zu deklarieren
            fehler += 1
            rv.Message = ex.Message
        End Try

        If fehler > 0 Then
            AuswahlDialog.SingleUse($"Fehler! Mindestens ein Gefährdungszeile konnte nicht gespeichert werden!{Environment.NewLine}{rv.Message}", MsgBoxStyle.Exclamation, "Fehler!")
        End If
    End Sub

    ''' <summary>
    ''' Ermittelt den Sperrstatus der Gefaehrdungsbeurteilung aus der DB
    ''' </summary>
    Public ReadOnly Property SperrStatus As Globales.GefbuSperrstatus
        Get
            ' In the single-user edition the result is Frei without touching the database. In the
            ' network edition the lock columns come from a fresh load by Id: no holder gives Frei,
            ' the current user as holder gives FreiFuerAktuellenBenutzer, and another holder gives
            ' Gesperrt. Gesperrt is relaxed to Frei after the lock period, and otherwise to
            ' FreiFuerAdmin for a SuperUser. The messages built in rv are not part of the result.
            NLogger.Log.Trace()
            Dim status As Globales.GefbuSperrstatus = Globales.GefbuSperrstatus.Frei
            Dim rv As New ReturnValue(True, "")

            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Then

                ' Nur eine Abfrage der Sperrinformation auf der DB, um Lesezugriffe zu minimieren
                Dim gbDB As New GefaehrdungsBeurteilung(Id)

                If gbDB.GesperrtDurchBenutzerId IsNot Nothing Then
                    ' With no logged-in user, any existing lock counts as held by someone else.
                    If AktuellerBenutzer Is Nothing OrElse gbDB.GesperrtDurchBenutzerId <> AktuellerBenutzer.Id Then

                        rv.SetValues(False, "Der Datensatz wurde bereits am " & gbDB.GesperrtAm & " durch " & Benutzer.BenutzerlisteNameZuIdErmitteln(gbDB.GesperrtDurchBenutzerId) & " gesperrt." & If(gbDB.GesperrtGrund <> "", " Der Datensatz ist " & gbDB.GesperrtGrund, ""))
                        status = Globales.GefbuSperrstatus.Gesperrt
                    Else
                        status = Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer
                    End If
                End If

                If status = Globales.GefbuSperrstatus.Gesperrt Then
                    ' Example: a lock set 481 minutes ago gives a DateDiff of 481, which exceeds
                    ' 480, so the lock lapses; at exactly 480 minutes it still holds. A lock
                    ' without GesperrtAm never lapses through this branch.
                    If gbDB.GesperrtAm IsNot Nothing AndAlso
                    DateDiff(DateInterval.Minute, CType(gbDB.GesperrtAm, DateTime), Now) > SperrzeitInMinuten Then
                        'oder Sperrdatum abgelaufen heben wir sie auf
                        status = Globales.GefbuSperrstatus.Frei
                        rv.SetValues(True, "Der Datensatz hat die Sperrfrist überschritten und darf deshalb auf diesen Benutzer gesperrt werden.")
                    Else

                        ' Als Administrator, können die Sperren ignoriert werden und entsprechend die Sperrung
                        ' ohne Änderungsabsicht aufgehoben werden.
                        If AktuellerBenutzer IsNot Nothing AndAlso
                           AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                            status = Globales.GefbuSperrstatus.FreiFuerAdmin
                            rv.SetValues(True, "Für den Administrator gibt es keine gesperrten Datensätze.")
                        End If
                    End If
                End If
            Else
                rv.SetValues(True, "In der Einzelplatzfassung gibt es nur einen Benutzer, der von schnelleren Abfragen profitiert.")
            End If
            Return status
        End Get
    End Property
    ''' <summary>
    ''' Records the current user, the local time and the reason's description, then runs a plain
    ''' SpeichernInDB without cascading. The save goes through the normal update path, so it is
    ''' subject to the same lock gate, and for a record with Id 0 it inserts instead. GeaendertAm is
    ''' held still for this save so a lock does not show as a change.
    ''' </summary>
    Public Function Sperren(Optional ByVal grund As Globales.GefbuSperrgrund = Globales.GefbuSperrgrund.InBearbeitung) As ReturnValue
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")
        Try
            GeaendertAmAktualisieren = False
            If Globales.AktuellerBenutzer IsNot Nothing AndAlso Globales.AktuellerBenutzer.Id > 0 Then
                GesperrtDurchBenutzerId = Globales.AktuellerBenutzer.Id
                GesperrtAm = Now
                GesperrtGrund = Globales.ToDescription(grund)
                rv = SpeichernInDB()
            Else
                rv.SetValues(False, "Kein Benutzer festgelegt, auf den gesperrt werden soll.")
            End If
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
        Finally
            GeaendertAmAktualisieren = True
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Entsperrt die Gefaehrdungsbeurteilung unabhaengig davon, welcher Benutzer die Sperre hält
    ''' </summary>
    Public Function Entsperren() As ReturnValue
        ' Clears the holder and the time and stores the Frei description as the reason, again
        ' without touching GeaendertAm. The write still passes SpeichernInDB's lock gate, so its
        ' outcome depends on SperrStatus at that moment.
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")
        Try
            GeaendertAmAktualisieren = False
            GesperrtDurchBenutzerId = Nothing
            GesperrtAm = Nothing
            GesperrtGrund = Globales.ToDescription(Globales.GefbuSperrgrund.Frei)
            rv = SpeichernInDB()
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
        Finally
            GeaendertAmAktualisieren = True
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' MemberwiseClone copies fields shallowly, so referenced objects such as cached Personal
    ''' instances are shared with the original; only the row list is replaced by copies. Reading
    ''' GefaehrdungsZeilen first loads the original's rows if needed. With idNullSetzen the copy
    ''' loses its Id, OrgId and Uuid, and the flag is passed on to each row copy; OrgId must then be
    ''' set before SpeichernInDB accepts the copy. On error the partly built copy is still returned.
    ''' </summary>
    Public Function Copy(Optional idNullSetzen As Boolean = False) As GefaehrdungsBeurteilung
        NLogger.Log.Trace()
        Dim x As New GefaehrdungsBeurteilung
        Try
            x = Me.MemberwiseClone

            If idNullSetzen Then
                x.Id = 0
                x.OrgId = 0
                x.Uuid = Guid.Empty
            End If

            ' Tiefe Kopie aller beinhalteten Strukten/Listen/etc - Eigenschaften
            x._GefaehrdungsZeilen = New List(Of GefaehrdungsZeile)
            x._GefaehrdungsZeilen.Clear()
            For Each o In GefaehrdungsZeilen
                Dim oKopie As GefaehrdungsZeile = o.Copy(idNullSetzen)
                x._GefaehrdungsZeilen.Add(oKopie)
            Next

            ' The status text is recomputed from the copied rows, which are present at this point,
            ' so it includes their counts.
            x.BearbeitungsstatusText = x.BearbeitungsstatusTextErmitteln
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse($"Fehler beim Kopieren der GefährdungsBeurteilung!{Environment.NewLine}{ex.Message}", MsgBoxStyle.Exclamation, "Fehler")
        End Try
        Return x
    End Function

#End Region

#Region "ImExport"

    ''' <summary>
    ''' Importiert die GefaehrdungsBeurteilung samt GefaehrdungsZeilen aus einem Export-String.
    ''' </summary>
    ''' <param name="abgleichOption">Abgleich wenn als Option gesetzt und Fund, lädt die Beurteilung, per Vorgabe immer neu anlegen/überschreiben</param>
    Public Function ImportAusString(ByRef input As String, Optional abgleichOption As ImExport.ImportAbgleichOption = ImExport.ImportAbgleichOption.EinfachImportieren) As ReturnValue
        ' Reads one assessment block: the header UUID, then each field tag, then the
        ' GEFAEHRDUNGSZEILEN block row by row. Missing or unparsable fields fall back to defaults
        ' such as empty text, False, Nothing or the default matrix. With abgleichOption above 0
        ' and a local record carrying that UUID, the record is loaded first and then overwritten
        ' by the file's values.
        NLogger.Log.Trace()
        Dim ret As New ReturnValue(False, "")

        Try
            If input.Trim <> "" Then
                Dim matrixsingle As String = ""

                'einzelne Zeile
                Dim storage As String = ""
                Dim zeitVal As New DateTime
                Dim guidVal As New Guid

                Dim zeilenstart As String = "<GEFAEHRDUNGSBEURTEILUNG {"
                ' The input must start with the header tag, ignoring surrounding whitespace.
                ' Otherwise storage stays empty and the import ends with "UUID nicht gefunden".
                If input.Trim.IndexOf(zeilenstart) = 0 Then
                    storage = StringZuschneiden(input, zeilenstart, "}>", True, False, True)
                End If
                ' Guid.TryParse writes straight into Uuid; the explicit reset guarantees
                ' Guid.Empty for both an empty and an unparsable value.
                If storage = "" OrElse Not Guid.TryParse(storage, Uuid) Then
                    Uuid = Guid.Empty
                End If

                If Uuid <> Guid.Empty Then
                    'Vor dem Zuschneiden vorm vorhandenen Datensatz laden
                    If abgleichOption > 0 Then
                        If LadenAusDB(gefaehrdungsbeurteilungUUID:=Uuid) = True Then
                            ' The found record's fields are loaded and then mostly overwritten
                            ' below. Its Id remains, so a later SpeichernInDB updates that record
                            ' instead of inserting.
                            ret.SetValues(True, "Aus DB geladen.")
                        End If
                    End If

                    ' The field block is cut between the opening and closing tags carrying the
                    ' same upper-case UUID that export writes.
                    matrixsingle = StringZuschneiden(input, $"<GEFAEHRDUNGSBEURTEILUNG {{{Uuid.ToString.ToUpper}}}>", $"</GEFAEHRDUNGSBEURTEILUNG {{{Uuid.ToString.ToUpper}}}>", True, True, True)

                    ' UuidImport remembers the file's UUID. Uuid holds the same value, so
                    ' SpeichernInDB's branch for an empty Uuid is skipped unless Uuid is cleared
                    ' first.
                    UuidImport = Uuid
                Else
                    ret.SetValues(False, "UUID nicht gefunden")

                    Exit Try
                End If


                BearbeitungsstatusText = StringZuschneiden(matrixsingle, "<BEARBEITUNGSSTATUSTEXT>", "</BEARBEITUNGSSTATUSTEXT>", True, False, True).Trim

                storage = StringZuschneiden(matrixsingle, "<RISIKOMATRIXID>", "</RISIKOMATRIXID>", True, False, True).Trim
                ' Integer.TryParse writes directly into RisikoMatrixCode. An empty value, a
                ' non-number or an Id absent from RisikoMatrix.RisikoMatrixen all end with the
                ' default matrix; for example "7" with no matrix 7 defined.
                If storage = "" OrElse Not Integer.TryParse(storage, RisikoMatrixCode) OrElse
                    RisikoMatrix.RisikoMatrixen.Where(Function(m) m.Id = RisikoMatrixCode).Count < 1 Then
                    ' Wenn MatrixCode außerhalb des "gültigen Bereichs" ist, die DefaultMatrix verwenden
                    RisikoMatrixCode = RisikoMatrix.DefaultMatrix.Id
                End If

                ' The catalog version travels as a UUID and is resolved to the local Id. If the
                ' value is empty, Guid.Empty or matches no local version, KatalogVersionId stays
                ' Nothing.
                storage = StringZuschneiden(matrixsingle, "<KATALOGVERSIONIDUUID>", "</KATALOGVERSIONIDUUID>", True, False, True).Trim
                KatalogVersionId = Nothing
                If storage <> "" AndAlso Guid.TryParse(storage, guidVal) Then
                    If guidVal <> Guid.Empty Then
                        Dim kv As New KatalogVersion(uuid:=guidVal)
                        If kv.Id > 0 Then
                            KatalogVersionId = kv.Id
                        End If
                    End If
                End If

                storage = StringZuschneiden(matrixsingle, "<ERSTELLTDURCH>", "</ERSTELLTDURCH>", True, False, True).Trim
                If storage <> "" Then
                    ' The nested person is imported into a new Personal and assigned through the
                    ' setter, which sets ErstelltDurchPersonalId only for a positive Id; otherwise
                    ' the object stays cached for SpeichernInDB to match or create. Unlike the two
                    ' Standard persons below, the Id is not cleared first, so a missing tag keeps
                    ' any value loaded from the database.
                    Dim importPersonal As New Personal
                    If importPersonal.ImportAusString(storage) = True Then
                        ErstelltDurchPersonal = importPersonal
                    End If
                End If

                storage = StringZuschneiden(matrixsingle, "<GEAENDERTAM>", "</GEAENDERTAM>", True, False, True).Trim
                ' Dates use the fixed pattern yyyyMMddHHmmss, matching the export. Anything else,
                ' including an empty tag, yields Nothing.
                If storage = "" OrElse Not Date.TryParseExact(storage, "yyyyMMddHHmmss", Globalization.CultureInfo.GetCultureInfo("de-DE"), Globalization.DateTimeStyles.None, zeitVal) Then
                    GeaendertAm = Nothing
                Else
                    GeaendertAm = zeitVal
                End If

                Bezeichnung = StringZuschneiden(matrixsingle, "<BEZEICHNUNG>", "</BEZEICHNUNG>", True, False, True).Trim
                Stand = StringZuschneiden(matrixsingle, "<STAND>", "</STAND>", True, False, True).Trim

                ' The received breadcrumb is kept only as text in BrotkrumenCache; Brotkrumen
                ' itself is always derived from the local OrgId.
                BrotkrumenCache = StringZuschneiden(matrixsingle, "<BROTKRUMENCACHE>", "</BROTKRUMENCACHE>", True, False, True).Trim

                Dim bVal As Boolean
                storage = StringZuschneiden(matrixsingle, "<ERWEITERTESDECKBLATT>", "</ERWEITERTESDECKBLATT>", True, False, True).Trim
                If Not Boolean.TryParse(storage, bVal) Then
                    ErweitertesDeckblatt = False
                Else
                    ErweitertesDeckblatt = bVal
                End If
                ErweitertBetriebsarzt = StringZuschneiden(matrixsingle, "<ERWEITERTBETRIEBSARZT>", "</ERWEITERTBETRIEBSARZT>", True, False, True).Trim
                ErweitertBetriebsrat = StringZuschneiden(matrixsingle, "<ERWEITERTBETRIEBSRAT>", "</ERWEITERTBETRIEBSRAT>", True, False, True).Trim
                ErweitertFasi = StringZuschneiden(matrixsingle, "<ERWEITERTFASI>", "</ERWEITERTFASI>", True, False, True).Trim
                ErweitertFuehrunskraft = StringZuschneiden(matrixsingle, "<ERWEITERTFUEHRUNSKRAFT>", "</ERWEITERTFUEHRUNSKRAFT>", True, False, True).Trim
                ErweitertMitarbeiter = StringZuschneiden(matrixsingle, "<ERWEITERTMITARBEITER>", "</ERWEITERTMITARBEITER>", True, False, True).Trim
                ErweitertSicherheitsbeauftragte = StringZuschneiden(matrixsingle, "<ERWEITERTSICHERHEITSBEAUFTRAGTE>", "</ERWEITERTSICHERHEITSBEAUFTRAGTE>", True, False, True).Trim
                ErweitertWeitere = StringZuschneiden(matrixsingle, "<ERWEITERTWEITERE>", "</ERWEITERTWEITERE>", True, False, True).Trim

                storage = StringZuschneiden(matrixsingle, "<STANDARDWERTEZEILEN>", "</STANDARDWERTEZEILEN>", True, False, True).Trim
                If Not Boolean.TryParse(storage, bVal) Then
                    StandardwerteZeilen = False
                Else
                    StandardwerteZeilen = bVal
                End If

                ' Cleared before parsing, so a missing tag leaves no person rather than a value
                ' loaded from the database. The setter then restores an Id only when the imported
                ' person already has a positive Id.
                StandardMassnahmeWer = Nothing
                storage = StringZuschneiden(matrixsingle, "<STANDARDMASSNAHMEWER>", "</STANDARDMASSNAHMEWER>", True, False, True).Trim
                If storage <> "" Then
                    Dim importPersonal As New Personal
                    If importPersonal.ImportAusString(storage) = True Then
                        StandardMassnahmeWerPersonal = importPersonal
                    End If
                End If

                storage = StringZuschneiden(matrixsingle, "<STANDARDMASSNAHMEWANN>", "</STANDARDMASSNAHMEWANN>", True, False, True).Trim
                If storage = "" OrElse Not Date.TryParseExact(storage, "yyyyMMddHHmmss", Globalization.CultureInfo.GetCultureInfo("de-DE"), Globalization.DateTimeStyles.None, zeitVal) Then
                    StandardMassnahmeWann = Nothing
                Else
                    StandardMassnahmeWann = zeitVal
                End If

                storage = StringZuschneiden(matrixsingle, "<STANDARDMASSNAHMEWIE>", "</STANDARDMASSNAHMEWIE>", True, False, True).Trim
                ' Boolean.TryParse sets bVal to False on failure, so a missing or invalid value
                ' reads as False and does not inherit bVal's earlier value.
                Boolean.TryParse(storage, bVal)
                StandardMassnahmeWie = bVal

                StandardWirksamkeitWer = Nothing
                storage = StringZuschneiden(matrixsingle, "<STANDARDWIRKSAMKEITWER>", "</STANDARDWIRKSAMKEITWER>", True, False, True).Trim
                If storage <> "" Then
                    Dim importPersonal As New Personal
                    If importPersonal.ImportAusString(storage) = True Then
                        StandardWirksamkeitWerPersonal = importPersonal
                    End If
                End If

                storage = StringZuschneiden(matrixsingle, "<STANDARDWIRKSAMKEITWANN>", "</STANDARDWIRKSAMKEITWANN>", True, False, True).Trim
                If storage = "" OrElse Not Date.TryParseExact(storage, "yyyyMMddHHmmss", Globalization.CultureInfo.GetCultureInfo("de-DE"), Globalization.DateTimeStyles.None, zeitVal) Then
                    StandardWirksamkeitWann = Nothing
                Else
                    StandardWirksamkeitWann = zeitVal
                End If

                storage = StringZuschneiden(matrixsingle, "<STANDARDWIRKSAMKEITWIE>", "</STANDARDWIRKSAMKEITWIE>", True, False, True).Trim
                ' Three-valued: empty or unparsable text becomes Nothing, matching the export,
                ' which writes an empty tag for Nothing.
                If storage.Trim = "" Then
                    StandardWirksamkeitWie = Nothing
                Else
                    Dim wie As Boolean
                    If Not Boolean.TryParse(storage, wie) Then
                        StandardWirksamkeitWie = Nothing
                    Else
                        StandardWirksamkeitWie = wie
                    End If
                End If

                ErgaenzendeAngaben = StringZuschneiden(matrixsingle, "<ERGAENZENDEANGABEN>", "</ERGAENZENDEANGABEN>", True, False, True).Trim

                ' Gefährdungszeilen laden
                Dim gefaehrdungsZeilenText As String = StringZuschneiden(matrixsingle, $"<GEFAEHRDUNGSZEILEN {{{Uuid.ToString.ToUpper}}}>", $"</GEFAEHRDUNGSZEILEN {{{Uuid.ToString.ToUpper}}}>", True, False, True).Trim

                Dim loadErrors As Integer = 0
                Dim loadOk As Integer = 0
                ' The loop ends only when the row text is empty or ten row imports have failed.
                ' Normal termination therefore depends on each extraction removing the consumed
                ' row from gefaehrdungsZeilenText; the tenth failure ends the loop even with text
                ' left.
                Dim safteyCount As Integer = 10

                While gefaehrdungsZeilenText.Length > 0
                    If loadErrors >= safteyCount Then
                        Exit While
                    End If

                    Dim zeile As New GefaehrdungsZeile

                    If zeile.ImportAusString(StringZuschneiden(gefaehrdungsZeilenText, "<GEFAEHRDUNGSZEILE>", "</GEFAEHRDUNGSZEILE>", True, True, True), False) = True Then
                        ' Adding through the property first loads the stored rows for the current
                        ' Id when none are held, so imported rows are appended to those. On a
                        ' fresh object that query uses Id 0.
                        GefaehrdungsZeilen.Add(zeile)
                        loadOk += 1
                    Else
                        loadErrors += 1
                    End If
                End While

                ' Partial success still returns True, with the number of failed rows in the
                ' message; this replaces any earlier "Aus DB geladen." message.
                If loadErrors > 0 Then
                    ret.SetValues(True, "Abgeschlossen mit " & loadErrors.ToString & " Fehler(n)")
                Else
                    ret.SetValues(True, Nothing)
                End If
            Else
                ret.SetValues(False, "Leerer String kann nicht geladen werden.")
                Exit Try
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, ex.Message)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Writes the assessment as tagged text framed by the upper-case UUID, the format
    ''' ImportAusString reads. In Redaktion mode only the frame, name, matrix, catalog version,
    ''' status text, breadcrumb and rows are written. Otherwise the options Namen and Termine decide
    ''' whether persons, change date, cover-sheet fields and default dates appear. Rows are exported
    ''' through their own method with the same options, and a row whose export fails is skipped
    ''' silently.
    ''' </summary>
    Public Function ExportAlsString(optionen As ImExportOptionen) As ReturnValue
        NLogger.Log.Trace()

        Dim rv As New ReturnValue(False, "")
        Dim s As New StringBuilder
        Dim matrixtext As String

        Try
            s.AppendLine($"<GEFAEHRDUNGSBEURTEILUNG {{{Uuid.ToString.ToUpper}}}>")

            s.AppendLine(StringZusammenfuegen(Bezeichnung, "<BEZEICHNUNG>", "</BEZEICHNUNG>"))
            s.AppendLine(StringZusammenfuegen(RisikoMatrixCode.ToString, "<RISIKOMATRIXID>", "</RISIKOMATRIXID>"))

            If KatalogVersionId IsNot Nothing Then
                ' The local catalog version Id is exported as that version's UUID, which import
                ' resolves back to a local Id; without a version an empty tag is written.
                Dim kv As New KatalogVersion(KatalogVersionId)
                matrixtext = kv.Uuid.ToString.ToUpper
                s.AppendLine(StringZusammenfuegen(matrixtext, "<KATALOGVERSIONIDUUID>", "</KATALOGVERSIONIDUUID>"))
            Else
                matrixtext = ""
                s.AppendLine(StringZusammenfuegen(matrixtext, "<KATALOGVERSIONIDUUID>", "</KATALOGVERSIONIDUUID>"))
            End If

            If AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                If optionen.Namen Then
                    ' Persons are exported as nested Personal blocks rather than Ids. If the Id
                    ' resolves to no person, the tag is omitted entirely.
                    Dim erstelltDurchPersonen As Personal = Personal.PersonallistePersonZuIdErmitteln(ErstelltDurchPersonalId)
                    If erstelltDurchPersonen IsNot Nothing Then
                        s.AppendLine("<ERSTELLTDURCH>")

                        Dim rvExportPersonal = erstelltDurchPersonen.ExportAlsString(False)

                        If rvExportPersonal = True Then
                            s.AppendLine(rvExportPersonal.Message)
                        End If

                        s.AppendLine("</ERSTELLTDURCH>")
                    End If
                End If

                If optionen.Namen Then
                    ' The change date is written on its own line between the tags; import trims
                    ' the cut text, so the line breaks do not disturb parsing.
                    s.AppendLine("<GEAENDERTAM>")
                    If GeaendertAm.HasValue Then
                        s.AppendLine(GeaendertAm.Value.ToString("yyyyMMddHHmmss"))
                    End If
                    s.AppendLine("</GEAENDERTAM>")
                End If
            End If


            s.AppendLine(StringZusammenfuegen(BearbeitungsstatusText.ToString, "<BEARBEITUNGSSTATUSTEXT>", "</BEARBEITUNGSSTATUSTEXT>"))

            ' Export writes the live breadcrumb computed from OrgId, not BrotkrumenCache.
            s.AppendLine(StringZusammenfuegen(Brotkrumen, "<BROTKRUMENCACHE>", "</BROTKRUMENCACHE>"))

            If AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                s.AppendLine(StringZusammenfuegen(Stand, "<STAND>", "</STAND>"))

                s.AppendLine(StringZusammenfuegen(ErgaenzendeAngaben, "<ERGAENZENDEANGABEN>", "</ERGAENZENDEANGABEN>"))

                If optionen.Namen Then
                    ' The Boolean is written into the tag; import reads it back with
                    ' Boolean.TryParse and falls back to False.
                    s.AppendLine(StringZusammenfuegen(ErweitertesDeckblatt, "<ERWEITERTESDECKBLATT>", "</ERWEITERTESDECKBLATT>"))
                    s.AppendLine(StringZusammenfuegen(ErweitertBetriebsarzt, "<ERWEITERTBETRIEBSARZT>", "</ERWEITERTBETRIEBSARZT>"))
                    s.AppendLine(StringZusammenfuegen(ErweitertBetriebsrat, "<ERWEITERTBETRIEBSRAT>", "</ERWEITERTBETRIEBSRAT>"))
                    s.AppendLine(StringZusammenfuegen(ErweitertFasi, "<ERWEITERTFASI>", "</ERWEITERTFASI>"))
                    s.AppendLine(StringZusammenfuegen(ErweitertFuehrunskraft, "<ERWEITERTFUEHRUNSKRAFT>", "</ERWEITERTFUEHRUNSKRAFT>"))
                    s.AppendLine(StringZusammenfuegen(ErweitertMitarbeiter, "<ERWEITERTMITARBEITER>", "</ERWEITERTMITARBEITER>"))
                    s.AppendLine(StringZusammenfuegen(ErweitertSicherheitsbeauftragte, "<ERWEITERTSICHERHEITSBEAUFTRAGTE>", "</ERWEITERTSICHERHEITSBEAUFTRAGTE>"))
                    s.AppendLine(StringZusammenfuegen(ErweitertWeitere, "<ERWEITERTWEITERE>", "</ERWEITERTWEITERE>"))
                End If

                ' Default persons need both Namen and Termine, while the default dates and
                ' StandardMassnahmeWie need only Termine.
                If optionen.Namen AndAlso optionen.Termine Then
                    Dim massnahmeWerPersonal As Personal = Personal.PersonallistePersonZuIdErmitteln(StandardMassnahmeWer)
                    If massnahmeWerPersonal IsNot Nothing Then
                        s.AppendLine("<STANDARDMASSNAHMEWER>")

                        Dim rvExportPersonal = massnahmeWerPersonal.ExportAlsString(False)

                        If rvExportPersonal = True Then
                            s.AppendLine(rvExportPersonal.Message)
                        End If

                        s.AppendLine("</STANDARDMASSNAHMEWER>")
                    End If
                End If

                If optionen.Termine Then
                    If StandardMassnahmeWann.HasValue Then
                        s.AppendLine(StringZusammenfuegen(StandardMassnahmeWann.Value.ToString("yyyyMMddHHmmss"), "<STANDARDMASSNAHMEWANN>", "</STANDARDMASSNAHMEWANN>"))
                    Else
                        s.AppendLine(StringZusammenfuegen("", "<STANDARDMASSNAHMEWANN>", "</STANDARDMASSNAHMEWANN>"))
                    End If
                    s.AppendLine(StringZusammenfuegen(StandardMassnahmeWie, "<STANDARDMASSNAHMEWIE>", "</STANDARDMASSNAHMEWIE>"))
                End If

                If optionen.Namen AndAlso optionen.Termine Then
                    Dim standarWirksamkeitWerPersonal As Personal = Personal.PersonallistePersonZuIdErmitteln(StandardWirksamkeitWer)
                    If standarWirksamkeitWerPersonal IsNot Nothing Then
                        s.AppendLine("<STANDARDWIRKSAMKEITWER>")

                        Dim rvExportPersonal = standarWirksamkeitWerPersonal.ExportAlsString(False)

                        If rvExportPersonal = True Then
                            s.AppendLine(rvExportPersonal.Message)
                        End If

                        s.AppendLine("</STANDARDWIRKSAMKEITWER>")
                    End If
                End If

                If optionen.Termine Then
                    If StandardWirksamkeitWann.HasValue Then
                        s.AppendLine(StringZusammenfuegen(StandardWirksamkeitWann.Value.ToString("yyyyMMddHHmmss"), "<STANDARDWIRKSAMKEITWANN>", "</STANDARDWIRKSAMKEITWANN>"))
                    Else
                        s.AppendLine(StringZusammenfuegen("", "<STANDARDWIRKSAMKEITWANN>", "</STANDARDWIRKSAMKEITWANN>"))
                    End If

                    If StandardWirksamkeitWie.HasValue Then
                        ' Nothing is written as an empty tag, which import turns back into
                        ' Nothing, keeping "not answered" distinct from False.
                        s.AppendLine(StringZusammenfuegen(StandardWirksamkeitWie.Value.ToString, "<STANDARDWIRKSAMKEITWIE>", "</STANDARDWIRKSAMKEITWIE>"))
                    Else
                        s.AppendLine(StringZusammenfuegen("", "<STANDARDWIRKSAMKEITWIE>", "</STANDARDWIRKSAMKEITWIE>"))
                    End If
                End If
            End If

            ' Reading GefaehrdungsZeilen loads the rows if needed. With no rows the whole
            ' GEFAEHRDUNGSZEILEN block is omitted, and import then finds an empty row text and
            ' adds nothing.
            If GefaehrdungsZeilen.Count > 0 Then

                s.AppendLine($"<GEFAEHRDUNGSZEILEN {{{Uuid.ToString.ToUpper}}}>")

                Dim rvGefaehrdungsZeile As New ReturnValue(False, "")

                For Each z As GefaehrdungsZeile In GefaehrdungsZeilen

                    rvGefaehrdungsZeile = z.ExportAlsString(optionen)

                    If rvGefaehrdungsZeile.Success Then
                        s.AppendLine(rvGefaehrdungsZeile.Message.Trim)
                    End If
                Next

                s.AppendLine($"</GEFAEHRDUNGSZEILEN {{{Uuid.ToString.ToUpper}}}>")

            End If

            s.AppendLine($"</GEFAEHRDUNGSBEURTEILUNG {{{Uuid.ToString.ToUpper}}}>")

            rv.SetValues(True, s.ToString)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try
        Return rv

    End Function

#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' Loads every assessment in the table, building each object from its row without further
    ''' queries. On error only the objects built so far are returned, and the failure is only
    ''' logged. Rows are not loaded for any object until its GefaehrdungsZeilen is read.
    ''' </summary>
    Public Shared Function ListeLadenAusDB() As List(Of GefaehrdungsBeurteilung)
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")
        Dim listGefaehrdungsBeurteilungen As New List(Of GefaehrdungsBeurteilung)

        Try
            Using cmd As New SqlClient.SqlCommand
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                cmd.CommandText = "SELECT * FROM GefaehrdungsBeurteilung"

                DatabaseOperations.DebugPrintSqlQuery(cmd)

                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                da.Fill(dt)

                For Each dr As DataRow In dt.Rows
                    listGefaehrdungsBeurteilungen.Add(New GefaehrdungsBeurteilung(dr))
                Next
                rv.SetValues(True, $"{dt.Rows.Count.ToString} Zeilen geladen")
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug($"Laden aller GefaehrdungsBeurteilungen {If(rv.Success, "erfolgreich.", "fehlgeschlagen.")}")
        Return listGefaehrdungsBeurteilungen
    End Function

    ''' <summary>
    ''' Lädt alle GefaehrdungsBeurteilungen einer Organisationseinheit bzw. eines Unternehmens aus der DB.
    ''' </summary>
    ''' <param name="orgId"></param>
    ''' <param name="orgIdIstUnternehmensId"></param>
    Public Shared Function ListeLadenAusDB(orgId As Integer, orgIdIstUnternehmensId As Boolean) As List(Of GefaehrdungsBeurteilung)
        ' With orgIdIstUnternehmensId False, only records of exactly that unit are returned. With
        ' True, records of the company unit itself and of every unit whose OrgIdUnternehmen is
        ' that company are returned. The INNER JOIN leaves out records whose OrgId has no
        ' Organisationseinheit row.
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")
        Dim listGefaehrdungsBeurteilungen As New List(Of GefaehrdungsBeurteilung)

        Try
            Using cmd As New SqlClient.SqlCommand
                cmd.Connection = DatabaseConnectionManager.CurrentConnection
                If Not orgIdIstUnternehmensId Then
                    cmd.CommandText = "SELECT * FROM GefaehrdungsBeurteilung WHERE OrgId = @orgId"
                Else
                    cmd.CommandText = "SELECT GefaehrdungsBeurteilung.* FROM GefaehrdungsBeurteilung 
                                                INNER JOIN Organisationseinheit ON GefaehrdungsBeurteilung.OrgId = Organisationseinheit.Id
                                                WHERE GefaehrdungsBeurteilung.OrgId = @orgId OR Organisationseinheit.OrgIdUnternehmen = @orgId"
                End If
                cmd.Parameters.AddWithValue("@orgId", orgId)

                DatabaseOperations.DebugPrintSqlQuery(cmd)

                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                da.Fill(dt)

                For Each dr As DataRow In dt.Rows
                    listGefaehrdungsBeurteilungen.Add(New GefaehrdungsBeurteilung(dr))
                Next
                rv.SetValues(True, $"{dt.Rows.Count.ToString} Zeilen geladen")
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug($"Laden von GefaehrdungsBeurteilung für {If(orgIdIstUnternehmensId, "Unternehmen", "Organisationseinheit")} ID '{orgId.ToString}' {If(rv.Success, "erfolgreich.", "fehlgeschlagen.")}")
        Return listGefaehrdungsBeurteilungen
    End Function

    ''' <summary>
    ''' Lädt die Daten zur Anzeige aus der DB
    ''' </summary>
    Public Shared Function ListeZurAnzeigeLadenAusDB() As DataTable
        ' Returns a display table with the organisation name, all assessment columns, the
        ' creator's assembled name and the changing user's login name. The LEFT JOINs keep
        ' assessments without a creator, changer or organisation, giving NULL in those columns.
        ' MassnahmeWer, WirksamkeitWer and WirksamkeitWie are NULL in every row.
        NLogger.Log.Trace()
        Dim rv As New ReturnValue(False, "")
        Dim anzeigeGefaehrdungsBeurteilungen As New DataTable
        Try
            ' Each name part is appended with a trailing space only when it is neither NULL nor
            ' empty, and the function is wrapped in parentheses. A person with only first and last
            ' name therefore yields "Vorname Nachname " with a trailing space.
            Using cmd As New SqlClient.SqlCommand("SELECT 
                                                            Organisationseinheit.Bezeichnung AS Organisationseinheit, 
                                                            GefaehrdungsBeurteilung.*,

                                                            IIF(ISNULL(PersonalErstellt.Titel,'')<>'', PersonalErstellt.Titel + ' ' , '') +
                                                            IIF(ISNULL(PersonalErstellt.Vorname,'')<>'', PersonalErstellt.Vorname + ' ' , '') +
                                                            IIF(ISNULL(PersonalErstellt.Nachname,'')<>'', PersonalErstellt.Nachname + ' ' , '') +
                                                            IIF(ISNULL(PersonalErstellt.Funktion,'')<>'', '(' + PersonalErstellt.Funktion + ')' , '')
                                                            AS ErstelltDurch,

                                                            BenutzerGeaendert.Benutzername AS GeaendertDurch,

                                                            NULL AS MassnahmeWer, 
                                                            NULL AS WirksamkeitWer,
                                                            NULL AS WirksamkeitWie
                                                            FROM 
                                                            GefaehrdungsBeurteilung 
                                                            LEFT JOIN Personal AS PersonalErstellt ON PersonalErstellt.Id = GefaehrdungsBeurteilung.ErstelltDurchPersonalId 
                                                            LEFT JOIN Benutzer AS BenutzerGeaendert ON BenutzerGeaendert.Id = GefaehrdungsBeurteilung.GeaendertDurchBenutzerId 
                                                            LEFT JOIN Organisationseinheit ON GefaehrdungsBeurteilung.OrgId = Organisationseinheit.Id", DatabaseConnectionManager.CurrentConnection)
                DatabaseOperations.DebugPrintSqlQuery(cmd)
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                da.Fill(anzeigeGefaehrdungsBeurteilungen)
                rv.SetValues(True, $"{anzeigeGefaehrdungsBeurteilungen.Rows.Count.ToString} Zeilen geladen")
                If anzeigeGefaehrdungsBeurteilungen.Rows.Count = 0 Then
                    NLogger.Log.Warn($"0 Gefaehrdungsbeurteilungen für ListeZurAnzeige geladen")
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return anzeigeGefaehrdungsBeurteilungen
    End Function
#End Region

#Region "Dashboard-Filter"
    ' True: die Zeile wird in der jeweiligen Dashboard-Liste angezeigt. Ausgeblendete Zeilen nie.

    ''' <summary>Termin: Maßnahme nicht durchgeführt, MassnahmeWann überschritten oder in den nächsten 30 Tagen.</summary>
    Public Function FilterZeileTerminLoeschbestimmung(zeile As GefaehrdungsZeile) As Boolean
        ' A row is due when it is visible, its measure is not done, and MassnahmeWann is on or
        ' before today plus TerminFilterAnzahlNaechsteTage. With a setting of 30, overdue dates
        ' and dates up to today+30 qualify, but today+31 does not. The bound is midnight of that
        ' day, so a MassnahmeWann with a later time on the boundary day falls outside.
        Return Not zeile.IstAusgeblendet AndAlso Not zeile.MassnahmeWie AndAlso zeile.MassnahmeWann.HasValue AndAlso zeile.MassnahmeWann.Value <= Date.Today.AddDays(BereichDashboardDashboard.TerminFilterAnzahlNaechsteTage)
    End Function

    ''' <summary>Termin: Wirksamkeit nicht geprüft (geplant), WirksamkeitWann überschritten oder in den nächsten 30 Tagen.</summary>
    Public Function FilterZeileWirksamkeitsterminLoeschbestimmung(zeile As GefaehrdungsZeile) As Boolean
        ' Same window applied to WirksamkeitWann, but "open" means WirksamkeitWie is Nothing; a
        ' row whose check was answered False no longer counts as due.
        Return Not zeile.IstAusgeblendet AndAlso zeile.WirksamkeitWie Is Nothing AndAlso zeile.WirksamkeitWann.HasValue AndAlso zeile.WirksamkeitWann.Value <= Date.Today.AddDays(BereichDashboardDashboard.TerminFilterAnzahlNaechsteTage)
    End Function

    ''' <summary>Noch zu planen: Maßnahme nicht durchgeführt, weder Wer noch Wann festgelegt.</summary>
    Public Function FilterZeileMassnahmePlanLoeschbestimmung(zeile As GefaehrdungsZeile) As Boolean
        ' This filter and the next split the open measures: a visible, not-done row falls in
        ' exactly one of the two, depending on whether MassnahmeWer or MassnahmeWann is set.
        Return Not zeile.IstAusgeblendet AndAlso Not zeile.MassnahmeWie AndAlso Not zeile.MassnahmeWer.HasValue AndAlso Not zeile.MassnahmeWann.HasValue
    End Function

    ''' <summary>Noch durchzuführen: Maßnahme nicht durchgeführt, Wer oder Wann festgelegt.</summary>
    Public Function FilterZeileMassnahmeDurchfuehrungLoeschbestimmung(zeile As GefaehrdungsZeile) As Boolean
        ' A row with only a responsible person and no date lands here, not in the planning list.
        Return Not zeile.IstAusgeblendet AndAlso Not zeile.MassnahmeWie AndAlso (zeile.MassnahmeWer.HasValue OrElse zeile.MassnahmeWann.HasValue)
    End Function

    ''' <summary>Noch zu überprüfen: Maßnahme durchgeführt, Wirksamkeit nicht geprüft (geplant).</summary>
    Public Function FilterZeileMassnahmeUeberpruefungLoeschbestimmung(zeile As GefaehrdungsZeile) As Boolean
        ' Only rows whose measure is marked done and whose effectiveness is still unanswered; a
        ' row with WirksamkeitWie False is excluded just like one with True.
        Return Not zeile.IstAusgeblendet AndAlso zeile.MassnahmeWie AndAlso zeile.WirksamkeitWie Is Nothing
    End Function
#End Region

End Class
