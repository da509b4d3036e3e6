''' <summary>
''' Moves Katalog, Muster, Organisationseinheit and GefaehrdungsBeurteilung objects between the
''' database and zip containers. Exportieren writes each selected object as UTF-8 text into a
''' temporary folder under ExportPfad. Each file name starts with the object's Uuid and name and
''' carries one shared timestamp. The function optionally adds logos, documents and pictures, zips
''' the folder and moves the container to its target. On import, ObjekteZumImportVerfuegbar parses
''' entry names into ImExportDateiDefinition items, InhaltLesen fills in their text, and Importieren
''' rebuilds and reconciles the objects. The catalogue and Muster stands in ProgrammVerwaltung link
''' both sides: importing raises them, and listing hides catalogue and Muster containers that are
''' not newer.
''' </summary>
Public Class ImExport


#Region "Enumerationen"
    ''' <summary>
    ''' Controls how Importieren reconciles an imported object with existing ones. With
    ''' VorhandeneDeaktivieren, existing active versions are set to Alt, and one of them may be
    ''' reactivated instead of saving the import. EinfachImportieren saves the import without that
    ''' step. For catalogues, VorhandeneAktualisieren only yields an error message.
    ''' </summary>
    Enum ImportAbgleichOption
        NichtImportieren = -1
        EinfachImportieren = 0
        VorhandeneDeaktivieren = 1
        VorhandeneAktualisieren = 2
    End Enum

    ''' <summary>
    ''' Selects file endings, container prefixes and the processing branch in Exportieren and
    ''' ObjekteZumImportVerfuegbar. Unternehmen and Unbekannt have no ending in
    ''' DateiendungFürObjekttyp and no branch in Exportieren. Exporting them therefore ends with the
    ''' message that no data was selected.
    ''' </summary>
    Enum ImExportObjektTyp
        Unbekannt = 0
        Katalog = 1
        Muster = 2
        Organisationseinheit = 3
        Unternehmen = 4
        GefaehrdungsBeurteilung = 5
    End Enum
#End Region

    ''' <summary>
    ''' ImportDateienListe reads this folder, or single container file. Importieren opens it again
    ''' to restore logos and pictures. It defaults to the KatalogeUndMuster subfolder of the program
    ''' directory. Because it is Shared, a change applies to all later calls.
    ''' </summary>
    Public Shared Property ImportPfad As String = My.Application.Info.DirectoryPath & "\KatalogeUndMuster"
    ''' <summary>
    ''' Base folder for the temporary export folder and for the freshly zipped container, before the
    ''' container is copied or moved to its final target. It defaults to the user's temp path.
    ''' </summary>
    Public Shared Property ExportPfad As String = System.IO.Path.GetTempPath()

    ''' <summary>
    ''' Re-reads the disk on every access and returns a new list. A directory yields its top-level
    ''' files only, since GetFiles without options does not recurse. A path to an existing file
    ''' yields just that file. Anything else yields an empty list, and an exception is logged and
    ''' leaves the list as gathered so far.
    ''' </summary>
    Public Shared ReadOnly Property ImportDateienListe As List(Of System.IO.FileInfo)
        Get
            Dim _Liste As New List(Of System.IO.FileInfo)

            Try
                Dim PI As New PathInfo(ImportPfad)
                If PI.IsExistingDirectory Then
                    For Each PDI As System.IO.FileInfo In PI.IODirectoryInfo.GetFiles()
                        _Liste.Add(PDI)
                    Next
                ElseIf PI.IsExistingFile Then
                    _Liste.Add(PI.IOFileInfo)
                End If

            Catch ex As Exception
                NLogger.Log.Error(ex)

            End Try

            Return _Liste
        End Get
    End Property


