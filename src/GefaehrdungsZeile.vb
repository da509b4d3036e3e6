' Holds one line of a hazard assessment, stored as a row of table GefaehrdungsZeile, with attached
' images and documents that are loaded lazily and saved after the row. A line is filled from a
' DataRow, a database Id, a KatalogZeile or tagged import text, and it leaves through
' SpeichernInDB, the narrow Notiz and status updates, or ExportAlsString. Properties turn the
' stored integer and string codes into enums and into Risiko objects, using a matrix cached from
' the assessment. Imported responsible persons arrive as Personal objects without an Id, and
' SpeichernInDB(True) later resolves them to database Ids.
Imports System.Text

''' <summary>
''' Mutable data object whose public fields mirror the table columns one to one, so any field added
''' here must also be added to LadenAusDataRow, the INSERT and UPDATE statements, and, where it
''' should travel, to ImportAusString and ExportAlsString. An Id of zero or less marks a line that
''' has never been stored, and SpeichernInDB then inserts it instead of updating it.
''' </summary>
Public Class GefaehrdungsZeile

#Region "Properties"
    ' DB tabelle
    Public Id As Integer = 0
    ' 20250207 Foreign Key zu Gefaehrdungsbeurteilung
    Public GefaehrdungsbeurteilungId As Integer = 0

    ''' <summary>
    ''' Arbeitsbereich, Arbeitsumgebung and Teilbereich start empty rather than Nothing, so
    ''' IstEigentlichLeer can call Trim on them without a null check. LadenAusKatalogzeile fills
    ''' them from a catalogue line.
    ''' </summary>
    Public Arbeitsbereich As String = ""
    Public Arbeitsumgebung As String = ""
    Public Teilbereich As String = ""
    ' 20250410 - Klartext da in der DB Codes gespeichert sind
    Public Risiko As String = ""
    ' 20240316
    Public RisikoBewertungsmethodeCode As Integer = 0
    ' Klartext
    Public Gefaehrdung As String = ""
    ' 20240718
    Public GefaehrdungTEXT As String = ""
    ' Klartext
    Public Schutzmassnahmen As String = ""
    ' 20240718
    Public SchutzmassnahmenTEXT As String = ""
    ' 20250407 Klartext - stare Datenbasis
    Public Infotexte As String = ""
    ' 20250417 NEU für Zuordnung des Textes aus der Katalogzeile (Aktualisierung von Texten)
    Public InfotexteTEXT As String = ""

    ''' <summary>
    ''' MassnahmeWer holds a Personal Id and is only set to a positive Id. It stays Nothing while a
    ''' Personal assigned through MassnahmeWerPersonal has no Id yet, and SpeichernInDB(True) fills
    ''' it in later.
    ''' </summary>
    Public MassnahmeWer As Integer? = Nothing
    Public MassnahmeWann As Date? = Nothing
    ''' <summary>
    ''' Assigning Nothing to a non-nullable Boolean yields False, so MassnahmeWie is always written
    ''' as a real bit. WirksamkeitWie, by contrast, is nullable and is stored as NULL when unset.
    ''' </summary>
    Public MassnahmeWie As Boolean = Nothing

    ''' <summary>
    ''' WirksamkeitWer follows the same Id-or-Nothing rule as MassnahmeWer and is resolved the same
    ''' way by SpeichernInDB(True).
    ''' </summary>
    Public WirksamkeitWer As Integer? = Nothing
    Public WirksamkeitWann As Date? = Nothing
    ''' <summary>
    ''' Three-state value: Nothing means not yet judged. IstEigentlichLeer, the SQL parameters and
    ''' the export each check HasValue before using it.
    ''' </summary>
    Public WirksamkeitWie As Boolean? = Nothing
    ' das (erste) Resultat aus der MakierungsSpalte
    Public WirksamkeitRisiko As String = ""

    ' Bleibt das - aber ist evtl Funktion von KatalogZeile.MittelMarkierung = Vorbelegung
    Public IstBasiszeile As Boolean = False
    ' 20250219 - für die Massenanpassung - Einzelne Zeilen der AnzeigeListe ausblenden
    Public IstAusgeblendet As Boolean = False

    ' 20250217 
    Public MarkierungCode As Integer = 0
    ' 20250221 
    Public Kommentar As String = ""

    ' 20250227 - nach Kommentar einfügen
    Public Notiz As String = ""

    ' Frage ob das so drin bleiben soll - oder in eigene Spalte ausgelagert werden soll.
    Public BearbeitungsstatusCode As Integer = 0

    ''' <summary>
    ''' Both timestamps are set by the server through GETDATE(), never from these fields. Only
    ''' UPDATE statements copy the new GeaendertAm back into memory, so ErstelltAm stays Nothing on
    ''' a freshly inserted object until it is reloaded.
    ''' </summary>
    Public ErstelltAm As Date? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    Public GeaendertAm As Date? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing

    ' 20240913 
    Public Property AnzeigeZeileIndex As Integer = -1
    ' 20240919
    Public Property AnzeigeZeileAusgewaehlt As Boolean = False

    ' 20240919
    ' #######################################################################################################################
    Private _GefaehrdungsBilder As List(Of GefaehrdungsBild) = Nothing
    ''' <summary>
    ''' Lazily loaded image list: the first read with an empty backing field queries the database by
    ''' Me.Id. Assigning a list, even an empty one, stops that query.
    ''' </summary>
    Public Property GefaehrdungsBilder As List(Of GefaehrdungsBild)
        Get
            ' Because the load keys on Me.Id, reading this property before the line has been
            ' inserted asks for images of Id 0.
            If _GefaehrdungsBilder Is Nothing Then GefaehrdungsBilderLaden()
            Return _GefaehrdungsBilder
        End Get
        Set(ByVal value As List(Of GefaehrdungsBild))
            _GefaehrdungsBilder = value
        End Set
    End Property
    ''' <summary>
    ''' Replaces any list already held, so unsaved additions in memory are dropped when this is
    ''' called again.
    ''' </summary>
    Public Sub GefaehrdungsBilderLaden()
        NLogger.Log.Trace("")
        ' Keyed only on the line Id. The images' own GefaehrdungszeileId is set again on save in
        ' GefaehrdungsBilderSpeichern.
        _GefaehrdungsBilder = GefaehrdungsBild.ListeLadenAusDB(Me.Id)
    End Sub

    ''' <summary>
    ''' Saves only a list that is already in memory and never triggers the lazy load. Each image
    ''' first gets this line's Id as its foreign key, so a line inserted just before gets its new Id
    ''' onto its children.
    ''' </summary>
    Public Sub GefaehrdungsBilderSpeichern()
        NLogger.Log.Trace("")
        Try
            ' A list that was never loaded has nothing to save, so this check skips the database
            ' round trip entirely.
            If _GefaehrdungsBilder IsNot Nothing Then
                Dim zuloeschende As New List(Of GefaehrdungsBild)
                ' SpeichernInDB is called on every image, including those with LoeschenVorgemerkt
                ' set, whose own save handles the deletion. They are collected here and dropped
                ' from memory only after the loop.
                For Each bild In _GefaehrdungsBilder
                    bild.GefaehrdungszeileId = Me.Id
                    bild.SpeichernInDB()
                    If bild.LoeschenVorgemerkt Then zuloeschende.Add(bild)
                Next
                ' Removal happens in a second pass because removing from a List during For Each
                ' over it throws InvalidOperationException.
                For Each zubeloeschendesbild In zuloeschende
                    _GefaehrdungsBilder.Remove(zubeloeschendesbild)
                Next
            End If
        Catch ex As Exception
            ' An exception stops the loop at the failing image. Images after it stay unsaved, and
            ' none of the marked images are removed from the list in memory.
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Speichern der angehängten GefaehrdungsBilder!" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub
    ' #######################################################################################################################

    Private _GefaehrdungsDokumente As List(Of GefaehrdungsDokument) = Nothing
    ''' <summary>
    ''' Lazily loaded document list, with the same load-once-by-Id behaviour as GefaehrdungsBilder.
    ''' </summary>
    Public Property GefaehrdungsDokumente As List(Of GefaehrdungsDokument)
        Get
            If _GefaehrdungsDokumente Is Nothing Then GefaehrdungsDokumenteLaden()
            Return _GefaehrdungsDokumente
        End Get
        Set(value As List(Of GefaehrdungsDokument))
            _GefaehrdungsDokumente = value
        End Set
    End Property
    ''' <summary>
    ''' Replaces the held list with the database state for Me.Id, discarding unsaved documents in
    ''' memory.
    ''' </summary>
    Public Sub GefaehrdungsDokumenteLaden()
        NLogger.Log.Trace("")
        _GefaehrdungsDokumente = GefaehrdungsDokument.ListeLadenAusDB(Me.Id)
    End Sub

    ''' <summary>
    ''' Same two-pass save-then-remove scheme as GefaehrdungsBilderSpeichern: foreign key set, each
    ''' document saved, marked ones removed after the loop, and an exception stopping at the failing
    ''' document.
    ''' </summary>
    Public Sub GefaehrdungsDokumenteSpeichern()
        NLogger.Log.Trace("")
        Try
            If _GefaehrdungsDokumente IsNot Nothing Then
                Dim zuloeschende As New List(Of GefaehrdungsDokument)
                For Each doku In _GefaehrdungsDokumente
                    doku.GefaehrdungszeileId = Me.Id
                    doku.SpeichernInDB()
                    If doku.LoeschenVorgemerkt Then zuloeschende.Add(doku)
                Next
                For Each zubeloeschendesdokument In zuloeschende
                    _GefaehrdungsDokumente.Remove(zubeloeschendesdokument)
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Speichern der angehängten GefaehrdungsDokumente!" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ' 20250128 - Aus Lese- und Bearbeitungszeichen eine eigene Spalte machen, soll nach der Einspielungsphase nicht mehr über den Bearbeitungsstatus laufen
    Public ReadOnly Property Lesezeichen As List(Of GefaehrdungsZeileLesezeichen)
        Get
            ' Recomputed on every read from the global BenutzerLesezeichen list. FindAll returns a
            ' new List, so adding to or removing from the result does not change the global
            ' bookmarks.
            Return Globales.BenutzerLesezeichen.FindAll(Function(p) p.GefaehrdungsZeileId = Me.Id)
        End Get
    End Property

#Region "Matrix"
    ' Zuordnung der Risikomatrix nach Gefährdungszeile (Accessschnittstelle)
    '   - Version als Property 20250106 erstellt

    Public ReadOnly Property RisikoMatrix As Matrix
        Get
            ' The matrix is resolved once and cached. Changing AktuelleBeurteilung later has no
            ' effect until RisikoMatrixAusBeurteilungLaden is called again.
            If _Matrix Is Nothing Then RisikoMatrixAusBeurteilungLaden()
            Return _Matrix
        End Get
    End Property
    ''' <summary>
    ''' Cache for RisikoMatrix. Copy's MemberwiseClone shares this reference with the copy.
    ''' </summary>
    Private Property _Matrix As Matrix = Nothing

    ''' <summary>
    ''' Picks the matrix in this priority: the passed assessment's RisikoMatrixCode, then the global
    ''' AktuelleBeurteilung's code, then DefaultMatrix. Passing the owning assessment avoids
    ''' depending on whichever assessment is current globally.
    ''' </summary>
    Public Sub RisikoMatrixAusBeurteilungLaden(Optional beurteilung As GefaehrdungsBeurteilung = Nothing)
        NLogger.Log.Trace("")
        ' An explicitly passed assessment wins, so a caller that handles lines of an assessment
        ' other than the current one must pass it here.
        If beurteilung IsNot Nothing Then
            ' Aktuelle Gefährdung - Gefaehrdungsbeurteilung (in der die risiko-Matrix einheitlich gespeichert ist)
            _Matrix = GefBU_ALLEVAN.RisikoMatrix.MatrixAusIdErmitteln(beurteilung.RisikoMatrixCode)
        Else
            ' Aktuelle Gefährdung - Gefaehrdungsbeurteilung (in der die risiko-Matrix einheitlich gespeichert ist)
            If AktuelleBeurteilung IsNot Nothing Then
                ' Falls back to the globally selected assessment, because the matrix is stored
                ' once per assessment and not per line.
                _Matrix = GefBU_ALLEVAN.RisikoMatrix.MatrixAusIdErmitteln(AktuelleBeurteilung.RisikoMatrixCode)
            Else
                ' With no assessment at all, DefaultMatrix is used, so RisikoRisiko never has to
                ' deal with a missing matrix.
                _Matrix = GefBU_ALLEVAN.RisikoMatrix.DefaultMatrix
            End If
        End If
    End Sub

    ' Übergang zwischen Code im Risiko (Datenbank) und Risiko aus der Matrix
    Public Property RisikoRisiko As Risiko
        Get
            ' Resolves the stored string code in Risiko through the cached matrix. Reading it
            ' therefore triggers the matrix load on first use.
            Return Me.RisikoMatrix.RisikoErmitteln(Risiko)
        End Get
        Set(value As Risiko)
            ' Stores only value.Wert, the code the database keeps. Assigning Nothing throws a
            ' NullReferenceException.
            Risiko = value.Wert
        End Set
    End Property
    Public Property WirksamkeitRisikoRisiko As Risiko
        Get
            ' Same matrix lookup for the residual risk entered after the effectiveness check.
            Return Me.RisikoMatrix.RisikoErmitteln(Me.WirksamkeitRisiko)
        End Get
        Set(value As Risiko)
            Me.WirksamkeitRisiko = value.Wert
        End Set
    End Property

