''' <summary>
''' Die Organisationseinheiten bilden Unternehmen mit ihren Organisationseinheiten ab. Gemäß ALLEVAN werden dazu die Haupt- und Unterabteilungen ermittelt.
''' </summary>
Public Class Organisationseinheit

#Region "Eigenschaften"

    ''' <summary>
    ''' Zero or a negative value means the row is not yet in the database. SpeichernInDB then
    ''' inserts it and takes the new Id from OUTPUT Inserted.Id; otherwise it updates the row with
    ''' this Id.
    ''' </summary>
    Public Id As Integer = 0
    ''' <summary>
    ''' Raw code behind the OrganisationsTyp and IstUnternehmen properties. ImportAusString falls
    ''' back to the same value 2 when the type tag is empty or holds no defined member.
    ''' </summary>
    Public OrganisationsTypCode As Integer = 2
    ''' <summary>
    ''' Id of the company unit this unit belongs to. OrganisationseinheitenSpeichern sets it on each
    ''' child and passes the parent's own Id when the parent is a company. PersonallisteSpeichern
    ''' reads its Value for non-company units.
    ''' </summary>
    Public OrgIdUnternehmen As Integer? = Nothing
    ''' <summary>
    ''' Id of the parent unit. Nothing marks a top-level unit, and that is where BrotkrumenErmitteln
    ''' stops walking upward.
    ''' </summary>
    Public OrgIdVater As Integer? = Nothing
    ''' <summary>
    ''' Order among siblings. Lists loaded by parent are sorted by it, and
    ''' OrganisationseinheitenSpeichern assigns each child the current database maximum plus one.
    ''' </summary>
    Public PositionInEbene As Integer = 1
    ''' <summary>
    ''' Nullable. Nothing reads back as Branche.Keine and is exported as an empty BRANCHE tag.
    ''' </summary>
    Public BrancheCode As Integer? = Nothing
    Public Bezeichnung1 As String = ""
    Public Bezeichnung2 As String = ""
    Public Bezeichnung3 As String = ""
    Public Anschrift1 As String = ""
    Public Anschrift2 As String = ""
    Public Anschrift3 As String = ""
    Public Kommentar As String = ""
    Public Logo As String = ""
    Public Icon As String = ""
    ''' <summary>
    ''' Nothing on insert lets the database fill in GETDATE() through ISNULL.
    ''' </summary>
    Public ErstelltAm As Date? = Nothing
    Public ErstelltDurchBenutzerId As Integer? = Nothing
    ''' <summary>
    ''' On update this value is sent only while GeaendertAmAktualisieren is False. Otherwise the
    ''' database stamps the current time, and SpeichernInDB copies the returned value back here.
    ''' </summary>
    Public GeaendertAm As Date? = Nothing
    Public GeaendertDurchBenutzerId As Integer? = Nothing
    ''' <summary>
    ''' Pattern records. ToString blanks their name outside Redaktion mode and the JV_DEBUG_DEV
    ''' flag. ImportAusString decides this flag by the running mode.
    ''' </summary>
    Public IstMuster As Boolean = False
    ''' <summary>
    ''' Guid.Empty is replaced by a new Guid on the first SpeichernInDB. The value is also the key
    ''' written in upper case into every start and end tag of the export.
    ''' </summary>
    Public Uuid As Guid = Guid.Empty
    ''' <summary>
    ''' Raw code behind AktivStatus. ImportAusString uses 1 when the tag is empty or not an integer.
    ''' </summary>
    Public AktivStatusCode As Integer = 0
    ''' <summary>
    ''' Version text. When several rows share a Uuid, LadenAusDB by Uuid takes the one whose Stand
    ''' sorts highest, and then the highest Id.
    ''' </summary>
    Public Stand As String = ""
    ''' <summary>
    ''' Lock timestamp, set by Sperren and by a Redaktion-mode import. Entsperren clears it together
    ''' with GesperrtDurchBenutzerId.
    ''' </summary>
    Public GesperrtAm As Date? = Nothing
    ''' <summary>
    ''' User holding the lock. SperrStatus compares the stored value with the current user, and
    ''' Sperren requires it to be set and positive before it is called.
    ''' </summary>
    Public GesperrtDurchBenutzerId As Integer? = Nothing

#End Region