#Region "Alle Organisationseinheit Objekte zusammenstellen"

    ''' <summary>
    ''' Collects GefaehrdungsBeurteilung objects into bus, depth-first. For a company
    ''' (IstUnternehmen), False adds only its own assessments and does not visit its children; True
    ''' skips its own and searches only its children. Any other unit adds its own, then searches all
    ''' children, and child companies again follow the company rule. Example: with False, a
    ''' department holding a company with two assessments gives the department's own assessments,
    ''' then those two.
    ''' </summary>
    Public Shared Sub AlleBeurteilungenAusOrganisationseinheiten(ByRef bus As List(Of GefaehrdungsBeurteilung), oe As Organisationseinheit, nurObjekteVerwenden As Boolean)
        NLogger.Log.Trace("")

        If oe.IstUnternehmen Then
            If nurObjekteVerwenden = False Then
                For Each bu As GefaehrdungsBeurteilung In oe.Gefaehrdungsbeurteilungen
                    bus.Add(bu)
                Next
            Else
                For Each uOe As Organisationseinheit In oe.Organisationseinheiten
                    AlleBeurteilungenAusOrganisationseinheiten(bus, uOe, nurObjekteVerwenden)
                Next
            End If
        Else
            'Beurteilungen der übergeordneten Einheit auslesen und Einträge hinzufügen.
            '----------------------------------------------------------------------------
            For Each bu As GefaehrdungsBeurteilung In oe.Gefaehrdungsbeurteilungen
                bus.Add(bu)
            Next


            'Untergeordnete Einheiten suchen werden jeweils nach zugehörigen Daten durchsucht (rekursiv).
            '-----------------------------------------------------------------------------------------
            For Each uOe As Organisationseinheit In oe.Organisationseinheiten
                AlleBeurteilungenAusOrganisationseinheiten(bus, uOe, nurObjekteVerwenden)
                'Untergeordnete Einheiten werden jeweils nach zugehörigen Daten durchsucht (rekursiv).
            Next
        End If

    End Sub

    ''' <summary>
    ''' Collects the OrganisationsDokument objects of oe and of every descendant unit, parent before
    ''' children. They are appended to ods without removing duplicates. Exportieren uses the result
    ''' to find the document files to copy.
    ''' </summary>
    Public Shared Sub AlleDokumenteAusOrganisationseinheiten(ByRef ods As List(Of OrganisationsDokument), oe As Organisationseinheit)
        NLogger.Log.Trace("")

        For Each dok As OrganisationsDokument In oe.OrganisationsDokumente
            ods.Add(dok)
        Next

        For Each uOe As Organisationseinheit In oe.Organisationseinheiten
            AlleDokumenteAusOrganisationseinheiten(ods, uOe)
            'Untergeordnete Einheiten werden jeweils nach zugehörigen Daten durchsucht (rekursiv).
        Next
    End Sub

#End Region


#Region "Kataloge"

    ''' <summary>
    ''' Name parts for catalogue files inside a container and for catalogue containers.
    ''' ObjekteZumImportVerfuegbar strips a prefix or ending from entry names only when the constant
    ''' is non-empty. Exportieren builds names from the same constants, so both sides must change
    ''' together.
    ''' </summary>
    Private Const Katalog_DateiAnfang As String = ""
    Private Const Katalog_DateiEndung As String = ".katalog.allevan"
    Private Const Katalog_ContainerAnfang As String = "ALLEVAN-Kataloge_"
    Private Const Katalog_ContainerEndung As String = ".katalog.vbgx"
    ''' <summary>
    ''' Filter for file dialogs, in the usual 'description|pattern' pairs. When listing importable
    ''' files, ContainerEndung also serves as the catch-all: any name ending in it is opened, even
    ''' if it is neither a catalogue nor a Muster container.
    ''' </summary>
    Public Const ContainerDateiFilter As String = "ALLEVAN-Export (*.vbgx)|*.vbgx|Alle Dateien (*.*)|*.*"
    Public Const ContainerEndung As String = ".vbgx"

    ''' <summary>
    ''' Lists only catalogues with AktivStatus Aktuell as export candidates. A catalogue whose
    ''' ImExportDateiDefinition constructor throws is logged and left out, so one bad record does
    ''' not empty the list. The result is ordered by MerkmalSortierung, Bezeichnung and
    ''' VersionVorhanden. On a failure outside the inner Try, the list as gathered so far is
    ''' returned.
    ''' </summary>
    Public Shared Function KatalogeZumExportVerfuegbar() As List(Of ImExportDateiDefinition)
        NLogger.Log.Trace("")

        Dim _Liste As New List(Of ImExportDateiDefinition)

        Try
            For Each entry As Katalog In Katalog.ListeLadenAusDB(-1)
                If entry.AktivStatus = Globales.AktivStatus.Aktuell Then
                    Try
                        Dim iDef As New ImExportDateiDefinition(entry)
                        _Liste.Add(iDef)
                    Catch ex As Exception
                        NLogger.Log.Error(ex)
                    End Try
                End If
            Next

            'Sortieren
            _Liste = _Liste.OrderBy(Function(def) def.MerkmalSortierung).ThenBy(Function(def) def.Bezeichnung).ThenBy(Function(def) def.VersionVorhanden).ToList()

        Catch ex As Exception
            NLogger.Log.Error(ex)

        End Try

        Return _Liste
    End Function

    ''' <summary>
    ''' Passes an empty target, so Exportieren asks for a folder through a dialog, and uses default
    ''' ImExportOptionen.
    ''' </summary>
    Public Shared Function KatalogeExportieren(ByVal auswahl As List(Of ImExportDateiDefinition)) As ReturnValue
        NLogger.Log.Trace("")

        Return Exportieren(ImExportObjektTyp.Katalog, auswahl, "", New ImExportOptionen())

    End Function

    ''' <summary>
    ''' Builds a text report on the catalogues before export. Success starts True and is cleared by
    ''' each FEHLER. WARNUNG lines for unpublished catalogues and missing comments leave it alone.
    ''' Every published catalogue needs exactly one version with status Aktuell, and that version
    ''' needs a name and a version number. Example: with no catalogues at all, the first message is
    ''' set and the loop does nothing. The zero count below then adds a FEHLER, and the closing hint
    ''' is appended.
    ''' </summary>
    Public Shared Function KatalogeZumExportPruefen() As ReturnValue
        Dim RV_Result As New ReturnValue(True, "")

        Try
            If Not Katalog.Kataloge.Any() Then
                RV_Result.SetValues(False, "Es sind KEINE Kataloge vorhanden!")
            End If


            Dim _CountKatalog As Integer = 0
            Dim _countKatalogVersion As Integer = 0

            For Each _Katalog As Katalog In Katalog.Kataloge
                RV_Result.Message &= "KATALOG:".PadRight(16, " ") & _Katalog.Bezeichnung

                ' An unpublished catalogue is reported and skipped, whatever the status of its
                ' versions, and does not count towards _CountKatalog.
                If _Katalog.AktivStatus <> Globales.AktivStatus.Aktuell Then
                    RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> WARNUNG! Dieser KATALOG ist NICHT 'veröffentlicht'! ALLE VERSIONEN dieses Katalogs, unabhängig von ihrem eigenen Aktiv Status, werden NICHT ausgewertet oder exportiert!" & vbCrLf & vbCrLf
                    Continue For
                Else
                    _CountKatalog += 1
                    '------------------------------------------------------------------------------------------------------------------------------------------

                    If _Katalog.KatalogVersionen.Count = 0 Then
                        RV_Result.Success = False
                        RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> WARNUNG, KEINE Versionen für diesen Katalog vorhanden!"
                    End If

                    ' Counts this catalogue's Aktuell versions; only these are listed and checked.
                    ' _countKatalogVersion sums them across all catalogues for the total check at
                    ' the end.
                    Dim _countKatalogVersionAktiv As Integer = 0
                    For Each _Version As KatalogVersion In _Katalog.KatalogVersionen
                        If _Version.AktivStatusCode <> Globales.AktivStatus.Aktuell Then
                            Continue For

                        Else
                            _countKatalogVersionAktiv += 1
                            _countKatalogVersion += 1

                            RV_Result.Message &= vbCrLf & "VERSION:".PadRight(16, " ") & _Version.Bezeichnung
                            If _Version.Bezeichnung.Trim = "" Then
                                RV_Result.Success = False
                                RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> FEHLER, Version hat keine Bezeichnung!"
                            End If

                            RV_Result.Message &= vbCrLf & "Versionsstand:".PadRight(16, " ") & _Version.VersionsNummer
                            If _Version.VersionsNummer.Trim = "" Then
                                RV_Result.Success = False
                                RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> FEHLER, Version hat keinen Versionsstand!"
                            End If

                            If _Version.Kommentar.Trim <> "" Then
                                RV_Result.Message &= vbCrLf & "Kommentar:".PadRight(16, " ") & _Version.Kommentar
                            Else
                                RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> WARNUNG, Version hat keinen Kommentar!"
                            End If

                        End If
                    Next

                    ' Example: versions with statuses Aktuell, Alt and Aktuell give a count of 2,
                    ' so this catalogue fails with the 'MEHRERE' error. A catalogue whose only
                    ' version is Alt gives 0 and the 'KEINE' error.
                    If _countKatalogVersionAktiv = 0 Then
                        RV_Result.Success = False
                        RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> FEHLER, KEINE als ''" & Globales.ToDescription(Globales.AktivStatus.Aktuell) & "' markierte Version für diesen Katalog vorhanden!"
                    ElseIf _countKatalogVersionAktiv > 1 Then
                        RV_Result.Success = False
                        RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> FEHLER, MEHRERE als ''" & Globales.ToDescription(Globales.AktivStatus.Aktuell) & "' markierte Versionen für diesen Katalog vorhanden!"
                    End If

                    '-----------------------------------------------------------------------------------------------------------------------------------------
                End If

                RV_Result.Message &= vbCrLf & vbCrLf
            Next

            ' Only the first failing total is reported: having no published catalogue takes
            ' precedence over having no Aktuell version anywhere.
            If _CountKatalog = 0 Then
                RV_Result.Success = False
                RV_Result.Message &= vbCrLf & vbCrLf & "--> FEHLER, es sind KEINE als ''" & Globales.ToDescription(Globales.AktivStatus.Aktuell) & "' markierten Kataloge vorhanden!"
            ElseIf _countKatalogVersion = 0 Then
                RV_Result.Success = False
                RV_Result.Message &= vbCrLf & vbCrLf & "--> FEHLER, es sind KEINE als ''" & Globales.ToDescription(Globales.AktivStatus.Aktuell) & "' markierten Versionen vorhanden!"
            End If

            ' RV_Result is used as a Boolean here through an operator defined on ReturnValue. The
            ' hint is appended whenever any check above cleared Success.
            If Not RV_Result Then
                RV_Result.Message &= vbCrLf & vbCrLf & "---> Sie sollten erst die FEHLER beheben, bevor Sie die Kataloge exportieren!" & vbCrLf & "Beachten Sie bitte auch alle WARNUNGen."
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV_Result.Success = False
            RV_Result.Message = "Fehler beim Prüfen der zu exportierenden Kataloge: " & vbCrLf & ex.Message
        End Try

        Return RV_Result
    End Function

    ''' <summary>
    ''' For each published catalogue, gathers the name, version number, change time and comment of
    ''' its Aktuell version. When filterAb is given, only versions changed at or after it are kept.
    ''' Versions without GeaendertAm are then dropped too. On the normal path only Message is
    ''' filled.
    ''' </summary>
    Public Shared Function KatalogeZumExportKommentare(Optional filterAb As Date? = Nothing) As ReturnValue
        Dim RV_Result As New ReturnValue(False, "")

        Try
            If Not Katalog.Kataloge.Any() Then
                RV_Result.SetValues(False, "Es sind KEINE Kataloge vorhanden!")
                Return RV_Result
            End If

            For Each _Katalog As Katalog In Katalog.Kataloge
                If _Katalog.AktivStatus <> Globales.AktivStatus.Aktuell Then Continue For

                Dim _KatalogVersion As KatalogVersion = _Katalog.KatalogVersionAktuell
                If _KatalogVersion Is Nothing Then Continue For
                If _KatalogVersion.AktivStatusCode <> Globales.AktivStatus.Aktuell Then Continue For

                ' With a filter, a version changed before filterAb is skipped, and so is one with
                ' no change time, because the Is Nothing test comes first and OrElse stops there.
                ' Without a filter, every qualifying version is listed.
                If filterAb IsNot Nothing AndAlso (_KatalogVersion.GeaendertAm Is Nothing OrElse CType(_KatalogVersion.GeaendertAm, DateTime?) < filterAb) Then Continue For

                RV_Result.Message &= "KATALOG-VERSION:  " & _KatalogVersion.Bezeichnung & vbCrLf
                RV_Result.Message &= "Versionsstand:    " & _KatalogVersion.VersionsNummer & vbCrLf
                RV_Result.Message &= "Geändert am:      " & If(_KatalogVersion.GeaendertAm Is Nothing, "", CType(_KatalogVersion.GeaendertAm, DateTime?).Value.ToString("dd.MM.yyyy  HH:mm")) & vbCrLf
                RV_Result.Message &= "Kommentar:        " & vbCrLf & _KatalogVersion.Kommentar & vbCrLf
                RV_Result.Message &= "------------------" & vbCrLf
            Next

        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV_Result.Success = False
            RV_Result.Message = "Fehler beim Sammeln der Kommentare der zu exportierenden Katalogversionen: " & vbCrLf & ex.Message
        End Try

        Return RV_Result
    End Function


    ''' <summary>
    ''' Catalogue containers come from ImportDateienListe, so the source file argument stays empty.
    ''' </summary>
    Public Shared Function KatalogeZumImportVerfuegbar(Optional auchBereitsVorhandeneAnzeigen As Boolean = False) As List(Of ImExportDateiDefinition)
        Return ObjekteZumImportVerfuegbar(ImExportObjektTyp.Katalog, "", auchBereitsVorhandeneAnzeigen)
    End Function

    ''' <summary>
    ''' Maps an object type to the ending of its data files inside a container. Unternehmen and
    ''' Unbekannt give an empty string.
    ''' </summary>
    Public Shared Function DateiendungFürObjekttyp(objektTyp As ImExportObjektTyp) As String
        Select Case objektTyp
            Case ImExportObjektTyp.Katalog : Return ImExport.Katalog_DateiEndung
            Case ImExportObjektTyp.Muster : Return ImExport.Muster_DateiEndung
            Case ImExportObjektTyp.Organisationseinheit : Return ImExport.OE_DateiEndung
            Case ImExportObjektTyp.GefaehrdungsBeurteilung : Return ImExport.BU_DateiEndung
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Opens candidate containers and turns each matching entry name into an
    ''' ImExportDateiDefinition, without reading the entry's content. Katalog and Muster containers
    ''' come from ImportPfad; other types come from importQuellDatei or a file dialog. Names are
    ''' split on '_' into Uuid, Bezeichnung, Merkmal and VersionNeu, and VersionVorhanden is looked
    ''' up in the database. Catalogues and Muster are kept only when newer than the local state,
    ''' unless auchBereitsVorhandeneAnzeigen is set. GefaehrdungsBeurteilung entries are always
    ''' kept.
    ''' </summary>
    Public Shared Function ObjekteZumImportVerfuegbar(objektTyp As ImExportObjektTyp, importQuellDatei As String, Optional auchBereitsVorhandeneAnzeigen As Boolean = False) As List(Of ImExportDateiDefinition)
        Dim _Liste As New List(Of ImExportDateiDefinition)

        Dim RV_Result As New ReturnValue(False, "")
        Try
            Dim _ImportDateien As New List(Of System.IO.FileInfo)
            ' Or evaluates both sides, but it only picks the source: Katalog and Muster read every
            ' file in ImportPfad, and all other types use one chosen file.
            If objektTyp = ImExportObjektTyp.Katalog Or objektTyp = ImExportObjektTyp.Muster Then
                _ImportDateien = ImportDateienListe
            Else
                Dim piQueDat As New PathInfo(importQuellDatei)
                If Not piQueDat.IsExistingFile Then
                    ' When importQuellDatei is not an existing file, a file dialog opens at the
                    ' desktop. A cancelled or invalid choice leaves the file list empty, so the
                    ' function returns an empty list.
                    If Not piQueDat.OpenFileDialog(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), $"Datei wählen, die Importiert werden soll.", "Datei auswählen", Nothing) OrElse Not piQueDat.IsExistingFile Then
                        RV_Result.SetValues(False, "Es wurde keine gültige Datei für den Import ausgewählt.")
                    End If
                End If

                If piQueDat.IsExistingFile Then _ImportDateien.Add(piQueDat.IOFileInfo)
            End If

            ' Without any file, the empty list is returned and no dialog or error is shown.
            If _ImportDateien.Count = 0 Then Return _Liste


            For Each _IDatei As System.IO.FileInfo In _ImportDateien
                'minimale Version
                If _IDatei.Name.ToLower.EndsWith(Katalog_ContainerEndung.ToLower) Then
                    ' Containers are filtered by the version in their file name, read by
                    ' Updater.VersionAusDateinamen. A catalogue or Muster container that is not
                    ' newer than the stand stored after the last import is skipped. Other names
                    ' ending in ContainerEndung are always opened, and any other file is ignored.
                    ' The longer endings are tested first because they also end in
                    ' ContainerEndung.
                    If auchBereitsVorhandeneAnzeigen = False And Updater.VersionAusDateinamen(_IDatei.Name) <= ProgrammVerwaltung.KatalogStandVersion() Then Continue For
                ElseIf _IDatei.Name.ToLower.EndsWith(Muster_ContainerEndung.ToLower) Then
                    If auchBereitsVorhandeneAnzeigen = False And Updater.VersionAusDateinamen(_IDatei.Name) <= ProgrammVerwaltung.MusterStandVersion() Then Continue For
                ElseIf Not _IDatei.Name.ToLower.EndsWith(ContainerEndung.ToLower) Then
                    Continue For
                End If

                'Weitermachen: _IDatei enthält eine relevante zi informiernde ZIP Datei bestimmten Typs
                Using Archiv As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(_IDatei.FullName, IO.Compression.ZipArchiveMode.Read, System.Text.Encoding.GetEncoding(850))
                    ' Entry names without the zip UTF-8 flag are decoded with code page 850, the
                    ' entryNameEncoding passed to ZipFile.Open. Each entry is matched by its
                    ' ending and the requested type. An entry of no matching kind is only logged
                    ' at debug level.
                    For Each Datei As IO.Compression.ZipArchiveEntry In Archiv.Entries

                        If Datei.Name.ToLower.EndsWith(Katalog_DateiEndung.ToLower) And objektTyp = ImExportObjektTyp.Katalog Then
                            Dim iDef As New ImExportDateiDefinition
                            Try
                                iDef.ZipPfad = _IDatei.FullName
                                iDef.ZipStand = Updater.VersionAusDateinamen(iDef.ZipPfad).ToString()
                                iDef.DateiName = Datei.Name.ToString
                                iDef.ObjektTyp = ImExportObjektTyp.Katalog

                                Dim DatNamOhneEndung As String = Datei.Name.ToString
                                If Katalog_DateiAnfang.Length > 0 Then DatNamOhneEndung = DatNamOhneEndung.Replace(Katalog_DateiAnfang, "")
                                If Katalog_DateiEndung.Length > 0 Then DatNamOhneEndung = DatNamOhneEndung.Replace(Katalog_DateiEndung, "")
                                ' After stripping, the name is split on '_' without removing empty
                                ' parts. Example: '<UUID>_Gefahren_Keiner_2_<stamp>' gives Uuid,
                                ' Bezeichnung 'Gefahren', Merkmal 'Keiner' and VersionNeu '2'; the
                                ' stamp in field 4 is not read. A name with fewer fields leaves
                                ' the later properties unset.
                                Dim _DatInfos As String() = DatNamOhneEndung.Split(New String() {"_"}, StringSplitOptions.None)

                                If _DatInfos.Count >= 1 Then iDef.Uuid = _DatInfos(0)
                                If _DatInfos.Count >= 2 Then iDef.Bezeichnung = _DatInfos(1)
                                If _DatInfos.Count >= 3 Then iDef.Merkmal = _DatInfos(2).Trim
                                If _DatInfos.Count >= 4 Then iDef.VersionNeu = _DatInfos(3)

                                'Prüfen, ob _TExt mit dem Namen eines enumerierten Katalogtyps übereinstimmt
                                Dim _KatalogTyp As Globales.KatalogTyp = Globales.KatalogTyp.Keiner
                                ' Merkmal must name a defined Globales.KatalogTyp, ignoring case;
                                ' otherwise it becomes Keiner. IsDefined is needed because
                                ' TryParse also accepts numeric text that names no member. The
                                ' normalised name, its description and its numeric value as text
                                ' are stored, and the numeric value is used for sorting.
                                If Not ([Enum].TryParse(iDef.Merkmal, True, _KatalogTyp) AndAlso [Enum].IsDefined(GetType(Globales.KatalogTyp), _KatalogTyp)) Then
                                    _KatalogTyp = Globales.KatalogTyp.Keiner
                                End If
                                iDef.Merkmal = _KatalogTyp.ToString
                                iDef.MerkmalAnzeige = Globales.ToDescription(_KatalogTyp)
                                iDef.MerkmalSortierung = CType(_KatalogTyp, Integer).ToString

                                ' '-' marks a catalogue that is not in the database. A non-empty
                                ' Guid that parses is loaded. When it gives a record with Id > 0
                                ' and a current version, that version's number becomes
                                ' VersionVorhanden.
                                iDef.VersionVorhanden = "-"
                                Dim GuidEx As New Guid()
                                If iDef.Uuid <> "" AndAlso System.Guid.TryParse(iDef.Uuid, GuidEx) AndAlso GuidEx <> Guid.Empty Then
                                    Dim Kat As New Katalog(GuidEx)
                                    If Kat.Id > 0 AndAlso Kat.KatalogVersionAktuell IsNot Nothing Then
                                        iDef.VersionVorhanden = Kat.KatalogVersionAktuell.VersionsNummer
                                    End If
                                End If

                            Catch ex As IndexOutOfRangeException
                                NLogger.Log.Warn(ex)
                            Catch ex As Exception
                                NLogger.Log.Error(ex)
                            End Try

                            Try
                                ' Deduplicates by Uuid across containers. A later entry replaces
                                ' an earlier one only when its VersionNeu is greater, compared as
                                ' strings. A first entry is kept when requested or when its
                                ' VersionNeu is greater than VersionVorhanden. A replacing entry
                                ' skips that second check.
                                Dim DefVer As ImExportDateiDefinition = _Liste.Where(Function(v) v.Uuid = iDef.Uuid).FirstOrDefault()
                                If DefVer IsNot Nothing Then
                                    'Wenn schon ein Eintrag enthalten ist: Den neueren verwenden
                                    If DefVer.VersionNeu < iDef.VersionNeu Then
                                        _Liste.Remove(DefVer)
                                        _Liste.Add(iDef)
                                    End If

                                Else
                                    'Wenn noch kein Eintrag enthalten ist: Er ist verwendbar, wenn er neuer ist als der vorhandene Katalog im Arbeitsverzeichnis
                                    If auchBereitsVorhandeneAnzeigen Or iDef.VersionNeu > iDef.VersionVorhanden Then
                                        _Liste.Add(iDef)
                                    End If
                                End If
                            Catch ex As Exception
                                NLogger.Log.Error(ex)
                            End Try

                        ElseIf Datei.Name.ToLower.EndsWith(Muster_DateiEndung.ToLower) And objektTyp = ImExportObjektTyp.Muster _
                            Or Datei.Name.ToLower.EndsWith(OE_DateiEndung.ToLower) Then
                            ' Shared branch for Muster and Organisationseinheit entries. In the
                            ' condition above, And binds tighter than Or, so an '.oe.allevan'
                            ' entry reaches this branch for any requested type. ObjektTyp is set
                            ' by the ending, not by the request.
                            Dim iDef As New ImExportDateiDefinition
                            Try
                                iDef.ZipPfad = _IDatei.FullName
                                iDef.ZipStand = Updater.VersionAusDateinamen(iDef.ZipPfad).ToString()
                                iDef.DateiName = Datei.Name.ToString
                                If Datei.Name.ToLower.EndsWith(Muster_DateiEndung.ToLower) Then
                                    iDef.ObjektTyp = ImExportObjektTyp.Muster
                                Else
                                    iDef.ObjektTyp = ImExportObjektTyp.Organisationseinheit
                                End If

                                Dim DatNamOhneEndung As String = Datei.Name.ToString

                                If Muster_DateiAnfang.Length > 0 Then DatNamOhneEndung = DatNamOhneEndung.Replace(Muster_DateiAnfang, "")
                                If Muster_DateiEndung.Length > 0 Then DatNamOhneEndung = DatNamOhneEndung.Replace(Muster_DateiEndung, "")
                                If OE_DateiAnfang.Length > 0 Then DatNamOhneEndung = DatNamOhneEndung.Replace(OE_DateiAnfang, "")
                                If OE_DateiEndung.Length > 0 Then DatNamOhneEndung = DatNamOhneEndung.Replace(OE_DateiEndung, "")

                                ' All four strip steps run whatever the entry's type. An
                                ' Organisationseinheit file from Exportieren holds only Uuid,
                                ' Bezeichnung and the stamp, so the stamp lands in Merkmal and
                                ' VersionNeu stays unset.
                                Dim _DatInfos As String() = DatNamOhneEndung.Split(New String() {"_"}, StringSplitOptions.None)

                                If _DatInfos.Count >= 1 Then iDef.Uuid = _DatInfos(0)
                                If _DatInfos.Count >= 2 Then iDef.Bezeichnung = _DatInfos(1)
                                If _DatInfos.Count >= 3 Then iDef.Merkmal = _DatInfos(2).Trim
                                If _DatInfos.Count >= 4 Then iDef.VersionNeu = _DatInfos(3)

                                'Prüfen, ob _TExt mit dem Namen eines enumerierten Katalogtyps übereinstimmt
                                Dim _BrancheTyp As Globales.Branche = Globales.Branche.Keine  'Standardwert: 'unklar'
                                ' Uses the same normalisation as for catalogues, against
                                ' Globales.Branche with fallback Keine. Merkmal can then be
                                ' compared with o.Branche.ToString below and in Importieren.
                                If Not ([Enum].TryParse(iDef.Merkmal, True, _BrancheTyp) AndAlso [Enum].IsDefined(GetType(Globales.Branche), _BrancheTyp)) Then
                                    _BrancheTyp = Globales.Branche.Keine  'Standardwert: 'unklar'
                                End If
                                iDef.Merkmal = _BrancheTyp.ToString
                                iDef.MerkmalAnzeige = Globales.ToDescription(_BrancheTyp)
                                iDef.MerkmalSortierung = CType(_BrancheTyp, Integer).ToString


                                'Unternehmen der Behörde holen
                                Dim _OEs As IEnumerable(Of Organisationseinheit) = Organisationseinheit.ListeLadenAusDB(0, 1, False, False).Where(Function(o) o.Bezeichnung1 = iDef.Bezeichnung And o.Branche.ToString = iDef.Merkmal)
                                Dim vorhOE As Organisationseinheit = _OEs.OrderByDescending(Function(o) o.Stand).ThenByDescending(Function(o) o.Id).FirstOrDefault()
                                'Die der aktuellsten Version entsprechende Versionsnummer auslesen
                                If vorhOE IsNot Nothing AndAlso vorhOE.Id > 0 Then iDef.VersionVorhanden = vorhOE.Stand
                            Catch ex As Exception
                                NLogger.Log.Error(ex)
                            End Try


                            Try
                                ' Deduplicates by Bezeichnung and Merkmal, not by Uuid. Two
                                ' containers holding the same Muster name for the same Branche
                                ' therefore yield one entry: the one with the greater VersionNeu
                                ' string.
                                Dim DefVer As ImExportDateiDefinition = _Liste.Where(Function(v) v.Bezeichnung = iDef.Bezeichnung And v.Merkmal = iDef.Merkmal).FirstOrDefault()
                                If DefVer IsNot Nothing Then
                                    'Wenn schon ein Eintrag enthalten ist: Den neueren verwenden
                                    If DefVer.VersionNeu < iDef.VersionNeu Then
                                        _Liste.Remove(DefVer)
                                        _Liste.Add(iDef)
                                    End If
                                Else
                                    ' Versions become integers before the comparison: empty gives
                                    ' 0, non-numeric text gives 1, and a number is parsed and
                                    ' raised to at least 1. A decimal such as '2.5' fails
                                    ' TryParse, which sets 0, and then becomes 1. Example:
                                    ' VersionVorhanden '' and VersionNeu '3' give 0 and 3, so the
                                    ' entry is listed. '0' and '1' both give 1, so that entry is
                                    ' hidden unless auchBereitsVorhandeneAnzeigen is set.
                                    Dim _StandBereits As Integer = 1
                                    If iDef.VersionVorhanden.Trim = "" Then _StandBereits = 0
                                    If IsNumeric(iDef.VersionVorhanden) Then
                                        'Standnummer: ganze Zahl oder 0 (vor 16.12.2022)
                                        Integer.TryParse(iDef.VersionVorhanden, _StandBereits)
                                        If _StandBereits < 1 Then _StandBereits = 1
                                    End If


                                    Dim _StandNeu As Integer = 1
                                    If iDef.VersionNeu.Trim = "" Then _StandNeu = 0
                                    If IsNumeric(iDef.VersionNeu) Then
                                        'Standnummer: ganze Zahl oder 0 (vor 16.12.2022)
                                        Integer.TryParse(iDef.VersionNeu, _StandNeu)
                                        If _StandNeu < 1 Then _StandNeu = 1
                                    End If


                                    'Wenn noch kein Eintrag enthalten ist: Er ist verwendbar, wenn er neuer ist als das vorhandene Unternehmen
                                    If auchBereitsVorhandeneAnzeigen Or _StandNeu > _StandBereits Then
                                        _Liste.Add(iDef)
                                    End If
                                End If
                            Catch ex As Exception
                                NLogger.Log.Error(ex)
                            End Try

                        ElseIf Datei.Name.ToLower.EndsWith(BU_DateiEndung.ToLower) And objektTyp = ImExportObjektTyp.GefaehrdungsBeurteilung Then
                            ' GefaehrdungsBeurteilung entries are listed without deduplication or
                            ' version filter. VersionVorhanden is filled only when a database
                            ' assessment has the same Bezeichnung and a Stand equal to the Merkmal
                            ' field.
                            Dim iDef As New ImExportDateiDefinition
                            Try
                                iDef.ZipPfad = _IDatei.FullName
                                iDef.ZipStand = Updater.VersionAusDateinamen(iDef.ZipPfad).ToString()
                                iDef.DateiName = Datei.Name.ToString
                                iDef.ObjektTyp = ImExportObjektTyp.GefaehrdungsBeurteilung

                                Dim DatNamOhneEndung As String = Datei.Name.ToString
                                If BU_DateiAnfang.Length > 0 Then DatNamOhneEndung = DatNamOhneEndung.Replace(BU_DateiAnfang, "")
                                If BU_DateiEndung.Length > 0 Then DatNamOhneEndung = DatNamOhneEndung.Replace(BU_DateiEndung, "")
                                Dim _DatInfos As String() = DatNamOhneEndung.Split(New String() {"_"}, StringSplitOptions.None)

                                If _DatInfos.Count >= 1 Then iDef.Uuid = _DatInfos(0)
                                If _DatInfos.Count >= 2 Then iDef.Bezeichnung = _DatInfos(1)
                                If _DatInfos.Count >= 3 Then iDef.Merkmal = _DatInfos(2).Trim
                                If _DatInfos.Count >= 4 Then iDef.VersionNeu = _DatInfos(3)

                                'Vorhandene Version von BU ist vorläufig noch = Stand
                                Dim vorhBU As GefaehrdungsBeurteilung = GefaehrdungsBeurteilung.ListeLadenAusDB().Where(Function(o) o.Bezeichnung = iDef.Bezeichnung And o.Stand.ToString = iDef.Merkmal).OrderByDescending(Function(o) o.Stand).ThenByDescending(Function(o) o.Id).FirstOrDefault()
                                If vorhBU IsNot Nothing AndAlso vorhBU.Id > 0 Then iDef.VersionVorhanden = vorhBU.Stand
                                _Liste.Add(iDef)
                            Catch ex As Exception
                                NLogger.Log.Error(ex)
                            End Try
                        Else
                            NLogger.Log.Debug("Nicht importierbare Datei " & Datei.Name)
                        End If
                    Next
                End Using
            Next

            'Sortieren
            _Liste = _Liste.OrderBy(Function(def) def.MerkmalSortierung).ThenBy(Function(def) def.Bezeichnung).ThenBy(Function(def) def.VersionNeu).ToList()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' On an unexpected error, the user sees a message box, and the entries gathered so far
            ' are still returned.
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der importierbaren Kataloge.", MsgBoxStyle.Exclamation, "Fehler")
        End Try


        Return _Liste
    End Function

    ''' <summary>
    ''' Requests VorhandeneDeaktivieren, but Importieren replaces the option for every catalogue
    ''' according to the operating mode.
    ''' </summary>
    Public Shared Function KatalogeImportieren(ByVal importAuswahl As List(Of ImExportDateiDefinition)) As ReturnValue
        Return Importieren(ImExportObjektTyp.Katalog, importAuswahl, ImportAbgleichOption.VorhandeneDeaktivieren)
    End Function
#End Region

#Region "Muster"
    ''' <summary>
    ''' Container prefixes and endings for exports of single Organisationseinheit and
    ''' GefaehrdungsBeurteilung objects. BilderDokumenteOrdnerEndung names the subfolder for copied
    ''' files inside a container. Prefixed with the Uuid, it also names the folder that Importieren
    ''' extracts those files into.
    ''' </summary>
    Public Const OE_ContainerAnfang As String = "GEDOKU-OE-Export_"
    Public Const OE_ContainerEndung As String = ".oe.vbgx"
    Public Const BU_ContainerAnfang As String = "GEDOKU-BU-Export_"
    Public Const BU_ContainerEndung As String = ".bu.vbgx"
    Public Const BilderDokumenteOrdnerEndung As String = "_ExterneDateien"

    Private Const OE_DateiAnfang As String = ""
    Private Const OE_DateiEndung As String = ".oe.allevan"
    Private Const BU_DateiAnfang As String = ""
    Private Const BU_DateiEndung As String = ".bu.allevan"

    Private Const Muster_DateiAnfang As String = ""
    Private Const Muster_DateiEndung As String = ".muster.allevan"
    Private Const Muster_ContainerAnfang As String = "ALLEVAN-Muster_"
    Private Const Muster_ContainerEndung As String = ".muster.vbgx"


    ''' <summary>
    ''' Export candidates are units with AktivStatus Aktuell that are marked IstMuster; And
    ''' evaluates both tests for every unit. The list is sorted like the catalogue list, and errors
    ''' are only logged.
    ''' </summary>
    Public Shared Function MusterZumExportVerfuegbar() As List(Of ImExportDateiDefinition)
        NLogger.Log.Trace("")

        Dim _Liste As New List(Of ImExportDateiDefinition)

        Try
            For Each entry As Organisationseinheit In Organisationseinheit.ListeLadenAusDB(0, 1, False, False)
                If entry.AktivStatus = Globales.AktivStatus.Aktuell And entry.IstMuster Then
                    Dim iDef As New ImExportDateiDefinition(entry)
                    _Liste.Add(iDef)
                End If
            Next

            'Sortieren
            _Liste = _Liste.OrderBy(Function(def) def.MerkmalSortierung).ThenBy(Function(def) def.Bezeichnung).ThenBy(Function(def) def.VersionVorhanden).ToList()

        Catch ex As Exception
            NLogger.Log.Error(ex)

        End Try

        Return _Liste
    End Function

    ''' <summary>
    ''' Like KatalogeExportieren: a folder dialog and default options.
    ''' </summary>
    Public Shared Function MusterExportieren(ByVal auswahl As List(Of ImExportDateiDefinition)) As ReturnValue
        NLogger.Log.Trace("")

        Return Exportieren(ImExportObjektTyp.Muster, auswahl, "", New ImExportOptionen())
    End Function

    ''' <summary>
    ''' Builds one container for the selected objects in four steps. It writes each object's text
    ''' file into a temporary folder named by prefix and timestamp under ExportPfad, and optionally
    ''' copies external files into its _ExterneDateien subfolder. It then zips the folder into a
    ''' container beside it and copies that to exportZiel, or moves it into a chosen folder. Errors
    ''' for single objects are collected and do not stop the loop. Success means a container exists
    ''' at the path returned in Message.
    ''' </summary>
    Public Shared Function Exportieren(objektTyp As ImExportObjektTyp, auswahl As List(Of ImExportDateiDefinition), exportZiel As String, optionen As ImExportOptionen) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv_Result As New ReturnValue(False, "")

        Try
            If auswahl Is Nothing OrElse auswahl.Count = 0 Then
                rv_Result.SetValues(False, "Keine Datensätze zum Export verfügbar.")
                Return rv_Result
            End If

            ' One timestamp, down to the second, is shared by the temporary folder, the container
            ' and each file name inside. All parts of one export therefore carry the same value.
            Dim ExportSuffix As String = Now.ToString("yyyyMMddHHmmss")

            Dim piExpPfa As New PathInfo(ExportPfad)
            ' Stays Nothing for Unbekannt and Unternehmen. Those types have no branch below
            ' either, so the result becomes the 'keine Daten' message.
            Dim piMusterverzeichnis As PathInfo = Nothing
            Select Case objektTyp
                Case ImExportObjektTyp.Muster
                    piMusterverzeichnis = piExpPfa.Append(Muster_ContainerAnfang & ExportSuffix & "\")
                Case ImExportObjektTyp.Katalog
                    piMusterverzeichnis = piExpPfa.Append(Katalog_ContainerAnfang & ExportSuffix & "\")
                Case ImExportObjektTyp.GefaehrdungsBeurteilung
                    piMusterverzeichnis = piExpPfa.Append(ImExport.BU_ContainerAnfang & ExportSuffix & "\")
                Case ImExportObjektTyp.Organisationseinheit
                    piMusterverzeichnis = piExpPfa.Append(OE_ContainerAnfang & ExportSuffix & "\")
            End Select

            ' Maps each written file name to its full path. Its count decides below whether a
            ' container is built. In the Muster, Organisationseinheit and Beurteilung branches,
            ' ContainsKey keeps a repeated name from throwing.
            Dim _Dateien As New Dictionary(Of String, String)
            Dim _Fehlermeldungen As New List(Of ReturnValue)
            Select Case objektTyp
                Case ImExportObjektTyp.Muster, ImExportObjektTyp.Organisationseinheit
                    For Each def As ImExportDateiDefinition In auswahl
                        Try
                            ' Guid.Parse throws on a malformed Uuid. The Catch below records the
                            ' message, and the loop goes on with the next selection.
                            Dim _Organisationseinheit As New Organisationseinheit(Guid.Parse(def.Uuid))
                            If _Organisationseinheit IsNot Nothing AndAlso _Organisationseinheit.Id > 0 Then
                                Dim MusterStand As String = ""

                                If objektTyp = ImExportObjektTyp.Muster Then
                                    ' Fields are joined with "_", and the import splits on "_"
                                    ' again, so underscores inside a field become spaces to keep
                                    ' the field positions. Example: UUID, "Büro_Nord", Keine, "3"
                                    ' and the timestamp give "<UUID>_Büro
                                    ' Nord_Keine_3_<timestamp>.muster.allevan". Fields 0 to 3 are
                                    ' read back as Uuid, Bezeichnung, Merkmal and VersionNeu.
                                    Dim MusterBestandteile As New List(Of String) From {
                                        def.Uuid.ToString().ToUpper, def.Bezeichnung.Trim.Replace("_", " "), def.Merkmal.Replace("_", " "), def.VersionVorhanden.Trim.Replace("_", " "), ExportSuffix
                                    }
                                    MusterStand = String.Join("_", MusterBestandteile.ToArray()) & Muster_DateiEndung

                                Else
                                    ' Organisationseinheit files carry only the Uuid, the name and
                                    ' the timestamp. Underscores in the name become spaces so the
                                    ' '_' separated fields stay in place.
                                    Dim MusterBestandteile As New List(Of String) From {
                                        def.Uuid.ToString().ToUpper, def.Bezeichnung.Trim.Replace("_", " "), ExportSuffix
                                    }
                                    MusterStand = String.Join("_", MusterBestandteile.ToArray()) & OE_DateiEndung

                                End If

                                MusterStand = PathInfo.GetSafeFileName(MusterStand, "")

                                If Not piMusterverzeichnis.IsExistingDirectory Then piMusterverzeichnis.Create()
                                Dim piDateii As PathInfo = piMusterverzeichnis.Append(MusterStand)
                                piDateii.LoadPathFromString(PathInfo.GetSafeFullPath(piDateii.FullPath))

                                ' When it succeeds, ExportAlsString returns the serialised unit in
                                ' Message; only then is the file written as UTF-8 and registered.
                                ' A failed serialisation is recorded, but the external files below
                                ' are still copied into the folder.
                                Dim CurrentRV As ReturnValue = _Organisationseinheit.ExportAlsString(optionen)
                                If CurrentRV = True Then
                                    System.IO.File.WriteAllText(piDateii.FullPath, CurrentRV.Message, System.Text.Encoding.UTF8)
                                    If Not _Dateien.ContainsKey(MusterStand) Then _Dateien.Add(MusterStand, piDateii.FullPath)
                                Else
                                    _Fehlermeldungen.Add(New ReturnValue(False, "Fehler beim Export von Organisationseinheit {" & def.Uuid.ToUpper() & "}: " & CurrentRV.Message))
                                End If


                                ' External files are copied flat into _ExterneDateien: the logo
                                ' under its own file name, documents and pictures under
                                ' HashPfad(). Importieren looks up the logo by file name and
                                ' pictures by Hash in that subfolder. Missing source files are
                                ' only logged. The subfolder is created on first use, so an export
                                ' without such files has none. Copy overwrites files with the same
                                ' target name.
                                If optionen.BilderDateien Then
                                    Dim piEDat As PathInfo = piMusterverzeichnis.Append(BilderDokumenteOrdnerEndung & "\")

                                    'LogoDatei kopieren
                                    If _Organisationseinheit.Logo.Trim <> "" AndAlso System.IO.File.Exists(_Organisationseinheit.Logo.Trim) Then
                                        Dim piLogo As New PathInfo(_Organisationseinheit.Logo.Trim)
                                        If piLogo.IsExistingFile Then
                                            If Not piEDat.IsExistingDirectory Then piEDat.Create()
                                            System.IO.File.Copy(piLogo.FullPath, piEDat.Append(piLogo.FileName).FullPath, True)
                                        Else
                                            NLogger.Log.Warn("Datei '" & piLogo.ToString() & "' nicht vorhanden")
                                        End If
                                    End If

                                    'Vorhandene Dokumente dieser Organisationseinheit und aller untergeordneten Organisationseinheiten ermitteln: dies muss ggf. verbessert werden
                                    Dim newOrgaliste As New List(Of OrganisationsDokument)
                                    ' Gathers the documents of this unit and of all its
                                    ' descendants through the recursive helper.
                                    AlleDokumenteAusOrganisationseinheiten(newOrgaliste, _Organisationseinheit)
                                    For Each _Dokument As OrganisationsDokument In newOrgaliste
                                        If _Dokument.PathInf.IsExistingFile Then
                                            If Not piEDat.IsExistingDirectory Then piEDat.Create()
                                            System.IO.File.Copy(_Dokument.PathInf.FullPath, piEDat.Append(_Dokument.HashPfad()).FullPath, True)
                                        Else
                                            NLogger.Log.Warn("Datei '" & _Dokument.PathInf.ToString() & "' nicht vorhanden")
                                        End If
                                    Next


                                    'Alle vorhandenen Gefährdungsbeurteilungen dieser Organisationseinheit und aller untergeordneten Organisationseinheiten ermitteln: dies muss ggf. verbessert werden
                                    Dim newBeurteilungsListe As New List(Of GefaehrdungsBeurteilung)
                                    ' With nurObjekteVerwenden False, a company passed here
                                    ' contributes only its own assessments, and its sub-units are
                                    ' not searched. A non-company unit contributes its own
                                    ' assessments and those of all its descendants.
                                    AlleBeurteilungenAusOrganisationseinheiten(newBeurteilungsListe, _Organisationseinheit, False)
                                    For Each _Beurteilung As GefaehrdungsBeurteilung In newBeurteilungsListe
                                        Dim piEDatBu As PathInfo = piMusterverzeichnis.Append(BilderDokumenteOrdnerEndung & "\")
                                        For Each _Zeile As GefaehrdungsZeile In _Beurteilung.GefaehrdungsZeilen
                                            'Bilddateien suchen 
                                            '_________________________________________________________________________________________ 
                                            For Each bild As GefaehrdungsBild In _Zeile.GefaehrdungsBilder
                                                If bild.PathInf.IsExistingFile Then
                                                    If Not piEDatBu.IsExistingDirectory Then piEDatBu.Create()
                                                    System.IO.File.Copy(bild.PathInf.FullPath, piEDatBu.Append(bild.HashPfad()).FullPath, True)
                                                Else
                                                    NLogger.Log.Warn("Datei '" & bild.PathInf.ToString() & "' nicht vorhanden")
                                                End If
                                            Next

                                            'Dokumente suchen
                                            '_________________________________________________________________________________________________
                                            For Each dok As GefaehrdungsDokument In _Zeile.GefaehrdungsDokumente
                                                If dok.PathInf.IsExistingFile Then
                                                    If Not piEDat.IsExistingDirectory Then piEDatBu.Create()
                                                    System.IO.File.Copy(dok.PathInf.FullPath, piEDatBu.Append(dok.HashPfad()).FullPath, True)
                                                Else
                                                    NLogger.Log.Warn("Datei '" & dok.PathInf.ToString() & "' nicht vorhanden")
                                                End If
                                            Next
                                        Next
                                    Next
                                End If

                            Else
                                _Fehlermeldungen.Add(New ReturnValue(False, "Die Organisationseinheiten {" & def.Uuid.ToUpper() & "} konnte nicht exportiert werden"))
                            End If

                        Catch ex As Exception
                            NLogger.Log.Error(ex)
                            _Fehlermeldungen.Add(New ReturnValue(False, ex.Message))
                        End Try

                    Next

                Case ImExportObjektTyp.GefaehrdungsBeurteilung
                    For Each def As ImExportDateiDefinition In auswahl
                        Try
                            Dim _Beurteilung As New GefaehrdungsBeurteilung(Guid.Parse(def.Uuid))

                            If _Beurteilung IsNot Nothing AndAlso _Beurteilung.Id > 0 Then
                                ' Caps the name part at GefBeuSt characters. Example: a name of
                                ' 12000 characters after trimming is cut to 9999, and a shorter
                                ' one is kept whole. The name is then built like a Muster file
                                ' name, with .bu.allevan.
                                Dim GefBeuSt = 9999
                                Dim BeurteilungStand As String = ""
                                Dim MusterBestandteile As New List(Of String) From {
                                     def.Uuid.ToString().ToUpper, def.Bezeichnung.Trim.Replace("_", " ").Substring(0, If(def.Bezeichnung.Trim.Replace("_", " ").Length > GefBeuSt, GefBeuSt, def.Bezeichnung.Trim.Replace("_", " ").Length)), def.Merkmal.Replace("_", " "), def.VersionVorhanden.Trim.Replace("_", " "), ExportSuffix
                                }
                                BeurteilungStand = String.Join("_", MusterBestandteile.ToArray()) & BU_DateiEndung

                                BeurteilungStand = PathInfo.GetSafeFileName(BeurteilungStand, "")


                                If Not piMusterverzeichnis.IsExistingDirectory Then piMusterverzeichnis.Create()
                                Dim piDateii As PathInfo = piMusterverzeichnis.Append(BeurteilungStand)
                                piDateii.LoadPathFromString(PathInfo.GetSafeFullPath(piDateii.FullPath))

                                Dim CurrentRV As ReturnValue = _Beurteilung.ExportAlsString(optionen)
                                If CurrentRV = True Then
                                    System.IO.File.WriteAllText(piDateii.FullPath, CurrentRV.Message, System.Text.Encoding.UTF8)
                                    If Not _Dateien.ContainsKey(BeurteilungStand) Then _Dateien.Add(BeurteilungStand, piDateii.FullPath)
                                Else
                                    _Fehlermeldungen.Add(New ReturnValue(False, "Fehler beim Export von GefaehrdungsBeurteilung {" & def.Uuid.ToUpper() & "}: " & CurrentRV.Message))
                                End If

                                If optionen.BilderDateien Then
                                    ' For a single assessment, pictures and documents go flat into
                                    ' _ExterneDateien under HashPfad(). Missing source files are
                                    ' skipped here without a log entry.
                                    Dim piEDat As PathInfo = piMusterverzeichnis.Append(BilderDokumenteOrdnerEndung & "\")

                                    For Each _Zeile As GefaehrdungsZeile In _Beurteilung.GefaehrdungsZeilen
                                        For Each Bild As GefaehrdungsBild In _Zeile.GefaehrdungsBilder
                                            If Bild.PathInf.IsExistingFile Then
                                                If Not piEDat.IsExistingDirectory Then piEDat.Create()
                                                System.IO.File.Copy(PathInfo.GetSafeFullPath(Bild.PathInf.FullPath), PathInfo.GetSafeFullPath(piEDat.Append(Bild.HashPfad()).FullPath), True)
                                            End If
                                        Next
                                        For Each dok As GefaehrdungsDokument In _Zeile.GefaehrdungsDokumente
                                            If dok.PathInf.IsExistingFile Then
                                                If Not piEDat.IsExistingDirectory Then piEDat.Create()
                                                System.IO.File.Copy(dok.PathInf.FullPath, piEDat.Append(dok.HashPfad()).FullPath, True)
                                            End If
                                        Next
                                    Next
                                End If
                            Else
                                _Fehlermeldungen.Add(New ReturnValue(False, "Die Organisationseinheiten {" & def.Uuid.ToUpper() & "} konnte nicht exportiert werden"))
                            End If

                        Catch ex As Exception
                            NLogger.Log.Error(ex)
                            _Fehlermeldungen.Add(New ReturnValue(False, ex.Message))
                        End Try

                    Next


                Case ImExportObjektTyp.Katalog
                    For Each def As ImExportDateiDefinition In auswahl
                        Try
                            ' Catalogue files use the same field order as Muster files.
                            ' ObjekteZumImportVerfuegbar reads these fields back as Uuid,
                            ' Bezeichnung, Merkmal and VersionNeu.
                            Dim _Katalog As New Katalog(Guid.Parse(def.Uuid))

                            If _Katalog IsNot Nothing AndAlso _Katalog.Id > 0 Then
                                'Titel bereitstellen
                                '-------------------
                                Dim MusterBestandteile As New List(Of String) From {
                                     def.Uuid.ToString().ToUpper, def.Bezeichnung.Trim.Replace("_", " "), def.Merkmal.Replace("_", " "), def.VersionVorhanden.Trim.Replace("_", " "), ExportSuffix
                                }
                                Dim KatalogStand As String = String.Join("_", MusterBestandteile.ToArray()) & Katalog_DateiEndung

                                KatalogStand = PathInfo.GetSafeFileName(KatalogStand, "")

                                'Datei erstellen. wenn noch nicht vorhanden
                                '------------------------------------------
                                If Not piMusterverzeichnis.IsExistingDirectory Then piMusterverzeichnis.Create()
                                Dim piDatei As PathInfo = piMusterverzeichnis.Append(KatalogStand)
                                'ALLEVAN Datei zum exportieren
                                Dim CurrentRV As ReturnValue = _Katalog.ExportAlsString
                                If CurrentRV = True Then
                                    IO.File.WriteAllText(PathInfo.GetSafeFullPath(piDatei.FullPath), CurrentRV.Message, System.Text.Encoding.UTF8)
                                    ' Add is called without a ContainsKey check here. A repeated
                                    ' file name throws ArgumentException, which the Catch records
                                    ' as an error for that catalogue.
                                    _Dateien.Add(KatalogStand, piDatei.FullPath)
                                Else
                                    _Fehlermeldungen.Add(New ReturnValue(False, "Fehler beim Export von Katalog {" & def.Uuid.ToUpper() & "}: " & CurrentRV.Message))
                                End If
                            Else
                                _Fehlermeldungen.Add(New ReturnValue(False, "Der Katalog '" & def.Bezeichnung & "' {" & def.Uuid.ToUpper() & "} konnte nicht für den Export geladen werden"))
                            End If
                        Catch ex As Exception
                            NLogger.Log.Error(ex)
                            _Fehlermeldungen.Add(New ReturnValue(False, ex.Message))
                        End Try

                    Next

            End Select

            ' A container is built only when at least one file was written. Otherwise the first
            ' recorded error is returned, or a 'nothing selected' message.
            If _Dateien.Count > 0 Then
                Dim ContainerName As String = ""
                Select Case objektTyp
                    Case ImExportObjektTyp.Organisationseinheit
                        ContainerName = piExpPfa.Append(OE_ContainerAnfang & ExportSuffix & OE_ContainerEndung).ToString
                    Case ImExportObjektTyp.GefaehrdungsBeurteilung
                        ContainerName = piExpPfa.Append(BU_ContainerAnfang & ExportSuffix & BU_ContainerEndung).ToString
                    Case ImExportObjektTyp.Muster
                        ContainerName = piExpPfa.Append(Muster_ContainerAnfang & ExportSuffix & Muster_ContainerEndung).ToString
                    Case ImExportObjektTyp.Katalog
                        ContainerName = piExpPfa.Append(Katalog_ContainerAnfang & ExportSuffix & Katalog_ContainerEndung).ToString
                End Select
                '------------------kopieren-löschen-----------------------------
                Try
                    ' The whole temporary folder is zipped without its base directory, so data
                    ' files sit at the archive root and external files under '_ExterneDateien/'.
                    ' The container is created in ExportPfad beside the folder, so it is not among
                    ' the files being packed. Entry names are written as UTF-8.
                    IO.Compression.ZipFile.CreateFromDirectory(PathInfo.GetSafeFullPath(piMusterverzeichnis.ToString), PathInfo.GetSafeFullPath(ContainerName), IO.Compression.CompressionLevel.Fastest, False, System.Text.Encoding.UTF8)
                    Dim piZiel As New PathInfo(exportZiel)
                    ' A non-empty exportZiel that PathInfo treats as a file receives a copy of the
                    ' container, and CopyTo overwrites an existing target. The container in
                    ' ExportPfad is then deleted. Otherwise the container is moved into a folder.
                    If piZiel.IsFile And exportZiel.Trim <> "" Then
                        Dim piQue As New PathInfo(ContainerName)
                        piQue.IOFileInfo.CopyTo(PathInfo.GetSafeFullPath(piZiel.FullPath), True)
                        piQue.IOFileInfo.Delete()
                        rv_Result.SetValues(True, piZiel.FullPath)
                    Else
                        If Not piZiel.IsExistingDirectory Then
                            ' Without an existing target folder, a folder dialog opens at the
                            ' desktop. If it is cancelled, the folder still does not exist, so the
                            ' message set here is replaced by the one in the Else branch below.
                            ' The container then stays in ExportPfad.
                            If Not piZiel.OpenFolderBrowserDialog(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), $"Ordner wählen, in dem der Export abgelegt werden soll.", Nothing) OrElse Not piZiel.IsExistingDirectory Then
                                rv_Result.SetValues(False, "Es wurde kein gültiger Ordner ausgewählt, in dem der Export abgelegt werden soll.")
                            End If
                        End If
                        If piZiel.IsExistingDirectory Then
                            'Datei nach Endziel verschieben
                            Dim piQue As New PathInfo(ContainerName)
                            ContainerName = piZiel.Append(piQue.FileName()).FullPath()
                            piQue.IOFileInfo.MoveTo(ContainerName)
                            rv_Result.SetValues(True, ContainerName)
                        Else
                            rv_Result.SetValues(False, "Es wurde kein gültiger Ordner angegeben, in dem der Export abgelegt werden soll.")
                        End If
                    End If

                Catch ex As Exception
                    NLogger.Log.Error(ex)
                    rv_Result.SetValues(False, "Fehler beim Erstellen des Export-Containers: " & vbCrLf & ex.Message)
                End Try


                Try
                    ' The temporary folder is deleted after every container attempt, even a failed
                    ' one. OrElse shows the confirmation dialog only when Globales.JV_DEBUG_DEV is
                    ' set. The container is not in this folder, so it is kept.
                    If Not Globales.JV_DEBUG_DEV OrElse AuswahlDialog.SingleUse("[JV_DEBUG_DEV] Temporäre Export-Dateien löschen?", New List(Of String) From {"Ja", "Nein [JV_DEBUG_DEV]"}, "", "", "Export [JV_DEBUG_DEV]") = "Ja" Then
                        If IO.Directory.Exists(piMusterverzeichnis.ToString) Then IO.Directory.Delete(piMusterverzeichnis.ToString, True)
                    End If
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                End Try

                ' An export with some failed objects still reports success. Only the first error
                ' text is appended, not the number of errors.
                If rv_Result.Success AndAlso _Fehlermeldungen.Count > 0 Then
                    rv_Result.Message &= vbCrLf & "Es konnten wegen Fehler nicht alle Daten exportiert werden: " & vbCrLf & _Fehlermeldungen(0).Message
                End If
            ElseIf _Fehlermeldungen.Count > 0 Then
                rv_Result.SetValues(False, "Es konnten wegen Fehlern keine Daten exportiert werden: " & vbCrLf & _Fehlermeldungen(0).Message)
            Else
                rv_Result.SetValues(False, "Es wurden keine Daten zum Export ausgewählt.")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv_Result.SetValues(False, ex.Message)
        End Try

        Return rv_Result
    End Function

    ''' <summary>
    ''' Builds the report on the Muster companies before export, covering every unit the list load
    ''' returns. A unit not marked IstMuster, or with a status other than Aktuell or Alt, gets a
    ''' FEHLER line and is skipped; these two lines leave Success unchanged. Alt units are checked
    ''' but not counted as active. Missing names or Stand, and missing sub-units, assessments or
    ''' assessment content, clear Success, even where the text says WARNUNG.
    ''' </summary>
    Public Shared Function MusterZumExportPruefen()
        Dim RV_Result As New ReturnValue(True, "")

        Try
            Dim orgns As List(Of Organisationseinheit) = Organisationseinheit.ListeLadenAusDB(0, 1, False, False)
            Dim _CountUnternehmen As Integer = orgns.Count
            Dim _CountUnternehmenMusterTemplate As Integer = 0
            Dim _CountUnternehmenMusterTemplateAktiv As Integer = 0
            Dim _CountGefährdungsbeurteilungen As Integer = 0
            If _CountUnternehmen = 0 Then
                RV_Result.SetValues(False, "Es sind KEINE Unternehmen vorhanden!")
                Return RV_Result
            End If

            For Each _UN_Template As Organisationseinheit In orgns
                RV_Result.Message &= "UNTERNEHMEN:".PadRight(16, " ") & _UN_Template.Bezeichnung1
                If _UN_Template.Bezeichnung1.Trim = "" Then
                    RV_Result.Success = False
                    RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> FEHLER, Unternehmen hat keine Bezeichnung!"
                End If

                If _UN_Template.IstMuster Then
                    _CountUnternehmenMusterTemplate += 1
                Else
                    RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> FEHLER, Unternehmen ist nicht NICHT als MUSTER markiert!" & vbCrLf & "Dieses Unternehmen wird NICHT exportiert, die weitere Auswertung wird abgebrochen!"
                    Continue For
                End If

                RV_Result.Message &= vbCrLf & "AktivStatus:".PadRight(16, " ") & Globales.ToDescription(_UN_Template.AktivStatus)
                ' Example: statuses Aktuell, Alt and a third value give one active count, one unit
                ' checked without being counted, and one skipped unit.
                If _UN_Template.AktivStatus = Globales.AktivStatus.Aktuell Then
                    _CountUnternehmenMusterTemplateAktiv += 1
                ElseIf _UN_Template.AktivStatus <> Globales.AktivStatus.Alt Then
                    RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> FEHLER, Unternehmen ist NICHT als '" & Globales.ToDescription(Globales.AktivStatus.Aktuell) & "' markiert!" & vbCrLf & "Dieses Unternehmen wird NICHT exportiert, die weitere Auswertung wird abgebrochen!"
                    Continue For
                End If

                RV_Result.Message &= vbCrLf & "Versionsstand:".PadRight(16, " ") & _UN_Template.Stand
                If _UN_Template.Stand.Trim = "" Then
                    RV_Result.Success = False
                    RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> FEHLER, Unternehmen hat keinen Versionsstand!" & vbCrLf & "Dieses Unternehmen wird NICHT exportiert, die weitere Auswertung wird abgebrochen!"
                    Continue For
                End If

                If _UN_Template.Kommentar.Trim <> "" Then
                    RV_Result.Message &= vbCrLf & "Kommentar:".PadRight(16, " ") & _UN_Template.Kommentar
                Else
                    RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> WARNUNG, Unternehmen hat keinen Kommentar!"
                End If

                'Sucht für jede MAKUNTERNEHMENSvorlage die nächst untergeordnete Organisationseinheit (die erste Organisationseinheit).
                '----------------------------------------------------------------------------------------------------------------------
                If _UN_Template.Organisationseinheiten.Count = 0 Then
                    'Wenn für ein Unternehmen keine aktiven Organisationseinheiten bestehen, können keine Gefährdungsbeurteilungen berücksichtigt werden.
                    RV_Result.Success = False
                    RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> WARNUNG, dieses Unternehmen hat keine untergeordneten Organisationseinheiten!"
                End If


                'Verwende alle Beurteilungen, die zu diesem Unternehmen gehören oder unter mir liegen.Dieser Aufruf schließt die Daten des Unternehmens ein.
                '-----------------------------------------------------------------------------------------------------------------------------------------------
                Dim newBeurteilungsListe As List(Of GefaehrdungsBeurteilung) = GefaehrdungsBeurteilung.ListeLadenAusDB(_UN_Template.Id, True)
                ' The assessment count of every checked unit adds to
                ' _CountGefährdungsbeurteilungen, which only gates the summary line at the end.
                Dim _CountBeurteilungen As Integer = newBeurteilungsListe.Count
                _CountGefährdungsbeurteilungen += _CountBeurteilungen
                If _CountBeurteilungen = 0 Then
                    RV_Result.Success = False
                    RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> WARNUNG, dieses Unternehmen hat keine Beurteilungen!"
                Else
                    RV_Result.Message &= vbCrLf & "BEURTEILUNGEN"
                    For Each GBu As GefaehrdungsBeurteilung In newBeurteilungsListe
                        RV_Result.Message &= vbCrLf & "Bezeichnung:".PadRight(16, " ") & GBu.Bezeichnung
                        If GBu.Bezeichnung.Trim = "" Then
                            RV_Result.Success = False
                            RV_Result.Message &= vbCrLf & vbCrLf & StrDup(14, "-") & "> WARNUNG, die Beurteilung (ID" & GBu.Id & ") hat keine Bezeichnung!"
                        End If

                        If GBu.ErgaenzendeAngaben.Trim <> "" Then
                            RV_Result.Message &= vbCrLf & "Erg. Angaben  " & GBu.ErgaenzendeAngaben
                        End If
                        If Not GBu.GefaehrdungsZeilen.Any() Then
                            RV_Result.Success = False
                            RV_Result.Message &= vbCrLf & StrDup(14, "-") & "> WARNUNG, diese BEURTEILUNG hat keine Inhalte!"
                        End If
                    Next

                End If

                RV_Result.Message &= vbCrLf & vbCrLf
            Next

            ' Only the first failing total is reported; a run with no units has already returned
            ' with its own message. The summary line appears only with Globales.JV_DEBUG_DEV and
            ' when assessments were found.
            If _CountUnternehmen = 0 Then
                RV_Result.Success = False
                RV_Result.Message &= vbCrLf & vbCrLf & "--> FEHLER, es sind KEINE UNTERNEHMEN vorhanden!"
            ElseIf _CountUnternehmenMusterTemplate = 0 Then
                RV_Result.Success = False
                RV_Result.Message &= vbCrLf & vbCrLf & "--> FEHLER, es sind KEINE MUSTER-UNTERNEHMEN vorhanden!"
            ElseIf _CountUnternehmenMusterTemplateAktiv = 0 Then
                RV_Result.Success = False
                RV_Result.Message &= vbCrLf & vbCrLf & "--> FEHLER, es sind KEINE AKTIVEN MUSTER-UNTERNEHMEN vorhanden!"
            ElseIf _CountGefährdungsbeurteilungen <> 0 AndAlso Globales.JV_DEBUG_DEV Then
                RV_Result.Message &= vbCrLf & vbCrLf & "Von den insgesamt " & _CountUnternehmen & " Unternehmen sind " & _CountUnternehmenMusterTemplate & " als Muster markiert, davon sind " & _CountUnternehmenMusterTemplateAktiv & " aktiv."
            End If

            If Not RV_Result Then
                RV_Result.Message &= vbCrLf & vbCrLf & "---> Sie sollten erst die FEHLER und WARNUNGen beheben, bevor Sie die Muster exportieren!"
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV_Result.Success = False
            RV_Result.Message = "Fehler beim Prüfen der zu exportierenden Muster: " & vbCrLf & ex.Message
        End Try

        Return RV_Result
    End Function

    ''' <summary>
    ''' Produces the same kind of report as KatalogeZumExportKommentare, for units that are Aktuell
    ''' and IstMuster. It applies the same filterAb rule to GeaendertAm.
    ''' </summary>
    Public Shared Function MusterZumExportKommentare(Optional filterAb As Date? = Nothing)
        Dim RV_Result As New ReturnValue(False, "")

        Try
            Dim orgns As List(Of Organisationseinheit) = Organisationseinheit.ListeLadenAusDB(0, 1, False, False)

            For Each _Musterunternehmen As Organisationseinheit In orgns
                If Not (_Musterunternehmen.AktivStatus = Globales.AktivStatus.Aktuell And _Musterunternehmen.IstMuster) Then Continue For

                If filterAb IsNot Nothing AndAlso (_Musterunternehmen.GeaendertAm Is Nothing OrElse CType(_Musterunternehmen.GeaendertAm, DateTime?) < filterAb) Then Continue For

                RV_Result.Message &= "MUSTERUNTERNEHMEN:   " & _Musterunternehmen.Bezeichnung1 & vbCrLf
                RV_Result.Message &= "Versionsstand:       " & _Musterunternehmen.Stand & vbCrLf
                RV_Result.Message &= "Geändert am:         " & If(_Musterunternehmen.GeaendertAm Is Nothing, "", CType(_Musterunternehmen.GeaendertAm, DateTime?).Value.ToString("dd.MM.yyyy  HH:mm")) & vbCrLf
                RV_Result.Message &= "Kommentar:           " & vbCrLf & _Musterunternehmen.Kommentar & vbCrLf
                RV_Result.Message &= "---------------------" & vbCrLf
            Next

        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV_Result.Success = False
            RV_Result.Message = "Fehler beim Sammeln der Kommentare der zu exportierenden Musterunternehmen: " & vbCrLf & ex.Message
        End Try

        Return RV_Result
    End Function

    Public Shared Function MusterZumImportVerfuegbar(Optional auchBereitsVorhandeneAnzeigen As Boolean = False) As List(Of ImExportDateiDefinition)
        Return ObjekteZumImportVerfuegbar(ImExportObjektTyp.Muster, "", auchBereitsVorhandeneAnzeigen)
    End Function

    ''' <summary>
    ''' Passes the caller's option through. When Globales.JV_DEBUG_DEV is set, Importieren may still
    ''' replace it for units that are not IstMuster.
    ''' </summary>
    Public Shared Function MusterImportieren(ByVal auswahl As List(Of ImExportDateiDefinition), Optional abgleichOption As ImportAbgleichOption = ImportAbgleichOption.VorhandeneDeaktivieren) As ReturnValue
        NLogger.Log.Trace("")

        Return Importieren(ImExportObjektTyp.Muster, auswahl, abgleichOption)
    End Function

    ''' <summary>
    ''' Fills DateiInhalt of each definition by reading the entry named DateiName from its container
    ''' as UTF-8 text. A definition keeps its previous DateiInhalt if its file is gone, its path has
    ''' no known container ending, or its entry is missing. Errors inside one archive are only
    ''' logged. An error outside them clears the caller's list and returns Success False; otherwise
    ''' Success stays Nothing.
    ''' </summary>
    Public Shared Function InhaltLesen(ByRef auswahl As List(Of ImExportDateiDefinition)) As ReturnValue
        NLogger.Log.Trace("")

        Dim RV_ImportResult As New ReturnValue(Nothing, "")
        Try
            For Each def As ImExportDateiDefinition In auswahl
                If System.IO.File.Exists(def.ZipPfad) AndAlso (def.ZipPfad.ToLower.EndsWith(Muster_ContainerEndung.ToLower) Or def.ZipPfad.ToLower.EndsWith(Katalog_ContainerEndung.ToLower) Or def.ZipPfad.ToLower.EndsWith(OE_ContainerEndung.ToLower) Or def.ZipPfad.ToLower.EndsWith(BU_ContainerEndung.ToLower) _
                    Or def.ZipPfad.ToLower.EndsWith(ContainerEndung)) Then
                    Using Archiv As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(def.ZipPfad, IO.Compression.ZipArchiveMode.Read, System.Text.Encoding.GetEncoding(850))
                        Try
                            ' Entries are matched by Name, the file name without folder, and the
                            ' first match wins.
                            Dim Datei As IO.Compression.ZipArchiveEntry = Archiv.Entries.Where(Function(ze) ze.Name = def.DateiName).FirstOrDefault()
                            If Datei IsNot Nothing Then
                                Dim reader As IO.Stream = Datei.Open()
                                Dim sr As New System.IO.StreamReader(reader, System.Text.Encoding.UTF8)
                                def.DateiInhalt = sr.ReadToEnd()
                                reader.Close()
                            End If
                        Catch ex As Exception
                            NLogger.Log.Error(ex)
                        End Try
                    End Using
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV_ImportResult.SetValues(False, "Fehler beim Lesen der zu importierenden Dateien: " & vbCrLf & ex.Message & vbCrLf & "Der Import wird abgebrochen.")
            auswahl.Clear()
        End Try
        Return RV_ImportResult
    End Function

    ''' <summary>
    ''' Checks that pfad resolves to a location inside basisOrdner. GetFullPath makes both absolute
    ''' and also resolves '..'. The base gets exactly one trailing separator, so a sibling with a
    ''' longer name does not match. Example: with base 'D:\Dat\X', 'D:\Dat\X\a.png' passes, while
    ''' 'D:\Dat\XY\a.png' and 'D:\Dat\X\..\a.png' fail. The comparison ignores case.
    ''' </summary>
    Private Shared Function PfadLiegtInOrdner(basisOrdner As String, pfad As String) As Boolean
        Dim basis As String = System.IO.Path.GetFullPath(basisOrdner).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
        Dim ziel As String = System.IO.Path.GetFullPath(pfad)
        Return ziel.StartsWith(basis, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Turns each selected definition back into a database object. After InhaltLesen loads the
    ''' texts, each entry is parsed and reconciled with existing versions according to
    ''' abgleichOption. It is then saved, or an existing version is reactivated instead. Per entry,
    ''' RV_ImportResult.Success works as a three-way flag: False for an error, True when an existing
    ''' version was taken, Nothing when the imported object still has to be saved. The Catch of one
    ''' entry does not stop the loop, and caches and lists are refreshed once afterwards.
    ''' </summary>
    Public Shared Function Importieren(objektTyp As ImExportObjektTyp, auswahl As List(Of ImExportDateiDefinition), Optional abgleichOption As ImportAbgleichOption = ImportAbgleichOption.VorhandeneDeaktivieren) As ReturnValue
        NLogger.Log.Trace("")

        Dim RV_ImportResult As New ReturnValue(Nothing, "")
        Dim _KatalogGeändert As Boolean = False

        Try
            If auswahl Is Nothing OrElse auswahl.Count = 0 Then
                RV_ImportResult.SetValues(False, "Keine Datensätze zum Import ausgewählt.")
                Return RV_ImportResult
            End If

            'Alle Dateiinhaltsdefinitionen bereitstellen (Objektdefinitionen)
            If InhaltLesen(auswahl).Success <> True Then
                ' InhaltLesen leaves Success as Nothing unless it fails. Comparing Nothing with
                ' True gives Nothing, which If treats as false, so only an explicit False stops
                ' here.
                Return RV_ImportResult
            End If

            'ALLEVAN-Dateien auslesen
            Dim ImportFehler As New List(Of ReturnValue)
            For Each def As ImExportDateiDefinition In auswahl
                Select Case def.ObjektTyp
                    Case ImExportObjektTyp.Katalog
                        Try
                            Dim _Katalog As New Katalog

                            ' The imported catalogue is built in memory only; it reaches the
                            ' database only through the SpeichernInDB call further down.
                            RV_ImportResult = _Katalog.ImportAusString(def.DateiInhalt, True)

                            ' A parse failure is recorded. Success False also skips saving and the
                            ' stand update for this entry.
                            If RV_ImportResult = False Then
                                ImportFehler.Add(New ReturnValue(False, "Katalog '" & def.Bezeichnung & "' konnte nicht importiert werden: " & vbCrLf & RV_ImportResult.Message))
                            Else
                                ' Nothing marks the catalogue as still to be saved. The activation
                                ' steps below set True when they reuse an existing version
                                ' instead.
                                RV_ImportResult.Success = Nothing

                                ' The caller's option is overwritten for each catalogue:
                                ' EinfachImportieren in Redaktion mode with Globales.JV_DEBUG_DEV,
                                ' VorhandeneDeaktivieren otherwise. The parameter keeps that value
                                ' for the following entries, Muster included.
                                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion AndAlso Globales.JV_DEBUG_DEV Then abgleichOption = ImportAbgleichOption.EinfachImportieren Else abgleichOption = ImportAbgleichOption.VorhandeneDeaktivieren
                                If abgleichOption = ImportAbgleichOption.VorhandeneDeaktivieren Then
                                    ' All active versions of the local catalogue with the same
                                    ' Uuid are set to Alt first. Of the local versions, at most
                                    ' the one chosen below is active again afterwards.
                                    Dim VorKat = New Katalog(_Katalog.Uuid)
                                    If VorKat.Id > 0 Then
                                        'Vorhandene aktive Versionen des (vorhandenen) Katalogs deaktivieren
                                        '---------------------------------------------------
                                        For Each VorVer As KatalogVersion In VorKat.KatalogVersionen
                                            If VorVer.AktivStatus = Globales.AktivStatus.Aktuell Then
                                                VorVer.AktivStatus = Globales.AktivStatus.Alt
                                                VorVer.SpeichernInDB(False)
                                            End If
                                        Next

                                        ' Local versions are tried from the highest VersionsNummer
                                        ' down, in text order. The first one not lower than the
                                        ' imported current version is reactivated, and the import
                                        ' is not saved. If the import has no current version, the
                                        ' highest local one is taken. Example: with local '3' and
                                        ' '2' and imported '2', '3' is reactivated. With imported
                                        ' '4', no local version qualifies, so Success stays
                                        ' Nothing and the imported catalogue is saved.
                                        For Each VorVer As KatalogVersion In VorKat.KatalogVersionen.OrderByDescending(Function(k) k.VersionsNummer)
                                            If _Katalog.KatalogVersionAktuell Is Nothing Then
                                                VorVer.AktivStatus = Globales.AktivStatus.Aktuell
                                                If VorVer.SpeichernInDB(False) = True Then
                                                    RV_ImportResult.SetValues(True, "Eine bereits vorhandene Version " & VorVer.VersionsNummer & " wurde aktiviert, weil der zu importierende Katalog keine aktive Version enthält.")
                                                    'Hier dürfen keine Fehler auftreten, nach dem Speichern muss Schluss sein
                                                    Exit For
                                                End If
                                            End If

                                            If VorVer.VersionsNummer > _Katalog.KatalogVersionAktuell.VersionsNummer Then
                                                VorVer.AktivStatus = Globales.AktivStatus.Aktuell
                                                If VorVer.SpeichernInDB(False) = True Then
                                                    RV_ImportResult.SetValues(True, "Eine bereits vorhandene neuere Version " & VorVer.VersionsNummer & " wurde stattdessen aktiviert.")
                                                    Exit For
                                                End If

                                            ElseIf VorVer.VersionsNummer = _Katalog.KatalogVersionAktuell.VersionsNummer Then
                                                VorVer.AktivStatus = Globales.AktivStatus.Aktuell
                                                If VorVer.SpeichernInDB(False) = True Then
                                                    RV_ImportResult.SetValues(True, "Eine bereits vorhandene gleiche Version " & VorVer.VersionsNummer & " wurde aktiviert.")
                                                    'Hier dürfen keine Fehler auftreten, nach dem Speichern muss Schluss sein
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                    End If
                                ElseIf abgleichOption = ImportAbgleichOption.VorhandeneAktualisieren Then
                                    '*** Gibt es im Moment nicht, es wird nur der Fehler gemeldet ***
                                    '*** Erforderlich ist eine Abgleich, Löschen des vorhandenen Kataloges und neu Einlesen (auch Dateien)
                                    RV_ImportResult.SetValues(False, "die Versionen des Katalogs NIE laden/aktualisieren, nur (de)aktivieren")
                                Else
                                    RV_ImportResult.Success = Nothing
                                End If

                                ' Reached with Nothing when no local version was reused, or when
                                ' the option skips reconciliation. The catalogue is then saved,
                                ' and the save result replaces RV_ImportResult.
                                If RV_ImportResult.Success Is Nothing Then
                                    RV_ImportResult = _Katalog.SpeichernInDB(True)
                                    If RV_ImportResult = True Then
                                        RV_ImportResult.Message = "Der Katalog '" & def.Bezeichnung & "' wurde erfolgreich gespeichert."
                                    Else
                                        ImportFehler.Add(New ReturnValue(False, "Katalog '" & def.Bezeichnung & "' {" & def.Uuid & "} konnte nicht gespeichert werden: " & vbCrLf & RV_ImportResult.Message))
                                    End If
                                End If
                            End If

                            ' A reused local version also counts as success. The stored catalogue
                            ' stand is raised to the container's version, so
                            ' ObjekteZumImportVerfuegbar hides this container next time. The
                            ' catalogue cache is reloaded after the loop.
                            If RV_ImportResult.Success Then
                                Dim _ProgrammStand As Version = Updater.VersionAusDateinamen(def.ZipStand)
                                If _ProgrammStand > ProgrammVerwaltung.KatalogStandVersion Then
                                    ProgrammVerwaltung.KatalogStandVersion = _ProgrammStand
                                    ProgrammVerwaltung.SpeichernInDB()
                                End If

                                _KatalogGeändert = True
                            End If
                        Catch ex As Exception
                            RV_ImportResult.SetValues(False, "Fehler beim Importieren des Katalogs '" & def.Bezeichnung & "' {" & def.Uuid & "}: " & vbCrLf & ex.Message & vbCrLf & "Der weitere Import wird abgebrochen.")
                            ImportFehler.Add(New ReturnValue(False, RV_ImportResult.Message))
                        End Try

                    Case ImExportObjektTyp.Muster
                        Try
                            ' Muster import: ImportAusString receives the current abgleichOption.
                            ' Success is then reset to Nothing, as for catalogues, so the steps
                            ' below decide between saving the import and reactivating a local
                            ' unit.
                            Dim _Organisationseinheit As New Organisationseinheit()
                            RV_ImportResult = _Organisationseinheit.ImportAusString(def.DateiInhalt, ImExportObjektTyp.Muster, abgleichOption)

                            ' A parse failure is recorded. Success False skips both the save and
                            ' the stand update.
                            If RV_ImportResult = False Then
                                ImportFehler.Add(New ReturnValue(False, "Das Muster '" & def.Bezeichnung & "' konnte nicht importiert werden: " & vbCrLf & RV_ImportResult.Message))
                            Else
                                RV_ImportResult.Success = Nothing
                                ' With Globales.JV_DEBUG_DEV, a unit that is not IstMuster asks
                                ' the user for a choice. The choice overwrites abgleichOption for
                                ' the rest of the loop. 'Import Abbrechen' skips this entry
                                ' without an error entry.
                                If Globales.JV_DEBUG_DEV AndAlso Not _Organisationseinheit.IstMuster Then
                                    Dim optDlg As New AuswahlDialog(("[JV_DEBUG_DEV]" & vbCrLf & "Das zu importierende Unternehmen '" & def.Bezeichnung & "' ist kein Muster." & vbCrLf & "Möchten Sie" & vbCrLf & " ein neues, eigenständiges Unternehmen anlegen? (Evtl. Dublette!)" & vbCrLf & " ein bereits vorhandenes, gleiches Unternehmen ersetzen? (Standard für Muster)" & vbCrLf & " ein bereits vorhandenes, gleiches Unternehmen aktualisieren? (Zu spät!)" & vbCrLf & " den Import dieses Unternehmens abbrechen?"),
                                                        New List(Of String) From {"Neu anlegen", "Ersetzen", "Import Abbrechen"}, "Neu", "Import Abbrechen", "[JV_DEBUG_DEV] Importoptionen")
                                    optDlg.ShowDialog()

                                    Select Case optDlg.SelectedOption.ToUpper
                                        Case "Neu anlegen".ToUpper
                                            abgleichOption = ImportAbgleichOption.EinfachImportieren
                                        Case "Ersetzen".ToUpper
                                            abgleichOption = ImportAbgleichOption.VorhandeneDeaktivieren
                                        Case "Import Abbrechen".ToUpper
                                            Continue For
                                    End Select
                                End If

                                ' Local candidates are units with the same Bezeichnung1 and a
                                ' Branche matching the Merkmal from the file name, not units with
                                ' the same Uuid. All active candidates are first set to Alt.
                                If abgleichOption = ImportAbgleichOption.VorhandeneDeaktivieren Then
                                    'Vorhandene aktive Versionen des (vorhandenen) Katalogs deaktivieren
                                    '---------------------------------------------------
                                    Dim VorhandeneUnts As List(Of Organisationseinheit) = Organisationseinheit.ListeLadenAusDB(0, 1, False, False).Where(Function(o) o.Bezeichnung1 = _Organisationseinheit.Bezeichnung1 And o.Branche.ToString = def.Merkmal).ToList
                                    If VorhandeneUnts.Count > 0 Then
                                        For Each VorVer As Organisationseinheit In VorhandeneUnts
                                            If VorVer.AktivStatus = Globales.AktivStatus.Aktuell Then
                                                VorVer.AktivStatus = Globales.AktivStatus.Alt
                                                VorVer.SpeichernInDB(False)
                                            End If
                                        Next

                                        ' Candidates are tried by Stand in descending text order.
                                        ' _StandBereits starts at 1 and is 0 when the definition's
                                        ' VersionVorhanden is empty. When Stand is numeric, the
                                        ' parsed Stand replaces it, raised to at least 1. The
                                        ' imported Stand is converted to a number for the
                                        ' comparison. A higher or equal local value reactivates
                                        ' that unit; otherwise a unit with the same Uuid is
                                        ' reactivated. Example: local '5' and imported '3' give 5
                                        ' > 3, so the local unit stays and the import is not
                                        ' saved.
                                        For Each VorVer As Organisationseinheit In VorhandeneUnts.OrderByDescending(Function(o) o.Stand)
                                            Dim _StandBereits As Integer = 1
                                            If def.VersionVorhanden = "" Then _StandBereits = 0
                                            If IsNumeric(VorVer.Stand) Then
                                                'Standnummer: ganze Zahl oder 0 (vor 16.12.2022)
                                                Integer.TryParse(VorVer.Stand, _StandBereits)
                                                If _StandBereits < 1 Then _StandBereits = 1
                                            End If

                                            If _StandBereits > _Organisationseinheit.Stand Then
                                                VorVer.AktivStatus = Globales.AktivStatus.Aktuell
                                                If VorVer.SpeichernInDB(False) = True Then
                                                    RV_ImportResult.SetValues(True, "Eine bereits vorhandene neuere Version " & _StandBereits & " wurde stattdessen aktiviert.")
                                                    'Hier dürfen keine Fehler auftreten, nach dem Speichern muss Schluss sein
                                                Else
                                                    ' On a failed save, only Message changes and Success
                                                    ' stays Nothing. After Exit For, the imported unit
                                                    ' is therefore saved below anyway, and its message
                                                    ' replaces this one.
                                                    RV_ImportResult.Message = "Eine bereits vorhandene neuere Version " & _StandBereits & " ist vorhanden, konnte aber nicht aktiviert werden."
                                                End If
                                                Exit For

                                            ElseIf _StandBereits = _Organisationseinheit.Stand Then
                                                VorVer.AktivStatus = Globales.AktivStatus.Aktuell
                                                If VorVer.SpeichernInDB(False) = True Then
                                                    RV_ImportResult.SetValues(True, "Eine bereits vorhandene gleiche Version " & _StandBereits & " wurde aktiviert.")
                                                    'Hier dürfen keine Fehler auftreten, nach dem Speichern muss Schluss sein
                                                Else
                                                    RV_ImportResult.Message = "Eine bereits vorhandene gleiche Version " & _StandBereits & " ist vorhanden, konnte aber nicht aktiviert werden."
                                                End If
                                                Exit For

                                            ElseIf VorVer.Uuid = _Organisationseinheit.Uuid Then
                                                VorVer.AktivStatus = Globales.AktivStatus.Aktuell
                                                If VorVer.SpeichernInDB(False) = True Then
                                                    RV_ImportResult.SetValues(True, "Dasselbe Muster {" & VorVer.Uuid.ToString.ToUpper & "} mit Stand '" & _StandBereits & "' (neu: '" & _Organisationseinheit.Stand & "') ist bereits vorhanden und wurde stattdessen aktiviert.")
                                                    'Hier dürfen keine Fehler auftreten, nach dem Speichern muss Schluss sein
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If

                            ' The imported unit is saved when no local unit was reactivated. On
                            ' success, its external files are restored, then the success message
                            ' is set.
                            If RV_ImportResult.Success Is Nothing Then
                                RV_ImportResult = _Organisationseinheit.SpeichernInDB(True)
                                If RV_ImportResult = True Then
                                    Try
                                        Dim piDat As New PathInfo(ImportPfad)

                                        ' Logo and pictures are restored only when ImportPfad
                                        ' exists. They are read from the container's
                                        ' _ExterneDateien folder, where the export puts them
                                        ' flat, and go to a folder named
                                        ' "<UUID>_ExterneDateien" under GemeinsameDateienPfad,
                                        ' which is created up front and removed at the end if it
                                        ' stays empty.
                                        If piDat.IsExistingDirectory Or piDat.IsExistingFile Then
                                            Dim piEDatKat As New PathInfo(ProgrammVerwaltung.GemeinsameDateienPfad)
                                            Dim ContainerPath1 As String = def.Uuid.ToString().ToUpper & BilderDokumenteOrdnerEndung
                                            piEDatKat = piEDatKat.Append(ContainerPath1 & "\")
                                            piEDatKat.Create()

                                            ' When ImportPfad points to a single file, that file
                                            ' is opened whatever def.ZipPfad says. With a folder,
                                            ' only a file whose FullName equals def.ZipPfad
                                            ' exactly is used. Definitions from
                                            ' MusterZumImportVerfuegbar take ZipPfad from the same
                                            ' folder listing, so they match.
                                            Dim ContainerFileInfo As System.IO.FileInfo
                                            If piDat.IsExistingFile Then
                                                ContainerFileInfo = piDat.IOFileInfo
                                            ElseIf piDat.IsExistingDirectory Then
                                                ContainerFileInfo = piDat.IODirectoryInfo.GetFiles().Where(Function(f) f.FullName = def.ZipPfad).FirstOrDefault()
                                            Else
                                                ContainerFileInfo = Nothing
                                            End If

                                            If ContainerFileInfo IsNot Nothing Then
                                                Using Archiv As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(ContainerFileInfo.FullName, IO.Compression.ZipArchiveMode.Read, System.Text.Encoding.GetEncoding(850))
                                                    If _Organisationseinheit.Logo.Trim <> "" Then
                                                        Dim piDat_Logo As New PathInfo(_Organisationseinheit.Logo.Trim)
                                                        ' The logo is found by the file name of the Logo
                                                        ' path stored in the imported unit, the name under
                                                        ' which Exportieren copied it.
                                                        Dim Datei As IO.Compression.ZipArchiveEntry = Archiv.Entries.Where(Function(e) e.FullName = BilderDokumenteOrdnerEndung & "/" & piDat_Logo.FileName).FirstOrDefault()
                                                        If Datei IsNot Nothing Then
                                                            Dim LogoZiel As String = piEDatKat.Append(Datei.Name).FullPath
                                                            ' Extracted only when the target stays inside the
                                                            ' per-UUID folder. ExtractToFile with True
                                                            ' overwrites an existing file. The unit's logo
                                                            ' path is then set to it, as for the pictures.
                                                            If PfadLiegtInOrdner(piEDatKat.FullPath, LogoZiel) Then
                                                                'Existierende Datei wird überschrieben
                                                                IO.Compression.ZipFileExtensions.ExtractToFile(Datei, LogoZiel, True)
                                                                _Organisationseinheit.Logo = LogoZiel
                                                                _Organisationseinheit.SpeichernInDB(False)
                                                            Else
                                                                NLogger.Log.Warn("Ungültiger Zielpfad für Logo '" & Datei.Name & "'")
                                                            End If
                                                        End If
                                                    End If

                                                    ' Only assessments held directly by the imported
                                                    ' unit are walked here, not those of its sub-units.
                                                    ' Each picture is found by its Hash under
                                                    ' '_ExterneDateien/'. A picture without such an
                                                    ' entry keeps its stored path.
                                                    For Each bu As GefaehrdungsBeurteilung In _Organisationseinheit.Gefaehrdungsbeurteilungen
                                                        For Each zei As GefaehrdungsZeile In bu.GefaehrdungsZeilen
                                                            For Each bi As GefaehrdungsBild In zei.GefaehrdungsBilder
                                                                Dim Datei As IO.Compression.ZipArchiveEntry = Archiv.Entries.Where(Function(e) e.FullName = BilderDokumenteOrdnerEndung & "/" & bi.Hash).FirstOrDefault()
                                                                If Datei IsNot Nothing Then
                                                                    Try
                                                                        ' The original folder path without drive letter,
                                                                        ' plus the file name, is rebuilt below the per-Uuid
                                                                        ' folder. A path that would leave that folder, for
                                                                        ' example through '..', raises an IOException. The
                                                                        ' Catch records it as an import error, and the other
                                                                        ' pictures continue.
                                                                        Dim Bild_Pfad_Ori As String = bi.PathInf.PathWithoutFilenameAndDriveletter & "\" & bi.PathInf.FileName
                                                                        Dim Bild_Pfad_ImportCont As PathInfo = piEDatKat.Append(Bild_Pfad_Ori)
                                                                        If Not PfadLiegtInOrdner(piEDatKat.FullPath, Bild_Pfad_ImportCont.FullPath) Then
                                                                            Throw New System.IO.IOException("Ungültiger Zielpfad '" & Bild_Pfad_Ori & "'.")
                                                                        End If
                                                                        Bild_Pfad_ImportCont.Create()
                                                                        IO.Compression.ZipFileExtensions.ExtractToFile(Datei, Bild_Pfad_ImportCont.FullPath, True)
                                                                        bi.Pfad = Bild_Pfad_ImportCont.FullPath
                                                                        bi.SpeichernInDB()

                                                                    Catch ex As Exception
                                                                        NLogger.Log.Error(ex)
                                                                        ImportFehler.Add(New ReturnValue(False, "Die Datei '" & bi.Pfad & "' konnte nicht gespeichert werden: " & vbCrLf & ex.Message))
                                                                    End Try
                                                                End If
                                                            Next
                                                        Next
                                                    Next
                                                End Using
                                            End If


                                            'versuchen zu löschen, wenn leer, dann gelöscht
                                            'zu versuchen, denn es kann sein, dass keine Dateien exportiert wurden (weil es keine gab)
                                            If piEDatKat.IsExistingDirectory AndAlso (piEDatKat.IODirectoryInfo.GetDirectories().Count = 0 And piEDatKat.IODirectoryInfo.GetFiles.Count = 0) Then piEDatKat.IODirectoryInfo.Delete(True)

                                        End If

                                    Catch ex As Exception
                                        RV_ImportResult.Message = "Bild oder Dokument für Muster '" & def.Bezeichnung & "' konnte nicht wiederhergestellt werden."
                                        NLogger.Log.Error(ex)
                                    End Try
                                    RV_ImportResult.Message = "Das Muster '" & def.Bezeichnung & "' wurde erfolgreich gespeichert."
                                Else
                                    ImportFehler.Add(New ReturnValue(False, "Das Muster '" & def.Bezeichnung & "' konnte nicht gespeichert werden: " & vbCrLf & RV_ImportResult.Message))
                                End If
                            End If

                            ' As with the catalogue stand, the stored Muster stand is raised to
                            ' the container's version only when newer. This also happens when an
                            ' existing unit was reactivated.
                            If RV_ImportResult.Success AndAlso Updater.VersionAusDateinamen(def.ZipStand) > ProgrammVerwaltung.MusterStandVersion Then
                                ProgrammVerwaltung.MusterStand = def.ZipStand
                                ProgrammVerwaltung.SpeichernInDB()
                            End If
                        Catch ex As Exception
                            RV_ImportResult.SetValues(False, "Fehler beim Importieren des Musters '" & def.Bezeichnung & "': " & vbCrLf & ex.Message & vbCrLf & "Der weitere Import wird abgebrochen.")
                            ImportFehler.Add(New ReturnValue(False, RV_ImportResult.Message))
                        End Try
                End Select

            Next

            ' Reloaded once after all entries, and only when a catalogue import succeeded.
            If _KatalogGeändert Then
                'Geladene Kataloge aktualisieren
                Katalog.DatenLaden(True)
            End If

            ' An error in any entry fails the whole import and lists the errors of all entries.
            ' Otherwise the success text is appended.
            If ImportFehler.Count > 0 Then
                RV_ImportResult.SetValues(False, String.Join(vbCrLf, ImportFehler.Select(Function(f) f.Message)) & vbCrLf & "Der Import wurde mit " & ImportFehler.Count.ToString() & " " & If(ImportFehler.Count = 1, "Fehler", "Fehlern") & " (bei " & auswahl.Count.ToString() & " " & If(auswahl.Count = 1, "Datensatz", "Datensätzen") & ") abgeschlossen.")
            ElseIf RV_ImportResult = True Then
                RV_ImportResult.Message &= vbCrLf & "Der Import wurde erfolgreich abgeschlossen."
            End If

            ' Only a successful overall result refreshes the company list, in Redaktion mode, and
            ' the personnel list. With several entries and no errors, RV_ImportResult holds the
            ' result of the last entry.
            If RV_ImportResult = True Then
                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    Hauptfenster.BereichUnternehmen1.BereichUnternehmenListe1.UnternehmenslisteLaden()
                End If
                Personal.PersonalListeLadenAusDb()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV_ImportResult.SetValues(False, ex.Message)
        End Try

        Return RV_ImportResult
    End Function

#End Region

End Class