#End Region


    ' 20240316 - Bestehend aus RisikoBewertungsmethodeCode (DB), InGefaehrdungsbeurteilungen.RisikoBewertungsmethodeCode, AktuelleGefaehrdungsbeurteilung.RisikoBewertungsmethode (gesetzter Default)
    Public Property RisikoBewertungsmethode As Globales.RisikoBewertungsmethode
        Get
            ' Enum.TryParse accepts any numeric string, so a code that is not defined in
            ' RisikoBewertungsmethode still comes back as that raw number rather than Normal.
            ' ImportAusString uses an extra IsDefined check for Bearbeitungsstatus for this
            ' reason.
            Dim v As Globales.RisikoBewertungsmethode = Globales.RisikoBewertungsmethode.Normal
            If Not System.Enum.TryParse(RisikoBewertungsmethodeCode.ToString(), v) Then v = Globales.RisikoBewertungsmethode.Normal
            Return v
        End Get
        Set(ByVal value As Globales.RisikoBewertungsmethode)
            ' The enum converts implicitly to its integer value, which is the form the database
            ' column holds.
            RisikoBewertungsmethodeCode = value
        End Set
    End Property

    Public Property Markierung As Globales.Markierung
        Get
            Dim v As Globales.Markierung = Globales.Markierung.Keine
            ' Same numeric parse as RisikoBewertungsmethode: MarkierungCode 0 gives Keine, and any
            ' other integer passes through even if it is undefined.
            If Not System.Enum.TryParse(Me.MarkierungCode.ToString(), v) Then v = Globales.Markierung.Keine
            Return v
        End Get
        Set(ByVal value As Globales.Markierung)
            MarkierungCode = value
        End Set
    End Property

#Region "Personen"
    ''' <summary>
    ''' Wraps MassnahmeWer as a Personal object. The getter normally rebuilds the object from the Id
    ''' on every read, so changes made to a returned Personal are not kept once that Personal has a
    ''' positive Id.
    ''' </summary>
    Public Property MassnahmeWerPersonal As Personal
        Get
            ' A read replaces the backing field with the lookup for MassnahmeWer, except while a
            ' Personal assigned without a positive Id, as ImportAusString does, waits for
            ' SpeichernInDB(True).
            If MassnahmeWer.HasValue OrElse _MassnahmeWerPersonal Is Nothing OrElse _MassnahmeWerPersonal.Id > 0 Then _MassnahmeWerPersonal = Personal.PersonallistePersonZuIdErmitteln(MassnahmeWer, True)
            Return _MassnahmeWerPersonal
        End Get
        Set(value As Personal)
            ' The object is always kept, but only a positive Id reaches MassnahmeWer. For example,
            ' an imported person with Id 0 leaves MassnahmeWer Nothing while the object waits for
            ' SpeichernInDB(True) to resolve it.
            _MassnahmeWerPersonal = value
            If value IsNot Nothing AndAlso value.Id > 0 Then
                MassnahmeWer = value.Id
            Else
                MassnahmeWer = Nothing
            End If
        End Set
    End Property
    Private Property _MassnahmeWerPersonal As Personal

    ''' <summary>
    ''' Mirrors MassnahmeWerPersonal for WirksamkeitWer, including the rule that keeps an unsaved
    ''' Personal instead of replacing it with a lookup.
    ''' </summary>
    Public Property WirksamkeitWerPersonal As Personal
        Get
            ' The backing object survives a read only when WirksamkeitWer is Nothing and the
            ' object's Id is zero or negative. In every other case it is replaced by
            ' PersonallistePersonZuIdErmitteln.
            If WirksamkeitWer.HasValue OrElse _WirksamkeitWerPersonal Is Nothing OrElse _WirksamkeitWerPersonal.Id > 0 Then _WirksamkeitWerPersonal = Personal.PersonallistePersonZuIdErmitteln(WirksamkeitWer, True)
            Return _WirksamkeitWerPersonal
        End Get
        Set(value As Personal)
            _WirksamkeitWerPersonal = value
            ' A Personal with Id 0 clears WirksamkeitWer but stays in _WirksamkeitWerPersonal,
            ' where the WirksamkeitWer block of SpeichernInDB looks for it.
            If value IsNot Nothing AndAlso value.Id > 0 Then
                WirksamkeitWer = value.Id
            Else
                WirksamkeitWer = Nothing
            End If
        End Set
    End Property
    Private Property _WirksamkeitWerPersonal As Personal
#End Region

    ''' <summary>
    ''' Returns True only when all text fields are blank after trimming, the risk is unrated or
    ''' empty, no person, date or flag is set, and no images or documents are attached.
    ''' </summary>
    Public ReadOnly Property IstEigentlichLeer As Boolean
        Get
            ' Gedacht zur Erkennung, ob bei der gerade erstellten Gefährdungszeile bereits Daten erfasst wurden und diese, dies geschehen, sonst vom Speichern ausgeschlossen werden soll.
            Dim leer As Boolean = False
            ' AndAlso short-circuits from left to right, so the matrix load for RisikoRisiko and
            ' the lazy image and document queries run only once all cheaper checks have already
            ' passed. MassnahmeWie counts as set only when True, because it cannot be Nothing.
            If Me.Arbeitsbereich.Trim = "" AndAlso Me.Arbeitsumgebung.Trim = "" AndAlso Me.Teilbereich.Trim = "" AndAlso Me.GefaehrdungTEXT.Trim = "" AndAlso Me.SchutzmassnahmenTEXT.Trim = "" AndAlso (Me.RisikoRisiko.Wert = GefBU_ALLEVAN.Risiko.RisikoNichtBewertet.Wert Or Me.RisikoRisiko.Wert = "") AndAlso Not Me.MassnahmeWann.HasValue AndAlso Not Me.MassnahmeWer.HasValue AndAlso Not Me.MassnahmeWie AndAlso Not Me.WirksamkeitWann.HasValue AndAlso Not Me.WirksamkeitWer.HasValue AndAlso Not Me.WirksamkeitWie.HasValue AndAlso Me.GefaehrdungsBilder.Count = 0 AndAlso Me.GefaehrdungsDokumente.Count = 0 Then leer = True
            Return leer
        End Get
    End Property

    ''' <summary>
    ''' True only when both timestamps exist and GeaendertAm is strictly later. An INSERT writes
    ''' both from one GETDATE() call within the same statement, so a line that was never updated
    ''' reads as unedited.
    ''' </summary>
    Public ReadOnly Property IstBearbeitet As Boolean
        Get
            If Me.GeaendertAm IsNot Nothing Then
                If Me.ErstelltAm IsNot Nothing Then
                    ' Equal timestamps fall through to False, which is also the result when
                    ' ErstelltAm is missing.
                    If Me.GeaendertAm.Value > Me.ErstelltAm.Value Then Return True
                End If
                Return False
            Else
                Return False
            End If
        End Get
    End Property

    Public Property Bearbeitungsstatus As Globales.Bearbeitungsstatus
        Get
            ' Same numeric TryParse pattern: code 0 or a failed parse gives Unbearbeitet.
            ' Undefined integers pass through unchanged.
            Dim v As Globales.Bearbeitungsstatus = Globales.Bearbeitungsstatus.Unbearbeitet
            If Not System.Enum.TryParse(BearbeitungsstatusCode.ToString(), v) Then v = Globales.Bearbeitungsstatus.Unbearbeitet
            Return v
        End Get
        Set(ByVal value As Globales.Bearbeitungsstatus)
            BearbeitungsstatusCode = value
        End Set
    End Property
#End Region

#Region "Lifecycle"
    ''' <summary>
    ''' Blank line with defaults: Id 0, so it is inserted on first save, and
    ''' GefaehrdungsbeurteilungId 0, which SpeichernInDB rejects until it is set.
    ''' </summary>
    Public Sub New()
        NLogger.Log.Trace("")
    End Sub
    ''' <summary>
    ''' Used by the ListeLadenAusDB variants. The ReturnValue of the reflection load is discarded,
    ''' so a bad row still yields an object, holding whatever fields loaded.
    ''' </summary>
    Public Sub New(dr As DataRow)
        NLogger.Log.Trace("")
        LadenAusDataRowReflection(dr)
    End Sub
    ''' <summary>
    ''' Loads by Id through LadenAusDB. If the row is missing or the query fails, the object keeps
    ''' its defaults and the caller gets no signal.
    ''' </summary>
    Public Sub New(id As Integer)
        NLogger.Log.Trace("")
        LadenAusDB(id)
    End Sub
    ''' <summary>
    ''' Copies only the catalogue text fields, leaving Id and GefaehrdungsbeurteilungId at 0, so the
    ''' caller must set the assessment before saving.
    ''' </summary>
    Public Sub New(katalogzeile As KatalogZeile)
        NLogger.Log.Trace("")
        LadenAusKatalogzeile(katalogzeile)
    End Sub
#End Region