#Region "Propertys"

    ''' <summary>
    ''' True only when the raw code equals the Unternehmen member. This decides whether personnel,
    ''' Branche and the company-wide list loading apply.
    ''' </summary>
    Public ReadOnly Property IstUnternehmen As Boolean
        Get
            If OrganisationsTypCode = Organisationstyp.Unternehmen Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter round-trips the integer code through its string form. Enum.TryParse accepts any
    ''' numeric string, so a code with no named member, such as 99, comes back as an unnamed enum
    ''' value 99 rather than Keiner.
    ''' </summary>
    Public Property OrganisationsTyp As Organisationstyp
        Get
            Dim result As Organisationstyp = Organisationstyp.Keiner
            Dim tmpString As String = OrganisationsTypCode.ToString
            Dim success As Boolean = [Enum].TryParse(Of Organisationstyp)(tmpString, result)
            If success Then
                Return result
            Else
                Return Organisationstyp.Keiner
            End If
        End Get
        Set(value As Organisationstyp)
            ' Stores the enum's underlying integer, so OrganisationsTyp and OrganisationsTypCode
            ' always read the same value.
            OrganisationsTypCode = value
        End Set
    End Property

    ''' <summary>
    ''' With BrancheCode Nothing the string is empty, TryParse fails and the getter returns Keine.
    ''' Any numeric code parses as that enum value.
    ''' </summary>
    Public Property Branche As Branche
        Get
            Dim result As Branche = Branche.Keine
            Dim success As Boolean = [Enum].TryParse(Of Branche)(BrancheCode.ToString, result)
            If success Then
                Return CType(result, Branche)
            Else
                Return Branche.Keine
            End If
        End Get
        Set(value As Branche)
            ' Setting Keine stores its integer value, not Nothing, so a row saved afterwards has a
            ' non-null BrancheCode.
            BrancheCode = value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the other code-backed properties: the integer code is parsed through its
    ''' string form, with Neu as the fallback.
    ''' </summary>
    Public Property AktivStatus As AktivStatus
        Get
            Dim result As AktivStatus = AktivStatus.Neu
            Dim success As Boolean = [Enum].TryParse(Of AktivStatus)(AktivStatusCode.ToString, result)
            If success Then
                Return CType(result, AktivStatus)
            Else
                Return AktivStatus.Neu
            End If
        End Get
        Set(value As AktivStatus)
            AktivStatusCode = value
        End Set
    End Property

    ''' <summary>
    ''' Die Liste der Personaleinträge gefiltert nach der Organisationseinheit. Wird benötigt, um TelerikGridView zu befüllen.
    ''' </summary>
    Private Property _Personalliste As List(Of Personal) = Nothing

    ''' <summary>
    ''' Backing lists for the lazily loaded child collections. Nothing means not loaded yet, and the
    ''' matching getter then reads from the database on first access. The …Speichern methods skip a
    ''' list that is still Nothing.
    ''' </summary>
    Private _Gefaehrdungsbeurteilungen As List(Of GefaehrdungsBeurteilung) = Nothing
    Private _OrganisationsDokumente As List(Of OrganisationsDokument) = Nothing
    Private _Organisationseinheiten As List(Of Organisationseinheit) = Nothing

    ''' <summary>
    ''' Saves the personnel in _Personalliste, which ImportAusString and Copy fill for companies.
    ''' Persons without an Id are first matched against Personal.PersonalListe, by Uuid and then by
    ''' name within the target company, and are either merged with the existing row or inserted. The
    ''' resulting Id and company are written back into BereichImport.PersonalImport. Persons that
    ''' already have an Id are saved directly. SpeichernInDB calls this before the child units and
    ''' risk assessments.
    ''' </summary>
    Private Function PersonallisteSpeichern() As ReturnValue
        Dim rv As New ReturnValue(False, "")
        Try
            If Not _Personalliste Is Nothing Then
                For Each tmpPerson In _Personalliste
                    'An Objekt anpassen
                    Dim orgIdZiel As Integer = 0
                    If IstUnternehmen Then
                        If Id > 0 Then orgIdZiel = Id
                    Else
                        orgIdZiel = OrgIdUnternehmen.Value
                    End If
                    If tmpPerson.Id = 0 Then
                        'Suche, ob Entsprechung via Uuid, sonst wenigstens Nachname/Vorname im gleichen Unternehmen gefunden wird.
                        Dim same = True
                        ' The lookup compares stored Uuid values with the person's UuidImport, the
                        ' Uuid the record carried in the import text.
                        Dim entsprechung = (From p In Personal.PersonalListe Where p.Uuid = tmpPerson.UuidImport).FirstOrDefault
                        If entsprechung Is Nothing Then
                            NLogger.Log.Warn("OE - Personal {" & tmpPerson.Uuid.ToString.ToUpper & "} '" & tmpPerson.DisplayMember & "' nicht in DB gefunden!")
                            ' same stays True when the Uuid exists in the database under another
                            ' company. It becomes False only when no row has the Uuid at all.
                            same = False
                        Else
                            ' A Uuid match in another company is dropped, so the name search below
                            ' can still find a person in the target company.
                            If orgIdZiel <> entsprechung.UnternehmensId Then
                                NLogger.Log.Warn("OE - Personal {" & tmpPerson.Uuid.ToString.ToUpper & "} '" & tmpPerson.DisplayMember & "' in DB gefunden - aber anderem Unternehmen zugeordnet!")
                                entsprechung = Nothing
                            End If
                        End If
                        If entsprechung Is Nothing Then
                            ' Fallback match on the same company plus exact Nachname and Vorname.
                            ' If several rows share the name, the first hit wins.
                            entsprechung = (From p In Personal.PersonalListe Where p.UnternehmensId = orgIdZiel And p.Nachname = tmpPerson.Nachname And p.Vorname = tmpPerson.Vorname).FirstOrDefault
                            If entsprechung Is Nothing Then
                                NLogger.Log.Warn("OE - Personal {" & tmpPerson.Uuid.ToString.ToUpper & "} '" & tmpPerson.DisplayMember & "' hat keine namentliche Entsprechung im Ziel-Unternehmen!")
                            End If
                        End If
                        If Not entsprechung Is Nothing AndAlso entsprechung.Id > 0 Then
                            'In ImportObjekt Uuid und Id nachziehen, damit updates gehen.
                            tmpPerson.Uuid = entsprechung.Uuid
                            tmpPerson.Id = entsprechung.Id
                            tmpPerson.UnternehmensId = entsprechung.UnternehmensId
                            ' Option 0 and NichtImportieren keep the imported values. Any other
                            ' option keeps them only when the import is strictly newer; if the
                            ' database row is newer or equally new, its copy replaces the imported
                            ' data.
                            Select Case BereichImport.PersonalImportAbgleich
                                Case ImportAbgleichOption.NichtImportieren, 0
                                    'Immer behalten
                                Case Else
                                    If tmpPerson.GeaendertAm > entsprechung.GeaendertAm Then
                                        'ImportObjekt ist neuer - es bleibt erhalten
                                    Else
                                        'Ziel-Objekt ist neuer oder gleich - daher aus der DB überschreiben
                                        Dim tmpUuid As Guid = tmpPerson.UuidImport
                                        ' Reassigning tmpPerson changes only the loop variable for
                                        ' the rest of this pass. The element in _Personalliste
                                        ' keeps the earlier object.
                                        tmpPerson = entsprechung.Copy(False)
                                        tmpPerson.UuidImport = tmpUuid
                                    End If
                            End Select
                        Else
                            ' No usable match, so the person is treated as new.
                            tmpPerson.Id = 0
                        End If
                        Dim rv2 As New ReturnValue(False, "")
                        If tmpPerson.Id = 0 Then
                            'Prüfen, ob die gleiche Person bereits in der Import-Liste angelegt wurde. Ermöglicht Zuordnung
                            'zu mehreren Unternehmen und OEs - was bei der Ersellung/Import passiert.
                            'Besser wäre es, diese Paare in der Tabelle "OrganisationseinheitPersonal" anzulegen, wie es bei der Gefährdungsbeurteilung passiert, bei welcher
                            'schon verschiedene Objekttypen tragbar sind. Da solche Objekte aber noch nicht importierbar sind, bilden wir hier
                            'Organisationseinheiten-Personal-Verknüpfungen in der Tabelle "Personal" durch verschiedene Objekte ab.
                            If Not BereichImport.PersonalImport Is Nothing AndAlso BereichImport.PersonalImport.Count > 0 Then
                                ' Reuses the object already held in BereichImport.PersonalImport
                                ' for the same UuidImport, so every unit listing the same imported
                                ' person works on one object.
                                Dim existing As Personal = (From p In BereichImport.PersonalImport Where p.UuidImport = tmpPerson.UuidImport).FirstOrDefault
                                If Not existing Is Nothing Then tmpPerson = existing
                            End If
                            ' When the Uuid is already used in another company (same still True),
                            ' the Uuid is cleared instead of reusing that row's Uuid. When no row
                            ' had the Uuid, the import Uuid is taken over.
                            If same Then
                                tmpPerson.Uuid = Guid.Empty
                            Else
                                tmpPerson.Uuid = tmpPerson.UuidImport
                            End If
                            tmpPerson.UnternehmensId = orgIdZiel
                            ' Persons are inserted only when a positive company Id is known.
                            ' Otherwise rv2 stays unsuccessful and nothing is written back.
                            If tmpPerson.UnternehmensId.HasValue Then
                                If tmpPerson.UnternehmensId > 0 Then
                                    rv2 = tmpPerson.SpeichernInDB()
                                End If
                            End If
                        Else
                            'Person schon vorhanden
                            rv2.SetValues(True, "Datensatz in DB gefunden")
                        End If
                        If rv2.Success Then
                            'Person in Importobjekt nachziehen, damit die Gefährdungsbeurteilung korrekt angelegt wird
                            If Not BereichImport.PersonalImport Is Nothing AndAlso BereichImport.PersonalImport.Count > 0 Then
                                ' Copies the resulting Id and company onto the matching entry of
                                ' the import list, which the risk-assessment import refers to
                                ' later.
                                Dim pers As Personal = (From p In BereichImport.PersonalImport Where p.UuidImport = tmpPerson.UuidImport).FirstOrDefault
                                If Not pers Is Nothing Then
                                    pers.Id = tmpPerson.Id
                                    pers.UnternehmensId = tmpPerson.UnternehmensId
                                End If
                            End If
                        End If
                    Else
                        ' Persons that already carry an Id are saved as they are, without
                        ' matching.
                        rv = tmpPerson.SpeichernInDB()
                    End If

                Next
            End If
            ' The outcome ignores the individual saves. Only an exception, for example a missing
            ' OrgIdUnternehmen, returns failure with its message.
            rv.SetValues(True, "")
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
        End Try
        Return rv
    End Function

#Region "1:n Beziehungen OrganisationseinheitPersonal, GefaehrdungsBeurteilungen, DokumentnebenObjekte laden/speichern"

    ''' <summary>
    ''' Lazy property: the first read loads from the database, and assigning Nothing forces a reload
    ''' on the next read.
    ''' </summary>
    Public Property Gefaehrdungsbeurteilungen As List(Of GefaehrdungsBeurteilung)
        Get
            If _Gefaehrdungsbeurteilungen Is Nothing Then GefaehrdungsbeurteilungenLaden()
            Return _Gefaehrdungsbeurteilungen
        End Get
        Set(value As List(Of GefaehrdungsBeurteilung))
            _Gefaehrdungsbeurteilungen = value
        End Set
    End Property

    ''' <summary>
    ''' Alle untergeordneten Gefährdungsberteilungen aus der DB laden
    ''' </summary>
    Public Sub GefaehrdungsbeurteilungenLaden()
        NLogger.Log.Trace("")
        ' The second argument is True exactly for a company. How the loader uses that flag is
        ' decided in GefaehrdungsBeurteilung.ListeLadenAusDB.
        If IstUnternehmen Then
            _Gefaehrdungsbeurteilungen = GefaehrdungsBeurteilung.ListeLadenAusDB(Id, True)
        Else
            _Gefaehrdungsbeurteilungen = GefaehrdungsBeurteilung.ListeLadenAusDB(Id, False)
        End If
    End Sub

    ''' <summary>
    ''' Speichern aller untergeordneten Gefährdungsbeurteilungen
    ''' </summary>
    ''' <param name="untergeordneteSpeichern">Wenn true, werden auch alle untergeordneten Objekte gespeichert.</param>
    Public Sub GefaehrdungsbeurteilungenSpeichern(Optional untergeordneteSpeichern As Boolean = False)
        NLogger.Log.Trace("")
        ' Only a list that was loaded or assigned is saved. A list never read stays Nothing, and
        ' nothing is written.
        If Not _Gefaehrdungsbeurteilungen Is Nothing Then
            ' The Try wraps the whole loop, so the first exception stops the remaining assessments
            ' from being saved. The exception is logged, not returned.
            Try
                For Each gfb In _Gefaehrdungsbeurteilungen
                    ' Points each assessment at this unit before saving, which matters after an
                    ' insert gave this unit a new Id.
                    gfb.OrgId = Id
                    gfb.SpeichernInDB(untergeordneteSpeichern)
                Next
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same lazy pattern as Gefaehrdungsbeurteilungen.
    ''' </summary>
    Public Property OrganisationsDokumente As List(Of OrganisationsDokument)
        Get
            If _OrganisationsDokumente Is Nothing Then OrganisationsDokumenteLaden()
            Return _OrganisationsDokumente
        End Get
        Set(value As List(Of OrganisationsDokument))
            _OrganisationsDokumente = value
        End Set
    End Property

    ''' <summary>
    ''' Alle untergeordneten OrganisationsDokumente aus der DB laden
    ''' </summary>
    Public Sub OrganisationsDokumenteLaden()
        NLogger.Log.Trace("")
        ' Same company/non-company switch as GefaehrdungsbeurteilungenLaden.
        If IstUnternehmen Then
            _OrganisationsDokumente = OrganisationsDokument.ListeLadenAusDB(Id, True)
        Else
            _OrganisationsDokumente = OrganisationsDokument.ListeLadenAusDB(Id, False)
        End If
    End Sub

    ''' <summary>
    ''' Speichern aller untergeordneten OrganisationsDokumente
    ''' </summary>
    ''' <param name="untergeordneteSpeichern">Wenn true, werden auch alle untergeordneten Objekte gespeichert.</param>
    Public Sub OrganisationsDokumenteSpeichern(Optional untergeordneteSpeichern As Boolean = False)
        NLogger.Log.Trace("")
        If Not _OrganisationsDokumente Is Nothing Then
            Try
                ' As with the assessments, OrgId follows this unit's current Id, and one exception
                ' ends the loop.
                For Each dok In _OrganisationsDokumente
                    dok.OrgId = Id
                    dok.SpeichernInDB(untergeordneteSpeichern)
                Next
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
        End If
    End Sub

#End Region

#Region "1:n Beziehungen - Organisationseinheiten laden/speichern"

    ''' <summary>
    ''' Die untergeordeten Organisationseinheiten.
    ''' </summary>
    Public Property Organisationseinheiten As List(Of Organisationseinheit)
        Get
            ' Lazy: the first read loads only the direct children, ordered by PositionInEbene,
            ' without recursion.
            If _Organisationseinheiten Is Nothing Then OrganisationseinheitenLaden()
            Return _Organisationseinheiten
        End Get
        Set(value As List(Of Organisationseinheit))
            _Organisationseinheiten = value
        End Set
    End Property

    ''' <summary>
    ''' Untergeordnete Organisationseinheiten laden.
    ''' </summary>
    ''' <param name="strukturRekursivLaden">Wenn <c>true</c> werden die untergeordneten Organisationseinheiten mitsamt ihren untergeordneten Organisationseinheiten geladen.</param>
    ''' <param name="flacheListeErzeugen">Wenn <c>true</c> werden die untergeordneten Organisationseinheiten ab der obersten Ebene vollständig in <paramref name="_Organisationseinheiten"/> abgelegt. Folgt aus <c>strukturRekursivLaden</c>. </param>
    ''' <remarks>Wenn strukturRekursivLaden = true, ist flacheListeErzeugen immer auch true.</remarks>
    Public Sub OrganisationseinheitenLaden(Optional strukturRekursivLaden As Boolean = False, Optional flacheListeErzeugen As Boolean = False)
        NLogger.Log.Trace("")
        ' Passes the own Id with type code 0, so the shared loader filters by OrgIdVater = Id and
        ' sorts by PositionInEbene. Example with both flags True, for parent P with children A
        ' (which has child A1) and B: the list becomes A1, A, B, because each child's descendants
        ' are added before the child itself.
        _Organisationseinheiten = Organisationseinheit.ListeLadenAusDB(Id, , strukturRekursivLaden, flacheListeErzeugen)
    End Sub

    ''' <summary>
    ''' Die untergeordneten Organisationseinheiten in die Datenbank speichern.
    ''' </summary>
    ''' <param name="untergeordneteSpeichern">Wenn <c>true</c> werden rekursiv auch alle untergeordneten Objekte gespeichert.</param>
    Public Sub OrganisationseinheitenSpeichern(Optional untergeordneteSpeichern As Boolean = False)
        NLogger.Log.Trace("")
        ' As in the other save methods, a list that was never loaded is skipped.
        If Not _Organisationseinheiten Is Nothing Then
            For Each org In _Organisationseinheiten
                ' The Try sits inside the loop, so a failing child is logged and the others are
                ' still saved.
                Try
                    ' The parent and company links are set before saving. A company passes its own
                    ' Id; any other unit passes on its own company Id.
                    org.OrgIdVater = Id
                    If IstUnternehmen Then
                        org.OrgIdUnternehmen = Id
                    Else
                        org.OrgIdUnternehmen = OrgIdUnternehmen
                    End If
                    ' Asks the database for the highest position under this unit and adds one.
                    ' Each child is saved before the next one is positioned, so with stored
                    ' positions 1 to 3 the loop assigns 4, 5 and 6 in turn. Children that already
                    ' had a position get a new one the same way.
                    org.PositionInEbene = PositionInEbeneErmittelnAusDatenbank()
                    ' With untergeordneteSpeichern the child in turn saves its personnel,
                    ' children, assessments and documents.
                    org.SpeichernInDB(untergeordneteSpeichern)
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Hilfsmethode zum Suchen einer Organisationseinheit in der Unterstruktur.
    ''' </summary>
    ''' <param name="orgId">Die Id der gesuchten Organisationseinheit.</param>
    ''' <returns><c>Organisationseinheit</c></returns>
    Public Function OrganisationseinheitFinden(orgId As Integer) As Organisationseinheit
        NLogger.Log.Trace("")
        Dim result As Organisationseinheit = Nothing
        ' Depth-first search: each child is compared, and on a miss its own subtree is searched
        ' before the next sibling. This unit itself is not compared, and Nothing comes back when
        ' no unit below has the Id. The own list is read through the field, so it must already be
        ' loaded; deeper levels load lazily through the Organisationseinheiten property.
        For Each org In _Organisationseinheiten
            If org.Id = orgId Then
                result = org
                Exit For
            Else
                If org.Organisationseinheiten.Count > 0 Then
                    result = org.OrganisationseinheitFinden(orgId)
                    If Not result Is Nothing Then
                        Exit For
                    End If
                End If
            End If
        Next
        Return result
    End Function

