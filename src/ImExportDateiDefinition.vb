''' <summary>
''' Describes one object offered for import or export: an organisation unit or company, a risk
''' assessment (GefaehrdungsBeurteilung) or a catalog. Each constructor first resets every property
''' to a default (empty strings, ObjektTyp Unbekannt, ZipStand "00000000"). The typed constructors
''' then copy values from the source object inside a Try. If the source is Nothing or an access
''' throws, the exception is logged and the instance keeps whatever was assigned before the failure.
''' ObjektTyp is assigned last, so an instance that failed part-way still reports Unbekannt.
''' </summary>
Public Class ImExportDateiDefinition
    ''' <summary>
    ''' Holds the source's Uuid as an upper-case string, so two instances of the same object compare
    ''' equal as text.
    ''' </summary>
    Public Property Uuid As String
    Public Property ObjektTyp As ImExport.ImExportObjektTyp
    Public Property Bezeichnung As String
    Public Property Merkmal As String
    Public Property MerkmalAnzeige As String
    ''' <summary>
    ''' Holds the enum's integer value as text, for example "3" for the enum member with value 3.
    ''' Merkmal holds the member name and MerkmalAnzeige its description text.
    ''' </summary>
    Public Property MerkmalSortierung As String
    Public Property VersionNeu As String
    Public Property VersionVorhanden As String
    Public Property ZipPfad As String
    Public Property ZipStand As String
    Public Property DateiName As String
    Public Property DateiInhalt As String

    ''' <summary>
    ''' Leaves the instance with only defaults, for callers that fill the properties themselves.
    ''' </summary>
    Public Sub New()
        Me.Uuid = ""
        Me.ObjektTyp = ImExport.ImExportObjektTyp.Unbekannt
        Me.Bezeichnung = ""
        Me.Merkmal = ""
        Me.MerkmalAnzeige = ""
        Me.MerkmalSortierung = ""
        Me.VersionNeu = ""
        Me.VersionVorhanden = ""
        Me.ZipPfad = ""
        Me.ZipStand = "00000000"
        Me.DateiName = ""
        Me.DateiInhalt = ""
    End Sub

    Public Sub New(oe As Organisationseinheit)
        Me.Uuid = ""
        Me.ObjektTyp = ImExport.ImExportObjektTyp.Unbekannt
        Me.Bezeichnung = ""
        Me.Merkmal = ""
        Me.MerkmalAnzeige = ""
        Me.MerkmalSortierung = ""
        Me.VersionNeu = ""
        Me.VersionVorhanden = ""
        Me.ZipPfad = ""
        Me.ZipStand = "00000000"
        Me.DateiName = ""
        Me.DateiInhalt = ""
        Try
            Me.Uuid = oe.Uuid.ToString.ToUpper
            Me.Bezeichnung = oe.Bezeichnung1
            Me.Merkmal = oe.Branche.ToString
            Me.MerkmalAnzeige = Globales.ToDescription(oe.Branche)
            Me.MerkmalSortierung = CInt(oe.Branche).ToString
            Me.VersionVorhanden = oe.Stand
            ' Each typed constructor sets VersionNeu to "-", while the parameterless constructor
            ' leaves it empty.
            Me.VersionNeu = "-"
            ' IstUnternehmen alone decides which of the two object types an organisation unit is
            ' exported as.
            If oe.IstUnternehmen Then
                Me.ObjektTyp = ImExport.ImExportObjektTyp.Unternehmen
            Else
                Me.ObjektTyp = ImExport.ImExportObjektTyp.Organisationseinheit
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub New(gb As GefaehrdungsBeurteilung)
        Me.Uuid = ""
        Me.ObjektTyp = ImExport.ImExportObjektTyp.Unbekannt
        Me.Bezeichnung = ""
        Me.Merkmal = ""
        Me.MerkmalAnzeige = ""
        Me.MerkmalSortierung = ""
        Me.VersionNeu = ""
        Me.VersionVorhanden = ""
        Me.ZipPfad = ""
        Me.ZipStand = "00000000"
        Me.DateiName = ""
        Me.DateiInhalt = ""
        Try
            Me.Uuid = gb.Uuid.ToString.ToUpper
            Me.Bezeichnung = gb.Bezeichnung
            ' Risk assessments have no category, so the three Merkmal fields stay empty.
            Me.Merkmal = ""
            Me.MerkmalAnzeige = ""
            Me.MerkmalSortierung = ""
            Me.VersionVorhanden = gb.Stand
            Me.VersionNeu = "-"
            Me.ObjektTyp = ImExport.ImExportObjektTyp.GefaehrdungsBeurteilung
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub New(kat As Katalog)
        Me.Uuid = ""
        Me.ObjektTyp = ImExport.ImExportObjektTyp.Unbekannt
        Me.Bezeichnung = ""
        Me.Merkmal = ""
        Me.MerkmalAnzeige = ""
        Me.MerkmalSortierung = ""
        Me.VersionNeu = ""
        Me.VersionVorhanden = ""
        Me.ZipPfad = ""
        Me.ZipStand = "00000000"
        Me.DateiName = ""
        Me.DateiInhalt = ""
        Try
            Me.Uuid = kat.Uuid.ToString.ToUpper
            Me.Bezeichnung = kat.Bezeichnung
            Me.Merkmal = kat.KatalogTyp.ToString
            Me.MerkmalAnzeige = Globales.ToDescription(kat.KatalogTyp)
            Me.MerkmalSortierung = CInt(kat.KatalogTyp).ToString
            Dim aktuelleVersion As KatalogVersion = kat.KatalogVersionAktuell
            ' A catalog without a current version keeps an empty VersionVorhanden rather than
            ' throwing.
            If aktuelleVersion IsNot Nothing Then
                Me.VersionVorhanden = aktuelleVersion.VersionsNummer
            End If
            Me.VersionNeu = "-"
            Me.ObjektTyp = ImExport.ImExportObjektTyp.Katalog
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
End Class