#Region "DB"

    ''' <summary>
    ''' Delegates column-to-member mapping to the shared reflection helper, passing this object as
    ''' the target plus a freshly constructed blank GefaehrdungsZeile. The parameterless constructor
    ''' only logs, so building that blank instance touches no database.
    ''' </summary>
    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        Return DatabaseOperations.ObjektLadenAusDataRowReflection(Me, New GefaehrdungsZeile, dr)
    End Function

    ''' <summary>
    ''' DataRow in Objekt laden, auch untergeordnete Tabellen, Controls usw.
    ''' </summary>
    ''' <returns></returns>
    Public Function LadenAusDataRow(dr As DataRow) As ReturnValue

        ' Explicit column-by-column loader, as an alternative to the reflection path. Every column
        ' is read in its own Try, so one bad value is logged and skipped without aborting the row.
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False)
        Dim err As Integer = 0

        ' Iterates by column index and dispatches on the column name, so column order in the
        ' SELECT does not matter and columns that appear twice are simply assigned twice.
        For i = 0 To dr.ItemArray.Count - 1
            Try
                ' IstDBNull substitutes the second argument for a DBNull value, which gives the
                ' empty-string, zero or Nothing defaults used below.
                Select Case dr.Table.Columns(i).ColumnName
                    Case "Id", "OrgId"
                        Id = IstDBNull(dr("Id"), 0)
                    Case "GefaehrdungsbeurteilungId"
                        GefaehrdungsbeurteilungId = IstDBNull(dr(dr.Table.Columns(i).ColumnName), 0)
                    Case "Arbeitsbereich"
                        Arbeitsbereich = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "Arbeitsumgebung"
                        Arbeitsumgebung = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "Teilbereich"
                        Teilbereich = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "Risiko"
                        Risiko = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "RisikoBewertungsmethode", "RisikoBewertungsmethodeCode"
                        ' Accepts both the plain and the Code-suffixed column name, so rows from
                        ' either column naming load into the same field.
                        RisikoBewertungsmethodeCode = IstDBNull(dr(dr.Table.Columns(i).ColumnName), 0)
                    Case "Gefaehrdung"
                        Gefaehrdung = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "GefaehrdungTEXT"
                        GefaehrdungTEXT = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "Schutzmassnahmen"
                        Schutzmassnahmen = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "SchutzmassnahmenTEXT"
                        SchutzmassnahmenTEXT = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "Infotexte"
                        Infotexte = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "InfotexteTEXT"
                        InfotexteTEXT = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "MassnahmeWer"
                        ' Nullable targets receive Nothing for DBNull, which keeps them
                        ' distinguishable from a stored 0 or minimum date.
                        MassnahmeWer = IstDBNull(dr(dr.Table.Columns(i).ColumnName), Nothing)
                    Case "MassnahmeWann"
                        MassnahmeWann = IstDBNull(dr(dr.Table.Columns(i).ColumnName), Nothing)
                    Case "MassnahmeWie"
                        MassnahmeWie = IstDBNull(dr(dr.Table.Columns(i).ColumnName), False)
                    Case "WirksamkeitWer"
                        WirksamkeitWer = IstDBNull(dr(dr.Table.Columns(i).ColumnName), Nothing)
                    Case "WirksamkeitWann"
                        WirksamkeitWann = IstDBNull(dr(dr.Table.Columns(i).ColumnName), Nothing)
                    Case "WirksamkeitWie"
                        ' WirksamkeitWie keeps NULL as Nothing, unlike MassnahmeWie above, which
                        ' falls back to False.
                        WirksamkeitWie = IstDBNull(dr(dr.Table.Columns(i).ColumnName), Nothing)
                    Case "WirksamkeitRisiko"
                        WirksamkeitRisiko = IstDBNull(dr(dr.Table.Columns(i).ColumnName), False)
                    Case "IstBasiszeile"
                        IstBasiszeile = IstDBNull(dr(dr.Table.Columns(i).ColumnName), False)
                    Case "IstAusgeblendet"
                        IstAusgeblendet = IstDBNull(dr(dr.Table.Columns(i).ColumnName), False)
                    Case "MarkierungCode"
                        MarkierungCode = IstDBNull(dr(dr.Table.Columns(i).ColumnName), 0)
                    Case "Kommentar"
                        Kommentar = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "Notiz"
                        Notiz = IstDBNull(dr(dr.Table.Columns(i).ColumnName), "")
                    Case "BearbeitungsstatusCode"
                        BearbeitungsstatusCode = IstDBNull(dr(dr.Table.Columns(i).ColumnName), 0)
                    Case "ErstelltAm"
                        ErstelltAm = IstDBNull(dr(dr.Table.Columns(i).ColumnName), Nothing)
                    Case "ErstelltDurchBenutzerId"
                        ErstelltDurchBenutzerId = IstDBNull(dr(dr.Table.Columns(i).ColumnName), Nothing)
                    Case "GeaendertAm"
                        GeaendertAm = IstDBNull(dr(dr.Table.Columns(i).ColumnName), Nothing)
                    Case "GeaendertDurchBenutzerId"
                        GeaendertDurchBenutzerId = IstDBNull(dr(dr.Table.Columns(i).ColumnName), Nothing)
                    Case Else
                        ' Unknown columns only produce a warning, so extra columns from a joined
                        ' query do not fail the load.
                        NLogger.Log.Warn("ColumnName '" & dr.Table.Columns(i).ColumnName & "' ist nicht bekannt.")
                End Select
            Catch ex As Exception
                ' err counts columns whose conversion threw, and it feeds the all-failed check
                ' after the loop.
                err += 1
                NLogger.Log.Error(ex)
            End Try
        Next
        ret.Success = True
        ' The load is reported as failed only when every column threw. For example, with 30
        ' columns, 29 failures still return Success True, and only 30 of 30 give the error
        ' message.
        If err > 0 AndAlso err = dr.ItemArray.Count Then
            ret.SetValues(False, "Datensatz konnte nicht geladen werden")
        End If
        Return ret
    End Function

    ''' <summary>
    ''' 20250330 - Neu: Anstelle des "Zu-Fuß-Ladens" - Übernahme aus der Katalogzeile
    ''' </summary>
    ''' <param name="katalogzeile"></param>
    ''' <returns></returns>
    Public Function LadenAusKatalogzeile(katalogzeile As KatalogZeile) As ReturnValue
        ' A Nothing katalogzeile throws on the first property read. The exception is caught and
        ' returned as a failed ReturnValue with none of the fields changed.
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False)
        Try

            ' Copies both the coded and the TEXT variants of each catalogue field, so later text
            ' updates from the catalogue can be matched on both.
            Arbeitsbereich = katalogzeile.Arbeitsbereich
            Arbeitsumgebung = katalogzeile.Arbeitsumgebung
            Teilbereich = katalogzeile.Teilbereich
            Gefaehrdung = katalogzeile.Gefaehrdung
            GefaehrdungTEXT = katalogzeile.GefaehrdungTEXT
            Schutzmassnahmen = katalogzeile.Schutzmassnahmen
            SchutzmassnahmenTEXT = katalogzeile.SchutzmassnahmenTEXT
            Infotexte = katalogzeile.Infotexte
            InfotexteTEXT = katalogzeile.InfotexteTEXT
            rv.Success = True

        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' 20250112 - Optimierung des Ladens um 1 Datensatz
    ''' </summary>
    ''' <returns></returns>
    Public Function LadenAusDB(gefaehrdungszeileId As Integer) As ReturnValue
        ' Reads the row with a parameterised SELECT by Id and hands it to the reflection loader. A
        ' missing row and a failing query both yield Success False, with different messages.
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False)
        Try
            ' ----------------------------------------------------
            ' *** NEU *** seit 20250305 über die Id laden, sicherer und schneller
            ' using ensured that resources are closed and disposed when the code exits.
            ' The dataadapter opens the connection to fill the datatable and closes it afterwards.
            ' -----------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand("SELECT * FROM GefaehrdungsZeile WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                cmdSelect.Parameters.AddWithValue("@Id", gefaehrdungszeileId)
                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(cmdSelect)
                ' Fill opens and closes the connection itself if it is closed, so no explicit Open
                ' is needed here.
                da.Fill(dt)
                If dt.Rows.Count > 0 Then
                    ' Only the first row is used. Since Id is the key, at most one row is
                    ' expected.
                    ret.Success = LadenAusDataRowReflection(dt.Rows(0)).Success
                Else
                    ' Zero rows is reported as not found, and the object's fields remain as they
                    ' were before the call.
                    ret.SetValues(False, "GefaehrdungsZeile ID " & gefaehrdungszeileId & " nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von GefaehrdungsZeile ID '" & gefaehrdungszeileId.ToString & "' " & If(ret.Success, "erfolgreich.", "fehlgeschlagen."))
        Return ret
    End Function

    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        ' Reloads from the database using the Id already held, overwriting unsaved edits in
        ' memory.
        Return LadenAusDB(Id)
    End Function

    ''' <summary>
    ''' 20260122 Optimierte Version (zweite).
    ''' </summary>
    ''' <returns></returns>
    Public Function SpeichernInDB(Optional untergeordneteSpeichern As Boolean = False) As ReturnValue
        ' Upsert entry point: Id <= 0 inserts, otherwise it updates. With untergeordneteSpeichern
        ' True, pending imported persons are first resolved to Personal Ids, and after a
        ' successful row save the images and documents are saved too.
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False)
        ' A line must belong to an assessment. With GefaehrdungsbeurteilungId 0 nothing is
        ' written, the children included.
        If Me.GefaehrdungsbeurteilungId <= 0 Then
            ret.SetValues(False, "GefaehrdungsbeurteilungId nicht gesetzt")
            Return ret
        End If

        ' Person resolution needs the owning company, so the assessment and its organisation unit
        ' are loaded from the database here.
        If untergeordneteSpeichern Then
            Dim gefbeu = New GefaehrdungsBeurteilung(Me.GefaehrdungsbeurteilungId)
            Dim befarb = New Organisationseinheit(gefbeu.OrgId)
            Dim unternehmensId As Integer = 0
            ' A company uses its own Id, while a sub-unit uses OrgIdUnternehmen, or 0 when that is
            ' unset. With 0, unmatched persons cannot be created further down, because that save
            ' requires a positive UnternehmensId.
            If befarb.IstUnternehmen Then unternehmensId = befarb.Id Else unternehmensId = befarb.OrgIdUnternehmen.GetValueOrDefault

            ' 20250416 - Import bezogen auf Personen, die möglicherweise jedem(!!) Unternehmen einmal zugeordnet werden muss
            '   überprüft, ob es den Eintrag bereits gibt - singulär
            '   wenn GEFUNDEN, dann nachsehen, ob es angepasst werden muss
            '   wenn nicht GEFUNDEN, sehen ob es aus einem Import bereitstellt
            '   und als letzte Variante nach einer namentlichen Übereinstimmung suchen - in diesem Fall wird die ID angepasst, sonst der UUID
            Personal.PersonalListeLadenAusDb()

            ' jetzt in der Zeile "MassnahmeWer" erstellen und als ID anstelle von NULL eintragen
            Try
                ' Runs only for a Personal that was assigned but never received an Id, which is
                ' the state ImportAusString leaves through the MassnahmeWerPersonal setter. Lines
                ' loaded from the database skip this block.
                If Me.MassnahmeWer Is Nothing AndAlso Me._MassnahmeWerPersonal IsNot Nothing Then
                    ' This variable starts as the same object as the backing field, so the Id and
                    ' Uuid changes below also change _MassnahmeWerPersonal until the variable is
                    ' reassigned.
                    Dim massnahmewerpersonalnachimport = Me._MassnahmeWerPersonal
                    Dim foundIt As Boolean = True
                    ' zuerst über den Uuid suchen 
                    Dim prox = Personal.PersonalListe.Where(Function(p) p.Uuid = massnahmewerpersonalnachimport.UuidImport).FirstOrDefault
                    If prox Is Nothing Then
                        NLogger.Log.Warn("MassnahmeWer - Personal {" & massnahmewerpersonalnachimport.Uuid.ToString.ToUpper & "} '" & massnahmewerpersonalnachimport.DisplayMember & "' nicht in DB gefunden!")
                        foundIt = False
                    Else
                        ' Personal-Uuid in DB ermitteln, allerdings aus anderem Unternehmen?
                        If unternehmensId <> prox.UnternehmensId Then
                            ' unternehmenswechsel?
                            NLogger.Log.Warn("MassnahmeWer - Personal {" & massnahmewerpersonalnachimport.Uuid.ToString.ToUpper & "} '" & massnahmewerpersonalnachimport.DisplayMember & "' in DB gefunden - aber anderem Unternehmen zugeordnet!")
                            ' A Uuid hit in another company is discarded and falls through to the
                            ' name search, but foundIt stays True.
                            prox = Nothing
                        End If
                    End If
                    ' hier über die Namen suchen - wenn ein Datensatz vorhanden ist, dann Uuid überschreiben und Id übernehmen
                    If prox Is Nothing Then
                        ' Second match: same company and exact Vorname and Nachname. And on
                        ' Booleans evaluates both sides but gives the same result as AndAlso here.
                        ' The first matching entry wins when several share a name.
                        prox = Personal.PersonalListe.Where(Function(p) p.UnternehmensId = unternehmensId And (p.Nachname = massnahmewerpersonalnachimport.Nachname And p.Vorname = massnahmewerpersonalnachimport.Vorname)).FirstOrDefault
                        If prox Is Nothing Then NLogger.Log.Warn("MassnahmeWer - Personal {" & massnahmewerpersonalnachimport.Uuid.ToString.ToUpper & "} '" & massnahmewerpersonalnachimport.DisplayMember & "' hat keine namentliche Entsprechung im Ziel-Unternehmen!")
                    End If
                    ' A match with a positive Id makes the import point at the existing record:
                    ' its Uuid, Id and company replace the imported values.
                    If prox IsNot Nothing AndAlso prox.Id > 0 Then
                        ' kann importiert werden - Das geht es mal schauen, ob die Id die bisherige ist, oder aus dem Abgleich kommt
                        massnahmewerpersonalnachimport.Uuid = prox.Uuid
                        massnahmewerpersonalnachimport.Id = prox.Id
                        massnahmewerpersonalnachimport.UnternehmensId = prox.UnternehmensId
                        ' Decides whose data wins for a matched person. NichtImportieren, or the
                        ' enum's zero value that Nothing stands for here, keeps the match as it
                        ' is. Any other option keeps the import only if it was changed later, and
                        ' otherwise switches to a copy of the database record.
                        Select Case BereichImport.PersonalImportAbgleich
                            Case ImExport.ImportAbgleichOption.NichtImportieren, Nothing
                                ' prox unverändert lassen
                            Case Else
                                ' überschreiben, wenn Import neuer als DB - sonst den Stand aus der DB übernehmen
                                If massnahmewerpersonalnachimport.GeaendertAm > prox.GeaendertAm Then
                                    ' Import ist neuer - Importdaten behalten
                                Else
                                    ' UuidImport is carried over to the copy so the PersonalImport
                                    ' lookups below still find this person.
                                    Dim wirimporviertengerad = massnahmewerpersonalnachimport.UuidImport
                                    massnahmewerpersonalnachimport = prox.Copy(False)
                                    massnahmewerpersonalnachimport.UuidImport = wirimporviertengerad
                                End If
                        End Select
                    Else
                        ' sicherheitshalber Id auf Null zwingen - dann wird über Uuid und UnternehmensId eigesetzt.
                        massnahmewerpersonalnachimport.Id = 0
                    End If
                    ' rv decides at the end whether MassnahmeWer gets a value. It starts as
                    ' failure, so a person that cannot be saved leaves MassnahmeWer empty.
                    Dim rv As New ReturnValue(False)
                    ' Id 0 means no usable match. The person must then be created, unless an
                    ' earlier line of the same import already created it.
                    If massnahmewerpersonalnachimport.Id = 0 Then
                        ' jetzt nach idImport eine Personal-Id suchen ()nicht()
                        '   neu 20250423: wenn in der Liste vorhanden, dann den bereits in der DB angelegten personal übernehmen
                        If BereichImport.PersonalImport IsNot Nothing AndAlso BereichImport.PersonalImport.Count > 0 Then
                            ' Reuses an entry from BereichImport.PersonalImport with the same
                            ' UuidImport, so the same imported person referenced on many lines is
                            ' created only once.
                            Dim personZuImportUuid = BereichImport.PersonalImport.Where(Function(p) p.UuidImport = massnahmewerpersonalnachimport.UuidImport).FirstOrDefault
                            If personZuImportUuid IsNot Nothing Then massnahmewerpersonalnachimport = personZuImportUuid
                        End If
                        ' der Person eine UuidImport zuschreiben, wenn kein Treffer
                        If foundIt Then massnahmewerpersonalnachimport.Uuid = Guid.Empty Else massnahmewerpersonalnachimport.Uuid = massnahmewerpersonalnachimport.UuidImport
                        ' UnternehmensId in der Personal_BAK setzen auf Unternehmensid
                        massnahmewerpersonalnachimport.UnternehmensId = unternehmensId
                        ' A new person is saved only with a positive company Id. Otherwise rv
                        ' stays failed and MassnahmeWer is cleared below.
                        If massnahmewerpersonalnachimport.UnternehmensId.HasValue AndAlso massnahmewerpersonalnachimport.UnternehmensId > 0 Then
                            rv = massnahmewerpersonalnachimport.SpeichernInDB()
                        End If
                    Else
                        ' An existing match needs no save, so success is set directly.
                        rv.SetValues(True, "Datensatz in DB gefunden")
                    End If
                    If rv.Success Then
                        ' Wert in der Gefährdungszeile aktualisieren
                        If BereichImport.PersonalImport IsNot Nothing AndAlso BereichImport.PersonalImport.Count > 0 Then
                            ' Writes the resolved Id, company and Uuid back into the shared import
                            ' list, which lets later lines take the Id through the lookup above
                            ' instead of creating a duplicate.
                            Dim inImportVorhanden = BereichImport.PersonalImport.Where(Function(p) p.UuidImport = massnahmewerpersonalnachimport.UuidImport).FirstOrDefault
                            If inImportVorhanden IsNot Nothing Then
                                inImportVorhanden.Id = massnahmewerpersonalnachimport.Id
                                inImportVorhanden.UnternehmensId = massnahmewerpersonalnachimport.UnternehmensId
                                inImportVorhanden.Uuid = massnahmewerpersonalnachimport.Uuid
                            End If
                        End If
                        ' Only a positive Id is stored. A save that succeeded without producing an
                        ' Id clears both the Id and the pending Personal, so the line ends with no
                        ' responsible person.
                        If massnahmewerpersonalnachimport.Id > 0 Then
                            Me.MassnahmeWer = massnahmewerpersonalnachimport.Id
                        Else
                            NLogger.Log.Warn("MassnahmeWer - geleert weil Person nicht vorhanden.")
                            Me.MassnahmeWer = Nothing
                            Me._MassnahmeWerPersonal = Nothing
                        End If
                    Else
                        ' Failed resolution clears only MassnahmeWer and leaves
                        ' _MassnahmeWerPersonal in place, so a later SpeichernInDB(True) tries
                        ' again.
                        NLogger.Log.Warn("MassnahmeWer - geleert weil Person nicht vorhanden.")
                        Me.MassnahmeWer = Nothing
                    End If
                End If
            Catch ex As Exception
                ' Any exception in person resolution is only logged, and the row itself is still
                ' saved with MassnahmeWer as it stands.
                NLogger.Log.Error(ex)
            End Try


            ' jetzt in der Zeile "WirksamkeitWer" erstellen und als ID anstelle von NULL eintragen
            Try
                ' Same resolution for the effectiveness checker. The local names are reused from
                ' the MassnahmeWer block, but everything here reads and writes the Wirksamkeit
                ' fields and shares only unternehmensId.
                If Me.WirksamkeitWer Is Nothing AndAlso Me._WirksamkeitWerPersonal IsNot Nothing Then
                    Dim massnahmewerpersonalnachimport = Me._WirksamkeitWerPersonal
                    Dim foundIt As Boolean = True
                    ' zuerst über den Uuid suchen 
                    Dim prox = Personal.PersonalListe.Where(Function(p) p.Uuid = massnahmewerpersonalnachimport.UuidImport).FirstOrDefault
                    If prox Is Nothing Then
                        NLogger.Log.Warn("WirksamkeitWer - Personal {" & massnahmewerpersonalnachimport.Uuid.ToString.ToUpper & "} '" & massnahmewerpersonalnachimport.DisplayMember & "' nicht in DB gefunden!")
                        foundIt = False
                    Else
                        ' Personal-Uuid in DB ermitteln, allerdings aus anderem Unternehmen?
                        If unternehmensId <> prox.UnternehmensId Then
                            ' unternehmenswechsel?
                            NLogger.Log.Warn("WirksamkeitWer - Personal {" & massnahmewerpersonalnachimport.Uuid.ToString.ToUpper & "} '" & massnahmewerpersonalnachimport.DisplayMember & "' in DB gefunden - aber anderem Unternehmen zugeordnet!")
                            prox = Nothing
                        End If
                    End If
                    ' hier über die Namen suchen - wenn ein Datensatz vorhanden ist, dann Uuid überschreiben und Id übernehmen
                    If prox Is Nothing Then
                        ' Name match limited to the target company, with the first hit taken.
                        prox = Personal.PersonalListe.Where(Function(p) p.UnternehmensId = unternehmensId And (p.Nachname = massnahmewerpersonalnachimport.Nachname And p.Vorname = massnahmewerpersonalnachimport.Vorname)).FirstOrDefault
                        If prox Is Nothing Then NLogger.Log.Warn("WirksamkeitWer - Personal {" & massnahmewerpersonalnachimport.Uuid.ToString.ToUpper & "} '" & massnahmewerpersonalnachimport.DisplayMember & "' hat keine namentliche Entsprechung im Ziel-Unternehmen!")
                    End If
                    ' Wenn Prox nichts Zugeordnet - dann weiter, sonst Id aktualisieren und Copy vom Prox übernehmen
                    If prox IsNot Nothing AndAlso prox.Id > 0 Then
                        massnahmewerpersonalnachimport.Uuid = prox.Uuid
                        massnahmewerpersonalnachimport.Id = prox.Id
                        massnahmewerpersonalnachimport.UnternehmensId = prox.UnternehmensId
                        Select Case BereichImport.PersonalImportAbgleich
                            Case ImExport.ImportAbgleichOption.NichtImportieren, Nothing
                                ' prox unverändert lassen
                            Case Else
                                ' überschreiben, wenn Import neuer als DB - sonst den Stand aus der DB übernehmen
                                If massnahmewerpersonalnachimport.GeaendertAm > prox.GeaendertAm Then
                                    ' Import ist neuer - Importdaten behalten
                                Else
                                    Dim wirimporviertengerad = massnahmewerpersonalnachimport.UuidImport
                                    massnahmewerpersonalnachimport = prox.Copy(False)
                                    massnahmewerpersonalnachimport.UuidImport = wirimporviertengerad
                                End If
                        End Select
                    Else
                        ' sicherheitshalber Id auf Null zwingen - dann wird über Uuid und UnternehmensId eigesetzt.
                        massnahmewerpersonalnachimport.Id = 0
                    End If
                    Dim rv As New ReturnValue(False)
                    ' Creation path for an unmatched checker, reusing PersonalImport entries by
                    ' UuidImport just as the MassnahmeWer block does.
                    If massnahmewerpersonalnachimport.Id = 0 Then
                        ' jetzt nach idImport eine Personal-Id suchen ()nicht()
                        '   neu 20250423: wenn in der Liste vorhanden, dann den bereits in der DB angelegten personal übernehmen
                        If BereichImport.PersonalImport IsNot Nothing AndAlso BereichImport.PersonalImport.Count > 0 Then
                            Dim personZuImportUuid = BereichImport.PersonalImport.Where(Function(p) p.UuidImport = massnahmewerpersonalnachimport.UuidImport).FirstOrDefault
                            If personZuImportUuid IsNot Nothing Then massnahmewerpersonalnachimport = personZuImportUuid
                        End If
                        ' der Person eine UuidImport zuschreiben, wenn kein Treffer
                        If foundIt Then massnahmewerpersonalnachimport.Uuid = Guid.Empty Else massnahmewerpersonalnachimport.Uuid = massnahmewerpersonalnachimport.UuidImport
                        ' UnternehmensId in der Personal_BAK setzen auf Unternehmensid
                        massnahmewerpersonalnachimport.UnternehmensId = unternehmensId
                        If massnahmewerpersonalnachimport.UnternehmensId.HasValue AndAlso massnahmewerpersonalnachimport.UnternehmensId > 0 Then
                            ' Saved only when the company Id is positive. Otherwise rv stays
                            ' failed and WirksamkeitWer ends up Nothing.
                            rv = massnahmewerpersonalnachimport.SpeichernInDB()
                        End If
                    Else
                        rv.SetValues(True, "Datensatz in DB gefunden")
                    End If
                    If rv.Success Then
                        ' Wert in der Gefährdungszeile aktualisieren
                        If BereichImport.PersonalImport IsNot Nothing AndAlso BereichImport.PersonalImport.Count > 0 Then
                            Dim inImportVorhanden = BereichImport.PersonalImport.Where(Function(p) p.UuidImport = massnahmewerpersonalnachimport.UuidImport).FirstOrDefault
                            If inImportVorhanden IsNot Nothing Then
                                inImportVorhanden.Id = massnahmewerpersonalnachimport.Id
                                inImportVorhanden.UnternehmensId = massnahmewerpersonalnachimport.UnternehmensId
                                inImportVorhanden.Uuid = massnahmewerpersonalnachimport.Uuid
                            End If
                        End If
                        If massnahmewerpersonalnachimport.Id > 0 Then
                            ' The resolved Id becomes WirksamkeitWer, so the UPDATE or INSERT
                            ' below writes the resolved Id rather than NULL.
                            Me.WirksamkeitWer = massnahmewerpersonalnachimport.Id
                        Else
                            NLogger.Log.Warn("WirksamkeitWer - geleert weil Person nicht vorhanden.")
                            Me.WirksamkeitWer = Nothing
                            Me._WirksamkeitWerPersonal = Nothing
                        End If
                    Else
                        NLogger.Log.Warn("WirksamkeitWer - geleert weil Person nicht vorhanden.")
                        Me.WirksamkeitWer = Nothing
                    End If
                End If
            Catch ex As Exception
                ' Errors are logged and the row save goes on regardless.
                NLogger.Log.Error(ex)
            End Try
        End If



        ' Zero or negative Id is the insert case. The OUTPUT clause returns the new identity,
        ' which is written back into Me.Id.
        If Me.Id <= 0 Then
            ' if Id = 0 die Zeile neu einfügen INSERT
            Try
                ' using ensured that resources are closed and disposed when the code exits.
                ' The dataadapter opens the connection to fill the datatable and closes it afterwards.
                Using cmdInsert As New SqlClient.SqlCommand("INSERT INTO GefaehrdungsZeile (
                                                            GefaehrdungsbeurteilungId, 
                                                            Arbeitsbereich, 
                                                            Arbeitsumgebung, 
                                                            Teilbereich, 
                                                            Gefaehrdung, 
                                                            GefaehrdungTEXT, 
                                                            Risiko, 
                                                            RisikoBewertungsmethodeCode, 
                                                            Schutzmassnahmen, 
                                                            SchutzmassnahmenTEXT, 
                                                            Infotexte, 
                                                            InfotexteTEXT, 
                                                            MassnahmeWer, 
                                                            MassnahmeWann, 
                                                            MassnahmeWie, 
                                                            WirksamkeitWer, 
                                                            WirksamkeitWann, 
                                                            WirksamkeitWie, 
                                                            WirksamkeitRisiko,
                                                            IstBasiszeile, 
                                                            IstAusgeblendet, 
                                                            MarkierungCode,
                                                            Kommentar,
                                                            Notiz,
                                                            BearbeitungsstatusCode,
                                                            ErstelltAm, 
                                                            ErstelltDurchBenutzerId, 
                                                            GeaendertAm, 
                                                            GeaendertDurchBenutzerId) 
                                                            OUTPUT Inserted.Id 
                                                            VALUES(
                                                            @GefaehrdungsbeurteilungId, 
                                                            @Arbeitsbereich, 
                                                            @Arbeitsumgebung, 
                                                            @Teilbereich, 
                                                            @Gefaehrdung, 
                                                            @GefaehrdungTEXT, 
                                                            @Risiko, 
                                                            @RisikoBewertungsmethodeCode, 
                                                            @Schutzmassnahmen, 
                                                            @SchutzmassnahmenTEXT, 
                                                            @Infotexte, 
                                                            @InfotexteTEXT, 
                                                            @MassnahmeWer, 
                                                            @MassnahmeWann, 
                                                            @MassnahmeWie, 
                                                            @WirksamkeitWer, 
                                                            @WirksamkeitWann, 
                                                            @WirksamkeitWie, 
                                                            @WirksamkeitRisiko,
                                                            @IstBasiszeile, 
                                                            @IstAusgeblendet, 
                                                            @MarkierungCode, 
                                                            @Kommentar, 
                                                            @Notiz,
                                                            @BearbeitungsstatusCode,
                                                            GETDATE(), 
                                                            @ErstelltDurchBenutzerId, 
                                                            GETDATE(), 
                                                            @GeaendertDurchBenutzerId)", DatabaseConnectionManager.CurrentConnection)
                    ' Parameter names match the column list one to one. Creation and change times
                    ' are not parameters, because the statement uses GETDATE() for both.
                    cmdInsert.Parameters.AddWithValue("@GefaehrdungsbeurteilungId", Me.GefaehrdungsbeurteilungId)
                    cmdInsert.Parameters.AddWithValue("@Arbeitsbereich", Me.Arbeitsbereich)
                    cmdInsert.Parameters.AddWithValue("@Arbeitsumgebung", Me.Arbeitsumgebung)
                    cmdInsert.Parameters.AddWithValue("@Teilbereich", Me.Teilbereich)
                    cmdInsert.Parameters.AddWithValue("@Gefaehrdung", Me.Gefaehrdung)
                    cmdInsert.Parameters.AddWithValue("@GefaehrdungTEXT", Me.GefaehrdungTEXT)
                    cmdInsert.Parameters.AddWithValue("@Risiko", Me.Risiko)
                    cmdInsert.Parameters.AddWithValue("@RisikoBewertungsmethodeCode", Me.RisikoBewertungsmethodeCode)
                    cmdInsert.Parameters.AddWithValue("@Schutzmassnahmen", Me.Schutzmassnahmen)
                    cmdInsert.Parameters.AddWithValue("@SchutzmassnahmenTEXT", Me.SchutzmassnahmenTEXT)
                    cmdInsert.Parameters.AddWithValue("@Infotexte", Me.Infotexte)
                    cmdInsert.Parameters.AddWithValue("@InfotexteTEXT", Me.InfotexteTEXT)
                    ' Nullable fields pass through IstDBNull so an unset value becomes
                    ' DBNull.Value. AddWithValue would reject a plain Nothing.
                    cmdInsert.Parameters.AddWithValue("@MassnahmeWer", IstDBNull(Me.MassnahmeWer, DBNull.Value))
                    cmdInsert.Parameters.AddWithValue("@MassnahmeWann", IstDBNull(Me.MassnahmeWann, DBNull.Value))
                    ' MassnahmeWie is a plain Boolean and is therefore never sent as NULL.
                    cmdInsert.Parameters.AddWithValue("@MassnahmeWie", Me.MassnahmeWie)
                    cmdInsert.Parameters.AddWithValue("@WirksamkeitWer", IstDBNull(Me.WirksamkeitWer, DBNull.Value))
                    cmdInsert.Parameters.AddWithValue("@WirksamkeitWann", IstDBNull(Me.WirksamkeitWann, DBNull.Value))
                    cmdInsert.Parameters.AddWithValue("@WirksamkeitWie", IstDBNull(Me.WirksamkeitWie, DBNull.Value))
                    cmdInsert.Parameters.AddWithValue("@WirksamkeitRisiko", Me.WirksamkeitRisiko)
                    cmdInsert.Parameters.AddWithValue("@IstBasiszeile", Me.IstBasiszeile)
                    cmdInsert.Parameters.AddWithValue("@IstAusgeblendet", Me.IstAusgeblendet)
                    cmdInsert.Parameters.AddWithValue("@MarkierungCode", Me.MarkierungCode)
                    cmdInsert.Parameters.AddWithValue("@Kommentar", Me.Kommentar)
                    cmdInsert.Parameters.AddWithValue("@Notiz", Me.Notiz)
                    cmdInsert.Parameters.AddWithValue("@BearbeitungsstatusCode", Me.BearbeitungsstatusCode)
                    ' The logged-in user is credited as creator and modifier when there is one.
                    ' Without a user, the Ids already on the object are kept, which lets imported
                    ' lines carry their original authors.
                    cmdInsert.Parameters.AddWithValue("@ErstelltDurchBenutzerId", If(AktuellerBenutzer Is Nothing, IstDBNull(Me.ErstelltDurchBenutzerId, DBNull.Value), IstDBNull(AktuellerBenutzer.Id, DBNull.Value)))
                    cmdInsert.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(AktuellerBenutzer Is Nothing, IstDBNull(Me.GeaendertDurchBenutzerId, DBNull.Value), IstDBNull(AktuellerBenutzer.Id, DBNull.Value)))
                    ' ExecuteScalar returns the OUTPUT Inserted.Id value. Only Id is updated in
                    ' memory, while ErstelltAm and GeaendertAm stay as they were until a reload.
                    Me.Id = cmdInsert.ExecuteScalar
                    ret.Success = True
                End Using
            Catch ex As Exception
                ret.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        Else
            ' if Id <> -1 die Zeile updaten UPDATE
            Try
                ' using ensured that resources are closed and disposed when the code exits.
                ' The dataadapter opens the connection to fill the datatable and closes it afterwards.
                Using cmdUpdate As New SqlClient.SqlCommand("UPDATE GefaehrdungsZeile SET
                                                            GefaehrdungsbeurteilungId = @GefaehrdungsbeurteilungId,
                                                            Arbeitsbereich = @Arbeitsbereich,
                                                            Arbeitsumgebung = @Arbeitsumgebung, 
                                                            Teilbereich = @Teilbereich, 
                                                            Gefaehrdung = @Gefaehrdung, 
                                                            GefaehrdungTEXT = @GefaehrdungTEXT, 
                                                            Risiko = @Risiko, 
                                                            RisikoBewertungsmethodeCode = @RisikoBewertungsmethodeCode,
                                                            Schutzmassnahmen = @Schutzmassnahmen, 
                                                            SchutzmassnahmenTEXT = @SchutzmassnahmenTEXT, 
                                                            Infotexte = @Infotexte, 
                                                            InfotexteTEXT = @InfotexteTEXT, 
                                                            MassnahmeWer = @MassnahmeWer, 
                                                            MassnahmeWann = @MassnahmeWann, 
                                                            MassnahmeWie = @MassnahmeWie, 
                                                            WirksamkeitWer = @WirksamkeitWer, 
                                                            WirksamkeitWann = @WirksamkeitWann, 
                                                            WirksamkeitWie = @WirksamkeitWie,
                                                            WirksamkeitRisiko = @WirksamkeitRisiko, 
                                                            IstBasiszeile = @IstBasiszeile,
                                                            IstAusgeblendet = @IstAusgeblendet,
                                                            MarkierungCode = @MarkierungCode, 
                                                            Kommentar = @Kommentar, 
                                                            Notiz = @Notiz, 
                                                            BearbeitungsstatusCode = @BearbeitungsstatusCode, 
                                                            GeaendertAm = GETDATE(),
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                    ' Update path: every column except ErstelltAm and ErstelltDurchBenutzerId is
                    ' rewritten from memory, and GeaendertAm is set by the server.
                    cmdUpdate.Parameters.AddWithValue("@Id", Me.Id)
                    cmdUpdate.Parameters.AddWithValue("@GefaehrdungsbeurteilungId", Me.GefaehrdungsbeurteilungId)
                    cmdUpdate.Parameters.AddWithValue("@Arbeitsbereich", Me.Arbeitsbereich)
                    cmdUpdate.Parameters.AddWithValue("@Arbeitsumgebung", Me.Arbeitsumgebung)
                    cmdUpdate.Parameters.AddWithValue("@Teilbereich", Me.Teilbereich)
                    cmdUpdate.Parameters.AddWithValue("@Gefaehrdung", Me.Gefaehrdung)
                    cmdUpdate.Parameters.AddWithValue("@GefaehrdungTEXT", Me.GefaehrdungTEXT)
                    cmdUpdate.Parameters.AddWithValue("@Risiko", Me.Risiko)
                    cmdUpdate.Parameters.AddWithValue("@RisikoBewertungsmethodeCode", Me.RisikoBewertungsmethodeCode)
                    cmdUpdate.Parameters.AddWithValue("@Schutzmassnahmen", Me.Schutzmassnahmen)
                    cmdUpdate.Parameters.AddWithValue("@SchutzmassnahmenTEXT", Me.SchutzmassnahmenTEXT)
                    cmdUpdate.Parameters.AddWithValue("@Infotexte", Me.Infotexte)
                    cmdUpdate.Parameters.AddWithValue("@InfotexteTEXT", Me.InfotexteTEXT)
                    cmdUpdate.Parameters.AddWithValue("@MassnahmeWer", IstDBNull(Me.MassnahmeWer, DBNull.Value))
                    cmdUpdate.Parameters.AddWithValue("@MassnahmeWann", IstDBNull(Me.MassnahmeWann, DBNull.Value))
                    cmdUpdate.Parameters.AddWithValue("@MassnahmeWie", Me.MassnahmeWie)
                    cmdUpdate.Parameters.AddWithValue("@WirksamkeitWer", IstDBNull(Me.WirksamkeitWer, DBNull.Value))
                    cmdUpdate.Parameters.AddWithValue("@WirksamkeitWann", IstDBNull(Me.WirksamkeitWann, DBNull.Value))
                    cmdUpdate.Parameters.AddWithValue("@WirksamkeitWie", IstDBNull(Me.WirksamkeitWie, DBNull.Value))
                    cmdUpdate.Parameters.AddWithValue("@WirksamkeitRisiko", Me.WirksamkeitRisiko)
                    cmdUpdate.Parameters.AddWithValue("@IstBasiszeile", Me.IstBasiszeile)
                    cmdUpdate.Parameters.AddWithValue("@IstAusgeblendet", Me.IstAusgeblendet)
                    cmdUpdate.Parameters.AddWithValue("@MarkierungCode", Me.MarkierungCode)
                    cmdUpdate.Parameters.AddWithValue("@Kommentar", Me.Kommentar)
                    cmdUpdate.Parameters.AddWithValue("@Notiz", Me.Notiz)
                    cmdUpdate.Parameters.AddWithValue("@BearbeitungsstatusCode", Me.BearbeitungsstatusCode)
                    cmdUpdate.Parameters.AddWithValue("@ErstelltAm", IstDBNull(Me.ErstelltAm, DBNull.Value))
                    cmdUpdate.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(AktuellerBenutzer Is Nothing, IstDBNull(Me.GeaendertDurchBenutzerId, DBNull.Value), IstDBNull(AktuellerBenutzer.Id, DBNull.Value)))
                    ' OUTPUT INSERTED.GeaendertAm returns one value only when a row matched, so
                    ' Nothing means no row with this Id exists, for example because it was deleted
                    ' elsewhere.
                    Dim obj As Object = cmdUpdate.ExecuteScalar
                    If obj Is Nothing Then
                        ret.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                    Else
                        ' The server timestamp is copied back so IstBearbeitet reflects the update
                        ' without a reload.
                        Me.GeaendertAm = CDate(obj)
                        ret.Success = True
                    End If
                End Using
            Catch ex As Exception
                ret.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        End If

        ' Children are saved only after the row save succeeded, so they never receive the Id of a
        ' line whose insert failed.
        If ret = True Then
            If untergeordneteSpeichern Then
                ' wenn Speichern der untergeordneten Elemente veranlasst wurde dann auch hier speichern
                Me.GefaehrdungsBilderSpeichern()
                ' Images are saved before documents. Each method catches its own errors and shows
                ' a dialog, so a child failure does not change the ReturnValue of this method.
                Me.GefaehrdungsDokumenteSpeichern()
            End If
        End If
        ' Logs the Id after the save, so a successful insert shows the newly assigned Id.
        NLogger.Log.Debug("Speichern von GefaehrdungsZeile ID '" & Id.ToString & "' " & If(ret.Success, "erfolgreich.", "fehlgeschlagen."))
        Return ret
    End Function

    ''' <summary>
    ''' Diese Funktion wird nur bei Eingabe einer Notiz aufgerufen - hier soll nichts argeres passieren
    ''' </summary>
    ''' <returns></returns>
    Public Function NotizSpeichernInDB() As ReturnValue
        ' Writes only Notiz and the change stamp, leaving all other columns untouched. An Id of 0
        ' or an unknown Id matches no row and returns the failure message.
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False)

        Try
            ' using ensured that resources are closed and disposed when the code exits.
            ' The dataadapter opens the connection to fill the datatable and closes it afterwards.
            Using cmdUpdate As New SqlClient.SqlCommand("UPDATE GefaehrdungsZeile SET
                                                            Notiz = @Notiz,
                                                            GeaendertAm = GETDATE(),
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                ' The modifier follows the same rule as the full save: the current user if
                ' present, otherwise the stored GeaendertDurchBenutzerId.
                cmdUpdate.Parameters.AddWithValue("@Id", Me.Id)
                cmdUpdate.Parameters.AddWithValue("@Notiz", Me.Notiz)
                cmdUpdate.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(AktuellerBenutzer Is Nothing, IstDBNull(Me.GeaendertDurchBenutzerId, DBNull.Value), IstDBNull(AktuellerBenutzer.Id, DBNull.Value)))
                ' No returned timestamp means no row was updated.
                Dim obj As Object = cmdUpdate.ExecuteScalar
                If obj Is Nothing Then
                    ret.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                Else
                    Me.GeaendertAm = CDate(obj)
                    ret.Success = True
                End If
            End Using
        Catch ex As Exception
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Narrow update of BearbeitungsstatusCode plus the change stamp, with the same no-row handling
    ''' as NotizSpeichernInDB.
    ''' </summary>
    Public Function BearbeitungsstatusSpeichernInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False)

        Try
            ' using ensured that resources are closed and disposed when the code exits.
            ' The dataadapter opens the connection to fill the datatable and closes it afterwards.
            Using cmdUpdate As New SqlClient.SqlCommand("UPDATE GefaehrdungsZeile SET
                                                            BearbeitungsstatusCode = @BearbeitungsstatusCode,
                                                            GeaendertAm = GETDATE(),
                                                            GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId
                                                            OUTPUT INSERTED.GeaendertAm
                                                            WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                ' Writes the raw code, so a value set through the Bearbeitungsstatus property is
                ' stored as its integer.
                cmdUpdate.Parameters.AddWithValue("@Id", Me.Id)
                cmdUpdate.Parameters.AddWithValue("@BearbeitungsstatusCode", Me.BearbeitungsstatusCode)
                cmdUpdate.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(AktuellerBenutzer Is Nothing, IstDBNull(Me.GeaendertDurchBenutzerId, DBNull.Value), IstDBNull(AktuellerBenutzer.Id, DBNull.Value)))
                ' GeaendertAm in memory is refreshed from the server's OUTPUT value only when a
                ' row matched.
                Dim obj As Object = cmdUpdate.ExecuteScalar
                If obj Is Nothing Then
                    ret.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                Else
                    Me.GeaendertAm = CDate(obj)
                    ret.Success = True
                End If
            End Using
        Catch ex As Exception
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Deletes the children first and the line last. Reading GefaehrdungsBilder and
    ''' GefaehrdungsDokumente here triggers their lazy load, so children that were never loaded are
    ''' still found by the line Id.
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False)
        Try
            ' 1. Alle angehängten Bilder löschen
            For i = GefaehrdungsBilder.Count - 1 To 0 Step -1
                ' The loop runs from the end so that RemoveAt does not shift indices that are
                ' still to be visited.
                Dim ret2 = GefaehrdungsBilder(i).LoeschenInDB
                If ret2.Success Then
                    ' Only children deleted successfully leave the list. Failed ones stay in
                    ' memory, but the line is still deleted below.
                    GefaehrdungsBilder.RemoveAt(i)
                End If
            Next
            ' 2. Alle angehängten Dokumente löschen
            For i = GefaehrdungsDokumente.Count - 1 To 0 Step -1
                ' Documents follow the same backward delete-then-remove pattern as images.
                Dim ret2 = GefaehrdungsDokumente(i).LoeschenInDB
                If ret2.Success Then
                    GefaehrdungsDokumente.RemoveAt(i)
                End If
            Next
            ' 4. AnzeigeSpalten löschen - nur falls zur Sicherheit - falls keine AnzeigeZeile-Löschung ausgeführt wurde
            '   - Macht keinen Sinn - AnzeigeZeile ist hier NULL - ansonsten bietet die Gefährdungszeile keinen Zugriff auf das "Ausbluten" der CustomColumns - diese müssen bereits gelöscht worden sein.

            ' 5. Gefaehrdungszeile löschen
            ' using ensured that resources are closed and disposed when the code exits.
            ' The dataadapter opens the connection to fill the datatable and closes it afterwards.
            Using cmdDelete As New SqlClient.SqlCommand("DELETE FROM GefaehrdungsZeile WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                ' Deletes by Id alone. An object that was never saved, with Id 0, affects no rows
                ' and gets the failure message.
                cmdDelete.Parameters.AddWithValue("@Id", Me.Id)
                ' ExecuteNonQuery returns the affected row count, and zero means nothing matched
                ' the Id.
                If cmdDelete.ExecuteNonQuery = 0 Then
                    ret.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    ret.Success = True
                End If
            End Using
        Catch ex As Exception
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        ' Logged whatever the outcome, including when an exception occurred.
        NLogger.Log.Debug("Löschen von GefaehrdungsZeile ID '" & Id.ToString & "' " & If(ret.Success, "erfolgreich.", "fehlgeschlagen."))
        Return ret
    End Function

#End Region

#Region "Kopieren"

    ''' <summary>
    ''' Gefährdungszeile kopieren und zurückgeben. <returns>Kopie der Gefährdungszeile</returns>
    ''' </summary>
    Public Function Copy(Optional idNullSetzen As Boolean = False) As GefaehrdungsZeile
        ' This instance is replaced by the clone on the next line. It is what gets returned only
        ' if MemberwiseClone itself throws.
        Dim GefaehrdungsZeileKopie As New GefaehrdungsZeile
        Try
            ' MemberwiseClone is shallow. The copy shares _Matrix and the cached Personal objects
            ' with the source, while value fields such as the Ids and AnzeigeZeileIndex are copied
            ' as they are.
            GefaehrdungsZeileKopie = DirectCast(Me.MemberwiseClone, GefaehrdungsZeile)
            ' With idNullSetzen the copy loses both Id and assessment link, so it is inserted as a
            ' new line and must be given a GefaehrdungsbeurteilungId before SpeichernInDB accepts
            ' it.
            If idNullSetzen Then
                GefaehrdungsZeileKopie.Id = 0
                GefaehrdungsZeileKopie.GefaehrdungsbeurteilungId = 0
            End If
            ' A copy that will become a new line also starts unedited. ErstelltAm is kept, but the
            ' INSERT overwrites it with GETDATE() anyway.
            If idNullSetzen Then
                GefaehrdungsZeileKopie.GeaendertAm = Nothing
                GefaehrdungsZeileKopie.Bearbeitungsstatus = Globales.Bearbeitungsstatus.Unbearbeitet
            End If

            ' Und jetzt die Childs kopieren
            ' appennden geht hier auch da _  zu einer neuen Collection geworden ist
            GefaehrdungsZeileKopie._GefaehrdungsBilder = New List(Of GefaehrdungsBild)
            ' The shallow clone still points at the source's child lists, so new lists are created
            ' and filled with per-item copies. Without this, changes to the copy's children would
            ' reach the source.
            GefaehrdungsZeileKopie._GefaehrdungsBilder.Clear()
            ' Reading Me.GefaehrdungsBilder loads the source's images from the database if they
            ' were not loaded yet.
            For Each bild In Me.GefaehrdungsBilder
                Dim k = bild.Copy(idNullSetzen)
                GefaehrdungsZeileKopie._GefaehrdungsBilder.Add(k)
            Next
            ' Same treatment for documents, each copied with the same idNullSetzen flag as the
            ' line.
            GefaehrdungsZeileKopie._GefaehrdungsDokumente = New List(Of GefaehrdungsDokument)
            GefaehrdungsZeileKopie._GefaehrdungsDokumente.Clear()
            For Each dokument In Me.GefaehrdungsDokumente
                Dim k = dokument.Copy(idNullSetzen)
                GefaehrdungsZeileKopie._GefaehrdungsDokumente.Add(k)
            Next
        Catch ex As Exception
            ' On an exception the dialog is shown and the partly built copy is still returned, for
            ' example one whose document list is missing some items.
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren der GefährdungsZeile!" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try
        ' Callers always receive an object, never Nothing, whether or not the copy succeeded.
        Return GefaehrdungsZeileKopie
    End Function

#End Region

#Region "Import/Export XML"

    ''' <summary>
    ''' Parses the tagged text produced by ExportAlsString into this object, overwriting fields in
    ''' place. Markierung and Kommentar are read only in Redaktion mode, and Notiz and
    ''' Bearbeitungsstatus only outside it.
    ''' </summary>
    Public Function ImportAusString(input As String, Optional ausDbLaden As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False)
        Try
            ' Blank or whitespace-only input returns failure without touching any field. A Nothing
            ' input throws on Trim and is reported through the Catch.
            If input.Trim <> "" Then
                ' Übergebenen String in den Start- und Endtag einpacken
                Dim inhalt As String = StringZuschneiden(input, "<GEFAEHRDUNGSZEILE>", "</GEFAEHRDUNGSZEILE>", True, False, False).Trim
                ' temporäre Variable (für Uhrzeit oder Datum)
                Dim temporaersDatum As String = ""
                Dim tempDate As Date = Nothing
                ' nun die Einzelwerte im inhalt abholen
                Me.Arbeitsbereich = StringZuschneiden(inhalt, "<ARBEITSBEREICH>", "</ARBEITSBEREICH>", True, False, True).Trim
                Me.Arbeitsumgebung = StringZuschneiden(inhalt, "<ARBEITSUMGEBUNG>", "</ARBEITSUMGEBUNG>", True, False, True).Trim
                Me.Teilbereich = StringZuschneiden(inhalt, "<TEILBEREICH>", "</TEILBEREICH>", True, False, True).Trim
                Me.Risiko = StringZuschneiden(inhalt, "<RISIKO>", "</RISIKO>", True, False, True).Trim
                ' A non-numeric or missing method code falls back to 0.
                If Not Integer.TryParse(StringZuschneiden(inhalt, "<RISIKOBEWERTUNGSMETHODECODE>", "</RISIKOBEWERTUNGSMETHODECODE>", True, False, True).Trim, Me.RisikoBewertungsmethodeCode) Then Me.RisikoBewertungsmethodeCode = 0
                ' The coded fields Gefaehrdung, Schutzmassnahmen and Infotexte are only trimmed at
                ' the start, keeping trailing whitespace, while their TEXT counterparts are
                ' trimmed on both sides.
                Me.Gefaehrdung = StringZuschneiden(inhalt, "<GEFAEHRDUNG>", "</GEFAEHRDUNG>", True, False, True).TrimStart
                Me.GefaehrdungTEXT = StringZuschneiden(inhalt, "<GEFAEHRDUNGTEXT>", "</GEFAEHRDUNGTEXT>", True, False, True).Trim
                Me.Schutzmassnahmen = StringZuschneiden(inhalt, "<SCHUTZMASSNAHMEN>", "</SCHUTZMASSNAHMEN>", True, False, True).TrimStart
                Me.SchutzmassnahmenTEXT = StringZuschneiden(inhalt, "<SCHUTZMASSNAHMENTEXT>", "</SCHUTZMASSNAHMENTEXT>", True, False, True).Trim
                ' Infotexte - Bisher nicht vorgesehen aber jetzt: ebenfalls vorgesehen bei Einzeldatenübertragung sowie Kataloguebergabe 20250528
                Me.Infotexte = StringZuschneiden(inhalt, "<INFOTEXTE>", "</INFOTEXTE>", True, False, True).TrimStart
                ' InfotexteTEXT
                Me.InfotexteTEXT = StringZuschneiden(inhalt, "<INFOTEXTETEXT>", "</INFOTEXTETEXT>", True, False, True).Trim
                ' !!! 20250207 - Zieht eine Referenz nach sich - kann der Datensatz bereits in einer vorliegenden Datenbank existieren? => pruefen/sicherstellen
                ' MaßnahmeWER als Person anlegen und die Id übergeben.
                Me.MassnahmeWer = Nothing
                ' The MASSNAHMEWER tag holds a whole exported Personal block, not an Id, because
                ' Ids do not carry over between databases.
                temporaersDatum = StringZuschneiden(inhalt, "<MASSNAHMEWER>", "</MASSNAHMEWER>", True, False, True).Trim
                Dim tempDate2 As Boolean
                ' An empty person block leaves MassnahmeWer Nothing and does not touch
                ' _MassnahmeWerPersonal, so a person object left from an earlier assignment can
                ' still be picked up by SpeichernInDB(True).
                If temporaersDatum <> "" Then
                    Dim neuePerson As New Personal
                    If neuePerson.ImportAusString(temporaersDatum) = True Then
                        ' Assigns through the property setter. An imported person has no positive
                        ' Id yet, so MassnahmeWer stays Nothing and the object is held for
                        ' resolution in SpeichernInDB(True).
                        Me.MassnahmeWerPersonal = neuePerson
                    End If
                End If
                temporaersDatum = StringZuschneiden(inhalt, "<MASSNAHMEWANN>", "</MASSNAHMEWANN>", True, False, True).Trim
                ' Dates must be exactly 14 digits in the form yyyyMMddHHmmss, year first and
                ' seconds last, matching the export. Anything else, including an empty tag, yields
                ' Nothing.
                If temporaersDatum = "" OrElse Not Date.TryParseExact(temporaersDatum, "yyyyMMddHHmmss", System.Globalization.CultureInfo.GetCultureInfo("de-DE"), System.Globalization.DateTimeStyles.None, tempDate) Then
                    Me.MassnahmeWann = Nothing
                Else
                    Me.MassnahmeWann = tempDate
                End If
                ' Boolean.TryParse writes False to its out argument on failure, so a missing or
                ' unreadable value sets MassnahmeWie to False.
                Boolean.TryParse(StringZuschneiden(inhalt, "<MASSNAHMEWIE>", "</MASSNAHMEWIE>", True, False, True).Trim, Me.MassnahmeWie)
                ' !!! 20250207 - Zieht eine Referenz nach sich - kann der Datensatz bereits in einer vorliegenden Datenbank existieren? => pruefen/sicherstellen
                ' WirksamkeitWER als Person anlegen und die Id übergeben.
                Me.WirksamkeitWer = Nothing
                ' Same person-block handling for the effectiveness checker, with resolution again
                ' deferred to SpeichernInDB(True).
                temporaersDatum = StringZuschneiden(inhalt, "<WIRKSAMKEITWER>", "</WIRKSAMKEITWER>", True, False, True).Trim
                If temporaersDatum <> "" Then
                    Dim neuePerson As New Personal
                    If neuePerson.ImportAusString(temporaersDatum) = True Then
                        Me.WirksamkeitWerPersonal = neuePerson
                    End If
                End If
                temporaersDatum = StringZuschneiden(inhalt, "<WIRKSAMKEITWANN>", "</WIRKSAMKEITWANN>", True, False, True).Trim
                If temporaersDatum = "" OrElse Not Date.TryParseExact(temporaersDatum, "yyyyMMddHHmmss", System.Globalization.CultureInfo.GetCultureInfo("de-DE"), System.Globalization.DateTimeStyles.None, tempDate) Then
                    Me.WirksamkeitWann = Nothing
                Else
                    Me.WirksamkeitWann = tempDate
                End If
                ' The tag content is read into temporaersDatum even though it is not a date. The
                ' variable is just reused as a scratch string.
                temporaersDatum = StringZuschneiden(inhalt, "<WIRKSAMKEITWIE>", "</WIRKSAMKEITWIE>", True, False, True).Trim
                ' Empty and unparsable values both map to Nothing, so the three-state meaning of
                ' WirksamkeitWie survives the round trip.
                If temporaersDatum.Trim = "" Then
                    Me.WirksamkeitWie = Nothing
                ElseIf Not Boolean.TryParse(temporaersDatum, tempDate2) Then
                    Me.WirksamkeitWie = Nothing
                Else
                    Me.WirksamkeitWie = tempDate2
                End If
                ' Read in every mode, but the export writes it only outside Redaktion and with
                ' Termine set, so it may arrive empty.
                Me.WirksamkeitRisiko = StringZuschneiden(inhalt, "<WIRKSAMKEITRISIKO>", "</WIRKSAMKEITRISIKO>", True, False, True).Trim
                ' Missing flags default to False.
                If Not Boolean.TryParse(StringZuschneiden(inhalt, "<ISTBASISZEILE>", "</ISTBASISZEILE>", True, False, True).Trim, Me.IstBasiszeile) Then Me.IstBasiszeile = False
                If Not Boolean.TryParse(StringZuschneiden(inhalt, "<ISTAUSGEBLENDET>", "</ISTAUSGEBLENDET>", True, False, True).Trim, Me.IstAusgeblendet) Then Me.IstAusgeblendet = False
                ' Markierung und Kommentar nur in der Redaktion laden, Notiz und Bearbeitungsstatus nur außerhalb der Redaktion
                ' 20250209 - Kommentar soll in der Redaktion eingegeben, aber auch importiert und exportiert werden.
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    ' Only in Redaktion mode: a missing or non-numeric MarkierungCode becomes 0,
                    ' which the Markierung property reads as Keine.
                    If Not Integer.TryParse(StringZuschneiden(inhalt, "<MARKIERUNGCODE>", "</MARKIERUNGCODE>", True, False, True).Trim, Me.MarkierungCode) Then Me.MarkierungCode = 0
                    Me.Kommentar = StringZuschneiden(inhalt, "<KOMMENTAR>", "</KOMMENTAR>", True, False, True).Trim
                End If
                If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                    ' 20240927 - NEU 
                    temporaersDatum = StringZuschneiden(inhalt, "<BEARBEITUNGSSTATUSID>", "</BEARBEITUNGSSTATUSID>", True, False, True).Trim
                    If temporaersDatum <> "" Then
                        ' Accepts a name, case-insensitive, or a number. IsDefined then rejects
                        ' numbers outside the enum, for example an undefined code, and falls back
                        ' to Unbearbeitet. The property is passed ByRef, so the parsed value is
                        ' written back through its setter into BearbeitungsstatusCode.
                        If Not System.Enum.TryParse(Of Globales.Bearbeitungsstatus)(temporaersDatum, True, Me.Bearbeitungsstatus) OrElse Not System.Enum.IsDefined(GetType(Globales.Bearbeitungsstatus), Me.Bearbeitungsstatus) Then Me.Bearbeitungsstatus = Globales.Bearbeitungsstatus.Unbearbeitet
                    Else
                        Me.Bearbeitungsstatus = Globales.Bearbeitungsstatus.Unbearbeitet
                    End If
                    ' Notiz is imported only outside Redaktion, in line with the export.
                    Me.Notiz = StringZuschneiden(inhalt, "<NOTIZ>", "</NOTIZ>", True, False, True).Trim
                End If
                ' jetzt die Bilder und Dateien?
                Dim gruppeninhalt As String = ""
                ' gruppenzaehler counts failed child imports, not children. Successful imports do
                ' not increase it.
                Dim gruppenzaehler As Integer = 0
                ' Upper bound on failures per child group. It is the only thing that stops a loop
                ' whose extraction keeps failing, after ten attempts.
                Dim maxgruppen As Integer = 10
                gruppeninhalt = StringZuschneiden(inhalt, "<GEFAEHRDUNGSBILDER>", "</GEFAEHRDUNGSBILDER>", True, False, True).Trim
                gruppenzaehler = 0
                ' The loop runs until the group text is empty or ten imports have failed.
                While gruppeninhalt.Length > 0
                    If gruppenzaehler >= maxgruppen Then Exit While ' schutz vor Endlosschleife
                    Dim tempBild As New GefaehrdungsBild
                    ' Each pass extracts the next GEFAEHRDUNGSBILD element from gruppeninhalt and
                    ' imports it without database loading, the second argument being False.
                    If tempBild.ImportAusString(StringZuschneiden(gruppeninhalt, "<GEFAEHRDUNGSBILD>", "</GEFAEHRDUNGSBILD>", True, True, True), False) = True Then
                        ' Adding through the property first lazy-loads existing images for Me.Id,
                        ' so imported images are appended to what the database already holds.
                        Me.GefaehrdungsBilder.Add(tempBild)
                    Else
                        gruppenzaehler += 1
                    End If
                End While
                gruppeninhalt = StringZuschneiden(inhalt, "<GEFAEHRDUNGSDOKUMENTE>", "</GEFAEHRDUNGSDOKUMENTE>", True, False, True).Trim
                ' The image failure count is saved before the counter is reused for documents, and
                ' both go into the final message.
                Dim bilderfehler As Integer = gruppenzaehler
                gruppenzaehler = 0
                ' Same bounded loop for documents, with its own limit of ten failures.
                While gruppeninhalt.Length > 0
                    If gruppenzaehler >= maxgruppen Then Exit While ' schutz vor Endlosschleife
                    Dim tempDatei As New GefaehrdungsDokument
                    If tempDatei.ImportAusString(StringZuschneiden(gruppeninhalt, "<GEFAEHRDUNGSDOKUMENT>", "</GEFAEHRDUNGSDOKUMENT>", True, True, True), False) = True Then
                        Me.GefaehrdungsDokumente.Add(tempDatei)
                    Else
                        gruppenzaehler += 1
                    End If
                End While

                ' Child failures do not fail the import. For example, 2 bad images and 1 bad
                ' document give Success True with the message "Abgeschlossen mit 3 Fehler(n)".
                If gruppenzaehler + bilderfehler > 0 Then
                    ' Es sind Records, die nicht importiert werden konnten vorhanden.
                    rv.SetValues(True, "Abgeschlossen mit " & (gruppenzaehler + bilderfehler).ToString & " Fehler(n)")
                Else
                    rv.SetValues(True, Nothing)
                End If
            Else
                ' Only blank input leads to Success False. Partial parse problems in the scalar
                ' fields are absorbed by their defaults.
                rv.SetValues(False, "Leerer String kann nicht geladen werden.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try

        Return rv
    End Function

    ''' <summary>
    ''' Writes the tagged text that ImportAusString reads back. The options and the current
    ''' Betriebsmodus decide which groups appear, and the result travels in the ReturnValue Message.
    ''' </summary>
    Public Function ExportAlsString(optionen As ImExportOptionen) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False)
        Dim temp As New StringBuilder()
        ' 20250128 Hier wird expor der Termine als Inhalt abgearbeitet, wobei es eigentlich keine Termine gibt
        '           Fazit: => IstTerminErforderlich = True
        ' temporäre Variable (für Uhrzeit oder Datum)
        Dim temporaersDatum As String = ""
        Try
            ' The outer GEFAEHRDUNGSZEILE tag is what ImportAusString cuts the content from, so it
            ' must surround everything below.
            temp.AppendLine("<GEFAEHRDUNGSZEILE>")
            temp.AppendLine(StringZusammenfuegen(Me.Arbeitsbereich, "<ARBEITSBEREICH>", "</ARBEITSBEREICH>"))
            temp.AppendLine(StringZusammenfuegen(Me.Arbeitsumgebung, "<ARBEITSUMGEBUNG>", "</ARBEITSUMGEBUNG>"))
            temp.AppendLine(StringZusammenfuegen(Me.Teilbereich, "<TEILBEREICH>", "</TEILBEREICH>"))
            temp.AppendLine(StringZusammenfuegen(Me.Risiko, "<RISIKO>", "</RISIKO>"))
            temp.AppendLine(StringZusammenfuegen(Me.RisikoBewertungsmethodeCode, "<RISIKOBEWERTUNGSMETHODECODE>", "</RISIKOBEWERTUNGSMETHODECODE>"))
            temp.AppendLine(StringZusammenfuegen(Me.Gefaehrdung, "<GEFAEHRDUNG>", "</GEFAEHRDUNG>"))
            temp.AppendLine(StringZusammenfuegen(Me.GefaehrdungTEXT, "<GEFAEHRDUNGTEXT>", "</GEFAEHRDUNGTEXT>"))
            temp.AppendLine(StringZusammenfuegen(Me.Schutzmassnahmen, "<SCHUTZMASSNAHMEN>", "</SCHUTZMASSNAHMEN>"))
            temp.AppendLine(StringZusammenfuegen(Me.SchutzmassnahmenTEXT, "<SCHUTZMASSNAHMENTEXT>", "</SCHUTZMASSNAHMENTEXT>"))
            temp.AppendLine(StringZusammenfuegen(Me.Infotexte, "<INFOTEXTE>", "</INFOTEXTE>"))
            temp.AppendLine(StringZusammenfuegen(Me.InfotexteTEXT, "<INFOTEXTETEXT>", "</INFOTEXTETEXT>"))
            ' Persons, dates, the Wie flags and WirksamkeitRisiko are exported only outside
            ' Redaktion.
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                ' And on two Booleans is a logical AND here, so persons are written only when both
                ' Namen and Termine are set.
                If optionen.Namen And optionen.Termine Then
                    ' Looks the person up by Id. No Id or no match means no MASSNAHMEWER block at
                    ' all, which the import treats as no person.
                    Dim tempPer = Personal.PersonallistePersonZuIdErmitteln(Me.MassnahmeWer, False)
                    If tempPer IsNot Nothing Then
                        ' an dieser Stelle wäre natürlich eine Rekursion möglich - ein String kann aber nur ein String sein
                        temp.AppendLine("<MASSNAHMEWER>")
                        ' The person is written as its own nested tagged block and is dropped
                        ' silently if its export fails.
                        Dim tempRV = tempPer.ExportAlsString(False)
                        If tempRV = True Then temp.AppendLine(tempRV.Message)
                        temp.AppendLine("</MASSNAHMEWER>")
                    End If
                End If
                ' Dates are written in the same 14-digit yyyyMMddHHmmss form that the import
                ' parses exactly.
                If optionen.Termine Then
                    If Me.MassnahmeWann.HasValue Then
                        ' Format yyyyMMddHHmmss: four-digit year, then month, day, hour, minute
                        ' and second, each two digits.
                        temp.AppendLine(StringZusammenfuegen(Me.MassnahmeWann.Value.ToString("yyyyMMddHHmmss"), "<MASSNAHMEWANN>", "</MASSNAHMEWANN>"))
                    Else
                        temp.AppendLine(StringZusammenfuegen("", "<MASSNAHMEWANN>", "</MASSNAHMEWANN>"))
                    End If
                    ' MassnahmeWie is exported under Termine even though it is a flag, so an
                    ' export without Termine leaves it to default to False on import.
                    temp.AppendLine(StringZusammenfuegen(Me.MassnahmeWie, "<MASSNAHMEWIE>", "</MASSNAHMEWIE>"))
                End If
                ' Same Namen-and-Termine rule for the effectiveness checker.
                If optionen.Namen And optionen.Termine Then
                    Dim tempPer = Personal.PersonallistePersonZuIdErmitteln(Me.WirksamkeitWer, False)
                    If tempPer IsNot Nothing Then
                        ' an dieser Stelle wäre natürlich eine Rekursion möglich - ein String kann aber nur ein String sein
                        temp.AppendLine("<WIRKSAMKEITWER>")
                        Dim tempRV = tempPer.ExportAlsString(False)
                        If tempRV = True Then temp.AppendLine(tempRV.Message)
                        temp.AppendLine("</WIRKSAMKEITWER>")
                    End If
                End If
                If optionen.Termine Then
                    If Me.WirksamkeitWann.HasValue Then
                        temp.AppendLine(StringZusammenfuegen(Me.WirksamkeitWann.Value.ToString("yyyyMMddHHmmss"), "<WIRKSAMKEITWANN>", "</WIRKSAMKEITWANN>"))
                    Else
                        temp.AppendLine(StringZusammenfuegen("", "<WIRKSAMKEITWANN>", "</WIRKSAMKEITWANN>"))
                    End If
                    ' An unset WirksamkeitWie is written as an empty tag, which the import maps
                    ' back to Nothing rather than False.
                    If Me.WirksamkeitWie.HasValue Then
                        temp.AppendLine(StringZusammenfuegen(Me.WirksamkeitWie.Value.ToString, "<WIRKSAMKEITWIE>", "</WIRKSAMKEITWIE>"))
                    Else
                        temp.AppendLine(StringZusammenfuegen("", "<WIRKSAMKEITWIE>", "</WIRKSAMKEITWIE>"))
                    End If
                    ' Exported under Termine only. An export without Termine therefore loses the
                    ' residual risk, and the import sets it to empty.
                    temp.AppendLine(StringZusammenfuegen(Me.WirksamkeitRisiko, "<WIRKSAMKEITRISIKO>", "</WIRKSAMKEITRISIKO>"))
                End If
            End If
            ' Both flags are exported in every mode.
            temp.AppendLine(StringZusammenfuegen(Me.IstBasiszeile, "<ISTBASISZEILE>", "</ISTBASISZEILE>"))
            temp.AppendLine(StringZusammenfuegen(Me.IstAusgeblendet, "<ISTAUSGEBLENDET>", "</ISTAUSGEBLENDET>"))
            ' Markierung and Kommentar belong to Redaktion, matching the mode split in
            ' ImportAusString.
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                temp.AppendLine(StringZusammenfuegen(Me.MarkierungCode.ToString, "<MARKIERUNGCODE>", "</MARKIERUNGCODE>"))
                temp.AppendLine(StringZusammenfuegen(Me.Kommentar, "<KOMMENTAR>", "</KOMMENTAR>"))
            End If
            ' Notiz und Bearbeitungsstatus abweichend, da nur außerhalb der Redaktion verwendet
            If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                temp.AppendLine(StringZusammenfuegen(Me.Notiz, "<NOTIZ>", "</NOTIZ>"))
                temp.AppendLine(StringZusammenfuegen(Me.BearbeitungsstatusCode.ToString, "<BEARBEITUNGSSTATUSID>", "</BEARBEITUNGSSTATUSID>"))
            End If
            ' jetzt die Dateien / Bilder Exportieren
            '    * Wenn ja, dann Dateien und Bilder - als Datei-Binärinhalt
            ' 20250130 - Optionen.Dateien und Optionen.Bilder umbenannt auf „Exportiere Bilder Binärinhalt/Verweise“ und ..Dateien ...
            If optionen.BilderDateien Or optionen.BilderVerweise Then
                ' Either option exports the children, and each child's own ExportAlsString is
                ' called without the options.
                Dim rtemp As New ReturnValue(False)
                ' Reading the property lazy-loads the children, and an empty list writes no group
                ' tags at all.
                If Me.GefaehrdungsBilder IsNot Nothing AndAlso Me.GefaehrdungsBilder.Count > 0 Then
                    temp.AppendLine("<GEFAEHRDUNGSBILDER>")
                    For Each gb In Me.GefaehrdungsBilder
                        ' A child whose export fails is left out without any note in the result.
                        rtemp = gb.ExportAlsString()
                        If rtemp.Success Then temp.AppendLine(rtemp.Message)
                    Next
                    temp.AppendLine("</GEFAEHRDUNGSBILDER>")
                End If
                If Me.GefaehrdungsDokumente IsNot Nothing AndAlso Me.GefaehrdungsDokumente.Count > 0 Then
                    temp.AppendLine("<GEFAEHRDUNGSDOKUMENTE>")
                    For Each gd In Me.GefaehrdungsDokumente
                        rtemp = gd.ExportAlsString()
                        If rtemp.Success Then temp.AppendLine(rtemp.Message)
                    Next
                    temp.AppendLine("</GEFAEHRDUNGSDOKUMENTE>")
                End If
            End If
            ' The closing tag must come last so the import's extraction of the line content finds
            ' both ends.
            temp.AppendLine("</GEFAEHRDUNGSZEILE>")
            ' On success the whole text goes into Message, and on an exception Message holds the
            ' error text instead, so callers must check Success before using it.
            rv.SetValues(True, temp.ToString)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try
        Return rv
    End Function

#End Region

#Region "Auflistungen"

    ''' <summary>
    ''' Loads every line in the table, ordered by Id, each through the DataRow constructor. Errors
    ''' are only logged, so an empty list can mean either no rows or a failed query.
    ''' </summary>
    Public Shared Function ListeLadenAusDB() As List(Of GefaehrdungsZeile)

        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False)
        Dim GefaehrdungsZeileliste As New List(Of GefaehrdungsZeile)
        Try
            ' using ensured that resources are closed and disposed when the code exits.
            ' The dataadapter opens the connection to fill the datatable and closes it afterwards.
            Using cmdSelect As New SqlClient.SqlCommand("SELECT * FROM GefaehrdungsZeile ORDER BY Id ASC", DatabaseConnectionManager.CurrentConnection)
                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(cmdSelect)
                da.Fill(dt)
                For Each dr As DataRow In dt.Rows
                    ' Each row goes through the reflection loader, and its ReturnValue is not
                    ' checked.
                    GefaehrdungsZeileliste.Add(New GefaehrdungsZeile(dr))
                Next
                ' ret is used only for the debug log line and never reaches the caller.
                ret.SetValues(True, dt.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch ex As Exception
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von ALLEN GefaehrdungsZeilen " & If(ret.Success, "erfolgreich.", "fehlgeschlagen."))
        Return GefaehrdungsZeileliste
    End Function

    ''' <summary>
    ''' 20250131 - Neue Liste laden, die Alle Gefährdungszeilen für die zugehörende OrgID (alle Beurteilungen) anzeigt - für Ranglistenvergleich
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function ListeLadenAusDB(OrgId As Integer, orgIdIstUnternehmensId As Boolean) As List(Of GefaehrdungsZeile)
        ' Loads lines across all assessments of an organisation, joined through
        ' GefaehrdungsBeurteilung and Organisationseinheit. The flag selects which organisation
        ' column the Id is matched against.
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False)
        Dim GefaehrdungsZeileliste As New List(Of GefaehrdungsZeile)
        Try
            ' using ensured that resources are closed and disposed when the code exits.
            ' The dataadapter opens the connection to fill the datatable and closes it afterwards.
            Using cmdSelect As New SqlClient.SqlCommand
                cmdSelect.Connection = DatabaseConnectionManager.CurrentConnection
                ' False matches the Organisationseinheit.OrgId column of the assessment's unit.
                If orgIdIstUnternehmensId = False Then
                    cmdSelect.CommandText = "SELECT GefaehrdungsZeile.* FROM GefaehrdungsZeile 
                                                INNER JOIN GefaehrdungsBeurteilung ON GefaehrdungsZeile.GefaehrdungsbeurteilungId = GefaehrdungsBeurteilung.ID
                                                INNER JOIN Organisationseinheit ON GefaehrdungsBeurteilung.OrgId = Organisationseinheit.Id
                                                WHERE Organisationseinheit.OrgId = @orgId"
                Else
                    ' True matches either the assessment's own unit or any unit whose
                    ' OrgIdUnternehmen is the given Id, so the company's own assessments and those
                    ' of its sub-units are both included.
                    cmdSelect.CommandText = "SELECT GefaehrdungsZeile.* FROM GefaehrdungsZeile 
                                                INNER JOIN GefaehrdungsBeurteilung ON GefaehrdungsZeile.GefaehrdungsbeurteilungId = GefaehrdungsBeurteilung.ID
                                                INNER JOIN Organisationseinheit ON GefaehrdungsBeurteilung.OrgId = Organisationseinheit.Id
                                                WHERE GefaehrdungsBeurteilung.OrgId = @orgId OR Organisationseinheit.OrgIdUnternehmen = @orgId"
                End If
                ' One parameter serves both OR branches in the company query. There is no ORDER
                ' BY, so row order is not guaranteed.
                cmdSelect.Parameters.AddWithValue("@orgId", OrgId)
                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(cmdSelect)
                da.Fill(dt)
                ' die GefaehrdungszeilenListe mit den ReadDataRows einfach füllen
                For Each dr As DataRow In dt.Rows
                    ' dafür aber die Propertie Global.AktuelleGefaehrdungsBeurteilungZeilen als List(Of GefaehrdungsZeile) implementieren
                    GefaehrdungsZeileliste.Add(New GefaehrdungsZeile(dr))
                Next
                ' As in the other loaders, the count reaches only the log.
                ret.SetValues(True, dt.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch ex As Exception
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von GefaehrdungsZeilen für Organisationseinheit ID '" & OrgId.ToString & "' " & If(ret.Success, "erfolgreich.", "fehlgeschlagen."))
        ' On failure the caller gets whatever rows were added before the exception, possibly none.
        Return GefaehrdungsZeileliste
    End Function

    ''' <summary>
    ''' Liste der Gefährdungszeilen ohne OrgId - nur über Filterung nach GefBU möglich!!!
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function ListeLadenAusDB(gefaehrdungsbeurteilungId As Integer) As List(Of GefaehrdungsZeile)
        ' idee: laden nicht über die Org sondern nur über die Beurteilungsid
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False)
        Dim GefaehrdungsZeileliste As New List(Of GefaehrdungsZeile)
        Try
            ' using ensured that resources are closed and disposed when the code exits.
            ' The dataadapter opens the connection to fill the datatable and closes it afterwards.
            Using cmdSelect As New SqlClient.SqlCommand("SELECT * FROM GefaehrdungsZeile WHERE GefaehrdungsbeurteilungId = @GefaehrdungsbeurteilungId ORDER BY Id ASC", DatabaseConnectionManager.CurrentConnection)
                ' Filters on the foreign key only and sorts by Id, so lines come back in insertion
                ' order of their identities.
                cmdSelect.Parameters.AddWithValue("@GefaehrdungsbeurteilungId", gefaehrdungsbeurteilungId)
                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(cmdSelect)
                da.Fill(dt)
                ' die GefaehrdungszeilenListe mit den ReadDataRows einfach füllen
                For Each dr As DataRow In dt.Rows
                    ' dafür aber die Propertie Global.AktuelleGefaehrdungsBeurteilungZeilen als List(Of GefaehrdungsZeile) implementieren
                    GefaehrdungsZeileliste.Add(New GefaehrdungsZeile(dr))
                Next
                ' The success flag and row count only feed the debug log below.
                ret.SetValues(True, dt.Rows.Count.ToString & " Zeilen geladen")
            End Using
        Catch ex As Exception
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von GefaehrdungsZeilen für GefaehrdungsBeurteilung ID '" & gefaehrdungsbeurteilungId.ToString & "' " & If(ret.Success, "erfolgreich.", "fehlgeschlagen."))
        ' Never returns Nothing. An empty list covers both an assessment without lines and a
        ' failed query.
        Return GefaehrdungsZeileliste
    End Function

#End Region

End Class