#End Region

    ''' <summary>
    ''' Die Liste der untergeordneten Organisationseinheiten als flache Liste zurückgeben, auch wenn sie nicht als flache Liste geladen wurde.
    ''' </summary>
    Public ReadOnly Property OrganisationseinheitenListe As List(Of Organisationseinheit)
        Get
            ' Pre-order flattening: each child is followed by all of its descendants, so P with A
            ' (child A1) and B gives A, A1, B. Every level not yet loaded is read from the
            ' database on first access, one query per unit.
            Dim result As New List(Of Organisationseinheit)
            If _Organisationseinheiten Is Nothing Then OrganisationseinheitenLaden()
            For Each org In _Organisationseinheiten
                result.Add(org)
                result.AddRange(org.OrganisationseinheitenListe)
            Next
            Return result
        End Get
    End Property

#Region "Sperrstatus"

    ''' <summary>
    ''' Der Sperrstatus der Organisationseinheit
    ''' </summary>
    Public ReadOnly Property SperrStatus As GefbuSperrstatus
        Get
            NLogger.Log.Trace("")
            ' Frei is also what remains when the network edition finds no lock at all, and what an
            ' exception yields.
            Dim result As GefbuSperrstatus = GefbuSperrstatus.Frei
            Dim rv As New ReturnValue(True, "")
            Try
                ' Decision table: single-user edition gives FreiFuerAktuellenBenutzer. In the
                ' network edition a SuperUser gets FreiFuerAdmin. For anyone else the stored lock
                ' decides: none gives Frei, the user's own lock gives FreiFuerAktuellenBenutzer,
                ' another user's lock gives Gesperrt.
                If ProgrammVerwaltung.ProduktFassung = ProduktFassung.Netzwerk Then
                    If AktuellerBenutzer.Berechtigung <> BenutzerBerechtigung.SuperUser Then
                        ' Reads a fresh copy of the row by Id, so the check sees locks that other
                        ' users set after this object was loaded, not the in-memory values.
                        Dim tmpOE As New Organisationseinheit(Id)
                        If Not tmpOE.GesperrtDurchBenutzerId Is Nothing Then
                            If tmpOE.GesperrtDurchBenutzerId <> AktuellerBenutzer.Id Then
                                result = GefbuSperrstatus.Gesperrt
                                rv.SetValues(False, "Der Datensatz wurde bereits am " & CStr(tmpOE.GesperrtAm) & " durch " & Benutzer.BenutzerlisteNameZuIdErmitteln(tmpOE.GesperrtDurchBenutzerId) & " gesperrt.")
                            Else
                                result = GefbuSperrstatus.FreiFuerAktuellenBenutzer
                            End If
                        End If
                    Else
                        result = GefbuSperrstatus.FreiFuerAdmin
                        rv.SetValues(True, "Für den Administrator gibt es keine gesperrten Datensätze.")
                    End If
                Else
                    result = GefbuSperrstatus.FreiFuerAktuellenBenutzer
                    rv.SetValues(True, "In der Einzelplatzfassung gibt es nur einen Benutzer, der von schnelleren Abfragen profitiert.")
                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
                result = GefbuSperrstatus.Frei
            End Try
            Return result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' When True, an update sends GeaendertAm as NULL and the database stamps GETDATE(). Sperren
    ''' and Entsperren switch it off for their save, so the stored GeaendertAm is kept, and they
    ''' reset it in Finally.
    ''' </summary>
    Private Property GeaendertAmAktualisieren As Boolean = True


#End Region

#Region "Methoden"

#Region "ToString - Anzeigename als Rückgabe/Vorgabe"

    ''' <summary>
    ''' Builds the display text from Bezeichnung1 plus Bezeichnung2 when the latter is not blank, so
    ''' "Werk" and "Nord" give "Werk Nord". An empty result becomes "(kein Name [ID 7])" for Id 7.
    ''' Pattern records get the Stand appended in Redaktion mode, a debug marker under JV_DEBUG_DEV,
    ''' and an empty string otherwise.
    ''' </summary>
    Public Overrides Function ToString() As String
        NLogger.Log.Trace("")
        Dim result As String = ""
        Try
            result = Bezeichnung1
            If Not Bezeichnung2.Trim = "" Then result &= " " & Bezeichnung2
            result = result.Trim
            If result.Trim = "" Then result = "(kein Name [ID " & Me.Id.ToString & "])"
            If IstMuster Then
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    result &= " (Version " & Stand.Trim & ")"
                ElseIf JV_DEBUG_DEV Then
                    result &= " [JV_DEBUG_DEV] MUSTER ID " & Me.Id.ToString
                Else
                    ' The display name is empty for pattern records outside Redaktion and debug
                    ' mode.
                    result = ""
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function

#End Region


#Region "Import/Export"

    ''' <summary>
    ''' UUID des zu importierenden Datensatzes. Wenn beim Import nicht gesetzt, Verwendung der UUID des Quell-Datensatzes. Mapping beim Import.
    ''' </summary>
    Public Property UuidImport As Guid = Guid.Empty

    ''' <summary>
    ''' Konstruktor, erzeugt ein neues Datenobjekt
    ''' </summary>
    Public Sub New()
        NLogger.Log.Trace("")
    End Sub

    ''' <summary>
    ''' Konstruktor, erzeugt ein Datenobjekt und läd die Daten
    ''' </summary>
    ''' <param name="id">Wert für Id, mit dem der Datensatz geladen wird.</param>
    Public Sub New(id As Integer)
        NLogger.Log.Trace("")
        ' Loads by Id. The ReturnValue of LadenAusDB is not checked here, so an unknown Id leaves
        ' the defaults in place.
        LadenAusDB(id)
    End Sub

    ''' <summary>
    ''' Konstruktor, erzeugt ein Datenobjekt und läd die Daten
    ''' </summary>
    ''' <param name="uuid">Wert für Uuid, mit dem der Datensatz geladen wird.</param>
    Public Sub New(uuid As Guid)
        NLogger.Log.Trace("")
        ' The -1 skips the Id branch of LadenAusDB, so the Uuid is used.
        LadenAusDB(-1, uuid)
    End Sub

    ''' <summary>
    ''' Konstruktor erzeugt ein Objekt, lädt die Daten aus einer <paramref name="DataRow" />
    ''' </summary>
    ''' <param name="dr">Name: Quell-Datenzeile (nach Reflection-Muster verarbeitet)</param>
    ''' <remarks>
    ''' Über eine zentrale Reflection-Funktion werden die Eigenschaften der aufrufenden Klasse entsprechend ihres Namens gefüllt. 
    ''' Genaugenommen also - es müssen komplett übereinstimmende Namen haben). 
    ''' Achtung!!! Die Reflection darf keine komplexen Typen zu laden versuchen!
    ''' </remarks>
    Public Sub New(dr As DataRow)
        NLogger.Log.Trace("")
        ' Columns are mapped onto members of the same name. Only simple values can be filled this
        ' way, not the child lists.
        LadenAusDataRowReflection(dr)
    End Sub

    ''' <summary>
    ''' Lädt die Daten aus einer <paramref name="DataRow" />
    ''' </summary>
    ''' <param name="dr">Name: Quell-Datenzeile (nach Reflection-Muster verarbeitet)</param>
    ''' <remarks>
    ''' Über eine zentrale Reflection-Funktion werden die Eigenschaften der aufrufenden Klasse entsprechend ihres Namens gefüllt. 
    ''' Genaugenommen also - es müssen komplett übereinstimmende Namen haben). 
    ''' Achtung!!! Die Reflection darf keine komplexen Typen zu laden versuchen!
    ''' </remarks>
    Private Function LadenAusDataRowReflection(dr As DataRow) As ReturnValue
        NLogger.Log.Trace("")
        ' Delegates to the shared reflection loader with this instance as the target. Its
        ' ReturnValue reports whether the mapping succeeded.
        Return ObjektLadenAusDataRowReflection(Me, New Organisationseinheit, dr)
    End Function

    ''' <summary>
    ''' Lädt einen Datensatz aus der DB anhand der ID
    ''' </summary>
    ''' <param name="organisationseinheitId">Wert für Id</param>
    ''' <param name="organisationseinheitUUID">Wert für Uuid</param>
    ''' <remarks>Achtung, nicht die Eigenschaften laden, sondern die Werte direkt übergeben.</remarks>
    Public Function LadenAusDB(Optional organisationseinheitId As Integer = -1, Optional organisationseinheitUUID As Guid = Nothing) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")
        Try
            Using tmpCommand As New SqlClient.SqlCommand
                tmpCommand.Connection = DatabaseConnectionManager.CurrentConnection
                ' A positive Id wins; otherwise a non-empty Uuid is used. With neither, the method
                ' returns failure without querying. Comparing a Guid with Nothing tests for
                ' Guid.Empty.
                If organisationseinheitId > 0 Then
                    tmpCommand.CommandText = "SELECT * FROM Organisationseinheit WHERE Id = @organisationseinheitId"
                    tmpCommand.Parameters.AddWithValue("@organisationseinheitId", organisationseinheitId)
                ElseIf Not organisationseinheitUUID = Nothing Then
                    'Order größte Stand, Fallback groesste id
                    tmpCommand.CommandText = "SELECT * FROM Organisationseinheit WHERE Uuid = @organisationseinheitUUID ORDER BY Stand DESC, Id DESC"
                    tmpCommand.Parameters.AddWithValue("@organisationseinheitUUID", organisationseinheitUUID)
                Else
                    rv.SetValues(False, "Organisationseinheit ID " & organisationseinheitId & " {" + organisationseinheitUUID.ToString + "} nicht gültig.")
                    ' Exit Try also leaves the Using block, so the command is still disposed.
                    Exit Try
                End If
                DebugPrintSqlQuery(tmpCommand)
                'In DataTable laden und checken, ob genau 1 Datensatz geladen wurde
                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(tmpCommand)
                da.Fill(dt)
                ' Only the first row is used, which for a Uuid means the highest Stand and then
                ' the highest Id. With no row, the object stays unchanged and failure is returned.
                If dt.Rows.Count > 0 Then
                    ' Only Success is taken over; a successful load returns an empty message.
                    rv.Success = LadenAusDataRowReflection(dt.Rows(0)).Success
                Else
                    rv.SetValues(False, "Organisationseinheit ID " & organisationseinheitId & " {" + organisationseinheitUUID.ToString + "} nicht gefunden.")
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Laden von ID '" & organisationseinheitId & "' {" + organisationseinheitUUID.ToString + "} " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function

    ''' <summary>
    ''' Läd einen Datensatz aus der DB
    ''' </summary>
    Public Function LadenAusDB() As ReturnValue
        NLogger.Log.Trace("")
        ' Reloads by the current Id and overwrites the mapped members. With an Id of 0 or less it
        ' fails, because no Uuid is passed.
        Return LadenAusDB(Id)
    End Function

    ''' <summary>
    ''' Speichert einen Datensatz in der DB
    ''' </summary>
    ''' <param name="untergeordneteSpeichern">Wenn <c>true</c> werden auch alle untergeordneten Objekte gespeichert.</param>
    Public Function SpeichernInDB(Optional untergeordneteSpeichern As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")
        ' A missing Uuid is generated before the insert/update decision, so both paths write a
        ' non-empty Uuid.
        If Uuid = Nothing Then Uuid = Guid.NewGuid()
        If Id <= 0 Then
            'insert
            Try
                ' Insert path: ISNULL lets the database supply ErstelltAm and GeaendertAm when
                ' they are Nothing, and OUTPUT Inserted.Id returns the new identity in the same
                ' round trip.
                Using tmpCommand As New SqlClient.SqlCommand("INSERT INTO Organisationseinheit 
                                                                (Uuid,
                                                                Bezeichnung1, 
                                                                Bezeichnung2, 
                                                                Bezeichnung3, 
                                                                Anschrift1,
                                                                Anschrift2,
                                                                Anschrift3,
                                                                Logo, 
                                                                Icon, 
                                                                Kommentar,
                                                                OrganisationsTypCode,
                                                                BrancheCode,
                                                                OrgIdUnternehmen,
                                                                OrgIdVater,
                                                                PositionInEbene,
                                                                ErstelltAm,
                                                                ErstelltDurchBenutzerId,
                                                                GeaendertAm,
                                                                GeaendertDurchBenutzerId,
                                                                IstMuster,
                                                                AktivStatusCode,
                                                                Stand,
                                                                GesperrtAm,
                                                                GesperrtDurchBenutzerId)
                                                                OUTPUT Inserted.Id 
                                                                VALUES 
                                                                (@Uuid,
                                                                @Bezeichnung1,
                                                                @Bezeichnung2,
                                                                @Bezeichnung3,
                                                                @Anschrift1,
                                                                @Anschrift2,
                                                                @Anschrift3,
                                                                @Logo, 
                                                                @Icon, 
                                                                @Kommentar,
                                                                @OrganisationsTypCode,
                                                                @BrancheCode,
                                                                @OrgIdUnternehmen,     
                                                                @OrgIdVater,
                                                                @PositionInEbene,
                                                                ISNULL(@ErstelltAm, GETDATE()),
                                                                @ErstelltDurchBenutzerId,
                                                                ISNULL(@GeaendertAm, GETDATE()), 
                                                                @GeaendertDurchBenutzerId,
                                                                @IstMuster,
                                                                @AktivStatusCode,
                                                                @Stand,
                                                                @GesperrtAm,
                                                                @GesperrtDurchBenutzerId)", DatabaseConnectionManager.CurrentConnection)
                    tmpCommand.Parameters.AddWithValue("@Uuid", Uuid)
                    tmpCommand.Parameters.AddWithValue("@Bezeichnung1", Bezeichnung1)
                    tmpCommand.Parameters.AddWithValue("@Bezeichnung2", Bezeichnung2)
                    tmpCommand.Parameters.AddWithValue("@Bezeichnung3", Bezeichnung3)
                    tmpCommand.Parameters.AddWithValue("@Anschrift1", Anschrift1)
                    tmpCommand.Parameters.AddWithValue("@Anschrift2", Anschrift2)
                    tmpCommand.Parameters.AddWithValue("@Anschrift3", Anschrift3)
                    tmpCommand.Parameters.AddWithValue("@Logo", Logo)
                    tmpCommand.Parameters.AddWithValue("@Icon", Icon)
                    tmpCommand.Parameters.AddWithValue("@Kommentar", Kommentar)
                    tmpCommand.Parameters.AddWithValue("@OrganisationsTypCode", OrganisationsTypCode)
                    tmpCommand.Parameters.AddWithValue("@BrancheCode", IstDBNull(BrancheCode, DBNull.Value))
                    tmpCommand.Parameters.AddWithValue("@OrgIdUnternehmen", IstDBNull(OrgIdUnternehmen, DBNull.Value))
                    tmpCommand.Parameters.AddWithValue("@OrgIdVater", IstDBNull(OrgIdVater, DBNull.Value))
                    tmpCommand.Parameters.AddWithValue("@PositionInEbene", PositionInEbene)
                    tmpCommand.Parameters.AddWithValue("@ErstelltAm", IstDBNull(ErstelltAm, DBNull.Value))
                    ' When a user is logged in, that user's Id replaces the stored creator and
                    ' editor Ids on insert.
                    tmpCommand.Parameters.AddWithValue("@ErstelltDurchBenutzerId", If(AktuellerBenutzer Is Nothing, IstDBNull(ErstelltDurchBenutzerId, DBNull.Value), IstDBNull(AktuellerBenutzer.Id, DBNull.Value)))
                    tmpCommand.Parameters.AddWithValue("@GeaendertAm", IstDBNull(GeaendertAm, DBNull.Value))
                    tmpCommand.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(AktuellerBenutzer Is Nothing, IstDBNull(GeaendertDurchBenutzerId, DBNull.Value), IstDBNull(AktuellerBenutzer.Id, DBNull.Value)))
                    tmpCommand.Parameters.AddWithValue("@IstMuster", IstMuster)
                    tmpCommand.Parameters.AddWithValue("@AktivStatusCode", AktivStatusCode)
                    tmpCommand.Parameters.AddWithValue("@Stand", Stand)
                    tmpCommand.Parameters.AddWithValue("@GesperrtAm", IstDBNull(GesperrtAm, DBNull.Value))
                    tmpCommand.Parameters.AddWithValue("@GesperrtDurchBenutzerId", IstDBNull(GesperrtDurchBenutzerId, DBNull.Value))
                    DebugPrintSqlQuery(tmpCommand)
                    ' The returned identity becomes this object's Id, so later calls take the
                    ' update path and child saves use the new Id.
                    Id = tmpCommand.ExecuteScalar
                    rv.Success = True
                End Using
            Catch ex As Exception
                rv.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        Else
            'update
            Try
                ' Update path keyed by Id. OUTPUT INSERTED.GeaendertAm returns the stored
                ' timestamp, and no row comes back when no record has this Id.
                Using tmpCommand As New SqlClient.SqlCommand("UPDATE Organisationseinheit SET 
                                                                Uuid = @Uuid,
                                                                Bezeichnung1 = @Bezeichnung1, 
                                                                Bezeichnung2 = @Bezeichnung2, 
                                                                Bezeichnung3 = @Bezeichnung3, 
                                                                Anschrift1 = @Anschrift1,
                                                                Anschrift2 = @Anschrift2,
                                                                Anschrift3 = @Anschrift3,
                                                                Logo = @Logo, 
                                                                Icon = @Icon, 
                                                                Kommentar = @Kommentar,
                                                                OrganisationsTypCode = @OrganisationsTypCode,
                                                                BrancheCode = @BrancheCode,
                                                                OrgIdUnternehmen = @OrgIdUnternehmen,
                                                                OrgIdVater = @OrgIdVater,
                                                                PositionInEbene = @PositionInEbene,
                                                                ErstelltAm = ISNULL(@ErstelltAm, GETDATE()),
                                                                ErstelltDurchBenutzerId = @ErstelltDurchBenutzerId,                                                                
                                                                GeaendertAm = ISNULL(@GeaendertAm, GETDATE()),
                                                                GeaendertDurchBenutzerId = @GeaendertDurchBenutzerId,
                                                                IstMuster = @IstMuster,
                                                                AktivStatusCode = @AktivStatusCode,
                                                                Stand = @Stand,
                                                                GesperrtAm = @GesperrtAm,
                                                                GesperrtDurchBenutzerId = @GesperrtDurchBenutzerId
                                                                OUTPUT INSERTED.GeaendertAm
                                                                WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                    tmpCommand.Parameters.AddWithValue("@Id", Id)
                    tmpCommand.Parameters.AddWithValue("@Uuid", Uuid)
                    tmpCommand.Parameters.AddWithValue("@Bezeichnung1", Bezeichnung1)
                    tmpCommand.Parameters.AddWithValue("@Bezeichnung2", Bezeichnung2)
                    tmpCommand.Parameters.AddWithValue("@Bezeichnung3", Bezeichnung3)
                    tmpCommand.Parameters.AddWithValue("@Anschrift1", Anschrift1)
                    tmpCommand.Parameters.AddWithValue("@Anschrift2", Anschrift2)
                    tmpCommand.Parameters.AddWithValue("@Anschrift3", Anschrift3)
                    tmpCommand.Parameters.AddWithValue("@Logo", Logo)
                    tmpCommand.Parameters.AddWithValue("@Icon", Icon)
                    tmpCommand.Parameters.AddWithValue("@Kommentar", Kommentar)
                    tmpCommand.Parameters.AddWithValue("@OrganisationsTypCode", OrganisationsTypCode)
                    tmpCommand.Parameters.AddWithValue("@BrancheCode", IstDBNull(BrancheCode, DBNull.Value))
                    tmpCommand.Parameters.AddWithValue("@OrgIdUnternehmen", IstDBNull(OrgIdUnternehmen, DBNull.Value))
                    tmpCommand.Parameters.AddWithValue("@OrgIdVater", IstDBNull(OrgIdVater, DBNull.Value))
                    tmpCommand.Parameters.AddWithValue("@PositionInEbene", PositionInEbene)
                    tmpCommand.Parameters.AddWithValue("@ErstelltAm", IstDBNull(ErstelltAm, DBNull.Value))
                    ' On update the creator Id is written back from the object, while the insert
                    ' path takes it from the current user.
                    tmpCommand.Parameters.AddWithValue("@ErstelltDurchBenutzerId", IstDBNull(ErstelltDurchBenutzerId, DBNull.Value))
                    ' DBNull while GeaendertAmAktualisieren is True, so ISNULL stamps GETDATE().
                    ' When False, the object's own timestamp is kept, or GETDATE() is used if it
                    ' is Nothing.
                    tmpCommand.Parameters.AddWithValue("@GeaendertAm", If(GeaendertAmAktualisieren, DBNull.Value, IstDBNull(GeaendertAm, DBNull.Value)))
                    tmpCommand.Parameters.AddWithValue("@GeaendertDurchBenutzerId", If(AktuellerBenutzer Is Nothing, IstDBNull(GeaendertDurchBenutzerId, DBNull.Value), IstDBNull(AktuellerBenutzer.Id, DBNull.Value)))
                    tmpCommand.Parameters.AddWithValue("@IstMuster", IstMuster)
                    tmpCommand.Parameters.AddWithValue("@AktivStatusCode", AktivStatusCode)
                    tmpCommand.Parameters.AddWithValue("@Stand", Stand)
                    tmpCommand.Parameters.AddWithValue("@GesperrtAm", IstDBNull(GesperrtAm, DBNull.Value))
                    tmpCommand.Parameters.AddWithValue("@GesperrtDurchBenutzerId", IstDBNull(GesperrtDurchBenutzerId, DBNull.Value))
                    DebugPrintSqlQuery(tmpCommand)
                    Dim tmpScalar = tmpCommand.ExecuteScalar
                    ' Nothing from ExecuteScalar means no row matched the Id, which counts as
                    ' failure.
                    If tmpScalar Is Nothing Then
                        rv.SetValues(False, "Der Datensatz konnte nicht aktualisiert werden.")
                    Else
                        ' Keeps the object in step with the stored timestamp.
                        GeaendertAm = tmpScalar
                        rv.Success = True
                    End If
                End Using
            Catch ex As Exception
                rv.SetValues(False, ex.Message)
                NLogger.Log.Error(ex)
            End Try
        End If
        ' Children are saved only after this row succeeded, so they see its final Id. Personnel
        ' come first, because the risk-assessment saves rely on the write-back into
        ' BereichImport.PersonalImport, as the comment in PersonallisteSpeichern states. The
        ' children's results do not change rv.
        If rv = True Then
            If untergeordneteSpeichern Then
                PersonallisteSpeichern()
                OrganisationseinheitenSpeichern(untergeordneteSpeichern)
                GefaehrdungsbeurteilungenSpeichern(untergeordneteSpeichern)
                OrganisationsDokumenteSpeichern(untergeordneteSpeichern)
            End If
        End If
        NLogger.Log.Debug("Speichern von ID '" & Id.ToString & "' " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function

    ''' <summary>
    ''' Löscht den Datensatz (ggfs. auch Unterdatensätze) aus der DB.
    ''' </summary>
    Public Function LoeschenRekursiv() As ReturnValue
        ' Deletes bottom-up: this unit's assessments and documents, then for a company every
        ' person whose UnternehmensId is this Id, then each child unit recursively, and this
        ' unit's own row last. The children's results are ignored; the return value is that of the
        ' final LoeschenInDB.
        NLogger.Log.Trace("")
        Dim rvResult As New ReturnValue(False, "")
        Try
            Dim rv As New ReturnValue(False, "")
            'GBs löschen
            For Each gfb In Gefaehrdungsbeurteilungen
                gfb.LoeschenInDB()
            Next
            'Dokumente löschen
            For Each dok In OrganisationsDokumente
                dok.LoeschenInDB()
            Next
            'Personal löschen, wenn Organisationsebene
            If IstUnternehmen Then
                ' ToList takes a snapshot, so the loop does not enumerate the shared list while
                ' persons are deleted.
                For Each prs In Personal.PersonalListe.Where(Function(prs1) prs1.UnternehmensId = Id).ToList
                    prs.LoeschenInDB()
                Next
            End If
            'Unter-OEs löschen
            For Each oe In Organisationseinheiten
                oe.LoeschenRekursiv()
            Next
            rvResult = LoeschenInDB()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rvResult.SetValues(False, ex.Message)
        End Try
        Return rvResult
    End Function

    ''' <summary>
    ''' Löscht den Datensatz aus der DB
    ''' </summary>
    Public Function LoeschenInDB() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")
        Try
            ' Deletes only this row. Dependent rows are handled by LoeschenRekursiv.
            Using tmpcommand As New SqlClient.SqlCommand("DELETE FROM Organisationseinheit WHERE Id = @Id", DatabaseConnectionManager.CurrentConnection)
                tmpcommand.Parameters.AddWithValue("@Id", Id)
                DebugPrintSqlQuery(tmpcommand)
                ' Zero affected rows, for example for an Id that was never saved, is reported as
                ' failure.
                If tmpcommand.ExecuteNonQuery() = 0 Then
                    rv.SetValues(False, "Der Datensatz konnte nicht gelöscht werden.")
                Else
                    rv.Success = True
                End If
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try
        NLogger.Log.Debug("Löschen von ID '" & Id.ToString & "' " & If(rv.Success, "erfolgreich.", "fehlgeschlagen."))
        Return rv
    End Function

#Region "Sperren/Entsperrrn"

    ''' <summary>
    ''' Sperren des Datensatzes durch den AktuellerBenutzer.
    ''' </summary>
    Public Function Sperren() As ReturnValue
        Dim rv As New ReturnValue(False, "")
        Try
            GeaendertAmAktualisieren = False
            ' The caller must set the lock owner beforehand. Without a positive
            ' GesperrtDurchBenutzerId nothing is saved.
            If GesperrtDurchBenutzerId Is Nothing OrElse GesperrtDurchBenutzerId <= 0 Then
                rv.SetValues(False, "Kein Benutzer festgelegt, der den Datensatz bearbeiten soll.")
            Else
                GesperrtAm = Now
                ' The save writes both lock columns together with every other field of the object.
                rv = SpeichernInDB()
            End If
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
        Finally
            ' Restored in Finally, so later saves stamp GeaendertAm again, even after an
            ' exception.
            GeaendertAmAktualisieren = True
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Entsperren des Datensatzes.
    ''' </summary>
    Public Function Entsperren() As ReturnValue
        Dim rv As New ReturnValue(False, "")
        Try
            GeaendertAmAktualisieren = False
            GesperrtDurchBenutzerId = Nothing
            GesperrtAm = Nothing
            ' Clears the lock and saves; the other fields of the object are written as well.
            rv = SpeichernInDB()
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
        Finally
            GeaendertAmAktualisieren = True
        End Try
        Return rv
    End Function

#End Region

#End Region

#Region "Hilfsfunktionen"

    ''' <summary>
    ''' Hilfsfunktion zur Ermittlung der nächsten (nicht vorhandenen) PositionInEbene unterhalb der übergeordneten Organisationseinheit (OrgIdVater)
    ''' </summary>
    ''' <returns>Int - erste nicht belegte PositionInEbene</returns>
    Public Function PositionInEbeneErmittelnAusDatenbank() As Integer
        NLogger.Log.Trace("")
        ' Positions are the maximum plus one, not the first gap: siblings at 1, 2 and 5 give 6.
        ' With no children MAX returns NULL, which IstDBNull maps to 0, so the result is 1. An
        ' error also returns the default 1.
        Dim result As Integer = 1
        Try
            Using tmpCommand As New SqlClient.SqlCommand("SELECT MAX(PositionInEbene) FROM Organisationseinheit
                                                         WHERE OrgIdVater = @OrgIdVater", DatabaseConnectionManager.CurrentConnection)
                ' Filters on this unit's Id, so the method answers for this unit's children, not
                ' for its siblings.
                tmpCommand.Parameters.Add(New SqlClient.SqlParameter("@OrgIdVater", Id))
                Dim da As New SqlClient.SqlDataAdapter(tmpCommand)
                Dim dt As New DataTable
                da.Fill(dt)
                result = IstDBNull(dt.Rows(0)(0), 0) + 1
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Eine tiefe Kopie der Organisationseinheit erstellen.
    ''' </summary>
    ''' <param name="idNullSetzen">Die Id auf 0 setzen (default ist <c>false</c>).</param>
    ''' <param name="untergeordneteOEsKopieren">Untergeordnete Organisationseinheiten kopieren (default ist <c>true</c>).</param>
    ''' <param name="untergeordneteGBsKopieren">Untergeordnete Gefährdungsbeurteilungen kopieren (default ist <c>true</c>).</param>
    ''' <param name="untergeordneteDOKsKopieren">Untergeordnete Dokumente kopieren (default ist <c>true</c>).</param>
    ''' <param name="untergeordnetesPersonalKopieren">Untergeordnetes Personal kopieren (default ist <c>false</c>).</param>
    ''' <returns><c>Organisationseinheit</c></returns>
    Public Function Copy(Optional idNullSetzen As Boolean = False, Optional untergeordneteOEsKopieren As Boolean = True, Optional untergeordneteGBsKopieren As Boolean = True, Optional untergeordneteDOKsKopieren As Boolean = True, Optional untergeordnetesPersonalKopieren As Boolean = False) As Organisationseinheit
        Dim result = New Organisationseinheit

        Try
            ' MemberwiseClone copies every field, including the references of the cached lists.
            ' Each list is therefore replaced by a new one below, so the clone never shares a list
            ' with the original.
            result = DirectCast(Me.MemberwiseClone(), Organisationseinheit)
            ' With idNullSetzen the copy loses its Id, parent, company and Uuid, so its save
            ' inserts a new row with a new Uuid. The same flag is passed to every copied child.
            If idNullSetzen Then
                result.Id = 0
                result.OrgIdVater = Nothing
                result.OrgIdUnternehmen = Nothing
                result.Uuid = Nothing
            End If
            result._Organisationseinheiten = New List(Of Organisationseinheit)
            If untergeordneteOEsKopieren Then
                ' Reading Organisationseinheiten loads the children if needed. Each child is
                ' copied with the same options, so the copy is recursive.
                For Each oe In Me.Organisationseinheiten
                    Dim oeNeu = oe.Copy(idNullSetzen, untergeordneteOEsKopieren, untergeordneteGBsKopieren, untergeordneteDOKsKopieren, untergeordnetesPersonalKopieren)
                    result._Organisationseinheiten.Add(oeNeu)
                Next
            End If
            result._Gefaehrdungsbeurteilungen = New List(Of GefaehrdungsBeurteilung)
            If untergeordneteGBsKopieren Then
                For Each gfb In Me.Gefaehrdungsbeurteilungen
                    ' Only items whose OrgId equals this unit's Id are copied; other entries in
                    ' the loaded list are skipped. Documents follow the same rule.
                    If gfb.OrgId = Id Then
                        Dim gfbNeu = gfb.Copy(idNullSetzen)
                        result._Gefaehrdungsbeurteilungen.Add(gfbNeu)
                    End If
                Next
            End If
            result._OrganisationsDokumente = New List(Of OrganisationsDokument)
            If untergeordneteDOKsKopieren Then
                For Each dok In Me.OrganisationsDokumente
                    If dok.OrgId = Id Then
                        Dim dokNeu = dok.Copy(idNullSetzen)
                        result._OrganisationsDokumente.Add(dokNeu)
                    End If
                Next
            End If
            result._Personalliste = New List(Of Personal)
            ' Personnel are copied only for companies and only when requested. If the original has
            ' no list yet, the list is loaded and kept on the original as well.
            If untergeordnetesPersonalKopieren AndAlso IstUnternehmen Then
                If _Personalliste Is Nothing Then _Personalliste = Personal.PersonalListeGefiltert(Id, False)
                For Each tmpPersonal In _Personalliste
                    Dim tmpPersonalNeu As Personal = tmpPersonal.Copy(idNullSetzen)
                    result._Personalliste.Add(tmpPersonalNeu)
                Next
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' On an error the user sees a message, and the partly filled copy is still returned.
            AuswahlDialog.SingleUse("Fehler beim Kopieren der Organisationseinheit!" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Import einer Organisationseinheit (incl. Gefährdungsbeurteilungen und Personal) aus einem XML-String
    ''' </summary>
    ''' <param name="input">XML-String, der zu exportierende Daten enthält.</param>
    ''' <param name="typ">ImExportObjektTyp zur Unterscheidung, ob Datei oder Ausschnitt geladen wird.</param>
    ''' <param name="abgleichOption">Beschreibt, ob und wie der Abgleich von ImportDaten mit vorhandenen Datenbestand erfolgen soll.</param>
    ''' <returns>Information über das Ausführungsergebnis in <see cref="ReturnValue"></see></returns>
    Public Function ImportAusString(ByRef input As String, Optional typ As ImExportObjektTyp = ImExportObjektTyp.Organisationseinheit, Optional abgleichOption As ImportAbgleichOption = ImportAbgleichOption.EinfachImportieren) As ReturnValue
        ' Reads the block format written by ExportAlsString and fills this object's fields. It
        ' then imports the personnel (companies only), risk assessments, documents and child units
        ' from their sections. Apart from the optional LadenAusDB, nothing is read from or written
        ' to the database here. It returns failure for an empty input or a missing Uuid.
        NLogger.Log.Trace("")
        NLogger.Log.Debug("IMPORT input.length: " & input.Length)
        Dim rv As New ReturnValue(False, "")
        Try
            If Not input.Trim = "" Then
                Dim text As String = ""
                Dim tmpString As String = ""
                ' Error limit for the section loops below. It stays 99 unless the unit is a
                ' company; there it is lowered to 3 before the personnel loop and stays 3 for the
                ' later loops.
                Dim anzahlMaximum As Integer = 99
                Dim anzahlFehler As Integer = 0
                Dim anzahlErfolge As Integer = 0
                'Grunddaten laden
                If input.Trim.IndexOf("<ORGANISATIONSEINHEIT {") = 0 Then
                    tmpString = StringZuschneiden(input, "<ORGANISATIONSEINHEIT {", "}>", True, False, True)
                End If
                ' TryParse writes straight into Uuid, and a failed parse is reset to Guid.Empty.
                If tmpString = "" OrElse Not Guid.TryParse(tmpString, Uuid) Then
                    Uuid = Guid.Empty
                End If
                NLogger.Log.Debug("OE Uuid: " & Uuid.ToString.ToUpper)
                If Uuid <> Guid.Empty Then
                    'Einzelobjekt aus end-Tag extrahieren
                    If abgleichOption > 0 Then
                        If LadenAusDB(-1, Uuid) = True Then
                            rv.SetValues(True, "Aus DB geladen.")
                        End If
                    End If
                    ' Cuts out the text between this unit's own start and end tags, keyed by its
                    ' upper-case Uuid. Nested units with other Uuids stay inside the text for the
                    ' section parsing below.
                    text = StringZuschneiden(input, "<ORGANISATIONSEINHEIT {" & Uuid.ToString.ToUpper & "}>", "</ORGANISATIONSEINHEIT {" & Uuid.ToString.ToUpper & "}>", True, True, True)
                    ' UuidImport keeps the Uuid read from the import text.
                    UuidImport = Uuid
                Else
                    rv.SetValues(False, "UUID nicht gefunden")
                    Exit Try
                End If
                tmpString = StringZuschneiden(text, "<ORGANISATIONSTYPID>", "</ORGANISATIONSTYPID>", True, False, True).Trim
                If Not tmpString = "" Then
                    ' Passing the OrganisationsTyp property ByRef makes VB copy the parsed value
                    ' back through its setter, which updates OrganisationsTypCode. Names match
                    ' case-insensitively. A numeric string such as "99" parses but is not defined,
                    ' so IsDefined sends it to the fallback 2.
                    Dim success As Boolean = [Enum].TryParse(Of Organisationstyp)(tmpString, True, OrganisationsTyp)
                    If success AndAlso [Enum].IsDefined(GetType(Organisationstyp), OrganisationsTypCode) Then
                    Else
                        OrganisationsTypCode = 2
                    End If
                Else
                    OrganisationsTypCode = 2
                End If
                tmpString = StringZuschneiden(text, "<POSITIONINEBENE>", "</POSITIONINEBENE>", True, False, True).Trim
                ' Integer.TryParse writes 0 on failure, and that 0 is replaced by 1.
                If Not Integer.TryParse(tmpString, PositionInEbene) Then
                    PositionInEbene = 1
                End If
                Bezeichnung1 = StringZuschneiden(text, "<BEZEICHNUNG1>", "</BEZEICHNUNG1>", True, False, True).Trim
                Bezeichnung2 = StringZuschneiden(text, "<BEZEICHNUNG2>", "</BEZEICHNUNG2>", True, False, True).Trim
                Bezeichnung3 = StringZuschneiden(text, "<BEZEICHNUNG3>", "</BEZEICHNUNG3>", True, False, True).Trim
                Anschrift1 = StringZuschneiden(text, "<ANSCHRIFT1>", "</ANSCHRIFT1>", True, False, True).Trim
                Anschrift2 = StringZuschneiden(text, "<ANSCHRIFT2>", "</ANSCHRIFT2>", True, False, True).Trim
                Anschrift3 = StringZuschneiden(text, "<ANSCHRIFT3>", "</ANSCHRIFT3>", True, False, True).Trim
                '3.0 Kommentar nur ins Grunddokument import/Übernehmen
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    Kommentar = StringZuschneiden(text, "<KOMMENTAR>", "</KOMMENTAR>", True, False, True).Trim
                ElseIf typ = ImExportObjektTyp.Muster Then
                    Kommentar = ""
                End If
                '3.0 Laden immer zulassen
                Logo = StringZuschneiden(text, "<LOGO>", "</LOGO>", True, False, True).Trim
                Icon = StringZuschneiden(text, "<ICON>", "</ICON>", True, False, True).Trim
                NLogger.Log.Debug("OE Bezeichnung1: " & Bezeichnung1)
                tmpString = StringZuschneiden(text, "<AKTIVSTATUSCODE>", "</AKTIVSTATUSCODE>", True, False, True).Trim
                ' An empty or non-numeric status falls back to 1.
                If tmpString = "" OrElse Not Integer.TryParse(tmpString, AktivStatusCode) Then
                    AktivStatusCode = 1
                End If
                tmpString = StringZuschneiden(text, "<ISTMUSTER>", "</ISTMUSTER>", True, False, True).Trim
                ' An empty or invalid value falls back to True before the mode rule below sets the
                ' final value.
                If tmpString = "" OrElse Not Boolean.TryParse(tmpString, IstMuster) Then
                    IstMuster = True
                End If
                ' The tag value survives only in Anwender mode for a Muster import.
                ' Anwender with any other type forces False, and every other mode forces
                ' True.
                Select Case AktuellerBetriebsmodus
                    Case Betriebsmodus.Anwender
                        If Not typ = ImExportObjektTyp.Muster Then IstMuster = False
                    Case Else
                        IstMuster = True
                End Select
                '3.0 Sperren in der Anwendung. Import als ggfs. neue Muster der Redaktion
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion AndAlso Not AktuellerBenutzer Is Nothing Then
                    GesperrtDurchBenutzerId = AktuellerBenutzer.Id
                    GesperrtAm = Now
                End If
                Stand = StringZuschneiden(text, "<STAND>", "</STAND>", True, False, True).Trim
                ' Branche and personnel are parsed only when the type read above is a company.
                If IstUnternehmen Then
                    tmpString = StringZuschneiden(text, "<BRANCHE>", "</BRANCHE>", True, False, True).Trim
                    If Not tmpString = "" Then
                        ' Same ByRef pattern as for the type: the Branche setter stores the parsed
                        ' value in BrancheCode, and undefined or unparsable values become Keine.
                        Dim success As Boolean = [Enum].TryParse(Of Branche)(tmpString, True, Branche)
                        If success AndAlso [Enum].IsDefined(GetType(Branche), BrancheCode) Then
                        Else
                            Branche = Branche.Keine
                        End If
                    Else
                        Branche = Branche.Keine
                    End If
                    'Personal laden
                    Dim personalText = StringZuschneiden(text, "<PERSONALLISTE {" & Uuid.ToString.ToUpper & "}>", "</PERSONALLISTE {" & Uuid.ToString.ToUpper & "}>", True, False, True).Trim
                    anzahlMaximum = 3
                    anzahlFehler = 0
                    anzahlErfolge = 0
                    ' Nothing in this loop shortens personalText. It ends only when the called
                    ' import empties the string, or once anzahlFehler reaches anzahlMaximum.
                    While personalText.Length > 0
                        '3.0 Cuttof, um bei fehlenden Werten Endlos-Schleifen zu verhindern. Maximal xx Fehler verzeihen.
                        If anzahlFehler >= anzahlMaximum Then
                            Exit While
                        End If
                        Dim prs As New Personal
                        If prs.ImportAusString(personalText) = True Then
                            ' The list is created on the first success. A company without
                            ' personnel therefore keeps _Personalliste as Nothing, and
                            ' PersonallisteSpeichern does nothing.
                            If _Personalliste Is Nothing Then _Personalliste = New List(Of Personal)
                            _Personalliste.Add(prs)
                            anzahlErfolge += 1
                        Else
                            anzahlFehler += 1
                        End If
                    End While
                End If
                'Gefährdungsbeurteilungen
                Dim gfbText = StringZuschneiden(text, "<GEFAEHRDUNGSBEURTEILUNGEN {" & Uuid.ToString.ToUpper & "}>", "</GEFAEHRDUNGSBEURTEILUNGEN {" & Uuid.ToString.ToUpper & "}>", True, False, True).Trim
                anzahlFehler = 0
                anzahlErfolge = 0
                ' Unlike the personnel list, the assessment, document and unit lists are created
                ' even when their section is empty. After an import they are never Nothing, so the
                ' lazy getters no longer read the database.
                If _Gefaehrdungsbeurteilungen Is Nothing Then _Gefaehrdungsbeurteilungen = New List(Of GefaehrdungsBeurteilung)
                While gfbText.Length > 0
                    '3.0 Cuttof, um bei fehlenden Werten Endlos-Schleifen zu verhindern. Maximal xx Fehler verzeihen.
                    If anzahlFehler >= anzahlMaximum Then
                        Exit While
                    End If
                    Dim gfb As New GefaehrdungsBeurteilung
                    ' The assessment import receives the whole remaining section and the matching
                    ' option.
                    If gfb.ImportAusString(gfbText, abgleichOption) = True Then
                        _Gefaehrdungsbeurteilungen.Add(gfb)
                        anzahlErfolge += 1
                    Else
                        anzahlFehler += 1
                    End If
                End While
                'Dokumente
                Dim dokText = StringZuschneiden(text, "<ORGANISATIONSDOKUMENTE {" & Uuid.ToString.ToUpper & "}>", "</ORGANISATIONSDOKUMENTE {" & Uuid.ToString.ToUpper & "}>", True, False, True).Trim
                anzahlFehler = 0
                anzahlErfolge = 0
                If _OrganisationsDokumente Is Nothing Then _OrganisationsDokumente = New List(Of OrganisationsDokument)
                While dokText.Length > 0
                    '3.0 Cuttof, um bei fehlenden Werten Endlos-Schleifen zu verhindern. Maximal xx Fehler verzeihen.
                    If anzahlFehler >= anzahlMaximum Then
                        Exit While
                    End If
                    Dim dok As New OrganisationsDokument
                    ' Each document receives only the text of one ORGANISATIONSDOKUMENT block cut
                    ' from dokText.
                    If dok.ImportAusString(StringZuschneiden(dokText, "<ORGANISATIONSDOKUMENT>", "</ORGANISATIONSDOKUMENT>", True, True, True), False) = True Then
                        _OrganisationsDokumente.Add(dok)
                        anzahlErfolge += 1
                    Else
                        anzahlFehler += 1
                    End If
                End While
                'Untergeordnete Organisationseinheiten
                Dim oeList = StringZuschneiden(text, "<ORGANISATIONSEINHEITEN {" & Uuid.ToString.ToUpper & "}>", "</ORGANISATIONSEINHEITEN {" & Uuid.ToString.ToUpper & "}>", False, True, True).Trim
                oeList = oeList.Trim
                anzahlFehler = 0
                anzahlErfolge = 0
                NLogger.Log.Debug("import-schleife - davor - input.length " & input.Length)
                NLogger.Log.Debug("import-schleife - davor - oeList.length " & oeList.Length)
                If _Organisationseinheiten Is Nothing Then _Organisationseinheiten = New List(Of Organisationseinheit)
                ' oeList is passed ByRef into the child's ImportAusString, the only call in this
                ' loop that can shrink it. Otherwise the loop ends once anzahlFehler reaches
                ' anzahlMaximum.
                While oeList.Length > 0
                    '3.0 Cuttof, um bei fehlenden Werten Endlos-Schleifen zu verhindern. Maximal xx Fehler verzeihen.
                    If anzahlFehler >= anzahlMaximum Then
                        Exit While
                    End If
                    Dim oe As New Organisationseinheit
                    Dim rvOE As New ReturnValue(False, "")
                    ' Child units are imported with the same type and option, so the import
                    ' recurses down the tree.
                    If oe.ImportAusString(oeList, typ, abgleichOption) = True Then
                        NLogger.Log.Debug("import-schleife - angehängt: " & Bezeichnung1 & " -> " & oe.Bezeichnung1)
                        _Organisationseinheiten.Add(oe)
                        anzahlErfolge += 1
                    Else
                        anzahlFehler += 1
                    End If
                    NLogger.Log.Debug("import-schleife - ende - oeList.length " & oeList.Length)
                End While
                NLogger.Log.Debug("import-schleife - danach - input.length " & input.Length)
                NLogger.Log.Debug("import-schleife - danach - oeList.length " & oeList.Length)
                ' Success does not depend on how many section entries failed. The counters are
                ' only used for the loop limits.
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
    ''' Export der Organisationseinheit als XML-String.
    ''' </summary>
    ''' <param name="optionen">Objekt zur Definition, welche Daten mit exportiert werden sollen.</param>
    ''' <returns>Information über das Ausführungsergebnis in <see cref="ReturnValue"></see></returns>
    Public Function ExportAlsString(optionen As ImExportOptionen) As ReturnValue
        ' Serialises in the tag format ImportAusString reads. It writes the basic fields first,
        ' then for companies Branche and optional personnel, then assessments, documents and child
        ' units. Each section is wrapped in tags carrying this unit's upper-case Uuid. Child
        ' exports that fail are left out without notice.
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")
        Dim sb As New Text.StringBuilder

        Try
            sb.AppendLine("<ORGANISATIONSEINHEIT {" & Uuid.ToString.ToUpper & "}>")
            sb.AppendLine(StringZusammenfuegen(OrganisationsTypCode.ToString, "<ORGANISATIONSTYPID>", "</ORGANISATIONSTYPID>"))
            sb.AppendLine(StringZusammenfuegen(PositionInEbene.ToString, "<POSITIONINEBENE>", "</POSITIONINEBENE>"))
            sb.AppendLine(StringZusammenfuegen(Bezeichnung1.Trim, "<BEZEICHNUNG1>", "</BEZEICHNUNG1>"))
            sb.AppendLine(StringZusammenfuegen(Bezeichnung2.Trim, "<BEZEICHNUNG2>", "</BEZEICHNUNG2>"))
            sb.AppendLine(StringZusammenfuegen(Bezeichnung3.Trim, "<BEZEICHNUNG3>", "</BEZEICHNUNG3>"))
            sb.AppendLine(StringZusammenfuegen(Anschrift1.Trim, "<ANSCHRIFT1>", "</ANSCHRIFT1>"))
            sb.AppendLine(StringZusammenfuegen(Anschrift2.Trim, "<ANSCHRIFT2>", "</ANSCHRIFT2>"))
            sb.AppendLine(StringZusammenfuegen(Anschrift3.Trim, "<ANSCHRIFT3>", "</ANSCHRIFT3>"))
            '3.0 Versand in die Redaktion oder so (nicht im Redaktion exportieren)
            If Not AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                sb.AppendLine(StringZusammenfuegen(Kommentar.Trim, "<KOMMENTAR>", "</KOMMENTAR>"))
            End If
            sb.AppendLine(StringZusammenfuegen(Logo.Trim, "<LOGO>", "</LOGO>"))
            sb.AppendLine(StringZusammenfuegen(Icon.Trim, "<ICON>", "</ICON>"))
            sb.AppendLine(StringZusammenfuegen(AktivStatusCode.ToString, "<AKTIVSTATUSCODE>", "</AKTIVSTATUSCODE>"))
            sb.AppendLine(StringZusammenfuegen(IstMuster.ToString, "<ISTMUSTER>", "</ISTMUSTER>"))
            sb.AppendLine(StringZusammenfuegen(Stand.Trim, "<STAND>", "</STAND>"))
            Dim rvTemp As New ReturnValue(False, "")
            If IstUnternehmen Then
                'Personal nur bei Unternehmen exportieren
                If BrancheCode.HasValue Then
                    If BrancheCode > 0 Then
                        sb.AppendLine(StringZusammenfuegen(BrancheCode.ToString, "<BRANCHE>", "</BRANCHE>"))
                    Else
                        sb.AppendLine(StringZusammenfuegen("", "<BRANCHE>", "</BRANCHE>"))
                    End If
                Else
                    sb.AppendLine(StringZusammenfuegen("", "<BRANCHE>", "</BRANCHE>"))
                End If
                ' Personnel are exported only for companies, outside Redaktion mode, and when
                ' optionen.Namen is set.
                If Not AktuellerBetriebsmodus = Betriebsmodus.Redaktion AndAlso optionen.Namen AndAlso IstUnternehmen Then
                    'Neuladen, um alle Mitarbeiter vollständig zu laden.
                    Dim Personalliste As New List(Of Personal)(From p In Personal.PersonalListeGefiltert(-1, True)
                                                               Where p.UnternehmensId = Id Order By p.DisplayMember)

                    ' The section is written only when the company has at least one person, in
                    ' DisplayMember order.
                    If Personalliste.Count > 0 Then
                        sb.AppendLine("<PERSONALLISTE {" & Uuid.ToString.ToUpper & "}>")
                        For Each prs In Personalliste
                            rvTemp = prs.ExportAlsString(False)
                            If rvTemp = True Then
                                sb.AppendLine(rvTemp.Message)
                            End If
                        Next
                        sb.AppendLine("</PERSONALLISTE {" & Uuid.ToString.ToUpper & "}>")
                    End If
                End If
            End If
            'Gefaehrdungsbeurteilungen werden getrennt geladen, daher keine rekursive Speicherung.
            Dim gfbList As List(Of GefaehrdungsBeurteilung) = GefaehrdungsBeurteilung.ListeLadenAusDB(Id, False)
            ' The assessments are read fresh from the database rather than from the cached list,
            ' so unsaved changes held in memory are not exported.
            If gfbList.Count > 0 Then
                sb.AppendLine("<GEFAEHRDUNGSBEURTEILUNGEN {" & Uuid.ToString.ToUpper & "}>")
                For Each gfb In gfbList
                    rvTemp = gfb.ExportAlsString(optionen)
                    If rvTemp.Success = True Then
                        sb.AppendLine(rvTemp.Message)
                    End If
                Next
                sb.AppendLine("</GEFAEHRDUNGSBEURTEILUNGEN {" & Uuid.ToString.ToUpper & "}>")
            End If

            'Dokumente
            If optionen.BilderDateien Or optionen.BilderVerweise Then
                Dim dokList As List(Of OrganisationsDokument) = OrganisationsDokument.ListeLadenAusDB(Id, False)
                If dokList.Count > 0 Then
                    sb.AppendLine("<ORGANISATIONSDOKUMENTE {" & Uuid.ToString.ToUpper & "}>")
                    For Each dok In dokList
                        rvTemp = dok.ExportAlsString()
                        If rvTemp.Success = True Then
                            sb.AppendLine(rvTemp.Message)
                        End If
                    Next
                    sb.AppendLine("</ORGANISATIONSDOKUMENTE {" & Uuid.ToString.ToUpper & "}>")
                End If
            End If

            'Organisationseinheiten
            If Organisationseinheiten.Count > 0 Then
                sb.AppendLine("<ORGANISATIONSEINHEITEN {" & Uuid.ToString.ToUpper & "}>")
                For Each oe In Organisationseinheiten
                    rvTemp = oe.ExportAlsString(optionen)
                    If rvTemp.Success = True Then
                        sb.AppendLine(rvTemp.Message)
                    End If
                Next
                sb.AppendLine("</ORGANISATIONSEINHEITEN {" & Uuid.ToString.ToUpper & "}>")
            End If

            sb.AppendLine("</ORGANISATIONSEINHEIT {" & Uuid.ToString.ToUpper & "}>")
            ' On success the Message of the ReturnValue carries the whole tag text.
            rv.SetValues(True, sb.ToString)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        End Try
        Return rv
    End Function

#End Region


#Region "Shared Functions"

    ''' <summary>
    ''' Brotkrümel-Pfad der aktuellen Organisationseinheit ermitteln
    ''' </summary>
    ''' <param name="oe">Die Organisationseinheit.</param>
    ''' <returns>Brotkrümel-Pfad mit " > " als Trenner.</returns>
    Public Shared Function BrotkrumenpfadErmitteln(oe As Organisationseinheit) As String
        NLogger.Log.Trace("")
        Dim result As String = ""
        Try
            ' Builds the list from the unit up to the top and then reverses it. For "Linie" under
            ' "Halle" under "Werk", the list Linie, Halle, Werk becomes "Werk > Halle > Linie".
            ' Errors are logged and give an empty string.
            Dim tmpList As New List(Of String) From {oe.Bezeichnung1}
            tmpList.AddRange(BrotkrumenErmitteln(oe))
            tmpList.Reverse()
            result = String.Join(" > ", tmpList.ToArray)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Brotkrümel-Pfad der aktuellen Organisationseinheit ermitteln
    ''' </summary>
    ''' <param name="oe">Die Organisationseinheit.</param>
    ''' <returns>Bezeichnungen der übergeordneten Organisationseinheiten als <c>List (Of String)</c>.</returns>
    Public Shared Function BrotkrumenErmitteln(oe As Organisationseinheit) As List(Of String)
        NLogger.Log.Trace("")
        Dim result As New List(Of String)
        Try
            ' Walks upward with one database load per level until a unit has no OrgIdVater. A
            ' parent Id that cannot be loaded leaves an object with default values, so an empty
            ' name is added and the walk stops there.
            If oe.OrgIdVater.HasValue Then
                Dim org As New Organisationseinheit(oe.OrgIdVater.Value)
                result.Add(org.Bezeichnung1)
                result.AddRange(BrotkrumenErmitteln(org))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Lädt eine Liste von Organisationseinheiten aus der DB
    ''' </summary>
    ''' <param name="orgId">[optional] OrgId: Wenn angegeben, wird zu dieser Organisationseinheit die Unterstruktur geladen. Default ist laden der obersten Struktur-Ebene (OrgIdVater = Null).</param>
    ''' <param name="orgTypCode">[optional] Organisationstyp: Wenn angegeben, wird nur die Struktur für den angegebenen Typ geladen, ansonsten Root-Elemente.</param>
    ''' <param name="strukturRekursivLaden">[optional] If strukturRekursivLaden, dann wird die Unterstruktur update geladen. Default ist False!</param>
    ''' <param name="flacheListeErzeugen">[optional] If flacheListeErzeugen, dann werden die Organisationseinheiten auf allen Ebenen flach gespeichert. Impliziert strukturRekursivLaden.</param>
    ''' <returns>Liste von Organisationseinheiten </returns>
    Public Shared Function ListeLadenAusDB(Optional orgId As Integer = 0, Optional orgTypCode As Integer = 0, Optional strukturRekursivLaden As Boolean = False, Optional flacheListeErzeugen As Boolean = False) As List(Of Organisationseinheit)
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")
        Dim result As New List(Of Organisationseinheit)
        Try
            Using tmpCommand As New SqlClient.SqlCommand
                tmpCommand.Connection = DatabaseConnectionManager.CurrentConnection
                tmpCommand.CommandText = "SELECT * FROM Organisationseinheit"
                Dim CommandTextBuildCriteria As New List(Of String)
                'Ermitteln des ersten Elementes
                If orgId > 0 Then
                    If orgTypCode = Organisationstyp.Unternehmen Then
                        'Sonderfall - gesamtes Unternehmen mit allen Organisationseinheiten laden
                        CommandTextBuildCriteria.Add("OrgIdUnternehmen = @orgId")
                    Else
                        CommandTextBuildCriteria.Add("OrgIdVater = @orgId")
                    End If
                Else
                    If orgTypCode > 0 Then
                        CommandTextBuildCriteria.Add("OrganisationsTypCode = @orgTypCode")
                    End If
                End If
                If CommandTextBuildCriteria.Count > 0 Then tmpCommand.CommandText &= " WHERE " & String.Join(" And ", CommandTextBuildCriteria.ToArray)
                If orgId > 0 And Not orgTypCode = Organisationstyp.Unternehmen Then
                    tmpCommand.CommandText &= " ORDER BY PositionInEbene"
                End If
                ' Both parameters are always added; SQL Server ignores a parameter the command
                ' text does not reference.
                tmpCommand.Parameters.AddWithValue("@orgId", orgId)
                tmpCommand.Parameters.AddWithValue("@orgTypCode", orgTypCode)

                NLogger.Log.Debug("Laden von Organisationseinheit (orgId '" & orgId.ToString & "', orgTypCode '" & orgTypCode.ToString & "', strukturRekursivLaden '" & strukturRekursivLaden.ToString & "') wird ausgeführt...")
                DebugPrintSqlQuery(tmpCommand)

                'In DataTable laden
                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(tmpCommand)
                da.Fill(dt)
                NLogger.Log.Debug(dt.Rows.Count.ToString & " Zeilen geladen ...")

                For Each dataZeilenTemp As DataRow In dt.Rows
                    Dim tmp As New Organisationseinheit(dataZeilenTemp)
                    ' Company-wide lists already contain every level, so their rows are neither
                    ' expanded nor flattened.
                    If Not orgTypCode = Organisationstyp.Unternehmen Then
                        If strukturRekursivLaden Then
                            tmp.OrganisationseinheitenLaden(strukturRekursivLaden, flacheListeErzeugen)
                        End If
                        ' Descendants are added before their parent. flacheListeErzeugen alone
                        ' still adds one level, because reading Organisationseinheiten lazily
                        ' loads the direct children.
                        If flacheListeErzeugen Then
                            result.AddRange(tmp.Organisationseinheiten)
                        End If
                    End If
                    result.Add(tmp)
                Next
                rv.Success = True
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Laden von Organisationseinheit (orgId '" & orgId.ToString & "', orgTypId '" & orgTypCode.ToString & "') " & If(rv.Success, "fehlerfrei.", "fehlgeschlagen."))
        ' After an error the rows read so far are returned, or an empty list; the failure appears
        ' only in the log.
        Return result
    End Function

    ''' <summary>
    ''' Lädt eine Liste von Organisationseinheiten aus der DB anhand der GUID eines Elementes der Struktur.
    ''' </summary>
    ''' <param name="organisationseinheitUUID">[optional] OrgUUID: Wenn angegeben, wird zu dieser Organisationseinheit die Unterstruktur geladen.</param>
    ''' <param name="strukturRekursivLaden">[optional] If strukturRekursivLaden, dann wird die Unterstruktur update geladen. Default ist False!</param>
    ''' <returns>Liste von Organisationseinheiten </returns>
    Public Shared Function ListeLadenAusDB(organisationseinheitUUID As Guid, Optional strukturRekursivLaden As Boolean = False) As List(Of Organisationseinheit)
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(False, "")
        Dim result As New List(Of Organisationseinheit)
        Try
            ' An empty Guid returns an empty list without querying.
            If organisationseinheitUUID = Nothing Then Exit Try
            Using tmpCommand As New SqlClient.SqlCommand
                tmpCommand.Connection = DatabaseConnectionManager.CurrentConnection
                ' Returns every row with this Uuid, unordered, whereas LadenAusDB picks the row
                ' with the highest Stand.
                tmpCommand.CommandText = "SELECT * FROM Organisationseinheit WHERE Uuid = @organisationseinheitUUID"
                tmpCommand.Parameters.AddWithValue("@organisationseinheitUUID", organisationseinheitUUID)

                NLogger.Log.Debug("Laden von Organisationseinheit (organisationseinheitUUID {" & organisationseinheitUUID.ToString & "} wird ausgeführt...")
                DebugPrintSqlQuery(tmpCommand)

                'In DataTable laden
                Dim dt As New DataTable
                Dim da As New SqlClient.SqlDataAdapter(tmpCommand)
                da.Fill(dt)
                NLogger.Log.Debug(dt.Rows.Count.ToString & " Zeilen geladen ...")

                For Each dataZeilenTemp As DataRow In dt.Rows
                    Dim tmp As New Organisationseinheit(dataZeilenTemp)
                    If strukturRekursivLaden Then
                        ' Only strukturRekursivLaden is passed, so each row keeps a nested tree
                        ' rather than a flat list.
                        tmp.OrganisationseinheitenLaden(True)
                    End If
                    result.Add(tmp)
                Next
                rv.Success = True
            End Using
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        End Try

        NLogger.Log.Debug("Laden von Organisationseinheit (organisationseinheitUUID {" & organisationseinheitUUID.ToString & "} " & If(rv.Success, "fehlerfrei.", "fehlgeschlagen."))
        Return result
    End Function

#End Region


#End Region

End Class
