' Runs the assessments area: a tree of organisational units, and on the right either two grids of
' hazard assessments, two grids of document links, or the header and content views of one opened
' assessment. The upper grid of each pair holds records of the selected unit and the lower one
' holds records of its descendant units. Selecting a node closes any open assessment and refills
' all grids from the in-memory company object AktuellesUnternehmen. Opening an assessment loads
' it, locks it in the network edition and sets AktiverUnterbereich, which decides the visible view
' and tab. Copy, cut, paste and drag-and-drop share one clipboard (ZuKopierendeElemente,
' ZuKopierendeElementeTyp, Kopieraktion) that the Initialisieren methods fill and the Einfuegen
' and drop methods run and reset. Initialisieren must run once before use: it wires every handler
' and sets IstGeladen, which the load methods check before touching any grid.
Option Strict Off

Imports System.Drawing.Drawing2D
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports System.ComponentModel
Imports GefBU_ALLEVAN.GefaehrdungsBeurteilungen
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports System.Web
Imports C1.Win.C1List
Imports Telerik.WinControls.UI.Data
Imports System.Security.Cryptography
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.UI.Localization
Imports GefBU_ALLEVAN.CodeMaster
Imports Ical.Net
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class BereichBeurteilungen
    Inherits Basiselement

    ''' <summary>
    ''' Designer-declared menu items, separators and grid columns. The Col* column fields are how
    ''' the code reaches cells: by Index when rows are built and by Name when ids are read back, so
    ''' each grid column is addressed only through these fields and never by a fixed number.
    ''' </summary>
    Friend WithEvents MiDokumente_Trenner02 As ToolStripSeparator
    Friend WithEvents CmsBaum_Trenner01 As ToolStripSeparator
    Friend WithEvents CmsBaum_DokNeu As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteDirekt As ContextMenuStrip
    Friend WithEvents CmsDgvDokumenteDirekt_Neu As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteDirekt_Trenner01 As ToolStripSeparator
    Friend WithEvents CmsDgvDokumenteDirekt_Oeffnen As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteDirekt_Bearbeiten As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteDirekt_Trenner02 As ToolStripSeparator
    Friend WithEvents CmsDgvDokumenteDirekt_Kopieren As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteDirekt_Ausschneiden As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteDirekt_Einfuegen As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteDirekt_Loeschen As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteUntergeordnet As ContextMenuStrip
    Friend WithEvents CmsDgvDokumenteUntergeordnet_Neu As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteUntergeordnet_Trenner01 As ToolStripSeparator
    Friend WithEvents CmsDgvDokumenteUntergeordnet_Oeffnen As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteUntergeordnet_Bearbeiten As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteUntergeordnet_Trenner02 As ToolStripSeparator
    Friend WithEvents CmsDgvDokumenteUntergeordnet_Kopieren As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteUntergeordnet_Ausschneiden As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteUntergeordnet_Einfuegen As ToolStripMenuItem
    Friend WithEvents CmsDgvDokumenteUntergeordnet_Loeschen As ToolStripMenuItem
    ''' <summary>
    ''' Columns of the two document grids. DokumenteLadenUndAnzeigen fills only the id, description
    ''' and path, plus the unit id and unit name in the lower grid; the creator and date columns
    ''' stay empty in rows built there.
    ''' </summary>
    Friend WithEvents ColDokumenteDirektId As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteDirektBeschreibung As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteDirektPfad As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteDirektErstelltDurch As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteDirektGeaendertAm As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetId As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetOrgId As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetOrgBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetBeschreibung As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetPfad As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetErstelltDurch As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetGeaendertAm As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Columns of the two assessment grids. The ErstelltDurch column shows the creator's personnel
    ''' name in normal operation and the last modifier's user name in Redaktion mode, where
    ''' Initialisieren also relabels its header.
    ''' </summary>
    Friend WithEvents ColBeurteilungenDirektId As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenDirektBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenDirektBearbeitungsstand As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenDirektErstelltDurch As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenDirektGeaendertAm As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenUntergeordnetId As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenUntergeordnetOrgId As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenUntergeordnetOrgBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenUntergeordnetBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenUntergeordnetBearbeitungsstand As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenUntergeordnetErstelltDurch As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenUntergeordnetGeaendertAm As DataGridViewTextBoxColumn
    Friend WithEvents MiDokumente_ListeAnzeigen As ToolStripMenuItem

#Region "Klassenweite Variablen"
    ' Maximale Tiefe des Baums
    Public Const MaximaleBaumTiefe As Integer = 5

    ' Flags
    ''' <summary>
    ''' IstInitialisiert stays private, while IstGeladen can be read and set from outside.
    ''' </summary>
    Private Property IstInitialisiert As Boolean
    ''' <summary>
    ''' False until Initialisieren finishes, and switched off for a while by
    ''' AktuellesUnternehmenAnzeigen and FilterZuruecksetzen. While it is False the load methods
    ''' return at once, BeurteilungSchliessen does nothing and the panel VisibleChanged handlers do
    ''' not write the collapsed state back to the settings.
    ''' </summary>
    Public Property IstGeladen As Boolean

    ' Anzeigen
    Private _AktivesBeurteilungsDataGridView As AllevanDataGridView    ' Das aktive DataGridView für Beurteilungen
    ''' <summary>
    ''' Set by the Enter and MouseDown handlers of the document grids. AusgewaehlteDokumenteIds
    ''' reads selected rows only from the grid named here and returns an empty list while it is
    ''' Nothing. The assessment grid field above works the same way for
    ''' AusgewaehlteBeurteilungenIds.
    ''' </summary>
    Private _AktivesDokumenteDataGridView As AllevanDataGridView    ' Das aktive DataGridView für Dokumente

    ' Inhaltsbereiche
    Private _WurzelknotenUnternehmen As TreeNode    ' Der Wurzelknoten des Unternehmens

    ' Kopierte Objekte
    ''' <summary>
    ''' Keiner for both type and action means nothing is held for pasting.
    ''' </summary>
    Private ZuKopierendeElementeTyp As Globales.KopierElementTyp = Globales.KopierElementTyp.Keiner
    ''' <summary>
    ''' Holds the objects the next paste works on, matching ZuKopierendeElementeTyp: the source
    ''' TreeNode for a unit, freshly loaded GefaehrdungsBeurteilung objects, or freshly loaded
    ''' OrganisationsDokument objects. In this class the list object is only cleared and refilled,
    ''' never replaced.
    ''' </summary>
    Private ZuKopierendeElemente As New List(Of Object)
    ''' <summary>
    ''' Kopieren makes the Ausfuehren methods save copies, while Verschieben reassigns the originals
    ''' to the target unit. The Einfuegen methods and the drop helpers set it back to Keiner
    ''' together with the type once they have run.
    ''' </summary>
    Private Kopieraktion As Globales.KopierAktionsTyp = Globales.KopierAktionsTyp.Keiner

    ' Angezeigte Referenzen (man spart sich bei jeder Änderung das ermitteln der Listen aus der Organisationseinheit)
    ''' <summary>
    ''' These lists are Nothing until assigned, so code that reads them before loading must handle
    ''' that case.
    ''' </summary>
    Private Property AngezeigteGefaehrdungsbeurteilungen As List(Of GefaehrdungsBeurteilung)
    ''' <summary>
    ''' Both lists are refilled by the two load methods, with records of the selected unit first and
    ''' records of descendant units after them. Drucken uses the assessment list as the set of
    ''' displayed records.
    ''' </summary>
    Private Property AngezeigteDokumente As List(Of OrganisationsDokument)

    ' Dialoge
    ''' <summary>
    ''' Each dialog is created once with the panel and reused every time it opens.
    ''' </summary>
    Private ZoomDialog As New BeurteilungInhalteZoom
    Private AnsichtDialog As New InhalteAnsicht
    ''' <summary>
    ''' Before every Show, Filter_Click gives FilterDialog the panel's current filter state and
    ''' whether the filter panel is expanded. The panel's FilterGeaendert handler also keeps
    ''' IstGefiltert up to date.
    ''' </summary>
    Private FilterDialog As New BeurteilungInhalteFilter

    ' Bearbeitungsmodus
    ''' <summary>
    ''' BearbeitungsModus has a public setter, so the editing mode can be changed from outside this
    ''' panel.
    ''' </summary>
    Public Property BearbeitungsModus As Globales.Bearbeitungsmodus

    ' Events, die nach Außen gereicht werden müssen
    Public Event UnternehmenGeschlossen As UnternehmenGeschlossenEventHandler

#End Region

    ''' <summary>
    ''' Sets the flags, the display lists and the editing mode before InitializeComponent. The rest
    ''' of the setup (grid options, handlers, colours) waits for Initialisieren, which reads
    ''' ParentForm and so belongs after the panel has been placed on a form.
    ''' </summary>
    Public Sub New()
        IstInitialisiert = False
        IstGeladen = False
        AngezeigteGefaehrdungsbeurteilungen = New List(Of GefaehrdungsBeurteilung)
        AngezeigteDokumente = New List(Of OrganisationsDokument)
        BearbeitungsModus = Globales.Bearbeitungsmodus.Keiner
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The getter reports the first visible view in a fixed order: content lines, header, list,
    ''' documents. With none visible it logs a warning and returns "". Callers compare the result
    ''' with the views' Name values. The setter shows only the named view, loads that view's info
    ''' text into RtfInfo and marks its tab in Steuerungsmenu as active.
    ''' </summary>
    Public Property AktiverUnterbereich As String
        Get
            Dim bereich As String = ""

            If BeurteilungInhalteZeilen1.Visible Then
                bereich = BeurteilungInhalteZeilen1.Name
            ElseIf BeurteilungKopfzeile1.Visible Then
                bereich = BeurteilungKopfzeile1.Name
            ElseIf BeurteilungListe.Visible Then
                bereich = BeurteilungListe.Name
            ElseIf DokumenteListe.Visible Then
                bereich = DokumenteListe.Name
            Else
                Log.Warn("unbekannter bereich")
            End If

            Return bereich
        End Get
        Set(value As String)
            ' The name is trimmed and uppercased, and each control name is uppercased for the
            ' comparison, so callers may pass any casing with surrounding spaces.
            Dim bereich As String = value.Trim().ToUpper()

            If bereich = BeurteilungListe.Name.ToUpper() Then
                BeurteilungListe.Visible = True
                BeurteilungKopfzeile1.Visible = False
                BeurteilungInhalteZeilen1.Visible = False
                DokumenteListe.Visible = False

                ' In every branch pnlLinie comes forward before the active tab button does. The
                ' active tab therefore ends up drawn above the line, while the other tabs stay
                ' behind it.
                BeurteilungListe.BringToFront()
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenUebersicht
                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = My.Resources.Reiter_105
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Bold)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = Nothing
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Regular)
                Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)
                Steuerungsmenu.BtnDokumente.BackgroundImage = Nothing
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Regular)
                ' Zoom and column view only affect the content lines, so only the content branch
                ' below enables their buttons.
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnSchliessen.BringToFront()

            ElseIf bereich = BeurteilungKopfzeile1.Name.ToUpper() Then
                BeurteilungListe.Visible = False
                BeurteilungKopfzeile1.Visible = True
                BeurteilungInhalteZeilen1.Visible = False
                DokumenteListe.Visible = False

                BeurteilungKopfzeile1.BringToFront()
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenKopfzeile
                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = Nothing
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = My.Resources.Reiter_105
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Bold)
                Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)
                Steuerungsmenu.BtnDokumente.BackgroundImage = Nothing
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Regular)
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnKopfzeile.BringToFront()


                ' Shows wizard step 6 whenever the header view is selected while
                ' WizardSchritt6Anzeigen is set.
                If WizardSchritt6Anzeigen Then
                    WizardAnzeigen(6, ParentForm)
                End If

            ElseIf bereich = BeurteilungInhalteZeilen1.Name.ToUpper() Then
                BeurteilungListe.Visible = False
                BeurteilungKopfzeile1.Visible = False
                BeurteilungInhalteZeilen1.Visible = True
                DokumenteListe.Visible = False

                BeurteilungInhalteZeilen1.BringToFront()
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenInhalt
                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = Nothing
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = Nothing
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Regular)
                Steuerungsmenu.BtnInhalte.BackgroundImage = My.Resources.Reiter_80
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Bold)
                Steuerungsmenu.BtnDokumente.BackgroundImage = Nothing
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Regular)
                Steuerungsmenu.BtnAnsicht.Enabled = True
                Steuerungsmenu.BtnZoom.Enabled = True
                Steuerungsmenu.BtnInhalte.BringToFront()

                ' The content view and the documents view both show wizard step 7 while
                ' WizardSchritt7Anzeigen is set.
                If WizardSchritt7Anzeigen Then
                    WizardAnzeigen(7, ParentForm)
                End If


            ElseIf bereich = DokumenteListe.Name.ToUpper() Then
                BeurteilungListe.Visible = False
                BeurteilungKopfzeile1.Visible = False
                BeurteilungInhalteZeilen1.Visible = False
                DokumenteListe.Visible = True

                DokumenteListe.BringToFront()
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenDokumente
                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = Nothing
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = Nothing
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Regular)
                Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)
                Steuerungsmenu.BtnDokumente.BackgroundImage = My.Resources.Reiter_105
                ' Only the documents tab also switches its background image to stretched layout.
                Steuerungsmenu.BtnDokumente.BackgroundImageLayout = ImageLayout.Stretch
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Bold)
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnDokumente.BringToFront()

                If WizardSchritt7Anzeigen Then
                    WizardAnzeigen(7, ParentForm)
                End If


            Else
                ' An unknown name hides all four views and puts a blank RTF text in the info box.
                BeurteilungListe.Visible = False
                BeurteilungKopfzeile1.Visible = False
                BeurteilungInhalteZeilen1.Visible = False
                DokumenteListe.Visible = False
                RtfInfo.Rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1031{\fonttbl{\f0\fnil\fcharset0 Calibri;}}" & vbCrLf & "{\*\generator Msftedit 5.41.21.2510;}\viewkind4\uc1\pard\sa200\sl276\slmult1\lang7\f0\fs22\par" & vbCrLf & "}" & vbCrLf & " "

                Steuerungsmenu.pnlLinie.BringToFront()
                Steuerungsmenu.BtnSchliessen.BackgroundImage = My.Resources.Reiter_105
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Regular)
                Steuerungsmenu.BtnKopfzeile.BackgroundImage = Nothing
                Steuerungsmenu.BtnKopfzeile.Font = New Font(Steuerungsmenu.BtnKopfzeile.Font, FontStyle.Regular)
                Steuerungsmenu.BtnInhalte.BackgroundImage = Nothing
                Steuerungsmenu.BtnInhalte.Font = New Font(Steuerungsmenu.BtnInhalte.Font, FontStyle.Regular)
                Steuerungsmenu.BtnDokumente.BackgroundImage = Nothing
                Steuerungsmenu.BtnDokumente.Font = New Font(Steuerungsmenu.BtnDokumente.Font, FontStyle.Bold)
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnSchliessen.BringToFront()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Only the header view's change flag counts; edits tracked elsewhere never make this property
    ''' True.
    ''' </summary>
    Public ReadOnly Property DatenGeaendert As Boolean
        Get
            Dim geaendert As Boolean = False

            If BeurteilungKopfzeile1.DatenGeaendert Then
                geaendert = True
            End If

            Return geaendert
        End Get
    End Property

    ''' <summary>
    ''' Reads the template picker's visibility.
    ''' </summary>
    Public Property MusterAuswahlAnzeigen As Boolean
        Get
            Return ScMusterauswahl.Visible
        End Get
        Set(value As Boolean)
            ' The template picker and the main split container are swapped: exactly one of them is
            ' visible.
            ScMusterauswahl.Visible = value
            ScBeurteilungenUndInfoUndFilter.Visible = Not value
            ' While the picker is shown, the tree context menu and the menu bar are disabled and
            ' the tree hint label is hidden. Hiding the picker re-enables both menus; the hint
            ' label is set again by BaumLaden.
            If value = True Then
                ScMusterauswahl.BringToFront()
                LblHinweisBaum.Visible = False
                TvBaum.ContextMenuStrip.Enabled = False
                MsMenueBeurteilungen.Enabled = False

            Else
                ScBeurteilungenUndInfoUndFilter.BringToFront()
                TvBaum.ContextMenuStrip.Enabled = True
                MsMenueBeurteilungen.Enabled = True
            End If

        End Set
    End Property

    ''' <summary>
    ''' LeerZustand.AllesOK hides the hint button. Any other value shows it, with the text from
    ''' ToDescription.
    ''' </summary>
    Private Property BeurteilungenLeerInfo As LeerZustand
        Get
            Return _BeurteilungenLeerInfo
        End Get
        Set(value As LeerZustand)
            ' The stored value is what BeurteilungenLeerAktion switches on when the hint button is
            ' clicked or Enter is pressed on it.
            _BeurteilungenLeerInfo = value


            BtnBeurteilungenLeerInfo.Text = ToDescription(value)

            If value = LeerZustand.AllesOK Then
                BtnBeurteilungenLeerInfo.Visible = False
            Else
                BtnBeurteilungenLeerInfo.Visible = True

            End If
        End Set
    End Property

    Private Property _BeurteilungenLeerInfo As LeerZustand

    ''' <summary>
    ''' Unlike the assessment hint, this setter does not change the button text; only the visibility
    ''' follows the value, and DokumenteLeerAktion reads the stored value.
    ''' </summary>
    Private Property DokumenteLeerInfo As LeerZustand
        Get
            Return _DokumenteLeerInfo
        End Get
        Set(value As LeerZustand)
            ' Stored first so that DokumenteLeerAktion sees the state shown by the button.
            _DokumenteLeerInfo = value

            If value = LeerZustand.AllesOK Then
                BtnDokumenteLeerInfo.Visible = False
            Else
                BtnDokumenteLeerInfo.Visible = True

            End If
        End Set
    End Property

    Private Property _DokumenteLeerInfo As LeerZustand



    ''' <summary>
    ''' Runs the one-time setup only on the first call, guarded by IstInitialisiert. The guard also
    ''' keeps AddHandlers from attaching every handler a second time. Every call, first or later,
    ''' ends with AnzeigeUmschalten, so menu enabling follows the current user's rights. Errors are
    ''' logged and swallowed; a failure before the end leaves IstGeladen False and the panel
    ''' inactive.
    ''' </summary>
    Public Sub Initialisieren()
        Log.Trace("")



        ' Everything in this block happens once per panel instance.
        Try
            If IstInitialisiert = False Then
                Init()

                ' The same options go to all four grids: columns come only from the designer,
                ' whole rows are selected, several rows can be selected and dragged, rows cannot
                ' be resized, and the modification date shows as day.month.year with hours and
                ' minutes.
                DgvBeurteilungenDirekt.AutoGenerateColumns = False
                DgvBeurteilungenDirekt.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DgvBeurteilungenDirekt.MultiSelect = True
                DgvBeurteilungenDirekt.AllowMultiRowDrag = True
                DgvBeurteilungenDirekt.AllowUserToResizeRows = False
                DgvBeurteilungenDirekt.StandardTab = True
                DgvBeurteilungenDirekt.Columns(ColBeurteilungenDirektGeaendertAm.Index).DefaultCellStyle.Format = "dd.MM.yyyy  HH:mm"

                DgvBeurteilungenUntergeordnet.AutoGenerateColumns = False
                DgvBeurteilungenUntergeordnet.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DgvBeurteilungenUntergeordnet.MultiSelect = True
                DgvBeurteilungenUntergeordnet.AllowMultiRowDrag = True
                DgvBeurteilungenUntergeordnet.AllowUserToResizeRows = False
                DgvBeurteilungenUntergeordnet.StandardTab = True
                DgvBeurteilungenUntergeordnet.Columns(ColBeurteilungenUntergeordnetGeaendertAm.Index).DefaultCellStyle.Format = "dd.MM.yyyy  HH:mm"

                DgvDokumenteDirekt.AutoGenerateColumns = False
                DgvDokumenteDirekt.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DgvDokumenteDirekt.MultiSelect = True
                DgvDokumenteDirekt.AllowMultiRowDrag = True
                DgvDokumenteDirekt.AllowUserToResizeRows = False
                DgvDokumenteDirekt.StandardTab = True
                DgvDokumenteDirekt.Columns(ColDokumenteDirektGeaendertAm.Index).DefaultCellStyle.Format = "dd.MM.yyyy  HH:mm"

                DgvDokumenteUntergeordnet.AutoGenerateColumns = False
                DgvDokumenteUntergeordnet.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DgvDokumenteUntergeordnet.MultiSelect = True
                DgvDokumenteUntergeordnet.AllowMultiRowDrag = True
                DgvDokumenteUntergeordnet.AllowUserToResizeRows = False
                DgvDokumenteUntergeordnet.StandardTab = True
                DgvDokumenteUntergeordnet.Columns(ColDokumenteUntergeordnetGeaendertAm.Index).DefaultCellStyle.Format = "dd.MM.yyyy  HH:mm"

                ' The settings hold the Collapsed state itself. The panels' VisibleChanged
                ' handlers write it back only after IstGeladen is True, so applying it here does
                ' not save it again.
                PnlBaum.Collapsed = ConfigurationManager.BaumAnzeigen
                PnlFilter.Collapsed = ConfigurationManager.FilterAnzeigen

                ' In Redaktion mode the info panel is forced open, cannot be collapsed, and its
                ' toggle menu item is hidden.
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    PnlInfoBeurteilungen.Collapsed = False
                    PnlInfoBeurteilungen.Collapsible = False
                    MiAnzeige_ToggleInfo.Visible = False
                Else
                    PnlInfoBeurteilungen.Collapsed = ConfigurationManager.InfoAnzeigenBeurteilungen
                    MiAnzeige_ToggleInfo.Visible = True
                End If

                ' The filter and the template picker set up their own controls before any list is
                ' loaded.
                Filter.Initialisieren()

                MusterAuswahl.Initialisieren()
                BeurteilungInhalteZeilen1.Visible = False
                BeurteilungKopfzeile1.Visible = False
                DokumenteListe.Visible = False
                Steuerungsmenu.Visible = True
                Steuerungsmenu.BtnZoom.Enabled = False
                Steuerungsmenu.BtnAnsicht.Enabled = False
                Steuerungsmenu.BtnSchliessen.Font = New Font(Steuerungsmenu.BtnSchliessen.Font, FontStyle.Bold)
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenUebersicht
                RtfInfoMusterauswahl.Rtf = Infotexte.BereichBeurteilungenMusterauswahl

                ' In Redaktion mode that column holds the last modifier, so its header is
                ' relabelled to match what BeurteilungenLadenUndAnzeigen writes there.
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    ColBeurteilungenUntergeordnetErstelltDurch.HeaderText = "Geändert durch"
                    ColBeurteilungenDirektErstelltDurch.HeaderText = "Geändert durch"
                End If

                ' Handlers are attached only here, inside the one-time block, because AddHandler
                ' stacks and a second call would run every action twice.
                AddHandlers()


                FarbschemaAnwenden()
                ' ParentForm must already be set; the tree takes the form's background colour.
                TvBaum.BackColor = ParentForm.BackColor

                TvBaum.AllowDrop = True

                ' From here on the load methods run and the panel states are saved to the
                ' settings.
                IstGeladen = True
                IstInitialisiert = True
            End If
            ' Runs on every call, so a later call refreshes menu enabling for the current rights.
            AnzeigeUmschalten()

        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

#Region "Ereignishandler hinzufügen"

    ''' <summary>
    ''' Attaches every runtime handler in one place. Menu bar items and context menu items that do
    ''' the same thing are routed to the same method; for example both delete entries of the tree
    ''' call OeLoeschen and every New Assessment entry calls BuNeuAnlegen.
    ''' </summary>
    Private Sub AddHandlers()

        '***** Events *****
        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden
        ' A change in the filter panel reapplies the filter without a database reload and mirrors
        ' the filter state on the Steuerungsmenu filter button and in the filter dialog.
        AddHandler Filter.FilterGeaendert, Sub(sender As Object, e As BereichBeurteilungenFilter.FilterGeaendertEventArgs)
                                               FilterAnwenden(False)
                                               Steuerungsmenu.FilterAktiv = e.filterGesetzt
                                               FilterDialog.IstGefiltert = e.filterGesetzt
                                           End Sub
        AddHandler FilterDialog.FilterGeaendert, Sub(sender As Object, e As BeurteilungInhalteFilter.FilterAnzeigeGeaendertEventArgs)
                                                     ' IstGefiltert True means the dialog asked for a
                                                     ' reset, so the panel filter is cleared. Otherwise
                                                     ' a shown panel (IstEingeblendet) is hidden and a
                                                     ' hidden one shown.
                                                     If e.IstGefiltert Then 'Filter wurde zurückgesetzt
                                                         Filter.FilterZuruecksetzen()
                                                     ElseIf e.IstEingeblendet Then
                                                         PnlFilter.Collapsed = True
                                                     Else
                                                         PnlFilter.Collapsed = False
                                                     End If
                                                 End Sub

        ' The Steuerungsmenu tab buttons react to a mouse click and to Enter; both paths reach the
        ' same UnterbereichWechseln method.
        AddHandler Steuerungsmenu.BtnFilter.Click, AddressOf Steuerungsmenu_BtnFilter_Click
        AddHandler Steuerungsmenu.BtnSchliessen.MouseClick, AddressOf Steuerungsmenu_BtnSchliessen_MouseClick
        ' Only Enter counts; any other released key is ignored.
        AddHandler Steuerungsmenu.BtnSchliessen.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                           If e.KeyValue <> Keys.Enter Then Exit Sub
                                                           UnterbereichWechseln_Liste()
                                                       End Sub
        AddHandler Steuerungsmenu.BtnKopfzeile.MouseClick, AddressOf Steuerungsmenu_BtnKopfzeile_MouseClick
        AddHandler Steuerungsmenu.BtnKopfzeile.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                          If e.KeyValue <> Keys.Enter Then Exit Sub
                                                          UnterbereichWechseln_Kopfzeile()
                                                      End Sub
        AddHandler Steuerungsmenu.BtnInhalte.MouseClick, AddressOf Steuerungsmenu_BtnInhalte_MouseClick
        AddHandler Steuerungsmenu.BtnInhalte.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                        If e.KeyValue <> Keys.Enter Then Exit Sub
                                                        UnterbereichWechseln_Inhalte()
                                                    End Sub
        AddHandler Steuerungsmenu.BtnDokumente.MouseClick, AddressOf Steuerungsmenu_BtnDokumente_MouseClick
        AddHandler Steuerungsmenu.BtnDokumente.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                          If e.KeyValue <> Keys.Enter Then Exit Sub
                                                          UnterbereichWechseln_Dokumente()
                                                      End Sub
        AddHandler Steuerungsmenu.BtnZoom.Click, AddressOf Steuerungsmenu_BtnZoom_Click
        ' A zoom change in the zoom dialog rescales the content lines under a wait cursor.
        AddHandler ZoomDialog.InhalteZoomGeaendert, Sub(sender As Object, e As BeurteilungInhalteZoom.InhalteZoomEventArgs)
                                                        Me.Cursor = Cursors.WaitCursor
                                                        BeurteilungInhalteZeilen1.Skalieren()
                                                        Me.Cursor = Cursors.Default
                                                    End Sub
        AddHandler Steuerungsmenu.BtnAnsicht.Click, AddressOf Steuerungsmenu_BtnAnsicht_Click
        ' A change in the view dialog rebuilds the column layout of the content lines under a wait
        ' cursor.
        AddHandler AnsichtDialog.InhalteAnsichtGeaendert, Sub(sender As Object, e As InhalteAnsicht.InhalteAnsichtEventArgs)
                                                              Me.Cursor = Cursors.WaitCursor
                                                              BeurteilungInhalteZeilen1.SpaltenAnzeigeUmstellen(False)
                                                              Me.Cursor = Cursors.Default
                                                          End Sub
        ' Showing or hiding the panel raises ToggleBeurteilung, which acts only when the panel has
        ' become visible.
        AddHandler Me.VisibleChanged, AddressOf BereichBeurteilungen_VisibleChanged
        AddHandler MiAnzeige_ToggleBaum.Click, AddressOf MiAnzeige_ToggleBaum_Click
        AddHandler MiAnzeige_ToggleInfo.Click, AddressOf MiAnzeige_ToggleInfo_Click
        AddHandler MiAnzeige_ToggleFilter.Click, AddressOf MiAnzeige_ToggleFilter_Click
        AddHandler MiDrucken.Click, AddressOf MiDrucken_Click
        ' Menu colours depend on each item's Enabled state, so every enable change on these menus
        ' recolours the whole menu bar.
        AddHandler MiOrganisationsstruktur.EnabledChanged, AddressOf MiOrganisationsstruktur_EnabledChanged
        AddHandler MiBeurteilung.EnabledChanged, AddressOf MiBeurteilung_EnabledChanged
        AddHandler MiDokumente.EnabledChanged, AddressOf MiDokumente_EnabledChanged
        AddHandler MiAnzeige.EnabledChanged, AddressOf MiAnzeige_EnabledChanged
        AddHandler MiDrucken.EnabledChanged, AddressOf MiDrucken_EnabledChanged
        AddHandler MsMenueBeurteilungen.EnabledChanged, AddressOf MsMenueBeurteilungen_EnabledChanged
        ' The drop-down and context menus refresh their items just before opening, so they reflect
        ' the current clipboard and view.
        AddHandler MiBeurteilung.DropDownOpening, AddressOf MiBeurteilung_DropDownOpening

        ' Switching between header and content changes the visibility of these views, and the
        ' Beurteilung menu follows that.
        AddHandler BeurteilungKopfzeile1.VisibleChanged, AddressOf BeurteilungKopfzeile1_VisibleChanged
        AddHandler BeurteilungInhalteZeilen1.VisibleChanged, AddressOf BeurteilungInhalteZeilen1_VisibleChanged

        ' The hint buttons start the action that fits the empty state on click or on Enter.
        AddHandler BtnBeurteilungenLeerInfo.MouseClick, AddressOf BtnBeurteilungenLeerInfo_MouseClick
        AddHandler BtnBeurteilungenLeerInfo.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                       If e.KeyValue <> Keys.Enter Then Exit Sub
                                                       BeurteilungenLeerAktion()
                                                   End Sub
        AddHandler BtnDokumenteLeerInfo.MouseClick, AddressOf BtnDokumenteLeerInfo_MouseClick
        AddHandler BtnDokumenteLeerInfo.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                   If e.KeyValue <> Keys.Enter Then Exit Sub
                                                   DokumenteLeerAktion()
                                               End Sub
        ' Context menu Opening handlers enable the paste entries only when the clipboard holds the
        ' matching type.
        AddHandler CmsBaum.Opening, AddressOf CmsBaum_Opening
        AddHandler CmsDgvBeurteilungenDirekt.Opening, AddressOf CmsDgvBeurteilungenDirekt_Opening
        AddHandler CmsDgvDokumenteDirekt.Opening, AddressOf CmsDgvDokumenteDirekt_Opening

        AddHandler MiDokumente.DropDownOpening, AddressOf MiDokumente_DropDownOpening
        AddHandler MiOrganisationsstruktur.DropDownOpening, AddressOf MiOrganisationsstruktur_DropDownOpening

        'Buttons der Beurteilungstelle
        AddHandler DgvBeurteilungenDirekt.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                ' Both assessment grids share one shortcut handler; it checks the sender's Name
                ' where the two grids must behave differently.
                DgvBeurteilungen_KeyShortcuts(sender, e)
            End Sub
        AddHandler DgvBeurteilungenUntergeordnet.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                DgvBeurteilungen_KeyShortcuts(sender, e)
            End Sub

        'Buttons der Dokumente
        AddHandler DgvDokumenteDirekt.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                ' Both document grids share one shortcut handler in the same way.
                DgvDokumente_KeyShortcuts(sender, e)
            End Sub
        AddHandler DgvDokumenteUntergeordnet.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                DgvDokumente_KeyShortcuts(sender, e)
            End Sub
        ' Tree shortcuts: F2 renames, Delete deletes, Ctrl+C/X/V copy, cut and paste units.
        AddHandler TvBaum.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                TvBaum_KeyShortcuts(sender, e)
            End Sub

        ' The tree's single paste entry dispatches on the clipboard type, so one menu item pastes
        ' units, assessments or document links.
        AddHandler CmsBaum_Einfuegen.Click, AddressOf OeBuDokEinfuegen

        ' New unit is offered in the menu bar and in the tree context menu; both run the same
        ' checks in OeNeuAnlegen.
        AddHandler MiOrganisationsstruktur_OeNeu.Click, AddressOf OeNeuAnlegen
        AddHandler CmsBaum_OeNeu.Click, AddressOf OeNeuAnlegen

        AddHandler MiOrganisationsstruktur_OeBearbeiten.Click, AddressOf OeUmbenennen
        AddHandler CmsBaum_OeBearbeiten.Click, AddressOf OeUmbenennen

        AddHandler MiOrganisationsstruktur_OeKopieren.Click, AddressOf MiOrganisationsstruktur_OeKopieren_Click
        AddHandler CmsBaum_OeKopieren.Click, AddressOf CmsBaum_OeKopieren_Click

        AddHandler MiOrganisationsstruktur_OeAusschneiden.Click, AddressOf MiOrganisationsstruktur_OeAusschneiden_Click
        AddHandler CmsBaum_OeAusschneiden.Click, AddressOf CmsBaum_OeAusschneiden_Click

        AddHandler MiOrganisationsstruktur_OeEinfuegen.Click, AddressOf OeEinfuegen

        AddHandler MiOrganisationsstruktur_OeLoeschen.Click, AddressOf OeLoeschen
        AddHandler CmsBaum_OeLoeschen.Click, AddressOf OeLoeschen

        AddHandler MiOrganisationsstruktur_OeVerschiebenHoch.Click, AddressOf MiOrganisationsstruktur_OeVerschiebenHoch_Click
        AddHandler CmsBaum_OeVerschiebenHoch.Click, AddressOf CmsBaum_OeVerschiebenHoch_Click

        AddHandler MiOrganisationsstruktur_OeVerschiebenRunter.Click, AddressOf MiOrganisationsstruktur_OeVerschiebenRunter_Click
        AddHandler CmsBaum_OeVerschiebenRunter.Click, AddressOf CmsBaum_OeVerschiebenRunter_Click

        ' Open, copy and cut exist for the menu bar and both assessment grids.
        AddHandler MiBeurteilung_Oeffnen.Click, AddressOf MiBeurteilung_Oeffnen_Click
        AddHandler CmsDgvBeurteilungenDirekt_Oeffnen.Click, AddressOf CmsDgvBeurteilungenDirekt_Oeffnen_Click
        AddHandler CmsDgvBeurteilungenUntergeordnet_Oeffnen.Click, AddressOf CmsDgvBeurteilungenUntergeordnet_Oeffnen_Click

        AddHandler MiBeurteilung_Kopieren.Click, AddressOf MiBeurteilung_Kopieren_Click
        AddHandler CmsDgvBeurteilungenDirekt_Kopieren.Click, AddressOf CmsDgvBeurteilungenDirekt_Kopieren_Click
        AddHandler CmsDgvBeurteilungenUntergeordnet_Kopieren.Click, AddressOf CmsDgvBeurteilungenUntergeordnet_Kopieren_Click

        AddHandler MiBeurteilung_Ausschneiden.Click, AddressOf MiBeurteilung_Ausschneiden_Click
        AddHandler CmsDgvBeurteilungenDirekt_Ausschneiden.Click, AddressOf CmsDgvBeurteilungenDirekt_Ausschneiden_Click
        AddHandler CmsDgvBeurteilungenUntergeordnet_Ausschneiden.Click, AddressOf CmsDgvBeurteilungenUntergeordnet_Ausschneiden_Click

        ' New assessment is reachable from the menu bar, the tree and the direct grid, not from
        ' the descendants grid.
        AddHandler MiBeurteilung_Neu.Click, AddressOf BuNeuAnlegen
        AddHandler CmsBaum_BuNeu.Click, AddressOf BuNeuAnlegen
        AddHandler CmsDgvBeurteilungenDirekt_Neu.Click, AddressOf BuNeuAnlegen

        ' Paste is wired for the menu bar and the direct grid only; pasted assessments go to the
        ' selected tree unit.
        AddHandler MiBeurteilung_Einfuegen.Click, AddressOf BeurteilungEinfuegen
        AddHandler CmsDgvBeurteilungenDirekt_Einfuegen.Click, AddressOf BeurteilungEinfuegen

        ' Delete exists in all three places and always acts on the selection of the active grid.
        AddHandler MiBeurteilung_Loeschen.Click, AddressOf BeurteilungLoeschen
        AddHandler CmsDgvBeurteilungenDirekt_Loeschen.Click, AddressOf BeurteilungLoeschen
        AddHandler CmsDgvBeurteilungenUntergeordnet_Loeschen.Click, AddressOf BeurteilungLoeschen

        ' Close returns from an opened assessment to the list and releases its lock.
        AddHandler MiBeurteilung_Schliessen.Click, AddressOf MiBeurteilung_Schliessen_Click

        ' After the header reports a newly created assessment, the list is reloaded from the
        ' database, and the tree too when ZusaetzlicheFunktionenBeiSchnellerVerbindung is set. The
        ' new record is then opened, locked and shown in edit mode with its content.
        AddHandler BeurteilungKopfzeile1.BeurteilungNeuAngelegt, Sub(sender As Object, e As BeurteilungBearbeitetEventArgs)
                                                                     'Beurteilungsliste, Dokumentenliste, Baum neu laden
                                                                     If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                                                                         BeurteilungenLadenUndAnzeigen(True, True)
                                                                     Else
                                                                         BeurteilungenLadenUndAnzeigen(True)
                                                                     End If

                                                                     'Neue Beurteilung öffnen und direkt in den Bearbeitungsmodus bringen
                                                                     BeurteilungOeffnen(e.BeurteilungsId)
                                                                     BeurteilungBearbeiten(Globales.Bearbeitungsmodus.Bearbeiten, True)
                                                                 End Sub

        ' Saving the header reloads the list; closing from the header runs the normal close.
        AddHandler BeurteilungKopfzeile1.BeurteilungBearbeitet, AddressOf BeurteilungKopfzeile1_BeurteilungBearbeitet
        AddHandler BeurteilungKopfzeile1.BeurteilungGeschlossen, AddressOf BeurteilungKopfzeile1_BeurteilungGeschlossen

        ' Every content-line menu item goes to one method that dispatches on the clicked item's
        ' Name.
        AddHandler MiBeurteilung_Inhalt_ZeileAusblenden.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileBearbeiten.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileKopieEinfuegen.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileKopieren.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileLöschen.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileVerschiebenHoch.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileVerschiebenRunter.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileNeuKatalog.Click, AddressOf BuZeile_ImGridBearbeiten
        AddHandler MiBeurteilung_Inhalt_ZeileNeuLeer.Click, AddressOf BuZeile_ImGridBearbeiten

        'Buttons der Dokumente
        AddHandler MiDokumente_Oeffnen.Click, AddressOf MiDokumente_Oeffnen_Click
        AddHandler CmsDgvDokumenteDirekt_Oeffnen.Click, AddressOf CmsDgvDokumenteDirekt_Oeffnen_Click
        AddHandler CmsDgvDokumenteUntergeordnet_Oeffnen.Click, AddressOf CmsDgvDokumenteUntergeordnet_Oeffnen_Click

        ' New document link from the menu bar, the tree or the direct grid; the link is attached
        ' to the selected tree unit.
        AddHandler MiDokumente_Neu.Click, AddressOf DokumentNeuAnlegen
        AddHandler CmsBaum_DokNeu.Click, AddressOf DokumentNeuAnlegen
        AddHandler CmsDgvDokumenteDirekt_Neu.Click, AddressOf DokumentNeuAnlegen

        AddHandler MiDokumente_Bearbeiten.Click, AddressOf MiDokumente_Bearbeiten_Click
        AddHandler CmsDgvDokumenteDirekt_Bearbeiten.Click, AddressOf CmsDgvDokumenteDirekt_Bearbeiten_Click
        AddHandler CmsDgvDokumenteUntergeordnet_Bearbeiten.Click, AddressOf CmsDgvDokumenteUntergeordnet_Bearbeiten_Click

        AddHandler MiDokumente_Kopieren.Click, AddressOf MiDokumente_Kopieren_Click
        AddHandler CmsDgvDokumenteDirekt_Kopieren.Click, AddressOf CmsDgvDokumenteDirekt_Kopieren_Click
        AddHandler CmsDgvDokumenteUntergeordnet_Kopieren.Click, AddressOf CmsDgvDokumenteUntergeordnet_Kopieren_Click

        AddHandler MiDokumente_Ausschneiden.Click, AddressOf MiDokumente_Ausschneiden_Click
        AddHandler CmsDgvDokumenteDirekt_Ausschneiden.Click, AddressOf CmsDgvDokumenteDirekt_Ausschneiden_Click
        AddHandler CmsDgvDokumenteUntergeordnet_Ausschneiden.Click, AddressOf CmsDgvDokumenteUntergeordnet_Ausschneiden_Click

        ' Document paste exists in the menu bar and the direct grid; the target is the selected
        ' tree unit.
        AddHandler MiDokumente_Einfuegen.Click, AddressOf DokumentEinfuegen
        AddHandler CmsDgvDokumenteDirekt_Einfuegen.Click, AddressOf DokumentEinfuegen

        AddHandler MiDokumente_Loeschen.Click, AddressOf DokumentLoeschen
        AddHandler CmsDgvDokumenteDirekt_Loeschen.Click, AddressOf DokumentLoeschen
        AddHandler CmsDgvDokumenteUntergeordnet_Loeschen.Click, AddressOf DokumentLoeschen

        ' A parameterless Sub used as a Click handler; VB's relaxed delegate conversion drops the
        ' event arguments.
        AddHandler MiDokumente_ListeAnzeigen.Click, AddressOf UnterbereichWechseln_Dokumente

    End Sub

    ' Die Ziele der AddHandler-Aufrufe oben; jedes ruft die Methode auf, die die Aktion ausführt.
    Private Sub Steuerungsmenu_BtnFilter_Click(sender As Object, e As EventArgs)
        Filter_Click(sender, e)
    End Sub
    Private Sub Steuerungsmenu_BtnSchliessen_MouseClick(sender As Object, e As EventArgs)
        ' Mouse clicks go through the UnterbereichWechsel_* wrappers, while Enter calls
        ' UnterbereichWechseln_* directly; both end in the same method.
        UnterbereichWechsel_Liste()
    End Sub
    Private Sub Steuerungsmenu_BtnKopfzeile_MouseClick(sender As Object, e As EventArgs)
        UnterbereichWechsel_Kopfdaten()
    End Sub
    Private Sub Steuerungsmenu_BtnInhalte_MouseClick(sender As Object, e As EventArgs)
        UnterbereichWechsel_Zeilen()
    End Sub
    Private Sub Steuerungsmenu_BtnDokumente_MouseClick(sender As Object, e As EventArgs)
        UnterbereichWechsel_Dokumente()
    End Sub
    Private Sub Steuerungsmenu_BtnZoom_Click(sender As Object, e As EventArgs)
        ZoomMenu_Click(sender, e)
    End Sub
    Private Sub Steuerungsmenu_BtnAnsicht_Click(sender As Object, e As EventArgs)
        InhalteAnsicht_Click(sender, e)
    End Sub
    Private Sub BereichBeurteilungen_VisibleChanged(sender As Object, e As EventArgs)
        ToggleBeurteilung()
    End Sub
    Private Sub MiAnzeige_ToggleBaum_Click(sender As Object, e As EventArgs)
        ToggleBaum()
    End Sub
    Private Sub MiAnzeige_ToggleInfo_Click(sender As Object, e As EventArgs)
        ToggleInfoBereich()
    End Sub
    Private Sub MiAnzeige_ToggleFilter_Click(sender As Object, e As EventArgs)
        ToggleFilterBereich()
    End Sub
    Private Sub MiDrucken_Click(sender As Object, e As EventArgs)
        Drucken_Click(sender, e)
    End Sub
    Private Sub MiOrganisationsstruktur_EnabledChanged(sender As Object, e As EventArgs)
        FarbschemaAnwenden_Reaktion(sender, e)
    End Sub
    Private Sub MiBeurteilung_EnabledChanged(sender As Object, e As EventArgs)
        FarbschemaAnwenden_Reaktion(sender, e)
    End Sub
    Private Sub MiDokumente_EnabledChanged(sender As Object, e As EventArgs)
        FarbschemaAnwenden_Reaktion(sender, e)
    End Sub
    Private Sub MiAnzeige_EnabledChanged(sender As Object, e As EventArgs)
        FarbschemaAnwenden_Reaktion(sender, e)
    End Sub
    Private Sub MiDrucken_EnabledChanged(sender As Object, e As EventArgs)
        FarbschemaAnwenden_Reaktion(sender, e)
    End Sub
    Private Sub MsMenueBeurteilungen_EnabledChanged(sender As Object, e As EventArgs)
        FarbschemaAnwenden_Reaktion(sender, e)
    End Sub
    Private Sub MiBeurteilung_DropDownOpening(sender As Object, e As EventArgs)
        MenuAktualisieren_Beurteilungsliste(sender, e)
    End Sub
    Private Sub BeurteilungKopfzeile1_VisibleChanged(sender As Object, e As EventArgs)
        MenuAktualisieren_Beurteilung(sender, e)
    End Sub
    Private Sub BeurteilungInhalteZeilen1_VisibleChanged(sender As Object, e As EventArgs)
        MenuAktualisieren_Beurteilung(sender, e)
    End Sub
    Private Sub BtnBeurteilungenLeerInfo_MouseClick(sender As Object, e As EventArgs)
        BtnBeurteilungen_Clear_Click(sender, e)
    End Sub
    Private Sub BtnDokumenteLeerInfo_MouseClick(sender As Object, e As EventArgs)
        BtnDokumente_Clear_Click(sender, e)
    End Sub
    Private Sub CmsBaum_Opening(sender As Object, e As CancelEventArgs)
        Cms_Baum_Opening(sender, e)
    End Sub
    Private Sub CmsDgvBeurteilungenDirekt_Opening(sender As Object, e As EventArgs)
        MenuAktualisieren_BeurteilungenDirektAktiv(sender, e)
    End Sub
    Private Sub CmsDgvDokumenteDirekt_Opening(sender As Object, e As EventArgs)
        MenuAktualisieren_DokumenteDirektAktiv(sender, e)
    End Sub
    Private Sub MiDokumente_DropDownOpening(sender As Object, e As EventArgs)
        CmsDgvDokumente_Opening(sender, e)
    End Sub
    Private Sub MiOrganisationsstruktur_DropDownOpening(sender As Object, e As EventArgs)
        MenuAktualisieren_OeEinfuegenZiel(sender, e)
    End Sub
    Private Sub MiOrganisationsstruktur_OeKopieren_Click(sender As Object, e As EventArgs)
        OeKopieren(sender, e)
    End Sub
    Private Sub CmsBaum_OeKopieren_Click(sender As Object, e As EventArgs)
        OeKopieren(sender, e)
    End Sub
    Private Sub MiOrganisationsstruktur_OeAusschneiden_Click(sender As Object, e As EventArgs)
        OeVerschieben(sender, e)
    End Sub
    Private Sub CmsBaum_OeAusschneiden_Click(sender As Object, e As EventArgs)
        OeVerschieben(sender, e)
    End Sub
    Private Sub MiOrganisationsstruktur_OeVerschiebenHoch_Click(sender As Object, e As EventArgs)
        BaumKnotenSortierungNachOben(sender, e)
    End Sub
    Private Sub CmsBaum_OeVerschiebenHoch_Click(sender As Object, e As EventArgs)
        BaumKnotenSortierungNachOben(sender, e)
    End Sub
    Private Sub MiOrganisationsstruktur_OeVerschiebenRunter_Click(sender As Object, e As EventArgs)
        BaumKnotenSortierungNachUnten(sender, e)
    End Sub
    Private Sub CmsBaum_OeVerschiebenRunter_Click(sender As Object, e As EventArgs)
        BaumKnotenSortierungNachUnten(sender, e)
    End Sub
    Private Sub MiBeurteilung_Oeffnen_Click(sender As Object, e As EventArgs)
        BeurteilungBearbeitenMenu_CLick(sender, e)
    End Sub
    Private Sub CmsDgvBeurteilungenDirekt_Oeffnen_Click(sender As Object, e As EventArgs)
        BeurteilungBearbeitenContextMenu_CLick(sender, e)
    End Sub
    Private Sub CmsDgvBeurteilungenUntergeordnet_Oeffnen_Click(sender As Object, e As EventArgs)
        BeurteilungBearbeitenContextMenu_CLick(sender, e)
    End Sub
    Private Sub MiBeurteilung_Kopieren_Click(sender As Object, e As EventArgs)
        BeurteilungenKopieren(sender, e)
    End Sub
    Private Sub CmsDgvBeurteilungenDirekt_Kopieren_Click(sender As Object, e As EventArgs)
        BeurteilungenKopieren(sender, e)
    End Sub
    Private Sub CmsDgvBeurteilungenUntergeordnet_Kopieren_Click(sender As Object, e As EventArgs)
        BeurteilungenKopieren(sender, e)
    End Sub
    Private Sub MiBeurteilung_Ausschneiden_Click(sender As Object, e As EventArgs)
        ' Cut only loads the selected assessments into the clipboard as Verschieben; nothing moves
        ' until a paste or drop.
        BeurteilungKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
    End Sub
    Private Sub CmsDgvBeurteilungenDirekt_Ausschneiden_Click(sender As Object, e As EventArgs)
        BeurteilungKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
    End Sub
    Private Sub CmsDgvBeurteilungenUntergeordnet_Ausschneiden_Click(sender As Object, e As EventArgs)
        BeurteilungKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
    End Sub
    Private Sub MiBeurteilung_Schliessen_Click(sender As Object, e As EventArgs)
        BeurteilungSchliessen()
    End Sub
    Private Sub BeurteilungKopfzeile1_BeurteilungBearbeitet(sender As Object, e As BeurteilungBearbeitetEventArgs)
        ' Reloads the list from the database so that the saved header values appear in the grids.
        BeurteilungenLadenUndAnzeigen(True)
        ' Mit gefüllten Pflichtfeldern wird der Inhalt wählbar (Assistent Schritt 6).
        Steuerungsmenu.BtnInhalte.Enabled = BeurteilungKopfzeile1.PflichtfelderGefuellt(False)
    End Sub
    Private Sub BeurteilungKopfzeile1_BeurteilungGeschlossen(sender As Object, e As BeurteilungBearbeitetEventArgs)
        BeurteilungSchliessen()
    End Sub
    Private Sub MiDokumente_Oeffnen_Click(sender As Object, e As EventArgs)
        DokumentOeffnen()
    End Sub
    Private Sub CmsDgvDokumenteDirekt_Oeffnen_Click(sender As Object, e As EventArgs)
        DokumentOeffnen()
    End Sub
    Private Sub CmsDgvDokumenteUntergeordnet_Oeffnen_Click(sender As Object, e As EventArgs)
        DokumentOeffnen()
    End Sub
    Private Sub MiDokumente_Bearbeiten_Click(sender As Object, e As EventArgs)
        DokumentBearbeiten()
    End Sub
    Private Sub CmsDgvDokumenteDirekt_Bearbeiten_Click(sender As Object, e As EventArgs)
        DokumentBearbeiten()
    End Sub
    Private Sub CmsDgvDokumenteUntergeordnet_Bearbeiten_Click(sender As Object, e As EventArgs)
        DokumentBearbeiten()
    End Sub
    Private Sub MiDokumente_Kopieren_Click(sender As Object, e As EventArgs)
        ' Document copy and cut from any menu only fill the clipboard; DokumentEinfuegen or a drop
        ' does the actual work.
        DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
    End Sub
    Private Sub CmsDgvDokumenteDirekt_Kopieren_Click(sender As Object, e As EventArgs)
        DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
    End Sub
    Private Sub CmsDgvDokumenteUntergeordnet_Kopieren_Click(sender As Object, e As EventArgs)
        DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
    End Sub
    Private Sub MiDokumente_Ausschneiden_Click(sender As Object, e As EventArgs)
        DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
    End Sub
    Private Sub CmsDgvDokumenteDirekt_Ausschneiden_Click(sender As Object, e As EventArgs)
        DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
    End Sub
    Private Sub CmsDgvDokumenteUntergeordnet_Ausschneiden_Click(sender As Object, e As EventArgs)
        DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Discards unsaved header edits by cancelling them. Returns success unless an exception
    ''' occurs, in which case its message goes into the ReturnValue.
    ''' </summary>
    Public Function DatenLaden() As ReturnValue
        NLogger.Log.Trace()
        Dim RV As New ReturnValue(True)
        Try

            ' With no header changes there is nothing to discard and the method returns success.
            If BeurteilungKopfzeile1.DatenGeaendert Then
                BeurteilungKopfzeile1.BearbeitungAbbrechen(Me, EventArgs.Empty)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV.SetValues(False, ex.Message)
        End Try
        Return RV
    End Function


    ''' <summary>
    ''' Saves only when the header reports changes and passes on the header's own ReturnValue, which
    ''' is a failure when the header refuses to save. With no changes it returns success.
    ''' </summary>
    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace()
        Dim RV As New ReturnValue(True)
        Try

            If BeurteilungKopfzeile1.DatenGeaendert Then
                RV = BeurteilungKopfzeile1.Speichern
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            RV.SetValues(False, ex.Message)
        End Try
        Return RV
    End Function


    ''' <summary>
    ''' Rebuilds the whole area for the current company: the filter is reset, then the tree, then
    ''' both grid pairs.
    ''' </summary>
    Public Sub AktuellesUnternehmenAnzeigen()
        NLogger.Log.Trace()
        Try

            ' IstGeladen stays False while the filter is reset and the tree is rebuilt. The filter
            ' and selection events these steps raise then reach load methods that return at once,
            ' and both lists are loaded once below.
            IstGeladen = False

            'Filter zurücksetzen
            FilterZuruecksetzen()

            'Baum neu laden
            BaumLaden()
            BaumAusklappen()

            ' The tree is complete and a node is selected, so the explicit loads below can run.
            IstGeladen = True

            'Beurteilungsliste laden und anzeigen
            BeurteilungenLadenUndAnzeigen()

            'Dokumentenliste laden und anzeigen
            DokumenteLadenUndAnzeigen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Action of the assessments hint button: AllesLeer starts a new assessment, and
    ''' EingeblendetLeerGefiltert sets the filter panel to Collapsed. AllesOK does nothing; the
    ''' button is hidden in that state anyway.
    ''' </summary>
    Private Sub BeurteilungenLeerAktion()

        Select Case BeurteilungenLeerInfo
            Case LeerZustand.AllesLeer
                BuNeuAnlegen()
            Case LeerZustand.EingeblendetLeerGefiltert
                PnlFilter.Collapsed = True
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' Both empty states of the documents hint start a new document link.
    ''' </summary>
    Private Sub DokumenteLeerAktion()

        Select Case DokumenteLeerInfo
            Case LeerZustand.AllesLeer
                DokumentNeuAnlegen()

            Case LeerZustand.EingeblendetLeerGefiltert
                DokumentNeuAnlegen()
            Case Else

        End Select
    End Sub


    ''' <summary>
    ''' Returns to the list. Only the header view can hold unsaved edits, so only from there is the
    ''' user asked first. Already in the list, nothing happens; from every other view the assessment
    ''' is closed directly, which releases its lock.
    ''' </summary>
    Private Sub UnterbereichWechseln_Liste()
        Dim antwort As String
        Select Case AktiverUnterbereich
            Case BeurteilungListe.Name
            Case BeurteilungKopfzeile1.Name
                ' "Ja"/"Speichern" saves and stays in the header when saving is refused.
                ' "Nein"/"Verwerfen" cancels the edit and then closes. "Abbrechen" keeps the
                ' header open.
                If BeurteilungKopfzeile1.DatenGeaendert Then
                    Dim AuDia As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                                             New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"},
                                                             "Speichern", "Abbrechen", "Speichern?") With {.Owner = Me.ParentForm}
                    AuDia.ShowDialog()

                    Dim RV As New ReturnValue(True)
                    antwort = AuDia.SelectedOption
                    ' An answer not listed here leaves the method without closing.
                    Select Case antwort
                        Case "Ja", "Speichern"
                            'Funktion beenden, wenn Speichern unter Verwendung der Pflichtfeldkontrolle verweigert wurde
                            RV = BeurteilungKopfzeile1.Speichern
                            If RV = True Then BeurteilungSchliessen() Else Exit Sub
                        Case "Nein", "Verwerfen"
                            BeurteilungKopfzeile1.BearbeitungAbbrechen(Me, EventArgs.Empty)
                            BeurteilungSchliessen()
                        Case "Abbrechen"
                            'Funktion beenden
                            Exit Sub
                    End Select
                Else
                    BeurteilungSchliessen()
                End If

            Case BeurteilungInhalteZeilen1.Name
                BeurteilungSchliessen()
            Case DokumenteListe.Name
                BeurteilungSchliessen()
            Case Else
                BeurteilungSchliessen()
        End Select
    End Sub


    ''' <summary>
    ''' From the list or the documents view, this opens the selected assessment and shows its
    ''' header. From the content view it only switches tabs. Any other current view closes the
    ''' assessment.
    ''' </summary>
    Private Sub UnterbereichWechseln_Kopfzeile()
        Select Case AktiverUnterbereich
            Case BeurteilungListe.Name
                BeurteilungOeffnenUndBearbeiten(False)
            Case BeurteilungKopfzeile1.Name
            Case BeurteilungInhalteZeilen1.Name
                AktiverUnterbereich = BeurteilungKopfzeile1.Name
            Case DokumenteListe.Name
                BeurteilungOeffnenUndBearbeiten(False)
            Case Else
                BeurteilungSchliessen()
        End Select
    End Sub


    ''' <summary>
    ''' From the list or the documents view, this opens the selected assessment and shows its
    ''' content when the required header fields are filled. From the header, unsaved edits are first
    ''' saved or discarded.
    ''' </summary>
    Private Sub UnterbereichWechseln_Inhalte()
        Select Case AktiverUnterbereich
            Case BeurteilungListe.Name
                BeurteilungOeffnenUndBearbeiten(True)
            Case BeurteilungKopfzeile1.Name
                If BeurteilungKopfzeile1.DatenGeaendert Then
                    Dim AuDia As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                                             New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"},
                                                             "Speichern", "Abbrechen", "Speichern?") With {.Owner = Me.ParentForm}
                    AuDia.ShowDialog()

                    Dim RV As New ReturnValue(True)
                    Dim antwort As String = AuDia.SelectedOption
                    Select Case antwort
                        Case "Ja", "Speichern"
                            RV = BeurteilungKopfzeile1.Speichern
                            ' The content view is reached only after a successful save; a refused
                            ' save stays in the header.
                            If RV = True Then AktiverUnterbereich = BeurteilungInhalteZeilen1.Name Else Exit Sub
                        Case "Nein", "Verwerfen"
                            ' Discarding cancels the edit but leaves the header view showing; a
                            ' second click then switches.
                            BeurteilungKopfzeile1.BearbeitungAbbrechen(Me, EventArgs.Empty)
                        Case "Abbrechen"
                            Exit Sub
                    End Select
                Else
                    AktiverUnterbereich = BeurteilungInhalteZeilen1.Name
                End If

            Case BeurteilungInhalteZeilen1.Name
            Case DokumenteListe.Name
                BeurteilungOeffnenUndBearbeiten(True)
            Case Else
                BeurteilungSchliessen()
        End Select
    End Sub

    ''' <summary>
    ''' From the list this only switches views. From the header the same save/discard choice
    ''' applies, and discarding also stays in the header.
    ''' </summary>
    Private Sub UnterbereichWechseln_Dokumente()
        Select Case AktiverUnterbereich
            Case BeurteilungListe.Name
                AktiverUnterbereich = DokumenteListe.Name
            Case BeurteilungKopfzeile1.Name
                If BeurteilungKopfzeile1.DatenGeaendert Then
                    Dim AuDia As New AuswahlDialog("Es sind nicht gespeicherte Änderungen vorhanden. Möchten Sie diese speichern?",
                                                             New List(Of String) From {"Speichern", "Verwerfen", "Abbrechen"},
                                                             "Speichern", "Abbrechen", "Speichern?") With {.Owner = Me.ParentForm}
                    AuDia.ShowDialog()

                    Dim RV As New ReturnValue(True)
                    Dim antwort As String = AuDia.SelectedOption
                    Select Case antwort
                        Case "Ja", "Speichern"
                            RV = BeurteilungKopfzeile1.Speichern
                            If RV = True Then AktiverUnterbereich = DokumenteListe.Name Else Exit Sub
                        Case "Nein", "Verwerfen"
                            BeurteilungKopfzeile1.BearbeitungAbbrechen(Me, EventArgs.Empty)
                        Case "Abbrechen"
                            Exit Sub
                    End Select
                Else
                    AktiverUnterbereich = DokumenteListe.Name
                End If

            ' From the content view the assessment is closed first, which shows the list, and then
            ' the documents view is selected.
            Case BeurteilungInhalteZeilen1.Name
                BeurteilungSchliessen()
                AktiverUnterbereich = DokumenteListe.Name
            Case DokumenteListe.Name
            Case Else
                BeurteilungSchliessen()
        End Select
    End Sub

#End Region

#Region "Steuerelementeigenschaften"


    Private Sub TvBaum_Validating(sender As Object, e As CancelEventArgs) Handles TvBaum.Validating

    End Sub


    ''' <summary>
    ''' Keeps the hint label 6 pixels narrower than the tree.
    ''' </summary>
    Private Sub TvBaum_Resize(sender As Object, e As EventArgs) Handles TvBaum.Resize
        LblHinweisBaum.Width = TvBaum.Width - 6
    End Sub

#End Region

#Region "Hilfsfunktionen"

    ''' <summary>
    ''' Resets the colours of all nodes from the root down, then paints the selected node with the
    ''' system highlight colours. Without an argument it repaints only the current selection. With a
    ''' node it selects that node first, which raises AfterSelect when the selection changes.
    ''' </summary>
    Private Sub KnotenSelektieren(Optional ByRef knoten As TreeNode = Nothing)
        NLogger.Log.Trace()
        Try
            KnotenEntfaerben()
            ' With no selection at all, the colouring below fails, and the Catch only logs the
            ' error.
            If Not knoten Is Nothing Then
                TvBaum.SelectedNode = knoten
            End If
            TvBaum.SelectedNode.BackColor = SystemColors.Highlight
            TvBaum.SelectedNode.ForeColor = SystemColors.HighlightText
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "TvBaum.."


    ''' <summary>
    ''' Sets the colours of each node back to the tree's own colours, recursively. Without an
    ''' argument it starts at the first root, so only that root's subtree is visited; BaumLaden
    ''' builds a single root.
    ''' </summary>
    Private Sub KnotenEntfaerben(Optional ByVal knoten As TreeNode = Nothing)
        Try
            If knoten Is Nothing Then
                knoten = TvBaum.Nodes(0)
            End If
            knoten.ForeColor = TvBaum.ForeColor
            knoten.BackColor = TvBaum.BackColor
            For Each k In knoten.Nodes
                KnotenEntfaerben(k)
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the tree: one root node tagged with the company (or with the passed
    ''' unit), then all units below it through BaumknotenLaden. The node selected before the rebuild
    ''' is found again by its unit Id and expanded, so a reload keeps the user's place.
    ''' AnzeigeUmschalten runs in Finally, also after the early exit and after errors.
    ''' </summary>
    Public Sub BaumLaden(Optional ByVal unternehmen As GefBU_ALLEVAN.Organisationseinheit = Nothing)
        NLogger.Log.Trace("")
        Try

            ' Captured before Clear; only its Tag (the unit) is used later, because the node
            ' itself belongs to the discarded tree.
            Dim selektierterKnoten As TreeNode = TvBaum.SelectedNode
            TvBaum.Nodes.Clear()
            If unternehmen Is Nothing Then
                If AktuellesUnternehmen IsNot Nothing Then
                    'Organisationseinheiten aus DB laden, aber nur wenn sie noch nicht vorhanden sind
                    AktuellesUnternehmen.OrganisationseinheitenLaden(True, False)

                    If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                        ' With ZusaetzlicheFunktionenBeiSchnellerVerbindung the root text carries
                        ' the number of assessments assigned directly to the company; for example
                        ' three such records give "<name> [3]", while zero shows the plain name.
                        Dim GefBu_count = AktuellesUnternehmen.Gefaehrdungsbeurteilungen.Where(Function(g) g.OrgId = AktuellesUnternehmen.Id).Count
                        If GefBu_count > 0 Then
                            _WurzelknotenUnternehmen = TvBaum.Nodes.Add(AktuellesUnternehmen.Bezeichnung1 & " [" & GefBu_count & "]")
                        Else
                            _WurzelknotenUnternehmen = TvBaum.Nodes.Add(AktuellesUnternehmen.Bezeichnung1)
                        End If
                    Else
                        _WurzelknotenUnternehmen = TvBaum.Nodes.Add(AktuellesUnternehmen.Bezeichnung1) 'Wurzelknoten für den Unternehmensnamen hinzufügen
                    End If

                    _WurzelknotenUnternehmen.Tag = AktuellesUnternehmen 'Unternehmen (als Basis-OE) in den Tag-Daten des Wurzelknotens speichern

                Else
                    ' Without a company, the remembered root loses its Tag and text and the tree
                    ' stays empty.
                    _WurzelknotenUnternehmen.Tag = Nothing
                    _WurzelknotenUnternehmen.Text = ""
                    Exit Sub
                End If
            Else
                _WurzelknotenUnternehmen = TvBaum.Nodes.Add(unternehmen.Bezeichnung1)
                _WurzelknotenUnternehmen.Tag = unternehmen
            End If

            BaumknotenLaden(_WurzelknotenUnternehmen)
            BaumknotenAuswaehlen(selektierterKnoten)

            ' The hint label appears when the company has no units below the root.
            LblHinweisBaum.Visible = (_WurzelknotenUnternehmen.Nodes.Count = 0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Laden des Baums: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        Finally
            ' Menu enabling is refreshed after every rebuild attempt, successful or not.
            AnzeigeUmschalten()
        End Try
    End Sub

    ''' <summary>
    ''' Adds one child node per unit of the parent node's Tag, depth first, each tagged with its
    ''' unit. The parent's Tag must be an Organisationseinheit. Errors are rethrown wrapped, so
    ''' BaumLaden's Catch shows one message for the whole rebuild.
    ''' </summary>
    Private Function BaumknotenLaden(ByVal vaterKnoten As TreeNode) As Integer
        NLogger.Log.Trace("")
        Dim Ret As Integer = 0
        Try
            ' Child order is the order of the parent unit's Organisationseinheiten collection.
            For Each oe As Organisationseinheit In DirectCast(vaterKnoten.Tag, Organisationseinheit).Organisationseinheiten
                Dim GefBu_count As Integer = 0
                Dim neuerKnoten As New TreeNode(oe.Bezeichnung1) With {
                    .Tag = oe
                }

                If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                    ' The count is the unit's own assessments only. A unit with 2 gets " [2]"
                    ' appended, one with none keeps its plain name; the sub-units' counts are not
                    ' added to it.
                    GefBu_count += oe.Gefaehrdungsbeurteilungen.Count()
                End If

                If oe.Organisationseinheiten.Count > 0 Then
                    BaumknotenLaden(neuerKnoten)
                End If

                ' The count suffix is appended after the recursion, so child nodes are built from
                ' the plain unit names.
                If ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung AndAlso GefBu_count > 0 Then
                    neuerKnoten.Text &= " [" & GefBu_count & "]"
                End If

                ' Ret sums the children's own counts and is the return value; the recursive call
                ' above drops its result, and BaumLaden ignores it too.
                Ret += GefBu_count

                vaterKnoten.Nodes.Add(neuerKnoten)
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Wrapping keeps the original exception as the inner exception.
            Throw New Exception("Fehler beim Laden des Baumknotens: " & ex.Message, ex)
        End Try
        Return Ret

    End Function

    ''' <summary>
    ''' Nothing means there was no previous selection. Otherwise the node's unit Id is used, not the
    ''' node itself, so nodes from a discarded tree still work.
    ''' </summary>
    Public Sub BaumknotenAuswaehlen(ByVal knoten As TreeNode)
        NLogger.Log.Trace("")
        Try
            If knoten Is Nothing Then
                Exit Sub
            End If
            ExpandiereKnotenNachOrgId(DirectCast(knoten.Tag, Organisationseinheit).Id)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every node carrying this Id is expanded along its path; the last one walked ends up
    ''' selected.
    ''' </summary>
    Public Sub ExpandiereKnotenNachOrgId(ByVal OrgId As Integer)
        NLogger.Log.Trace("")
        Try
            Dim nodeList As List(Of TreeNode) = SucheKnotenNachOrgId(OrgId)
            For Each knoten In nodeList
                If knoten IsNot Nothing Then
                    ExpandiereBaumpfad(knoten.FullPath)
                End If
            Next knoten
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the node's FullPath into node texts and walks down from the root, matching the texts
    ''' level by level. The texts include any " [n]" count suffix, which matches because the path
    ''' and the tree come from the same build. A node text that itself contains PathSeparator splits
    ''' into extra parts, and the walk stops where they no longer match.
    ''' </summary>
    Public Sub ExpandiereBaumpfad(ByVal knotenPfad As String)
        NLogger.Log.Trace("")
        Try
            ' The split uses the tree's own PathSeparator, the same separator FullPath was built
            ' with.
            Dim knotenPfadListe As List(Of String) = knotenPfad.Split(TvBaum.PathSeparator).ToList()
            ExpandiereBaumpfad(knotenPfadListe, Nothing)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Each matched level is expanded and selected through KnotenSelektieren, so AfterSelect runs
    ''' for every level on the way down and the grids follow to the last one. The list is consumed
    ''' with RemoveAt(0) as the walk descends.
    ''' </summary>
    Private Sub ExpandiereBaumpfad(ByVal knotenPfadListe As List(Of String), ByVal node As TreeNode)
        NLogger.Log.Trace("")
        Try
            ' An empty list ends the recursion; an unmatched text also ends it, because no
            ' recursive call is made.
            If knotenPfadListe.Count > 0 Then
                If node Is Nothing Then
                    For Each wurzelknoten As TreeNode In TvBaum.Nodes
                        If wurzelknoten.Text = knotenPfadListe(0) Then
                            wurzelknoten.Expand()
                            KnotenSelektieren(wurzelknoten)
                            knotenPfadListe.RemoveAt(0)
                            ExpandiereBaumpfad(knotenPfadListe, wurzelknoten)
                            Exit Sub
                        End If
                    Next
                End If
                ' Below the roots, matching continues among the children of the node found at the
                ' previous level.
                For Each unterknoten As TreeNode In node.Nodes
                    If unterknoten.Text = knotenPfadListe(0) Then
                        unterknoten.Expand()
                        KnotenSelektieren(unterknoten)
                        knotenPfadListe.RemoveAt(0)
                        ExpandiereBaumpfad(knotenPfadListe, unterknoten)
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search over all nodes that collects every node whose unit Id equals OrgId.
    ''' nodeList is passed ByRef, so the recursive calls add to one shared list. Each Tag must be an
    ''' Organisationseinheit, otherwise the cast throws into the Catch, which still returns what was
    ''' collected so far.
    ''' </summary>
    Private Function SucheKnotenNachOrgId(ByVal OrgId As Integer, Optional ByVal nodes As TreeNodeCollection = Nothing, Optional ByRef nodeList As List(Of TreeNode) = Nothing) As List(Of TreeNode)
        NLogger.Log.Trace("")
        Try
            If nodeList Is Nothing Then
                nodeList = New List(Of TreeNode)
            End If
            ' Only the top-level call starts at the tree's roots. With an empty tree, nodes stays
            ' Nothing, the loop fails into the Catch, and an empty list comes back.
            If nodes Is Nothing AndAlso TvBaum.Nodes.Count > 0 Then
                nodes = TvBaum.Nodes
            End If
            For Each n As TreeNode In nodes
                If DirectCast(n.Tag, GefBU_ALLEVAN.Organisationseinheit).Id = OrgId Then
                    nodeList.Add(n)
                End If
                If n.Nodes.Count > 0 Then
                    SucheKnotenNachOrgId(OrgId, n.Nodes, nodeList)
                End If
            Next
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        Return nodeList
    End Function
    ''' <summary>
    ''' Expands every node. If nothing is selected, it selects the company root (or the first root),
    ''' which raises AfterSelect and loads the grids.
    ''' </summary>
    Public Sub BaumAusklappen()
        NLogger.Log.Trace("")
        TvBaum.ExpandAll()
        ' After BaumLaden the previous selection has usually been restored already; this covers
        ' the case where none was.
        If TvBaum.SelectedNode Is Nothing Then
            If _WurzelknotenUnternehmen IsNot Nothing Then
                TvBaum.SelectedNode = _WurzelknotenUnternehmen
            ElseIf TvBaum.Nodes.Count <> 0 Then
                TvBaum.SelectedNode = TvBaum.Nodes(0)
            End If
        End If
    End Sub


#Region "OE, Dok, Beurteilung Aktionen: Einfügen, Neu anlegen, Umbenennen"

    ''' <summary>
    ''' Single paste entry of the tree menu: the clipboard type picks the unit, assessment or
    ''' document paste. Any other type is only logged.
    ''' </summary>
    Private Sub OeBuDokEinfuegen(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")
        If ZuKopierendeElementeTyp = KopierElementTyp.OE Then
            OeEinfuegen(sender, e)
        ElseIf ZuKopierendeElementeTyp = KopierElementTyp.Beurteilung Then
            BeurteilungEinfuegen(sender, e)
        ElseIf ZuKopierendeElementeTyp = KopierElementTyp.Dokument Then
            DokumentEinfuegen(sender, e)
        Else
            NLogger.Log.Warn("ZuKopierendeElementeTyp " & ZuKopierendeElementeTyp.ToString & " hier nicht erlaubt.")
        End If
    End Sub

    ''' <summary>
    ''' Creates a sub-unit under the selected node. TvBaum_KnotenEinfuegenZulaessig, called without
    ''' a source, checks for a tagged selection, write rights and room for one more level.
    ''' </summary>
    Private Sub OeNeuAnlegen(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")

        Try

            Dim rvKnoteneinfuegenZulaessig = TvBaum_KnotenEinfuegenZulaessig(Nothing, TvBaum.SelectedNode, False)
            If rvKnoteneinfuegenZulaessig = False Then
                ' In JV_DEBUG_DEV the refusal offers "Ignorieren", which continues despite the
                ' failed check.
                If JV_DEBUG_DEV Then
                    Dim message As String = "Hier kann keine Organisationseinheit angelegt werden. [JV_DEBUG_DEV]..." & vbNewLine & rvKnoteneinfuegenZulaessig.Message
                    If AuswahlDialog.SingleUse(message, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Neue Organisationseinheit") = "OK" Then
                        Exit Sub
                    End If
                Else
                    AuswahlDialog.SingleUse("Hier kann keine Organisationseinheit angelegt werden." & vbNewLine & rvKnoteneinfuegenZulaessig.Message, MsgBoxStyle.Exclamation, "Neue Organisationseinheit")
                    Exit Sub
                End If
            End If
            Dim parent As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)

            ''''' Organisationseinheit neu anlegen

            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                ' In the network edition with ZusaetzlicheFunktionenBeiSchnellerVerbindung the
                ' parent is reloaded from the database first. If that fails, the tree is rebuilt
                ' and nothing is created.
                Dim rv As ReturnValue
                rv = parent.LadenAusDB()
                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rv.Message, MsgBoxStyle.OkOnly, "")
                    BaumLaden()
                    BaumAusklappen()
                    Exit Sub
                End If
            End If

            Dim OrgTypCode As Integer = Organisationstyp.Organisationseinheit
            Dim NameDerNeuenOe As String = ""

            Dim ed As EingabeDialog = New EingabeDialog("Bitte geben Sie die Bezeichnung der neuen OE ein:",
                                                        New List(Of String) _
                                                          From {"Speichern", "Abbrechen"},
                                                        "Speichern", "Abbrechen",
                                                        "Neue Organisationseinheit anlegen",
                                                        "Neue Organisationseinheit")
            ed.Owner = Me.ParentForm
            ed.ShowDialog()
            ' Only "Speichern" goes on; the input is trimmed.
            If ed.SelectedOption = "Speichern" Then
                NameDerNeuenOe = ed.InputValue.Trim
            Else
                Exit Sub
            End If

            ' Input of only spaces creates nothing.
            If NameDerNeuenOe.Trim = "" Then
                Exit Sub
            End If

            ' The position is asked from the database through the parent unit.
            Dim positionInEbene = PositionInEbeneErmittelnFürNeuenKnoten(TvBaum.SelectedNode) 'PositionInEbene für neuen Knoten ermitteln
            ' The new unit belongs to the current company, hangs under the selected unit and is
            ' marked as created by the current user.
            Dim neueOE As New Organisationseinheit With {
                .OrgIdUnternehmen = AktuellesUnternehmen.Id,
                .OrgIdVater = parent.Id,
                .PositionInEbene = positionInEbene,
                .OrganisationsTypCode = OrgTypCode,
                .ErstelltDurchBenutzerId = AktuellerBenutzer.Id,
                .Bezeichnung1 = NameDerNeuenOe
                }
            ' Only a successful save adds the unit to the parent's in-memory list. The tree is
            ' rebuilt either way, and then the new unit's node is expanded and selected.
            If neueOE.SpeichernInDB(False).Success Then
                parent.Organisationseinheiten.Add(neueOE)
            End If
            BaumLaden() 'Baum im GUI neu aufbauen
            BaumAusklappen()
            ExpandiereKnotenNachOrgId(neueOE.Id) 'Neue OE expandieren

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Renames a sub-unit after the selection, reload and rights checks. The company root is
    ''' refused here; its name belongs to the company's master data page. Blank input or cancel
    ''' changes nothing.
    ''' </summary>
    Private Sub OeUmbenennen(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")

        Try
            ' A missing selection or an untagged node is only logged.
            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then
                NLogger.Log.Warn("TvBaum.SelectedNode.Tag nicht vorhanden")
                Exit Sub
            End If
            Dim zuBearbeitendeOE As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)

            ''''' Organisationseinheit umbenennen

            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                Dim rv As ReturnValue
                rv = zuBearbeitendeOE.LadenAusDB()
                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rv.Message, MsgBoxStyle.OkOnly, "")
                    BaumLaden()
                    BaumAusklappen()
                    Exit Sub
                End If
            End If
            ' Rights are checked on the unit being renamed.
            Dim rvBerechtigungPruefen = BerechtigungPruefen(zuBearbeitendeOE, False)
            If rvBerechtigungPruefen = False Then
                AuswahlDialog.SingleUse("Die Organisationseinheit kann nicht umbenannt werden." & vbNewLine & rvBerechtigungPruefen.Message, MsgBoxStyle.Exclamation, "Fehler")
                Exit Sub
            End If

            ' The company check comes after the rights check, so a user without rights sees the
            ' rights message first.
            If zuBearbeitendeOE.IstUnternehmen Then
                AuswahlDialog.SingleUse("Bitte verwenden Sie die Stammdatenseite des Unternehmens, um das Unternehmen umzubenennen und andere Änderungen daran vorzunehmen.", MsgBoxStyle.Information, "Umbenennen")
                Exit Sub
            End If

            Dim NeueBez As String = ""

            ' The dialog opens pre-filled with the current name.
            Dim ed As EingabeDialog = New EingabeDialog("Bitte geben Sie die Bezeichnung der OE ein:",
                                                        New List(Of String) _
                                                          From {"Speichern", "Abbrechen"},
                                                        "Speichern", "Abbrechen",
                                                        "Organisationseinheit umbenennen",
                                                        zuBearbeitendeOE.Bezeichnung1)
            ed.Owner = Me.ParentForm
            ed.ShowDialog()
            If ed.SelectedOption = "Speichern" Then
                NeueBez = ed.InputValue.Trim
            Else
                Exit Sub
            End If

            ' Input of only spaces keeps the old name.
            If NeueBez.Trim = "" Then Exit Sub

            zuBearbeitendeOE.Bezeichnung1 = NeueBez
            zuBearbeitendeOE.SpeichernInDB(False)
            BaumLaden()
            BaumAusklappen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Puts the selected tree node on the clipboard. Copying needs no rights check, while cutting
    ''' checks rights on the unit first. Nothing changes in the database until OeEinfuegen or a
    ''' drop.
    ''' </summary>
    Private Sub OeKopieraktionInitialisieren(aktionstyp As KopierAktionsTyp)
        NLogger.Log.Trace("")
        Try
            ' A refused cut returns before the clipboard is touched, so an earlier clipboard
            ' content stays.
            If aktionstyp = KopierAktionsTyp.Verschieben Then
                'Berechtigung prüfen
                Dim zuVerschiebendeOE As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)
                Dim rvBerechtigungPruefen = BerechtigungPruefen(zuVerschiebendeOE, False)
                If rvBerechtigungPruefen = False Then
                    AuswahlDialog.SingleUse("Die Organisationseinheit kann nicht verschoben werden." & vbNewLine & rvBerechtigungPruefen.Message, MsgBoxStyle.Exclamation, "Fehler")
                    Exit Sub
                End If
            End If
            'ggf vorhandene Copy/Verschiebe-Aktion abbrechen
            Kopieraktion = aktionstyp
            ZuKopierendeElementeTyp = KopierElementTyp.OE

            ' The node itself is stored, not its unit; the paste reads the unit from the node's
            ' Tag.
            ZuKopierendeElemente.Clear()
            ZuKopierendeElemente.Add(TvBaum.SelectedNode)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim '" & Kopieraktion.ToString & "' der Organisationseinheit.", MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Pastes the clipboard unit under the selected node. The target is first checked against the
    ''' source node: not the node itself, not one of its descendants, and within the depth limit. A
    ''' refused target keeps the clipboard; after an attempt, successful or failed, it is emptied,
    ''' so each cut or copy is pasted once.
    ''' </summary>
    Private Sub OeEinfuegen(ByVal sender As Object, ByVal e As EventArgs)
        NLogger.Log.Trace("")
        Try
            If ZuKopierendeElementeTyp = KopierElementTyp.OE Then
                ' FirstOrDefault is the clipboard's single node, the paste source.
                Dim rvKnoteneinfuegenZulaessig = TvBaum_KnotenEinfuegenZulaessig(ZuKopierendeElemente.FirstOrDefault, TvBaum.SelectedNode, False)
                If rvKnoteneinfuegenZulaessig = False Then
                    AuswahlDialog.SingleUse(rvKnoteneinfuegenZulaessig.Message, MsgBoxStyle.Exclamation, "Einfügen")
                    Exit Sub
                End If

                ' The same ReturnValue variable now holds the result of the copy or move.
                rvKnoteneinfuegenZulaessig = OeKopieraktionAusfuehren()
                If rvKnoteneinfuegenZulaessig = False Then
                    Select Case Kopieraktion
                        Case KopierAktionsTyp.Kopieren
                            AuswahlDialog.SingleUse("Eine Kopie der Organisationseinheit konnte nicht erstellt werden." & vbNewLine & rvKnoteneinfuegenZulaessig.Message, MsgBoxStyle.Exclamation, "Fehler")
                        Case KopierAktionsTyp.Verschieben ' ausschneiden
                            AuswahlDialog.SingleUse("Die Organisationseinheit konnte nicht verschoben werden." & vbNewLine & rvKnoteneinfuegenZulaessig.Message, MsgBoxStyle.Exclamation, "Fehler")
                    End Select
                End If

                ' Type and action go back to Keiner so the paste menus are disabled again.
                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = KopierElementTyp.Keiner
                Kopieraktion = KopierAktionsTyp.Keiner
            Else
                NLogger.Log.Warn("ZuKopierendeElementeTyp " & ZuKopierendeElementeTyp.ToString & " hier nicht erlaubt.")
            End If


        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen der Organisationseinheit: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try

    End Sub

    ''' <summary>
    ''' Carries out the clipboard action with the selected node as target. It returns a failed
    ''' ReturnValue for any type or action it does not handle. Because it reads TvBaum.SelectedNode,
    ''' the drop code selects the drop target before calling it.
    ''' </summary>
    Private Function OeKopieraktionAusfuehren() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As ReturnValue = New ReturnValue(False, "")
        Try
            If ZuKopierendeElementeTyp = KopierElementTyp.OE Then
                Select Case Kopieraktion
                    Case KopierAktionsTyp.Kopieren
                        ' Target and position are taken from the selected node; the position is
                        ' asked from the database.
                        Dim oeZiel As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)
                        Dim PositionInEbeneNeu = PositionInEbeneErmittelnFürNeuenKnoten(TvBaum.SelectedNode)
                        Dim oeZuKopieren As Organisationseinheit = DirectCast(DirectCast(ZuKopierendeElemente.FirstOrDefault, TreeNode).Tag, Organisationseinheit)

                        Dim gefBusKopieren As Boolean = False
                        ' For each copy the user decides whether assessments and document links go
                        ' along. These flags are passed to Copy and also decide which lists are
                        ' reloaded from the database afterwards.
                        If AuswahlDialog.SingleUse("Sollen alle evtl. vorhandenen Gefährdungsbeurteilungen mit kopiert werden?", New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "GefBus kopieren?") = "Ja" Then
                            gefBusKopieren = True
                        End If
                        Dim dokumenteKopieren As Boolean = False
                        If AuswahlDialog.SingleUse("Sollen alle evtl. vorhandenen Verweise auf Dokumente mit kopiert werden?", New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Dokumente kopieren?") = "Ja" Then
                            dokumenteKopieren = True
                        End If

                        ' In the network edition with
                        ' ZusaetzlicheFunktionenBeiSchnellerVerbindung, target and source are
                        ' reloaded first; any failure rebuilds the tree and returns the error
                        ' without copying.
                        If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                            Dim rvLaden As ReturnValue = oeZiel.LadenAusDB()
                            If rvLaden = True Then rvLaden = oeZuKopieren.LadenAusDB()
                            If rvLaden = False Then
                                rv.SetValues(False, "Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvLaden.Message)
                                BaumLaden()
                                BaumAusklappen()
                                Return rv
                            End If
                        End If

                        ' Copy creates the new unit from the source. Parent, company and position
                        ' are set for the target, the current user becomes creator and modifier,
                        ' and creation, change and lock data are cleared before
                        ' SpeichernInDB(True).
                        Dim oeKopie As Organisationseinheit = oeZuKopieren.Copy(True, True, gefBusKopieren, dokumenteKopieren, False)
                        oeKopie.OrgIdVater = oeZiel.Id
                        oeKopie.OrgIdUnternehmen = AktuellesUnternehmen.Id
                        oeKopie.PositionInEbene = PositionInEbeneNeu
                        oeKopie.ErstelltAm = Nothing
                        oeKopie.ErstelltDurchBenutzerId = AktuellerBenutzer.Id
                        oeKopie.GeaendertAm = Nothing
                        oeKopie.GeaendertDurchBenutzerId = AktuellerBenutzer.Id
                        oeKopie.GesperrtAm = Nothing
                        oeKopie.GesperrtDurchBenutzerId = Nothing
                        rv = oeKopie.SpeichernInDB(True)
                        ' The second argument True rebuilds the tree in every case; assessment and
                        ' document data are reloaded from the database only if they were copied.
                        BeurteilungenLadenUndAnzeigen(gefBusKopieren, True)
                        DokumenteLadenUndAnzeigen(dokumenteKopieren, False)

                    ' Moving changes the existing unit instead of saving a copy.
                    Case KopierAktionsTyp.Verschieben ' ausschneiden
                        Dim oeZiel As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)
                        Dim PositionInEbeneNeu = PositionInEbeneErmittelnFürNeuenKnoten(TvBaum.SelectedNode)
                        Dim oeAVerschieben As Organisationseinheit = DirectCast(DirectCast(ZuKopierendeElemente.FirstOrDefault, TreeNode).Tag, Organisationseinheit)

                        If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                            Dim rvLaden As ReturnValue = oeZiel.LadenAusDB()
                            If rvLaden = True Then rvLaden = oeAVerschieben.LadenAusDB()
                            If rvLaden = False Then
                                rv.SetValues(False, "Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvLaden.Message)
                                BaumLaden()
                                BaumAusklappen()
                                Return rv
                            End If
                        End If

                        ' The moved unit keeps its Id and its own subtree; only its parent,
                        ' company and position change.
                        oeAVerschieben.OrgIdVater = oeZiel.Id
                        ' A unit dropped directly under the company root takes the root's Id as
                        ' its company; deeper targets pass on their own company Id.
                        oeAVerschieben.OrgIdUnternehmen = If(oeZiel.IstUnternehmen, oeZiel.Id, oeZiel.OrgIdUnternehmen)
                        oeAVerschieben.PositionInEbene = PositionInEbeneNeu
                        oeAVerschieben.GeaendertAm = Nothing
                        oeAVerschieben.GeaendertDurchBenutzerId = AktuellerBenutzer.Id
                        rv = oeAVerschieben.SpeichernInDB(False)
                        ' The unit's sub-units are saved only after the moved unit itself has
                        ' saved.
                        If CBool(rv) = True Then
                            oeAVerschieben.OrganisationseinheitenSpeichern(True)
                        End If
                        BaumLaden()
                        BaumAusklappen()

                    ' Only Kopieren and Verschieben are handled; anything else is a failure with a
                    ' message.
                    Case Else
                        NLogger.Log.Warn("KopierAktionsTyp '" & Kopieraktion.ToString & "' nicht unterstützt.")
                        rv.SetValues(False, "Der KopierAktionsTyp '" & Kopieraktion.ToString & "' wird von dieser Funktion nicht unterstützt.")
                End Select
            Else
                NLogger.Log.Warn("KopierElementTyp '" & ZuKopierendeElementeTyp.ToString & "' nicht unterstützt.")
                rv.SetValues(False, "Der KopierElementTyp '" & ZuKopierendeElementeTyp.ToString & "' wird von dieser Funktion nicht unterstützt.")
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, "Fehler beim Einfügen der Organisationseinheit: " & vbCrLf & ex.Message)
        End Try
        Return rv
    End Function
#End Region

    ''' <summary>
    ''' Deletes the selected unit and everything below it, after reload, rights check and
    ''' confirmation. Deleting the company root shows its own warning and afterwards raises
    ''' UnternehmenGeschlossen with the company Id.
    ''' </summary>
    Private Sub OeLoeschen(sender As Object, e As EventArgs)
        NLogger.Log.Trace("")

        Try

            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then
                NLogger.Log.Warn("TvBaum.SelectedNode.Tag nicht vorhanden")
                Exit Sub
            End If

            Dim zuLoeschendeOe As Organisationseinheit = CType(TvBaum.SelectedNode.Tag, Organisationseinheit)

            ' In the network edition with ZusaetzlicheFunktionenBeiSchnellerVerbindung the unit is
            ' reloaded first; a failure rebuilds the tree and deletes nothing.
            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                Dim rvl As ReturnValue = zuLoeschendeOe.LadenAusDB()
                If rvl = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvl.Message, vbOKOnly, "")
                    BaumLaden(Nothing)
                    BaumAusklappen()
                    Exit Sub
                End If
            End If

            ' Rights are checked on the unit about to be deleted.
            Dim rv As ReturnValue = BerechtigungPruefen(zuLoeschendeOe, False)
            If rv = False Then
                AuswahlDialog.SingleUse("Die Organisationseinheit kann nicht gelöscht werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                Exit Sub
            End If

            ' In JV_DEBUG_DEV the prompt also shows the unit Id.
            Dim msg As String = "Sind Sie sicher, dass Sie die gewählte Organisationseinheit '" & zuLoeschendeOe.Bezeichnung1 & "' " & If(Globales.JV_DEBUG_DEV, " [JV_DEBUG_DEV](ID " & zuLoeschendeOe.Id & ") ", "") & ", einschließlich evtl. darin enthaltener Beurteilungen, löschen wollen?"
            If zuLoeschendeOe.IstUnternehmen Then
                msg = "Sind Sie sicher, dass sie das GESAMTE Unternehmen '" & zuLoeschendeOe.Bezeichnung1 & "' " & If(Globales.JV_DEBUG_DEV, " [JV_DEBUG_DEV] (ID " & zuLoeschendeOe.Id & ") ", "") & "löschen wollen?"
            End If

            ' Any answer other than "Ja" cancels, including closing the dialog.
            Dim antw As String = AuswahlDialog.SingleUse(msg, New List(Of String) From {"Ja", "Abbrechen"}, "", "Abbrechen", "Löschen?")
            If antw <> "Ja" Then Exit Sub

            ' Outside Redaktion mode, one assessment of the unit built on a mandatory base
            ' catalogue is enough to ask a second confirmation; the scan stops at the first one.
            ' "Nein" cancels the whole delete.
            Dim beurteilungBasiertAufBasiskatalog As Boolean = False
            For Each b As GefaehrdungsBeurteilung In zuLoeschendeOe.Gefaehrdungsbeurteilungen
                If Not Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    If b.BasiertAufBasiskatalog Then
                        beurteilungBasiertAufBasiskatalog = True
                        Exit For
                    End If
                End If
            Next

            If beurteilungBasiertAufBasiskatalog Then
                msg = "Achtung, in der Organisationseinheit ist mindestens eine Beurteilung enthalten, die auf einem obligatorischen Basiskatalog basiert. Soll sie wirklich gelöscht werden?"
                antw = AuswahlDialog.SingleUse(msg, New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Löschen")
                If antw = "Nein" Then Exit Sub
            End If

            ' LoeschenRekursiv removes the unit together with everything below it.
            zuLoeschendeOe.LoeschenRekursiv()

            ' UnternehmenGeschlossen receives the Id of the current company so that the owner of
            ' this panel can react to the deleted company.
            If zuLoeschendeOe.IstUnternehmen Then
                RaiseEvent UnternehmenGeschlossen(Me, New BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs(Globales.AktuellesUnternehmen.Id))
            End If

            ' The tree is rebuilt without the deleted unit.
            BaumLaden(Nothing)
            BaumAusklappen()
            ' On Windows the cleared tree has no selection and selects its first node on focus; Mono keeps the deleted node selected, which left its view open.
            If TvBaum.Nodes.Count > 0 AndAlso (TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is zuLoeschendeOe) Then TvBaum.SelectedNode = TvBaum.Nodes(0)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Löschen der Organisationseinheit: " & vbNewLine & ex.Message, vbCritical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected node with its previous sibling. At the top, PrevNode is Nothing and
    ''' KnotenPositionTauschen returns at once.
    ''' </summary>
    Public Sub BaumKnotenNachObenVerschieben()
        NLogger.Log.Trace("")

        Try
            KnotenPositionTauschen(TvBaum.SelectedNode, TvBaum.SelectedNode.PrevNode)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected node with its next sibling; at the bottom nothing happens.
    ''' </summary>
    Public Sub BaumKnotenNachUntenVerschieben()
        NLogger.Log.Trace("")

        Try
            KnotenPositionTauschen(TvBaum.SelectedNode, TvBaum.SelectedNode.NextNode)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exchanges the two units' PositionInEbene values and saves both. For example, A at 3 and B at
    ''' 4 become A at 4 and B at 3. Rights are checked on the first unit only. The tree is rebuilt
    ''' after the Try, also after an exception, but not after an early Exit Sub.
    ''' </summary>
    Public Sub KnotenPositionTauschen(ByVal knotenA As TreeNode, ByVal knotenB As TreeNode)
        NLogger.Log.Trace("")

        Try

            ' No neighbour in that direction: return without rebuilding the tree.
            If knotenA Is Nothing Or knotenB Is Nothing Then Exit Sub

            Dim rv As ReturnValue

            Dim oeA As Organisationseinheit = CType(knotenA.Tag, Organisationseinheit)
            Dim oeB As Organisationseinheit = CType(knotenB.Tag, Organisationseinheit)

            ' In the network edition with ZusaetzlicheFunktionenBeiSchnellerVerbindung both units
            ' are reloaded, B only if A loaded; either failure rebuilds the tree.
            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                rv = oeA.LadenAusDB()
                If rv = True Then rv = oeB.LadenAusDB()

                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rv.Message, vbOKOnly, "")
                    BaumLaden(Nothing)
                    BaumAusklappen()
                    Exit Sub
                End If
            End If

            rv = BerechtigungPruefen(oeA, False)
            If rv = False Then
                AuswahlDialog.SingleUse("Die Organisationseinheit kann nicht verschoben werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                Exit Sub
            End If

            ' The old value of A is held in a temporary variable so that B receives it after A has
            ' taken B's value.
            Dim position As Integer = oeA.PositionInEbene
            oeA.PositionInEbene = oeB.PositionInEbene
            oeA.SpeichernInDB(False)

            oeB.PositionInEbene = position
            oeB.SpeichernInDB(False)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        ' The rebuilt tree shows the new order and restores the selection through the moved unit's
        ' Id.
        BaumLaden(Nothing)
        BaumAusklappen()
    End Sub

    ''' <summary>
    ''' Collects the unit Ids of all descendants in depth-first order, without the node's own Id;
    ''' for example, children A (with child A1) and B give [A, A1, B]. Records whose unit is in this
    ''' list go to the lower grids.
    ''' </summary>
    Private Function AlleIdsDerUntergeordnetenKnoten(ByVal knoten As TreeNode) As List(Of Integer)
        NLogger.Log.Trace("")
        Dim ids As New List(Of Integer)

        Try

            If knoten IsNot Nothing Then

                For Each unterknoten As TreeNode In knoten.Nodes
                    Dim unterknotenOE As Organisationseinheit = CType(unterknoten.Tag, Organisationseinheit)

                    ids.Add(unterknotenOE.Id)

                    ids.AddRange(AlleIdsDerUntergeordnetenKnoten(unterknoten))
                Next
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        Return ids
    End Function

    ''' <summary>
    ''' Asks the database for the position of a new child of the given node's unit; 1 is returned
    ''' when that fails.
    ''' </summary>
    Private Function PositionInEbeneErmittelnFürNeuenKnoten(ByVal knoten As TreeNode) As Integer
        NLogger.Log.Trace("")
        Dim anz As Integer = 1

        Try
            Dim untergeordneteOe As Organisationseinheit = CType(knoten.Tag, Organisationseinheit)

            anz = untergeordneteOe.PositionInEbeneErmittelnAusDatenbank()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

        Return anz
    End Function

    ''' <summary>
    ''' Starts a new assessment for the selected unit. Rights are checked against the company as a
    ''' whole, a tree selection is required, and in the network edition the unit is reloaded first.
    ''' BeurteilungAnlegen only opens an empty header; the follow-up runs in the
    ''' BeurteilungNeuAngelegt handler.
    ''' </summary>
    Private Sub BuNeuAnlegen(Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)
        NLogger.Log.Trace("")

        Try
            ' Checks on the company as a whole; in JV_DEBUG_DEV "Ignorieren" continues despite a
            ' refusal.
            Dim rv As ReturnValue = BerechtigungPruefen(Globales.AktuellesUnternehmen, False)
            If rv = False Then
                If Globales.JV_DEBUG_DEV Then
                    Dim antwBerechtigung As String = AuswahlDialog.SingleUse("An dieser Stelle kann keine neue Beurteilung angelegt werden. [JV_DEBUG_DEV]..." & vbNewLine & rv.Message, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Fehler")
                    If antwBerechtigung = "OK" Then
                        Exit Sub
                    End If
                Else
                    AuswahlDialog.SingleUse("An dieser Stelle kann keine neue Beurteilung angelegt werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                    Exit Sub
                End If
            End If

            ' Without a tagged tree node the new record would have no unit, so the user is asked
            ' to pick one.
            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst eine Organisationseinheit, der die neue Beurteilung zugeordnet werden soll.", vbExclamation, "Auswahl erforderlich")
                Exit Sub
            End If

            ' In the network edition with ZusaetzlicheFunktionenBeiSchnellerVerbindung the
            ' selected unit is reloaded; a failure rebuilds the tree and stops.
            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                Dim untergeordneteOe As Organisationseinheit = CType(TvBaum.SelectedNode.Tag, Organisationseinheit)
                rv = untergeordneteOe.LadenAusDB()

                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rv.Message, vbOKOnly, "")
                    BaumLaden(Nothing)
                    BaumAusklappen()
                    Exit Sub
                End If
            End If

            ' The header opens in Neuanlage mode.
            BeurteilungAnlegen()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads each selected assessment fresh from the database into the clipboard. Records that fail
    ''' to load are reported and left out; if none loads, the type stays Keiner and the paste menus
    ''' stay disabled. Cutting needs write rights first. In JV_DEBUG_DEV the loaded Ids are shown.
    ''' </summary>
    Private Sub BeurteilungKopieraktionInitialisieren(aktionstyp As Globales.KopierAktionsTyp)
        NLogger.Log.Trace("")

        Try

            Dim ids As List(Of Integer) = AusgewaehlteBeurteilungenIds
            ' An empty selection shows a hint and leaves the clipboard as it was.
            If ids Is Nothing OrElse ids.Count = 0 Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst eine Gefährdungsbeurteilung, indem Sie auf den entsprechenden Eintrag in der Liste klicken.", vbExclamation, "Auswahl erforderlich")
                Exit Sub
            End If

            ' Cutting needs the assessment rights check; copying does not.
            If aktionstyp = Globales.KopierAktionsTyp.Verschieben Then
                Dim rv As ReturnValue = BerechtigungPruefen(Nothing, True)
                If rv = False Then
                    AuswahlDialog.SingleUse("Die Gefährdungsbeurteilung kann nicht verschoben werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                    Exit Sub
                End If
            End If

            If ids.Any() Then

                ' The previous clipboard is discarded before loading, even if the new load then
                ' fails for every record.
                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = Globales.KopierElementTyp.Keiner

                Dim idsErfolgreichGelesen As New List(Of Integer)

                ' Each record is loaded by Id, so the clipboard holds the database state at the
                ' moment of cutting or copying.
                For Each id As Integer In ids
                    Dim beurteilung As New GefaehrdungsBeurteilung With {
                        .Id = id
                    }

                    If beurteilung.LadenAusDB.Success = True Then
                        ZuKopierendeElemente.Add(beurteilung)
                        idsErfolgreichGelesen.Add(id)
                    Else
                        AuswahlDialog.SingleUse("Die Beurteilung mit der ID " & id & " kann aktuell weder kopiert noch verschoben werden. Bitte versuchen Sie es später noch einmal.", vbExclamation, "Fehler")
                    End If
                Next
                ' Type and action are set only when at least one record loaded.
                If ZuKopierendeElemente.Any() Then
                    ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung
                    Kopieraktion = aktionstyp

                    ' Only JV_DEBUG_DEV builds confirm the clipboard with a message.
                    If Globales.JV_DEBUG_DEV Then
                        Select Case Kopieraktion
                            Case Globales.KopierAktionsTyp.Kopieren
                                AuswahlDialog.SingleUse("Die Beurteilungen " & If(Globales.JV_DEBUG_DEV, " [JV_DEBUG_DEV] (IDs " & String.Join(",", idsErfolgreichGelesen.ToArray()) & ") ", "") & "werden kopiert.", vbInformation, "Kopieren")
                            Case Globales.KopierAktionsTyp.Verschieben
                                AuswahlDialog.SingleUse("Die Beurteilungen " & If(Globales.JV_DEBUG_DEV, " [JV_DEBUG_DEV] (ID " & String.Join(",", idsErfolgreichGelesen.ToArray()) & ") ", "") & "werden ausgeschnitten.", vbInformation, "Ausschneiden")
                        End Select
                    End If
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren/Ausschneiden der Beurteilung: " & vbNewLine & ex.Message, vbCritical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Pastes clipboard assessments into the selected unit: rights check, then
    ''' BeurteilungKopieraktionAusfuehren, then list and tree reload. Other clipboard types are only
    ''' logged.
    ''' </summary>
    Private Sub BeurteilungEinfuegen(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")

        Try

            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung Then

                ' Wir prüfen schon hier die Berechtigung der Organisationseinheit, da es bei Netzwerkprogrammen Nutzern unzulässigerweise möglich sein wird, Beurteilungen auszuschneiden und an einer Position einzufügen,
                ' an der sie eigentlich nicht einfügen dürfen. Diese Prüfung überspringen wir im Nachgang. Das manuell einpflegen einer GBU wird somit z.B. kein Problem mehr sein. 
                Dim berechtigung As ReturnValue = BerechtigungPruefen(Nothing, True)
                ' A refusal returns before the clipboard is touched, so it can be pasted
                ' elsewhere.
                If berechtigung = False Then
                    AuswahlDialog.SingleUse("An dieser Stelle kann keine Gefährdungsbeurteilung eingefügt werden." & vbNewLine & berechtigung.Message, vbExclamation, "Fehler")
                    Exit Sub
                End If

                ' Nothing as target means the selected tree node. After success the list and tree
                ' are reloaded from the database.
                Dim rv As ReturnValue = BeurteilungKopieraktionAusfuehren(Nothing)
                If CBool(rv) Then
                    BeurteilungenLadenUndAnzeigen(True, True)
                Else
                    AuswahlDialog.SingleUse("Die Beurteilung konnte nicht eingefügt werden!" & vbNewLine & rv.Message, vbExclamation, "Fehler")
                End If
                ' The clipboard is emptied after every attempt, successful or not.
                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = Globales.KopierElementTyp.Keiner
                Kopieraktion = Globales.KopierAktionsTyp.Keiner
            Else
                NLogger.Log.Warn("ZuKopierendeElementeTyp " & ZuKopierendeElementeTyp.ToString & " hier nicht erlaubt.")
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen der Beurteilung: " & vbNewLine & ex.Message, vbCritical, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Moves or copies the clipboard assessments into the unit of zielKnoten (by default the
    ''' selected node). Items are processed in order; the first failed save reports, rebuilds the
    ''' tree and returns a failure, while items saved before it stay changed. Finally empties the
    ''' element list; resetting the type and action is left to the callers.
    ''' </summary>
    Private Function BeurteilungKopieraktionAusfuehren(Optional ByVal zielKnoten As TreeNode = Nothing) As ReturnValue

        NLogger.Log.Trace("")

        Dim rv As New ReturnValue(False, "")

        ' The default target is taken before the Try.
        If zielKnoten Is Nothing Then zielKnoten = TvBaum.SelectedNode

        Try

            Select Case ZuKopierendeElementeTyp
                Case Globales.KopierElementTyp.Beurteilung

                    Select Case Kopieraktion
                        Case Globales.KopierAktionsTyp.Verschieben

                            ' In the network edition with
                            ' ZusaetzlicheFunktionenBeiSchnellerVerbindung the target unit is
                            ' reloaded first; a failure returns the still-failed rv.
                            Dim zieloe As Organisationseinheit = CType(zielKnoten.Tag, Organisationseinheit)
                            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                                Dim rvl As ReturnValue = zieloe.LadenAusDB()
                                If Not rvl.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvl.Message, vbOKOnly, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return rv
                                End If
                            End If

                            Dim anzahl As Integer = 0

                            ' anzahl counts processed items and decides whether the error text
                            ' mentions that the remaining ones are skipped.
                            For Each beurteilungsobj In ZuKopierendeElemente
                                anzahl += 1
                                Dim beurteilung As GefaehrdungsBeurteilung = CType(beurteilungsobj, GefaehrdungsBeurteilung)

                                ' Moving only changes OrgId and records the current user as
                                ' modifier, then saves the existing record.
                                beurteilung.OrgId = zieloe.Id

                                beurteilung.GeaendertAm = Nothing
                                beurteilung.GeaendertDurchBenutzerId = Globales.AktuellerBenutzer.Id

                                ' SpeichernInDB(False) here, SpeichernInDB(True) for the copies
                                ' below.
                                Dim rvl As ReturnValue = beurteilung.SpeichernInDB(False)
                                If Not rvl.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Verschieben der Beurteilung. " & rvl.Message & If(anzahl < ZuKopierendeElemente.Count, vbNewLine & "Der Vorgang wird für die weiteren Beurteilungen abgebrochen", ""), vbCritical, "")

                                    BaumLaden(Nothing)
                                    BaumAusklappen()

                                    Return rv
                                End If
                            Next

                            ' The success message carries the count, for example "3
                            ' Beurteilung(en) verschoben.".
                            rv.SetValues(True, anzahl & " Beurteilung(en) verschoben.")
                        Case Globales.KopierAktionsTyp.Kopieren

                            Dim zieloe As Organisationseinheit = CType(zielKnoten.Tag, Organisationseinheit)
                            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                                Dim rvl As ReturnValue = zieloe.LadenAusDB()
                                If Not rvl.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & rvl.Message, vbOKOnly, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return rv
                                End If
                            End If

                            Dim anzahl As Integer = 0

                            For Each beurteilungsobj In ZuKopierendeElemente
                                anzahl += 1
                                Dim beurteilung As GefaehrdungsBeurteilung = CType(beurteilungsobj, GefaehrdungsBeurteilung)

                                Dim beurteilungKopie As GefaehrdungsBeurteilung

                                ' Each copy comes from Copy(True) on the loaded record.
                                beurteilungKopie = beurteilung.Copy(True)

                                ' A copy into its own unit gets the prefix "Kopie von "; copies
                                ' into other units keep their name.
                                If beurteilung.OrgId = zieloe.Id Then beurteilungKopie.Bezeichnung = "Kopie von " & beurteilungKopie.Bezeichnung

                                beurteilungKopie.OrgId = zieloe.Id

                                ' The copy starts with fresh creation and change data by the
                                ' current user, no lock, and no link to a catalogue version.
                                beurteilungKopie.ErstelltAm = Nothing
                                beurteilungKopie.ErstelltDurchBenutzerId = Globales.AktuellerBenutzer.Id

                                beurteilungKopie.GeaendertAm = Nothing
                                beurteilungKopie.GeaendertDurchBenutzerId = Globales.AktuellerBenutzer.Id

                                beurteilungKopie.GesperrtAm = Nothing
                                beurteilungKopie.GesperrtDurchBenutzerId = Nothing

                                beurteilungKopie.KatalogVersionId = Nothing


                                Dim rvl As ReturnValue = beurteilungKopie.SpeichernInDB(True)
                                If Not rvl.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Kopieren der Beurteilung. " & rvl.Message & If(anzahl < ZuKopierendeElemente.Count, vbNewLine & "Der Vorgang wird für die weiteren Beurteilungen abgebrochen", ""), vbCritical, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return rv
                                End If
                            Next

                            rv.SetValues(True, anzahl & " Beurteilung(en) kopiert.")
                        ' Only Kopieren and Verschieben are handled.
                        Case Else
                            rv.SetValues(False, "KopierAktionsTyp '" & Kopieraktion.ToString & "' nicht unterstützt.")
                            NLogger.Log.Warn(rv.Message)
                    End Select
                Case Else
                    rv.SetValues(False, "KopierElementTyp '" & ZuKopierendeElementeTyp.ToString & "' nicht unterstützt.")
                    NLogger.Log.Warn(rv.Message)
            End Select
        Catch ex As Exception
            NLogger.Log.Error(ex)
            rv.SetValues(False, ex.Message)
        Finally
            ' Runs on every path, including the early returns.
            ZuKopierendeElemente.Clear()
        End Try

        Return rv
    End Function

    ''' <summary>
    ''' Deletes the selected assessments in three passes: confirmation (by name for one record, by
    ''' count for several), loading each record with the base-catalogue question outside Redaktion,
    ''' then deletion with counting. For example, with three selected, one failed deletion and
    ''' "Fortsetzen", two are deleted and the summary reports that 1 of 3 could not be deleted.
    ''' </summary>
    Private Sub BeurteilungLoeschen(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")

        Try
            Dim beurteilungIds As List(Of Integer) = AusgewaehlteBeurteilungenIds

            ' Without a selection nothing happens.
            If beurteilungIds Is Nothing OrElse beurteilungIds.Count = 0 Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst eine Gefährdungsbeurteilung, indem Sie auf den entsprechenden Eintrag in der Liste klicken.", vbExclamation, "Auswahl erforderlich")
                Exit Sub
            End If

            ' In JV_DEBUG_DEV "Ignorieren" continues despite missing rights.
            Dim rv As ReturnValue = BerechtigungPruefen(Nothing, True)
            If rv = False Then
                If Globales.JV_DEBUG_DEV Then
                    Dim antwBerechtigung As String = AuswahlDialog.SingleUse("Die Gefährdungsbeurteilung kann nicht gelöscht werden. [JV_DEBUG_DEV](Ignorieren Option)" & vbNewLine & rv.Message, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Fehler")
                    If antwBerechtigung = "OK" Then
                        Exit Sub
                    End If
                Else
                    AuswahlDialog.SingleUse("Die Gefährdungsbeurteilung kann nicht gelöscht werden." & vbNewLine & rv.Message, vbExclamation, "Fehler")
                    Exit Sub
                End If
            End If

            Dim nachr As String = ""
            ' With one record its name is shown when it loads; otherwise a generic question is
            ' asked.
            Select Case beurteilungIds.Count
                Case 0
                    Exit Sub
                Case 1
                    Dim beurteilung = New GefaehrdungsBeurteilung With {
                        .Id = beurteilungIds(0)
                    }
                    If beurteilung.LadenAusDB.Success Then
                        nachr = "Soll die Beurteilung '" & beurteilung.Bezeichnung & "' " & If(Globales.JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & beurteilung.Id & ") ", "") & "wirklich gelöscht werden?"

                    Else
                        nachr = "Soll die Beurteilung " & If(Globales.JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & beurteilung.Id & ") ", "") & "wirklich gelöscht werden?"
                    End If
                Case Else
                    nachr = "Sollen die " & beurteilungIds.Count & " Beurteilungen wirklich gelöscht werden?"
            End Select

            ' Only "Abbrechen" cancels here; any other answer continues.
            Dim antw As String = AuswahlDialog.SingleUse(nachr, New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen")
            If antw = "Abbrechen" Then Exit Sub

            ' Holds the records that loaded and were confirmed; only these are deleted.
            Dim zuLoeschendeElemente As New List(Of GefaehrdungsBeurteilung)

            For Each beurteilungId As Integer In beurteilungIds

                Dim beurteilung = New GefaehrdungsBeurteilung With {
                    .Id = beurteilungId
                }
                If beurteilung.LadenAusDB.Success Then

                    ' Answering "Nein" skips just this record; the others are still deleted.
                    If Not Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        If beurteilung.BasiertAufBasiskatalog Then
                            nachr = "Die Beurteilung '" & beurteilung.Bezeichnung & "' basiert auf einem obligatorischen Basiskatalog. Soll sie wirklich gelöscht werden?"
                            antw = AuswahlDialog.SingleUse(nachr, New List(Of String) From {"Ja", "Nein"}, "Ja", "Nein", "Löschen")
                            If antw = "Nein" Then Continue For
                        End If
                    End If

                    zuLoeschendeElemente.Add(beurteilung)
                Else

                    ' Wenn mehrere Elemente enthalten sind
                    If beurteilungIds.Count > 1 Then
                        ' With several records a failed load asks whether to continue; with a
                        ' single record the method ends after a message.
                        antw = AuswahlDialog.SingleUse("Eine der Beurteilungen kann momentan nicht gelöscht werden. Vorgang für weitere Beurteilungen fortsetzen?", New List(Of String) From {"Fortsetzen", "Abbrechen"}, "Fortsetzen", "Abbrechen", "Löschen")
                        If antw <> "Abbrechen" Then Continue For
                        Exit Sub
                    End If
                    AuswahlDialog.SingleUse("Die Beurteilung kann momentan nicht gelöscht werden. Bitte versuchen Sie es später noch einmal.", vbExclamation, "Löschen")
                    Exit Sub
                End If
            Next

            ' The counters feed the summary after the deletion loop.
            Dim anzahlAnBeurteilungen As Integer = 0
            Dim anzahlAnNichtGeloeschtenBeurteilungen As Integer = 0

            For Each beurteilung As GefaehrdungsBeurteilung In zuLoeschendeElemente

                Dim rvl As ReturnValue = beurteilung.LoeschenInDB()

                ' A failed deletion asks whether to continue; "Abbrechen" stops the loop without
                ' deleting the rest.
                If Not rvl Then
                    anzahlAnNichtGeloeschtenBeurteilungen += 1
                    antw = AuswahlDialog.SingleUse("Die Beurteilung '" & beurteilung.Bezeichnung & "' konnte nicht gelöscht werden." & vbNewLine & rvl.Message & vbNewLine & "Vorgang für weitere Beurteilung fortsetzen?", New List(Of String) From {"Fortsetzen", "Abbrechen"}, "Fortsetzen", "Abbrechen", "Löschen")
                    If antw <> "Abbrechen" Then Continue For
                    Exit For
                End If

                anzahlAnBeurteilungen += 1

            Next

            ' The summary appears only when at least one record was deleted.
            If anzahlAnBeurteilungen > 0 Then

                Dim msg As String = ""

                ' The wording for one or many follows the number of records that were to be
                ' deleted, not the number that succeeded.
                If zuLoeschendeElemente.Count = 1 Then
                    msg = "Die Beurteilung wurde gelöscht."
                Else
                    msg = "Die Beurteilungen wurden gelöscht."
                    If anzahlAnNichtGeloeschtenBeurteilungen > 0 Then msg &= vbNewLine & anzahlAnNichtGeloeschtenBeurteilungen & " der " & zuLoeschendeElemente.Count & " Beurteilungen konnten dabei nicht gelöscht werden."
                End If

                AuswahlDialog.SingleUse(msg, vbInformation, "Löschen")
            End If

            ' Every run that reaches the deletion pass reloads the list and the tree from the
            ' database.
            BeurteilungenLadenUndAnzeigen(True, True)

        Catch ex As Exception
            NLogger.Log.Error(ex)

            AuswahlDialog.SingleUse("Fehler beim Löschen der Beurteilung: " & vbNewLine & ex.Message, vbCritical, "Fehler")
        End Try
    End Sub

#Region "    ----------   Kontextmenüs   ----------"


#Region "    ----------   ----------   MenuPunkte der ContextMenüs der Beurteilungsinhalt-Zeilen"
   ''' <summary>
   ''' Routes the content-line menu items to the content view, and only while that view is active.
   ''' New lines and pasting are dispatched first and work without a marked line; all other actions
   ''' need a marked line with a positive Id and stop with a warning otherwise.
   ''' </summary>
   Private Sub BuZeile_ImGridBearbeiten(sender As Object, e As EventArgs)
      NLogger.Log.Trace("")
      Try
         ' Outside the content view these menu items do nothing.
         If AktiverUnterbereich <> BeurteilungInhalteZeilen1.Name Then
            Exit Sub
         End If
         Dim markierteZeile As GefaehrdungsZeile = Nothing
         ' The marked line is fetched only while the content view is visible; it may be Nothing.
         If BeurteilungInhalteZeilen1.Visible Then markierteZeile = BeurteilungInhalteZeilen1.MarkierteZeileErmitteln(False)

         ' Only ToolStripMenuItem senders carry the Name used for dispatch.
         If sender.GetType.Equals(GetType(ToolStripMenuItem)) Then
            Select Case CType(sender, ToolStripMenuItem).Name
               Case MiBeurteilung_Inhalt_ZeileNeuKatalog.Name
                  BeurteilungInhalteZeilen1.ZeileNeuAusKatalog(New ZeileNeuAngelegtEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileNeuLeer.Name
                  BeurteilungInhalteZeilen1.ZeileNeuAnlegen(Me, New ZeileNeuAngelegtEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileKopieEinfuegen.Name
                  BeurteilungInhalteZeilen1.ZeileKopieEinfuegen(Me, New ZeileBearbeitenEventArgs(markierteZeile))
            End Select
         Else
            NLogger.Log.Warn("sender ist kein ToolStripMenuItem")
         End If

         ' From here on a real, saved line is needed.
         If markierteZeile Is Nothing OrElse markierteZeile.Id <= 0 Then
            NLogger.Log.Warn("markierteZeile ist nicht vorhanden")
            Exit Sub
         End If

         ' Second dispatch for the actions that need the marked line.
         If sender.GetType.Equals(GetType(ToolStripMenuItem)) Then
            Select Case CType(sender, ToolStripMenuItem).Name
               Case MiBeurteilung_Inhalt_ZeileAusblenden.Name
                  BeurteilungInhalteZeilen1.ZeileAusblendenEinblenden(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileBearbeiten.Name
                  BeurteilungInhalteZeilen1.ZeileBearbeiten(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileKopieren.Name
                  BeurteilungInhalteZeilen1.ZeileKopieren(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileLöschen.Name
                  BeurteilungInhalteZeilen1.ZeileLoeschen(Me, New ZeileBearbeitenEventArgs(markierteZeile), False)

               Case MiBeurteilung_Inhalt_ZeileVerschiebenHoch.Name
                  BeurteilungInhalteZeilen1.ZeileVerschiebenHoch(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case MiBeurteilung_Inhalt_ZeileVerschiebenRunter.Name
                  BeurteilungInhalteZeilen1.ZeileVerschiebenRunter(Me, New ZeileBearbeitenEventArgs(markierteZeile))

               Case Else
                  NLogger.Log.Warn("ToolStripMenuItem '" & CType(sender, ToolStripMenuItem).Name & "' nicht bekannt.")
            End Select
         Else
            NLogger.Log.Warn("sender ist kein ToolStripMenuItem")
         End If
      Catch ex As Exception
         NLogger.Log.Error(ex)
      End Try
   End Sub

#End Region

#End Region

#Region "    ----------   ----------   BeurteilungImGridSuchen/Auswahlbeibehalten nach Neuladen/Vorauswahl   ----------"
   ''' <summary>
   ''' Ids of the selected rows of the active assessment grid, in SelectedRows order; empty before
   ''' any grid has been entered. The other grid is ignored, which is why entering one grid clears
   ''' the selection of the other.
   ''' </summary>
   Private ReadOnly Property AusgewaehlteBeurteilungenIds() As List(Of Integer)
      Get
         NLogger.Log.Trace("")
         Dim beurteilungIds As New List(Of Integer)
         Try
            ' Uses the grid recorded by the Enter and MouseDown handlers.
            If _AktivesBeurteilungsDataGridView IsNot Nothing Then
               Select Case _AktivesBeurteilungsDataGridView.Name
                  Case DgvBeurteilungenDirekt.Name
                     For Each row As DataGridViewRow In DgvBeurteilungenDirekt.SelectedRows
                        beurteilungIds.Add(CInt(row.Cells(ColBeurteilungenDirektId.Name).Value))
                     Next
                  Case DgvBeurteilungenUntergeordnet.Name
                     For Each row As DataGridViewRow In DgvBeurteilungenUntergeordnet.SelectedRows
                        beurteilungIds.Add(CInt(row.Cells(ColBeurteilungenUntergeordnetId.Name).Value))
                     Next
               End Select
            End If
         Catch ex As Exception
            NLogger.Log.Error(ex)
         End Try
         Return beurteilungIds
      End Get
   End Property

   ''' <summary>
   ''' Restores a selection after the grids were rebuilt. It searches the direct grid first, then
   ''' the descendants grid, for a row with the given Id. If none matches, or no Id is given, it
   ''' selects the first row of the active grid, falling back to the other grid; with both grids
   ''' empty nothing is selected.
   ''' </summary>
   Private Sub BeurteilungImGridAuswaehlen(Optional gewaehlteBeurteilungId As Integer? = Nothing)
      NLogger.Log.Trace("")
      Try
         Dim BeurteilungImGridGefunden As Integer = -1
         ' Without an Id the search is skipped and the fallback below applies.
         If DgvBeurteilungenDirekt.Rows.Count > 0 AndAlso BeurteilungImGridGefunden = -1 AndAlso gewaehlteBeurteilungId.HasValue _
            Then
            For i As Integer = 0 To DgvBeurteilungenDirekt.Rows.Count - 1
               ' Option Strict Off lets the cell's Object value be compared with the nullable Id
               ' directly.
               If DgvBeurteilungenDirekt.Rows(i).Cells(ColBeurteilungenDirektId.Name).Value = gewaehlteBeurteilungId _
                  Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenDirekt_MouseDown(Nothing, Nothing)

                  ' Select gives the grid focus, which also raises its Enter handler; the row and
                  ' current cell are set after that.
                  DgvBeurteilungenDirekt.Select()
                  DgvBeurteilungenDirekt.Rows(i).Selected = True
                  DgvBeurteilungenDirekt.CurrentCell = DgvBeurteilungenDirekt.Rows(i).Cells(ColBeurteilungenDirektBezeichnung.Name)
                  DgvBeurteilungenDirekt.CurrentCell.Selected = True
                  BeurteilungImGridGefunden = gewaehlteBeurteilungId.Value
                  Exit For
               End If
            Next
         End If
         ' The descendants grid is searched only if the direct grid had no match.
         If DgvBeurteilungenUntergeordnet.Rows.Count > 0 AndAlso BeurteilungImGridGefunden = -1 _
            AndAlso gewaehlteBeurteilungId.HasValue Then
            For i As Integer = 0 To DgvBeurteilungenUntergeordnet.Rows.Count - 1
               ' Rows passed over are deselected on the way.
               DgvBeurteilungenUntergeordnet.Rows(i).Selected = False
               If DgvBeurteilungenUntergeordnet.Rows(i).Cells(ColBeurteilungenUntergeordnetId.Name).Value _
                  = gewaehlteBeurteilungId Then

                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenUntergeordnet_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenUntergeordnet.Select()
                  DgvBeurteilungenUntergeordnet.Rows(i).Selected = True
                  DgvBeurteilungenUntergeordnet.CurrentCell = DgvBeurteilungenUntergeordnet.Rows(i).Cells(ColBeurteilungenUntergeordnetBezeichnung.Name)
                  DgvBeurteilungenUntergeordnet.CurrentCell.Selected = True
                  BeurteilungImGridGefunden = gewaehlteBeurteilungId.Value
                  Exit For
               End If
            Next
         End If
         ' Fallback: the active grid (the direct grid when none is recorded yet) gets its first
         ' row selected; if it is empty, the other grid does.
         If BeurteilungImGridGefunden = -1 Then
            ' andere Situationen abfangen (auf- oder zugeklappte Zeilen, etc)
            If _AktivesBeurteilungsDataGridView Is Nothing OrElse _AktivesBeurteilungsDataGridView.Name = DgvBeurteilungenDirekt.Name Then
               ' in der letzten Zeile wurde Zeile 1 markiert, aufgeklappt, oder zugeklappt
               If DgvBeurteilungenDirekt.Rows.Count > 0 Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenDirekt_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenDirekt.Select()
                  DgvBeurteilungenDirekt.CurrentCell = DgvBeurteilungenDirekt.Rows(0).Cells(ColBeurteilungenDirektBezeichnung.Name)
                  DgvBeurteilungenDirekt.CurrentCell.Selected = True
               ElseIf DgvBeurteilungenUntergeordnet.Rows.Count > 0 Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenUntergeordnet_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenUntergeordnet.Select()
                  DgvBeurteilungenUntergeordnet.CurrentCell = DgvBeurteilungenUntergeordnet.Rows(0).Cells(ColBeurteilungenUntergeordnetBezeichnung.Name)
                  DgvBeurteilungenUntergeordnet.CurrentCell.Selected = True
               End If
            Else
               If DgvBeurteilungenUntergeordnet.Rows.Count > 0 Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenUntergeordnet_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenUntergeordnet.Select()
                  DgvBeurteilungenUntergeordnet.CurrentCell = DgvBeurteilungenUntergeordnet.Rows(0).Cells(ColBeurteilungenUntergeordnetBezeichnung.Name)
                  DgvBeurteilungenUntergeordnet.CurrentCell.Selected = True
               ElseIf DgvBeurteilungenDirekt.Rows.Count > 0 Then
                  ' zunächst der Mausklick, um alles andere zurückzusetzen
                  DgvBeurteilungenDirekt_MouseDown(Nothing, Nothing)

                  DgvBeurteilungenDirekt.Select()
                  DgvBeurteilungenDirekt.CurrentCell = DgvBeurteilungenDirekt.Rows(0).Cells(ColBeurteilungenDirektBezeichnung.Name)
                  DgvBeurteilungenDirekt.CurrentCell.Selected = True
               End If
            End If
         End If
      Catch ex As Exception
         NLogger.Log.Error(ex)
      End Try
   End Sub


   ''' <summary>
   ''' Öffnet die letze Beurteilung im Programm. Die Einstellungen müssen passen.
   ''' </summary>
   Public Sub LetzteBeurteilungOeffnen()
      NLogger.Log.Trace("")
      Try
         ' At startup, with nothing open, the configured last assessment is reopened when both
         ' settings are on and both Ids are positive. If an assessment is already open, for
         ' example when the panel becomes visible again, that one is reopened and locked again. In
         ' both cases the tree path is expanded, the row selected and the content view shown.
         If AktuelleBeurteilung Is Nothing AndAlso ConfigurationManager.LetztesUnternehmenOeffnen AndAlso
         ConfigurationManager.LetztesUnternehmenID > 0 AndAlso
         ConfigurationManager.LetzteBeurteilungOeffnen AndAlso
         ConfigurationManager.LetzteBeurteilungID > 0 Then
            ' BeurteilungOeffnen loads and locks the record and sets the editing mode.
            If BeurteilungOeffnen(ConfigurationManager. _
            LetzteBeurteilungID).Success Then
               If AktuelleBeurteilung IsNot Nothing Then
                  ' Expanding the tree path selects nodes, which refills the grids for the
                  ' record's unit.
                  ExpandiereKnotenNachOrgId(AktuelleBeurteilung.OrgId)
                  BeurteilungImGridAuswaehlen(ConfigurationManager. _
            LetzteBeurteilungID)
                  BeurteilungOeffnenUndBearbeiten(True)
               End If
            End If
         ElseIf AktuelleBeurteilung IsNot Nothing AndAlso BeurteilungOeffnen(AktuelleBeurteilung.Id).Success Then
            If AktuelleBeurteilung IsNot Nothing Then
               ' The Id is kept in a local variable first: selecting tree nodes can close the
               ' assessment in AfterSelect, which sets AktuelleBeurteilung to Nothing.
               Dim beurtId = AktuelleBeurteilung.Id
               ExpandiereKnotenNachOrgId(AktuelleBeurteilung.OrgId)
               BeurteilungImGridAuswaehlen(beurtId)
               BeurteilungOeffnenUndBearbeiten(True)
            End If
         End If
      Catch ex As Exception
         NLogger.Log.Error(ex)
      End Try
   End Sub

#End Region

#Region "    ----------   ----------   Filter"
   ''' <summary>
   ''' Alle Filter zurücksetzen. Kein Aufruf der LadenUndAnzeigen-Prozedur
   ''' </summary>
   Private Sub FilterZuruecksetzen()
      NLogger.Log.Trace("")
      Try
         ' IstGeladen is dropped to False around the reset, so the FilterGeaendert event it raises
         ' finds the load methods disabled; the earlier value is restored afterwards.
         Dim istGeladenAlt As Boolean = IstGeladen
         IstGeladen = False
         Filter.FilterZuruecksetzen()
         IstGeladen = istGeladenAlt
      Catch ex As Exception
         NLogger.Log.Error(ex)
      End Try
   End Sub

   ''' <summary>
   ''' In the content view the filter applies to the lines shown: ZeilenAnzeigen with -2, then
   ''' scroll positions and zoom restored. Anywhere else the assessment grids are rebuilt, from the
   ''' database when neuLaden is True.
   ''' </summary>
   Private Sub FilterAnwenden(Optional neuLaden As Boolean = False)
      NLogger.Log.Trace("")
      If AktiverUnterbereich = BeurteilungInhalteZeilen1.Name Then
         BeurteilungInhalteZeilen1.ZeilenAnzeigen(-2)
         BeurteilungInhalteZeilen1.HorizontalScrollen()
         BeurteilungInhalteZeilen1.VerticalScrollen()
         BeurteilungInhalteZeilen1.RTFZoomen()
      Else
         ' The second argument False leaves the tree as it is.
         BeurteilungenLadenUndAnzeigen(neuLaden, False)
      End If

   End Sub

   ''' <summary>
   ''' While one assessment is open (header or content), the author filters and the change-date
   ''' group are disabled. Redaktion mode uses the changed-by and locked-by combos, otherwise the
   ''' created-by combo.
   ''' </summary>
   Public Sub FilterOptionenAnpassen()
      Dim enabled As Boolean = True
      If AktiverUnterbereich = BeurteilungInhalteZeilen1.Name Or AktiverUnterbereich = BeurteilungKopfzeile1.Name Then _
         enabled = False
      If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
         Filter.CboFilterGeaendertDurch.Enabled = enabled
         Filter.CboFilterGesperrtDurch.Enabled = enabled
      Else
         Filter.CboFilterErstelltDurch.Enabled = enabled
      End If

      Filter.GrpFilterAenderungsdatum.Enabled = enabled
   End Sub


#End Region

    ''' <summary>
    ''' Refills both assessment grids for the selected unit from the company's in-memory list,
    ''' optionally reloading that list and the tree first. Records of the unit go to the upper grid
    ''' and those of any descendant unit to the lower grid, each passing the current filter. The
    ''' sort column, sort direction and selected row survive the rebuild.
    ''' </summary>
    Public Sub BeurteilungenLadenUndAnzeigen(Optional beurteilungenNeuLaden As Boolean = False, Optional baumNeuLaden As Boolean = False)
        NLogger.Log.Trace("")

        Try

            ' Nothing happens before loading, without a tagged tree node, or without a company.
            If IstGeladen = False Then Return
            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then Return
            If Globales.AktuellesUnternehmen Is Nothing Then Return

            ' Reloads the company's assessments from the database.
            If beurteilungenNeuLaden Then
                Globales.AktuellesUnternehmen.GefaehrdungsbeurteilungenLaden()
            End If
            ' Rebuilding the tree re-selects the same unit through its Id.
            If baumNeuLaden Then
                BaumLaden(Nothing)
                BaumAusklappen()
            End If

            ' Outside Redaktion, a company with neither assessments nor units shows the template
            ' picker instead of the grids. As soon as it has one unit or one record, the grids are
            ' shown even when they are empty.
            If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion AndAlso
           Globales.AktuellesUnternehmen.Gefaehrdungsbeurteilungen.Count = 0 AndAlso
           Globales.AktuellesUnternehmen.Organisationseinheiten.Count = 0 Then

                If Not MusterAuswahlAnzeigen Then
                    MusterAuswahlAnzeigen = True
                End If
                Return
            End If

            ' Any other company hides the picker again.
            MusterAuswahlAnzeigen = False

            ' Wizard step 5 appears when the company root itself is selected.
            If TvBaum.SelectedNode.Level = 0 AndAlso Globales.WizardSchritt5Anzeigen Then
                Globales.WizardAnzeigen(5, ParentForm)
            End If

            ' gbsDirekt holds records of the selected unit, gbsNichtDirekt those of its descendant
            ' units; records of other units are skipped.
            Dim gbsDirekt As New List(Of GefaehrdungsBeurteilung)
            Dim gbsNichtDirekt As New List(Of GefaehrdungsBeurteilung)

            ' BeurteilungFiltern returns True for records the filter hides, so False means keep.
            ' The counter counts direct records before filtering and decides between the two empty
            ' states below.
            Dim anzGefBeurteilungenOhneFilter = 0
            For Each g In Globales.AktuellesUnternehmen.Gefaehrdungsbeurteilungen
                If g.OrgId = CType(TvBaum.SelectedNode.Tag, Organisationseinheit).Id Then
                    If FilterAuswertung.BeurteilungsFilter.BeurteilungFiltern(g) = False Then
                        gbsDirekt.Add(g)
                    End If

                    anzGefBeurteilungenOhneFilter += 1

                ElseIf AlleIdsDerUntergeordnetenKnoten(TvBaum.SelectedNode).Contains(g.OrgId) = True Then

                    If FilterAuswertung.BeurteilungsFilter.BeurteilungFiltern(g) = False Then
                        gbsNichtDirekt.Add(g)
                    End If

                End If
            Next

            'Id von der/den letzten (einzigen) ausgewählten GB ermitteln
            Dim idAusgewaehlteGb As Integer?
            ' Only the first selected Id survives the rebuild, so a multi-row selection shrinks to
            ' one row.
            Dim aktuellAusgewaehlteIds = AusgewaehlteBeurteilungenIds
            If aktuellAusgewaehlteIds IsNot Nothing AndAlso aktuellAusgewaehlteIds.Count > 0 Then
                idAusgewaehlteGb = (From i In aktuellAusgewaehlteIds Select i).First
            End If

            'Sort-Info speichern
            Dim sortedColumnDirekt = ColBeurteilungenDirektBezeichnung
            ' The grid's current sort is read before Rows.Clear so that the rebuilt rows come in
            ' the same order. The defaults are name ascending for the upper grid and unit name
            ' ascending for the lower grid.
            Dim sortedColumnDirektDir As ListSortDirection = ListSortDirection.Ascending

            If DgvBeurteilungenDirekt.SortedColumn IsNot Nothing Then
                sortedColumnDirekt = DgvBeurteilungenDirekt.SortedColumn
            End If
            If DgvBeurteilungenDirekt.SortOrder <> SortOrder.None Then
                If DgvBeurteilungenDirekt.SortOrder = SortOrder.Ascending Then
                    sortedColumnDirektDir = ListSortDirection.Ascending
                Else
                    sortedColumnDirektDir = ListSortDirection.Descending
                End If
            End If

            Dim sortedColumnNond = ColBeurteilungenUntergeordnetOrgBezeichnung
            Dim sortedColumnNondDir As ListSortDirection = ListSortDirection.Ascending

            If DgvBeurteilungenUntergeordnet.SortedColumn IsNot Nothing Then
                sortedColumnNond = DgvBeurteilungenUntergeordnet.SortedColumn
            End If
            If DgvBeurteilungenUntergeordnet.SortOrder <> SortOrder.None Then
                If DgvBeurteilungenUntergeordnet.SortOrder = SortOrder.Ascending Then
                    sortedColumnNondDir = ListSortDirection.Ascending
                Else
                    sortedColumnNondDir = ListSortDirection.Descending
                End If
            End If

            ' Both grids are emptied together, before either is refilled.
            DgvBeurteilungenDirekt.Rows.Clear()
            DgvBeurteilungenUntergeordnet.Rows.Clear()

            ' Example: a unit with 3 records that the filter all hides gives
            ' EingeblendetLeerGefiltert (hint to change the filter), while a unit with none gives
            ' AllesLeer (hint to create one). Only the upper grid drives the hint.
            If gbsDirekt.Count = 0 Then
                If anzGefBeurteilungenOhneFilter = 0 Then
                    BeurteilungenLeerInfo = LeerZustand.AllesLeer
                Else
                    BeurteilungenLeerInfo = LeerZustand.EingeblendetLeerGefiltert
                End If
            Else
                'Sortieren
                If sortedColumnDirektDir = ListSortDirection.Ascending Then
                    ' The list is sorted before rows are added. The author key follows the mode:
                    ' the modifier's user name in Redaktion, the creator's personnel name
                    ' otherwise, matching the displayed column.
                    Select Case sortedColumnDirekt.Index

                        Case ColBeurteilungenDirektBezeichnung.Index
                            gbsDirekt = (From g In gbsDirekt Order By g.Bezeichnung).ToList

                        Case ColBeurteilungenDirektBearbeitungsstand.Index
                            gbsDirekt = (From g In gbsDirekt Order By g.BearbeitungsstatusText).ToList

                        Case ColBeurteilungenDirektErstelltDurch.Index
                            If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                                gbsDirekt = (From g In gbsDirekt Order By Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId)).ToList
                            Else
                                gbsDirekt = (From g In gbsDirekt Order By Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId)).ToList
                            End If

                        Case ColBeurteilungenDirektGeaendertAm.Index
                            ' The date key is the formatted text, with a missing date as "", so
                            ' undated records come first in ascending order.
                            gbsDirekt = (From g In gbsDirekt Order By If(g.GeaendertAm Is Nothing, "", g.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm"))).ToList
                    End Select

                Else

                    Select Case sortedColumnDirekt.Index

                        Case ColBeurteilungenDirektBezeichnung.Index
                            gbsDirekt = (From g In gbsDirekt Order By g.Bezeichnung Descending).ToList

                        Case ColBeurteilungenDirektBearbeitungsstand.Index
                            gbsDirekt = (From g In gbsDirekt Order By g.BearbeitungsstatusText Descending).ToList

                        Case ColBeurteilungenDirektErstelltDurch.Index
                            If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                                gbsDirekt = (From g In gbsDirekt Order By Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId) Descending).ToList
                            Else
                                gbsDirekt = (From g In gbsDirekt Order By Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId) Descending).ToList
                            End If

                        Case ColBeurteilungenDirektGeaendertAm.Index
                            gbsDirekt = (From g In gbsDirekt Order By If(g.GeaendertAm Is Nothing, "", g.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm")) Descending).ToList
                    End Select

                End If


                ' Cells are filled by column Index; the date cell gets the raw value and the
                ' column's format shows it.
                For Each g In gbsDirekt
                    Dim dgvRow = New DataGridViewRow
                    dgvRow.CreateCells(DgvBeurteilungenDirekt)
                    dgvRow.Cells(ColBeurteilungenDirektId.Index).Value = g.Id
                    dgvRow.Cells(ColBeurteilungenDirektBezeichnung.Index).Value = g.Bezeichnung
                    dgvRow.Cells(ColBeurteilungenDirektBearbeitungsstand.Index).Value = g.BearbeitungsstatusText
                    If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                        dgvRow.Cells(ColBeurteilungenDirektErstelltDurch.Index).Value = Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId)
                    Else
                        dgvRow.Cells(ColBeurteilungenDirektErstelltDurch.Index).Value = Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId)
                    End If
                    dgvRow.Cells(ColBeurteilungenDirektGeaendertAm.Index).Value = g.GeaendertAm
                    DgvBeurteilungenDirekt.Rows.Add(dgvRow)
                Next

                BeurteilungenLeerInfo = LeerZustand.AllesOK
            End If

            ' Grid.Sort is called only when the grid has no sorted column yet, which gives a first
            ' load the default sort order.
            If DgvBeurteilungenDirekt.SortedColumn Is Nothing Then
                DgvBeurteilungenDirekt.Sort(sortedColumnDirekt, sortedColumnDirektDir)
            End If

            ' An empty lower list needs no sorting.
            If gbsNichtDirekt.Count = 0 Then
                'nichts tun
            ElseIf sortedColumnNondDir = ListSortDirection.Ascending Then
                Select Case sortedColumnNond.Index

                    Case ColBeurteilungenUntergeordnetBezeichnung.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By g.Bezeichnung).ToList

                    Case ColBeurteilungenUntergeordnetBearbeitungsstand.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By g.BearbeitungsstatusText).ToList

                    Case ColBeurteilungenUntergeordnetErstelltDurch.Index
                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            gbsNichtDirekt = (From g In gbsNichtDirekt Order By Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId)).ToList
                        Else
                            gbsNichtDirekt = (From g In gbsNichtDirekt Order By Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId)).ToList
                        End If

                    Case ColBeurteilungenUntergeordnetGeaendertAm.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By If(g.GeaendertAm Is Nothing, "", g.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm"))).ToList

                    ' The unit name is looked up per record; a unit that cannot be found sorts as
                    ' "".
                    Case ColBeurteilungenUntergeordnetOrgBezeichnung.Index
                        gbsNichtDirekt = gbsNichtDirekt.OrderBy(Function(gb)
                                                                    Dim orgEinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(gb.OrgId)
                                                                    Dim orgText = ""
                                                                    If orgEinheit IsNot Nothing Then
                                                                        orgText = orgEinheit.Bezeichnung1
                                                                    End If
                                                                    Return orgText
                                                                End Function).ToList
                End Select

            Else

                Select Case sortedColumnNond.Index

                    Case ColBeurteilungenUntergeordnetBezeichnung.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By g.Bezeichnung Descending).ToList

                    Case ColBeurteilungenUntergeordnetBearbeitungsstand.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By g.BearbeitungsstatusText Descending).ToList

                    Case ColBeurteilungenUntergeordnetErstelltDurch.Index
                        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                            gbsNichtDirekt = (From g In gbsNichtDirekt Order By Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId) Descending).ToList
                        Else
                            gbsNichtDirekt = (From g In gbsNichtDirekt Order By Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId) Descending).ToList
                        End If

                    Case ColBeurteilungenUntergeordnetGeaendertAm.Index
                        gbsNichtDirekt = (From g In gbsNichtDirekt Order By If(g.GeaendertAm Is Nothing, "", g.GeaendertAm.Value.ToString("dd.MM.yyyy  HH:mm")) Descending).ToList

                    Case ColBeurteilungenUntergeordnetOrgBezeichnung.Index
                        gbsNichtDirekt = gbsNichtDirekt.OrderByDescending(Function(gb)
                                                                              Dim orgEinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(gb.OrgId)
                                                                              Dim orgText = ""
                                                                              If orgEinheit IsNot Nothing Then
                                                                                  orgText = orgEinheit.Bezeichnung1
                                                                              End If
                                                                              Return orgText
                                                                          End Function).ToList
                End Select
            End If

            For Each g In gbsNichtDirekt
                ' Each row shows the name of the record's own unit, empty when the unit is not
                ' found.
                Dim org = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(g.OrgId)
                Dim orgBezeichnung = ""
                If org IsNot Nothing Then
                    orgBezeichnung = org.Bezeichnung1
                End If

                Dim dgvRow = New DataGridViewRow
                dgvRow.CreateCells(DgvBeurteilungenUntergeordnet)
                dgvRow.Cells(ColBeurteilungenUntergeordnetId.Index).Value = g.Id
                dgvRow.Cells(ColBeurteilungenUntergeordnetOrgId.Index).Value = g.OrgId
                dgvRow.Cells(ColBeurteilungenUntergeordnetOrgBezeichnung.Index).Value = orgBezeichnung
                dgvRow.Cells(ColBeurteilungenUntergeordnetBezeichnung.Index).Value = g.Bezeichnung
                dgvRow.Cells(ColBeurteilungenUntergeordnetBearbeitungsstand.Index).Value = g.BearbeitungsstatusText
                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    dgvRow.Cells(ColBeurteilungenUntergeordnetErstelltDurch.Index).Value = Benutzer.BenutzerlisteNameZuIdErmitteln(g.GeaendertDurchBenutzerId)
                Else
                    dgvRow.Cells(ColBeurteilungenUntergeordnetErstelltDurch.Index).Value = Personal.PersonallisteNameZuIdErmitteln(g.ErstelltDurchPersonalId)
                End If
                dgvRow.Cells(ColBeurteilungenUntergeordnetGeaendertAm.Index).Value = g.GeaendertAm
                DgvBeurteilungenUntergeordnet.Rows.Add(dgvRow)
            Next

            If DgvBeurteilungenUntergeordnet.SortedColumn Is Nothing Then
                DgvBeurteilungenUntergeordnet.Sort(sortedColumnNond, sortedColumnNondDir)
            End If

            ' The displayed list keeps the upper grid's records first, then the lower grid's;
            ' Drucken uses it.
            AngezeigteGefaehrdungsbeurteilungen.Clear()
            AngezeigteGefaehrdungsbeurteilungen.AddRange(gbsDirekt)
            AngezeigteGefaehrdungsbeurteilungen.AddRange(gbsNichtDirekt)

            ' The selection is restored after both grids are filled, since its fallback chooses
            ' between them.
            BeurteilungImGridAuswaehlen(idAusgewaehlteGb)

            ' After the rebuild, HorizontalScrollingOffset 0 scrolls each grid back to its left
            ' edge.
            With DgvBeurteilungenUntergeordnet
                If .FirstDisplayedCell IsNot Nothing Then
                    .FirstDisplayedScrollingColumnIndex = .FirstDisplayedCell.ColumnIndex
                    .HorizontalScrollingOffset = 0
                End If
            End With

            With DgvBeurteilungenDirekt
                If .FirstDisplayedCell IsNot Nothing Then
                    .FirstDisplayedScrollingColumnIndex = .FirstDisplayedCell.ColumnIndex
                    .HorizontalScrollingOffset = 0
                End If
            End With

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Beurteilungen: " & vbCrLf & ex.Message,
                                    MsgBoxStyle.Critical, "Fehler")
        End Try

    End Sub

    ''' <summary>
    ''' Same scheme as AusgewaehlteBeurteilungenIds, for the active document grid; each cell value
    ''' is converted to Integer implicitly under Option Strict Off.
    ''' </summary>
    Private ReadOnly Property AusgewaehlteDokumenteIds As List(Of Integer)
        Get
            NLogger.Log.Trace()
            Dim dok_ids As New List(Of Integer)
            Try
                If _AktivesDokumenteDataGridView IsNot Nothing Then
                    Select Case _AktivesDokumenteDataGridView.Name
                        Case DgvDokumenteDirekt.Name
                            For Each row As DataGridViewRow In DgvDokumenteDirekt.SelectedRows
                                dok_ids.Add(row.Cells(ColDokumenteDirektId.Name).Value)
                            Next row
                        Case DgvDokumenteUntergeordnet.Name
                            For Each row As DataGridViewRow In DgvDokumenteUntergeordnet.SelectedRows
                                dok_ids.Add(row.Cells(ColDokumenteUntergeordnetId.Name).Value)
                            Next row
                    End Select
                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try

            Return dok_ids
        End Get
    End Property
    ''' <summary>
    ''' Same scheme as BeurteilungImGridAuswaehlen, for the document grids, with the description
    ''' column as current cell.
    ''' </summary>
    Private Sub DokumentImGridAuswaehlen(Optional gewaehltesDokumentId As Integer? = Nothing)
        NLogger.Log.Trace()
        'Die Zeile mit dem gewünschten Dokument auswählen
        Try
            ' Holds the found Id, or -1 while nothing matched.
            Dim dok_aus_direktem_grid_ausgewaehlt As Integer = -1

            If DgvDokumenteDirekt.Rows.Count > 0 AndAlso dok_aus_direktem_grid_ausgewaehlt = -1 AndAlso gewaehltesDokumentId.HasValue Then
                With DgvDokumenteDirekt
                    For i_row_idx As Integer = 0 To .Rows.Count - 1
                        If .Rows(i_row_idx).Cells(ColDokumenteDirektId.Name).Value = gewaehltesDokumentId Then
                            DgvDokumenteDirekt_MouseDown(Nothing, Nothing)
                            .Select()
                            .Rows(i_row_idx).Selected = True
                            .CurrentCell = .Rows(i_row_idx).Cells(ColDokumenteDirektBeschreibung.Name)
                            .CurrentCell.Selected = True
                            dok_aus_direktem_grid_ausgewaehlt = gewaehltesDokumentId
                            Exit For
                        End If
                    Next i_row_idx
                End With
            End If

            If DgvDokumenteUntergeordnet.Rows.Count > 0 AndAlso dok_aus_direktem_grid_ausgewaehlt = -1 AndAlso gewaehltesDokumentId.HasValue Then
                With DgvDokumenteUntergeordnet
                    For i_row_idx As Integer = 0 To .Rows.Count - 1
                        If .Rows(i_row_idx).Cells(ColDokumenteUntergeordnetId.Name).Value = gewaehltesDokumentId Then
                            DgvDokumenteUntergeordnet_MouseDown(Nothing, Nothing)
                            .Select()
                            .Rows(i_row_idx).Selected = True
                            .CurrentCell = .Rows(i_row_idx).Cells(ColDokumenteUntergeordnetBeschreibung.Name)
                            .CurrentCell.Selected = True
                            dok_aus_direktem_grid_ausgewaehlt = gewaehltesDokumentId
                            Exit For
                        End If
                    Next i_row_idx
                End With
            End If

            ' Fallback: first row of the active document grid, otherwise of the other grid.
            If dok_aus_direktem_grid_ausgewaehlt = -1 Then
                If _AktivesDokumenteDataGridView Is Nothing OrElse _AktivesDokumenteDataGridView.Name = DgvDokumenteDirekt.Name Then
                    If DgvDokumenteDirekt.Rows.Count > 0 Then
                        DgvDokumenteDirekt_MouseDown(Nothing, Nothing)
                        DgvDokumenteDirekt.Select()
                        With DgvDokumenteDirekt
                            .CurrentCell = .Rows(0).Cells(ColDokumenteDirektBeschreibung.Name)
                            .CurrentCell.Selected = True
                        End With
                    ElseIf DgvDokumenteUntergeordnet.Rows.Count > 0 Then
                        DgvDokumenteUntergeordnet_MouseDown(Nothing, Nothing)
                        DgvDokumenteUntergeordnet.Select()
                        With DgvDokumenteUntergeordnet
                            .CurrentCell = .Rows(0).Cells(ColDokumenteUntergeordnetBeschreibung.Name)
                            .CurrentCell.Selected = True
                        End With
                    End If
                Else
                    If DgvDokumenteUntergeordnet.Rows.Count > 0 Then
                        DgvDokumenteUntergeordnet_MouseDown(Nothing, Nothing)
                        DgvDokumenteUntergeordnet.Select()
                        With DgvDokumenteUntergeordnet
                            .CurrentCell = .Rows(0).Cells(ColDokumenteUntergeordnetBeschreibung.Name)
                            .CurrentCell.Selected = True
                        End With
                    ElseIf DgvDokumenteDirekt.Rows.Count > 0 Then
                        DgvDokumenteDirekt_MouseDown(Nothing, Nothing)
                        DgvDokumenteDirekt.Select()
                        With DgvDokumenteDirekt
                            .CurrentCell = .Rows(0).Cells(ColDokumenteDirektBeschreibung.Name)
                            .CurrentCell.Selected = True
                        End With
                    End If
                End If
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same scheme as BeurteilungenLadenUndAnzeigen for document links, but without a filter and
    ''' without the template check. Every direct link is also counted in
    ''' dok_anz_eingeblendet_ungefiltert, so an empty upper list always gives AllesLeer.
    ''' </summary>
    Public Sub DokumenteLadenUndAnzeigen(Optional dokumenteNeuLaden As Boolean = False, Optional baumNeuLaden As Boolean = False)
        NLogger.Log.Trace()

        Try
            ' Nothing happens before loading, without a tagged tree node, or without a company.
            If Not IstGeladen Then Exit Sub
            If TvBaum.SelectedNode Is Nothing OrElse TvBaum.SelectedNode.Tag Is Nothing Then Exit Sub
            If Globales.AktuellesUnternehmen Is Nothing Then Exit Sub

            If dokumenteNeuLaden Then
                Globales.AktuellesUnternehmen.OrganisationsDokumenteLaden()
            End If
            If baumNeuLaden Then
                BaumLaden()
                BaumAusklappen()
            End If

            ' Upper grid: links of the selected unit; lower grid: links of descendant units.
            Dim org_dokumente_direkt As New List(Of OrganisationsDokument)
            Dim org_dokumente_untergeordnet As New List(Of OrganisationsDokument)

            Dim dok_anz_eingeblendet_ungefiltert As Integer = 0
            For Each dok As OrganisationsDokument In Globales.AktuellesUnternehmen.OrganisationsDokumente
                If dok.OrgId = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit).Id Then
                    org_dokumente_direkt.Add(dok)
                    dok_anz_eingeblendet_ungefiltert += 1
                ElseIf AlleIdsDerUntergeordnetenKnoten(TvBaum.SelectedNode).Contains(dok.OrgId) Then
                    org_dokumente_untergeordnet.Add(dok)
                End If
            Next dok

            Dim ausgewaehltes_dokument_id As Integer? = Nothing
            ' Only the first selected Id is restored after the rebuild.
            If AusgewaehlteDokumenteIds IsNot Nothing AndAlso AusgewaehlteDokumenteIds.Count > 0 Then ausgewaehltes_dokument_id = AusgewaehlteDokumenteIds.Select(Function(i) i).First()

            ' The current sort is kept; the defaults are description ascending in both grids.
            Dim dir_sort_spalte_direkt As DataGridViewColumn = ColDokumenteDirektBeschreibung
            Dim dir_sort_richtung_direkt As ListSortDirection = ListSortDirection.Ascending
            If DgvDokumenteDirekt.SortedColumn IsNot Nothing Then dir_sort_spalte_direkt = DgvDokumenteDirekt.SortedColumn 'VorhandeneSortierung übernehmen
            If DgvDokumenteDirekt.SortOrder <> SortOrder.None Then
                If DgvDokumenteDirekt.SortOrder = SortOrder.Ascending Then
                    dir_sort_richtung_direkt = ListSortDirection.Ascending
                Else
                    dir_sort_richtung_direkt = ListSortDirection.Descending
                End If
            End If
            Dim dir_sort_spalte_untergeordnet As DataGridViewColumn = ColDokumenteUntergeordnetBeschreibung
            Dim dir_sort_richtung_untergeordnet As ListSortDirection = ListSortDirection.Ascending
            If DgvDokumenteUntergeordnet.SortedColumn IsNot Nothing Then dir_sort_spalte_untergeordnet = DgvDokumenteUntergeordnet.SortedColumn 'VorhandeneSortierung übernehmen
            If DgvDokumenteUntergeordnet.SortOrder <> SortOrder.None Then
                If DgvDokumenteUntergeordnet.SortOrder = SortOrder.Ascending Then
                    dir_sort_richtung_untergeordnet = ListSortDirection.Ascending
                Else
                    dir_sort_richtung_untergeordnet = ListSortDirection.Descending
                End If
            End If

            DgvDokumenteDirekt.Rows.Clear()
            DgvDokumenteUntergeordnet.Rows.Clear()
            If org_dokumente_direkt.Count = 0 Then
                If dok_anz_eingeblendet_ungefiltert = 0 Then
                    DokumenteLeerInfo = LeerZustand.AllesLeer
                Else
                    DokumenteLeerInfo = LeerZustand.EingeblendetLeerGefiltert
                End If
            Else
                ' Only description and path (plus unit name in the lower grid) have a sort key;
                ' with any other sorted column the list stays in load order.
                If dir_sort_richtung_direkt = ListSortDirection.Ascending Then
                    Select Case dir_sort_spalte_direkt.Index
                        Case ColDokumenteDirektBeschreibung.Index
                            org_dokumente_direkt = org_dokumente_direkt.OrderBy(Function(g) g.Bezeichnung).ToList()
                        Case ColDokumenteDirektPfad.Index
                            org_dokumente_direkt = org_dokumente_direkt.OrderBy(Function(g) g.Pfad).ToList()
                    End Select
                Else
                    Select Case dir_sort_spalte_direkt.Index
                        Case ColDokumenteDirektBeschreibung.Index
                            org_dokumente_direkt = org_dokumente_direkt.OrderByDescending(Function(g) g.Bezeichnung).ToList()
                        Case ColDokumenteDirektPfad.Index
                            org_dokumente_direkt = org_dokumente_direkt.OrderByDescending(Function(g) g.Pfad).ToList()
                    End Select
                End If

                For Each org_dokument As OrganisationsDokument In org_dokumente_direkt
                    Dim dgv_row As New DataGridViewRow()
                    dgv_row.CreateCells(DgvDokumenteDirekt)
                    dgv_row.Cells(ColDokumenteDirektId.Index).Value = org_dokument.Id
                    dgv_row.Cells(ColDokumenteDirektBeschreibung.Index).Value = org_dokument.Bezeichnung
                    dgv_row.Cells(ColDokumenteDirektPfad.Index).Value = org_dokument.Pfad

                    DgvDokumenteDirekt.Rows.Add(dgv_row)
                Next org_dokument
                DokumenteLeerInfo = LeerZustand.AllesOK
            End If
            ' Grid.Sort runs only when no column is sorted yet.
            If DgvDokumenteDirekt.SortedColumn Is Nothing Then 'Noch eine Sortierung ausgewählt?
                DgvDokumenteDirekt.Sort(dir_sort_spalte_direkt, dir_sort_richtung_direkt)
            End If

            If org_dokumente_untergeordnet.Count <> 0 Then
                If dir_sort_richtung_untergeordnet = ListSortDirection.Ascending Then
                    Select Case dir_sort_spalte_untergeordnet.Index
                        Case ColDokumenteUntergeordnetBeschreibung.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderBy(Function(g) g.Bezeichnung).ToList()
                        Case ColDokumenteUntergeordnetPfad.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderBy(Function(g) g.Pfad).ToList()
                        Case ColDokumenteUntergeordnetOrgBezeichnung.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderBy(Function(g)
                                                                                                  Dim org As Organisationseinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(g.OrgId)
                                                                                                  Dim org_bez As String = ""
                                                                                                  If org IsNot Nothing Then org_bez = org.Bezeichnung1
                                                                                                  Return org_bez
                                                                                              End Function).ToList()
                    End Select
                Else
                    Select Case dir_sort_spalte_untergeordnet.Index
                        Case ColDokumenteUntergeordnetBeschreibung.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderByDescending(Function(g) g.Bezeichnung).ToList()
                        Case ColDokumenteUntergeordnetPfad.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderByDescending(Function(g) g.Pfad).ToList()
                        Case ColDokumenteUntergeordnetOrgBezeichnung.Index
                            org_dokumente_untergeordnet = org_dokumente_untergeordnet.OrderByDescending(Function(g)
                                                                                                            Dim org As Organisationseinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(g.OrgId)
                                                                                                            Dim org_bez As String = ""
                                                                                                            If org IsNot Nothing Then org_bez = org.Bezeichnung1
                                                                                                            Return org_bez
                                                                                                        End Function).ToList()
                    End Select
                End If

                For Each org_dokument As OrganisationsDokument In org_dokumente_untergeordnet
                    ' The unit name is empty when the unit cannot be found.
                    Dim org As Organisationseinheit = Globales.AktuellesUnternehmen.OrganisationseinheitFinden(org_dokument.OrgId)
                    Dim org_bez As String = ""
                    If org IsNot Nothing Then org_bez = org.Bezeichnung1

                    Dim dgv_row As New DataGridViewRow()
                    dgv_row.CreateCells(DgvDokumenteUntergeordnet)
                    dgv_row.Cells(ColDokumenteUntergeordnetId.Index).Value = org_dokument.Id
                    dgv_row.Cells(ColDokumenteUntergeordnetOrgId.Index).Value = org_dokument.OrgId
                    dgv_row.Cells(ColDokumenteUntergeordnetOrgBezeichnung.Index).Value = org_bez
                    dgv_row.Cells(ColDokumenteUntergeordnetBeschreibung.Index).Value = org_dokument.Bezeichnung
                    dgv_row.Cells(ColDokumenteUntergeordnetPfad.Index).Value = org_dokument.Pfad

                    DgvDokumenteUntergeordnet.Rows.Add(dgv_row)
                Next org_dokument
            End If
            If DgvDokumenteUntergeordnet.SortedColumn Is Nothing Then 'Noch eine Sortierung ausgewählt?
                DgvDokumenteUntergeordnet.Sort(dir_sort_spalte_untergeordnet, dir_sort_richtung_untergeordnet)
            End If

            ' Upper grid links first, then lower grid links.
            AngezeigteDokumente.Clear()
            AngezeigteDokumente.AddRange(org_dokumente_direkt)
            AngezeigteDokumente.AddRange(org_dokumente_untergeordnet)

            DokumentImGridAuswaehlen(ausgewaehltes_dokument_id)

            With DgvDokumenteUntergeordnet
                If .FirstDisplayedCell IsNot Nothing Then
                    .FirstDisplayedScrollingColumnIndex = .FirstDisplayedCell.ColumnIndex
                    .HorizontalScrollingOffset = 0
                End If
            End With
            With DgvDokumenteDirekt
                If .FirstDisplayedCell IsNot Nothing Then
                    .FirstDisplayedScrollingColumnIndex = .FirstDisplayedCell.ColumnIndex
                    .HorizontalScrollingOffset = 0
                End If
            End With

        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Anzeigen der Dokumente: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the first selected link: the record is reloaded by Id and its stored path is passed to
    ''' Globales.DateiOeffnen. A failed reload shows a message asking to try later.
    ''' </summary>
    Public Sub DokumentOeffnen()
        NLogger.Log.Trace()
        Try
            Dim zu_oeffnendes_dokument_id As Integer? = Nothing
            ' Without a selection the user is asked to pick a document.
            If AusgewaehlteDokumenteIds IsNot Nothing AndAlso AusgewaehlteDokumenteIds.Count > 0 Then zu_oeffnendes_dokument_id = AusgewaehlteDokumenteIds.Select(Function(i) i).First()
            If Not zu_oeffnendes_dokument_id.HasValue Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst ein Dokument, indem Sie auf den entsprechenden Eintrag in der Liste klicken.", MsgBoxStyle.Exclamation, "Auswahl erforderlich")
                Exit Sub
            End If
            Dim zu_oeffnendes_dokument As New OrganisationsDokument
            zu_oeffnendes_dokument.Id = zu_oeffnendes_dokument_id

            ' The path comes from the database, not from the grid cell.
            If zu_oeffnendes_dokument.LadenAusDB.Success Then
                Globales.DateiOeffnen(zu_oeffnendes_dokument.Pfad)
            Else
                AuswahlDialog.SingleUse("Auf das Dokument kann momentan nicht zugegriffen werden. Bitte versuchen Sie es später noch einmal.", MsgBoxStyle.Exclamation, "Löschen")
                Exit Sub
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a link to a file for the selected unit through the document selection dialog. Rights
    ''' are checked without a unit, so a refusal shows the generic message. Without a tree selection
    ''' the cast of the Tag fails into the Catch and is only logged.
    ''' </summary>
    Public Sub DokumentNeuAnlegen(Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)
        NLogger.Log.Trace()
        Try
            Dim rv_bprfg As ReturnValue = BerechtigungPruefen()
            If rv_bprfg = False Then
                AuswahlDialog.SingleUse("An dieser Stelle kann kein Dokument eingefügt werden." & vbCrLf & rv_bprfg.Message, MsgBoxStyle.Exclamation, "Fehler")
                Exit Sub
            End If
            Dim org_einheit As Organisationseinheit = DirectCast(TvBaum.SelectedNode.Tag, Organisationseinheit)
            Dim rv As New ReturnValue()
            ' In the network edition with ZusaetzlicheFunktionenBeiSchnellerVerbindung the unit is
            ' reloaded first; a failure rebuilds the tree and stops.
            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then
                rv = org_einheit.LadenAusDB()
                If rv = False Then
                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit: " & rv.Message, MsgBoxStyle.Critical, "Fehler")
                    BaumLaden()
                    BaumAusklappen()
                    Exit Sub
                End If
            End If
            ' Using disposes the dialog after its path and description have been read.
            Using frmDokumentauswahl As New BeurteilungszeileDokumentauswahl()
                frmDokumentauswahl.ShowDialog(Me)
                If frmDokumentauswahl.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Dim neuesDokument As New OrganisationsDokument
                    neuesDokument.Pfad = frmDokumentauswahl.Pfad
                    neuesDokument.Bezeichnung = frmDokumentauswahl.Bezeichnung
                    neuesDokument.OrgId = org_einheit.Id

                    ' A failed save is reported; the grids are reloaded in either case.
                    rv = neuesDokument.SpeichernInDB()
                    If rv = False Then
                        AuswahlDialog.SingleUse("Fehler beim Speichern des Dokuments: " & rv.Message, MsgBoxStyle.Critical, "Fehler")
                    End If
                End If
            End Using

            ' Runs after OK and after cancel alike, reloading the links from the database.
            DokumenteLadenUndAnzeigen(True)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Edits path and description of the first selected link in the same dialog, pre-filled from a
    ''' fresh database load. Saves only on OK, then reloads the grids.
    ''' </summary>
    Public Sub DokumentBearbeiten(Optional bearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten)
        NLogger.Log.Trace()
        Try
            Dim zu_bearbeitendes_dokument_id As Integer? = Nothing
            If AusgewaehlteDokumenteIds IsNot Nothing AndAlso AusgewaehlteDokumenteIds.Count > 0 Then zu_bearbeitendes_dokument_id = AusgewaehlteDokumenteIds.Select(Function(i) i).First()
            If Not zu_bearbeitendes_dokument_id.HasValue Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst ein Dokument, indem Sie auf den entsprechenden Eintrag in der Liste klicken.", MsgBoxStyle.Exclamation, "Auswahl erforderlich")
                Exit Sub
            Else
                ' Rights are checked only once a document is selected.
                Dim rv_bprfg As ReturnValue = BerechtigungPruefen()
                If rv_bprfg = False Then
                    AuswahlDialog.SingleUse("Das Dokument kann nicht bearbeitet werden." & vbCrLf & rv_bprfg.Message, MsgBoxStyle.Exclamation, "Fehler")
                    Exit Sub
                End If
            End If

            Dim zu_bearbeitendes_dokument As New OrganisationsDokument
            zu_bearbeitendes_dokument.Id = zu_bearbeitendes_dokument_id
            ' A failed load shows a message with the Id, and the grids are still reloaded.
            If zu_bearbeitendes_dokument.LadenAusDB.Success Then
                Using frmDokumentauswahl As New BeurteilungszeileDokumentauswahl() With {.Pfad = zu_bearbeitendes_dokument.Pfad, .Bezeichnung = zu_bearbeitendes_dokument.Bezeichnung}
                    frmDokumentauswahl.ShowDialog(Me)
                    If frmDokumentauswahl.DialogResult = System.Windows.Forms.DialogResult.OK Then
                        zu_bearbeitendes_dokument.Pfad = frmDokumentauswahl.Pfad
                        zu_bearbeitendes_dokument.Bezeichnung = frmDokumentauswahl.Bezeichnung
                        Dim rv As ReturnValue = zu_bearbeitendes_dokument.SpeichernInDB()
                        If rv = False Then
                            AuswahlDialog.SingleUse("Fehler beim Speichern des Dokuments: " & rv.Message, MsgBoxStyle.Critical, "Fehler")
                        End If
                    End If
                End Using
            Else
                AuswahlDialog.SingleUse("Das Dokument mit der ID " & zu_bearbeitendes_dokument_id & " kann aktuell nicht bearbeitet werden. Bitte versuchen Sie es später noch einmal.", MsgBoxStyle.Exclamation, "Fehler")
            End If

            DokumenteLadenUndAnzeigen(True)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#Region "Properties"

#End Region

#Region "Fields"

#End Region

#Region "DokumentAktionen"

    ''' <summary>
    ''' Document counterpart of BeurteilungKopieraktionInitialisieren: each selected link is
    ''' reloaded into the clipboard, failures are reported and skipped, and the type is set only
    ''' when at least one link loaded. With an empty selection nothing is loaded and the previous
    ''' clipboard stays.
    ''' </summary>
    Private Sub DokumentKopieraktionInitialisieren(aktionstyp As Globales.KopierAktionsTyp)

        NLogger.Log.Trace("")

        Try

            Dim selectedDocIds As List(Of Integer) = AusgewaehlteDokumenteIds
            If selectedDocIds Is Nothing Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst ein Dokument, indem Sie auf den entsprechenden Eintrag in der Liste klicken.",
                                          MsgBoxStyle.Exclamation, "Auswahl erforderlich")
                Return
            End If

            ' Cutting checks rights without a unit; copying does not check.
            If aktionstyp = Globales.KopierAktionsTyp.Verschieben Then

                Dim ret As ReturnValue = BerechtigungPruefen(Nothing, False)

                If ret = False Then
                    AuswahlDialog.SingleUse("Das Dokument kann nicht verschoben werden." & vbCrLf & ret.Message,
                                              MsgBoxStyle.Exclamation, "Fehler")
                    Return
                End If

            End If


            If selectedDocIds.Any Then

                ' The previous clipboard content is discarded before loading.
                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = Globales.KopierElementTyp.Keiner

                Dim docIds As New List(Of Integer)
                For Each id As Integer In selectedDocIds
                    Dim orgDoc As New OrganisationsDokument With {.Id = id}
                    If orgDoc.LadenAusDB.Success Then
                        ZuKopierendeElemente.Add(orgDoc)
                        docIds.Add(id)
                    Else
                        AuswahlDialog.SingleUse("Das Dokument mit der ID " & id & " kann aktuell weder kopiert noch verschoben werden. Bitte versuchen Sie es später noch einmal.",
                                                  MsgBoxStyle.Exclamation, "Fehler")
                    End If
                Next

                ' Type and action are set only when something loaded.
                If ZuKopierendeElemente.Any Then

                    ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument
                    Kopieraktion = aktionstyp

                    ' Only JV_DEBUG_DEV builds confirm the clipboard with a message.
                    If JV_DEBUG_DEV Then
                        If Kopieraktion = Globales.KopierAktionsTyp.Kopieren Then
                            AuswahlDialog.SingleUse("Die Dokumente " & If(JV_DEBUG_DEV, " [JV_DEBUG_DEV] (IDs " & String.Join(",", docIds.ToArray) & ") ", "") & "werden kopiert.",
                                                      MsgBoxStyle.Information, "Kopieren")
                        ElseIf Kopieraktion = Globales.KopierAktionsTyp.Verschieben Then
                            AuswahlDialog.SingleUse("Die Dokumente " & If(JV_DEBUG_DEV, " [JV_DEBUG_DEV] (IDs " & String.Join(",", docIds.ToArray) & ") ", "") & "werden ausgeschnitten.",
                                                     MsgBoxStyle.Information, "Ausschneiden")
                        End If
                    End If

                End If

            End If


        Catch ex As Exception

            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Kopieren/Ausschneiden des Dokuments: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")

        End Try

    End Sub

    ''' <summary>
    ''' Pastes clipboard links into the selected unit: rights check, DokumentKopieraktionAusfuehren,
    ''' then a reload of the document grids only. The clipboard is emptied after every attempt.
    ''' </summary>
    Private Sub DokumentEinfuegen(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")

        Try

            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument Then

                ' A refusal returns before the clipboard is touched.
                Dim ret As ReturnValue = BerechtigungPruefen(Nothing, False)

                If ret = False Then
                    AuswahlDialog.SingleUse("An dieser Stelle kann kein Dokument eingefügt werden." & vbCrLf & ret.Message,
                                              MsgBoxStyle.Exclamation, "Fehler")
                    Return
                End If

                ' The target is the selected tree node.
                Dim fehlermeldung As ReturnValue = DokumentKopieraktionAusfuehren()

                If fehlermeldung = True Then
                    DokumenteLadenUndAnzeigen(True, False)
                Else
                    AuswahlDialog.SingleUse("Das Dokument konnte nicht eingefügt werden!" & vbCrLf & fehlermeldung.Message,
                                              MsgBoxStyle.Exclamation, "Fehler")

                End If

                ' After the attempt, clipboard content, type and action are reset.
                ZuKopierendeElemente.Clear()
                ZuKopierendeElementeTyp = Globales.KopierElementTyp.Keiner
                Kopieraktion = Globales.KopierAktionsTyp.Keiner

            Else
                NLogger.Log.Warn("ZuKopierendeElementeTyp " & ZuKopierendeElementeTyp.ToString & " hier nicht erlaubt.")

            End If

        Catch ex As Exception

            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse("Fehler beim Einfügen des Dokuments: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler")

        End Try

    End Sub

    ''' <summary>
    ''' Moves or copies the clipboard links into zielKnoten's unit (by default the selected node).
    ''' Moving reassigns OrgId; copying saves Copy(True), with the prefix "Kopie von " only inside
    ''' the same unit. The first failed save reports, rebuilds the tree and returns a failure; items
    ''' saved before it stay changed. This method leaves the element list as it is; callers clear
    ''' it.
    ''' </summary>
    Private Function DokumentKopieraktionAusfuehren(Optional zielKnoten As TreeNode = Nothing) As ReturnValue

        NLogger.Log.Trace("")

        Dim result As New ReturnValue(False, "")

        ' The default target is taken before the Try.
        If zielKnoten Is Nothing Then
            zielKnoten = TvBaum.SelectedNode
        End If

        Try

            Select Case ZuKopierendeElementeTyp

                Case Globales.KopierElementTyp.Dokument

                    Select Case Kopieraktion

                        Case Globales.KopierAktionsTyp.Verschieben

                            ' Option Strict Off allows the Tag to be assigned to a typed variable
                            ' without a cast.
                            Dim oe As Organisationseinheit = zielKnoten.Tag

                            ' In the network edition with
                            ' ZusaetzlicheFunktionenBeiSchnellerVerbindung the target unit is
                            ' reloaded first.
                            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then

                                Dim ret As ReturnValue = oe.LadenAusDB
                                If ret = False Then
                                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & ret.Message, MsgBoxStyle.OkOnly, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return result
                                End If

                            End If

                            Dim zaehler As Integer = 0
                            ' zaehler counts processed links and decides whether the error text
                            ' mentions skipped ones.
                            For Each element As Object In ZuKopierendeElemente

                                zaehler += 1
                                Dim orgDoc As OrganisationsDokument = element
                                orgDoc.OrgId = oe.Id
                                Dim ret As ReturnValue = orgDoc.SpeichernInDB(False)
                                If Not ret.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Verschieben des Dokuments " & ret.Message &
                                                            If(zaehler < ZuKopierendeElemente.Count, vbCrLf & "Der Vorgang wird für die weiteren Beurteilungen abgebrochen", ""),
                                                              MsgBoxStyle.Critical, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return result
                                End If

                            Next

                            ' The success message carries the count of moved links.
                            result.SetValues(True, zaehler & " Dokument(e) verschoben.")

                        Case Globales.KopierAktionsTyp.Kopieren

                            Dim ziel As Organisationseinheit = zielKnoten.Tag

                            If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk And ProgrammVerwaltung.ZusaetzlicheFunktionenBeiSchnellerVerbindung Then

                                Dim ret As ReturnValue = ziel.LadenAusDB
                                If ret = False Then
                                    AuswahlDialog.SingleUse("Fehler beim Laden der zu bearbeitenden Organisationseinheit. " & ret.Message, MsgBoxStyle.OkOnly, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return result
                                End If

                            End If

                            Dim zaehler As Integer = 0
                            For Each element As Object In ZuKopierendeElemente

                                zaehler += 1
                                Dim orgDoc As OrganisationsDokument = element
                                Dim kopie As OrganisationsDokument = orgDoc.Copy(True)
                                ' The prefix marks a copy that lands next to its original.
                                If orgDoc.OrgId = ziel.Id Then
                                    kopie.Bezeichnung = "Kopie von " & kopie.Bezeichnung
                                End If
                                kopie.OrgId = ziel.Id
                                Dim ret As ReturnValue = kopie.SpeichernInDB(True)

                                If Not ret.Success Then
                                    AuswahlDialog.SingleUse("Fehler beim Kopieren des Dokuments. " & ret.Message &
                                                            If(zaehler < ZuKopierendeElemente.Count, vbCrLf & "Der Vorgang wird für die weiteren Dokumente abgebrochen", ""),
                                                              MsgBoxStyle.Critical, "")
                                    BaumLaden(Nothing)
                                    BaumAusklappen()
                                    Return result
                                End If

                            Next

                            result.SetValues(True, zaehler & " Dokument(e) kopiert.")

                        ' Only Kopieren and Verschieben are handled.
                        Case Else

                            result.SetValues(False, "KopierAktionsTyp '" & Kopieraktion.ToString & "' nicht unterstützt.")
                            NLogger.Log.Warn(result.Message)

                    End Select

                Case Else

                    result.SetValues(False, "KopierElementTyp '" & ZuKopierendeElementeTyp.ToString & "' nicht unterstützt.")
                    NLogger.Log.Warn(result.Message)

            End Select


        Catch ex As Exception

            NLogger.Log.Error(ex)

            result.SetValues(False, ex.Message)

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Deletes link records only; the confirmation states that the files themselves stay. The
    ''' selected links are reloaded first; with several, a failed load asks whether to continue, and
    ''' with one the method ends. For example, with 2 links, one failed deletion and "Fortsetzen",
    ''' the summary says 1 of 2 could not be deleted.
    ''' </summary>
    Private Sub DokumentLoeschen(sender As Object, e As EventArgs)

        NLogger.Log.Trace("")

        Try

            Dim selectedDocIds As List(Of Integer) = AusgewaehlteDokumenteIds
            If selectedDocIds Is Nothing OrElse selectedDocIds.Count = 0 Then
                AuswahlDialog.SingleUse("Bitte wählen Sie zunächst ein Dokument, indem Sie auf den entsprechenden Eintrag in der Liste klicken.",
                                          MsgBoxStyle.Exclamation, "Auswahl erforderlich")
                Exit Sub
            End If

            ' In JV_DEBUG_DEV "Ignorieren" continues despite missing rights.
            Dim ret As ReturnValue = BerechtigungPruefen(Nothing, False)

            If ret = False Then
                If JV_DEBUG_DEV Then
                    Dim antwort As String = AuswahlDialog.SingleUse("Das angehängte Dokument kann nicht gelöscht werden. [JV_DEBUG_DEV]..." & vbCrLf & ret.Message, New List(Of String) From {"OK", "Ignorieren"}, "OK", "OK", "Fehler")
                    If antwort = "OK" Then Exit Sub
                Else
                    AuswahlDialog.SingleUse("Das angehängte Dokument kann nicht gelöscht werden." & vbCrLf & ret.Message,
                                              MsgBoxStyle.Exclamation, "Fehler")
                    Exit Sub
                End If
            End If

            ' Only links that loaded are deleted.
            Dim dokumente As New List(Of OrganisationsDokument)
            For Each id As Integer In selectedDocIds
                Dim orgDok As New OrganisationsDokument With {.Id = id}
                If orgDok.LadenAusDB.Success Then
                    dokumente.Add(orgDok)
                Else

                    If selectedDocIds.Count > 1 Then
                        Dim antwort As String = AuswahlDialog.SingleUse("Eines der Dokument kann momentan nicht gelöscht werden. Vorgang für weitere Dokumente fortsetzen?",
                                                    New List(Of String) From {"Fortsetzen", "Abbrechen"}, "Fortsetzen", "Abbrechen", "Löschen")
                        If antwort = "Abbrechen" Then
                            Exit Sub
                        Else
                            Continue For
                        End If
                    Else
                        AuswahlDialog.SingleUse("Das Dokument kann momentan nicht gelöscht werden. Bitte versuchen Sie es später noch einmal.",
                                                  MsgBoxStyle.Exclamation, "Löschen")
                        Exit Sub
                    End If

                End If
            Next

            ' If no link loaded, the method ends quietly.
            If dokumente.Count = 0 Then
                Exit Sub
            ElseIf dokumente.Count = 1 Then
                ' One link: the question shows its description; several: their count.
                Dim antwort As String = AuswahlDialog.SingleUse("Soll das Dokument '" & dokumente(0).Bezeichnung & "' " & If(JV_DEBUG_DEV, "[JV_DEBUG_DEV] (ID " & dokumente(0).Id & ") ", "") &
                                          "wirklich gelöscht werden?" & vbCrLf & vbCrLf &
                                          "Hinweis: Es wird nur die programminterne Verknüpfung auf das Dokument gelöscht, die Datei selbst bleibt erhalten.",
                                        New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen")
                If antwort = "Abbrechen" Then Exit Sub
            Else
                Dim antwort As String = AuswahlDialog.SingleUse("Sollen die " & dokumente.Count & " Dokumente wirklich gelöscht werden?" & vbCrLf & vbCrLf &
                                        "Hinweis: Es wird nur die programminterne Verknüpfung auf das Dokument gelöscht, die Datei selbst bleibt erhalten.",
                                        New List(Of String) From {"Ja", "Abbrechen"}, "Ja", "Abbrechen", "Löschen")
                If antwort = "Abbrechen" Then Exit Sub
            End If

            Dim anzahlGeloeschtereDokumente As Integer = 0
            Dim anzahlNichtGeloeschtereDokumente As Integer = 0

            ' A failed deletion asks whether to continue; "Abbrechen" stops before the remaining
            ' links.
            For Each dokument As OrganisationsDokument In dokumente

                Dim result As ReturnValue = dokument.LoeschenInDB
                If Not result Then
                    anzahlNichtGeloeschtereDokumente += 1
                    Dim antwort As String = AuswahlDialog.SingleUse("Das Dokument '" & dokument.Bezeichnung & "' konnte nicht gelöscht werden." & vbCrLf &
                                                                        result.Message & vbCrLf &
                                                                        "Vorgang für weitere Dokumente fortsetzen?",
                                                                        New List(Of String) From {"Fortsetzen", "Abbrechen"}, "Fortsetzen", "Abbrechen", "Löschen")
                    If antwort = "Abbrechen" Then
                        Exit For
                    Else
                        Continue For
                    End If
                Else
                    anzahlGeloeschtereDokumente += 1
                End If

            Next

            ' The summary appears only when at least one link was deleted; its wording follows the
            ' number of links that were to be deleted.
            If anzahlGeloeschtereDokumente > 0 Then

                Dim antwort As String = ""

                If dokumente.Count = 1 Then
                    antwort = "Das Dokument wurde gelöscht."
                Else
                    antwort = "Die Dokumente wurden gelöscht."
                    If anzahlNichtGeloeschtereDokumente > 0 Then
                        antwort &= vbCrLf & anzahlNichtGeloeschtereDokumente & " der " & dokumente.Count & " Dokumente konnten dabei nicht gelöscht werden."
                    End If
                End If

                AuswahlDialog.SingleUse(antwort, MsgBoxStyle.Information, "Löschen")

            End If


            ' The document grids are reloaded from the database; the tree is left as it is.
            DokumenteLadenUndAnzeigen(True, False)


        Catch ex As Exception

            NLogger.Log.Error(ex)

        End Try

    End Sub

#End Region

#Region "Baumsteuerung"

    ''' <summary>
    ''' Changing the tree selection closes any open assessment, which releases its lock, but keeps
    ''' the documents view when it was active. It then sets AktuelleOrgEinheit, retitles the upper
    ''' grid panel and refills both grid pairs from memory.
    ''' </summary>
    Private Sub TvBaum_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TvBaum.AfterSelect
        NLogger.Log.Trace("")
        Try

            ' Nothing repaints the newly selected node in highlight colours.
            Dim selNode As TreeNode = Nothing
            KnotenSelektieren(selNode)

            ' BeurteilungSchliessen always switches to the list, so the documents view is restored
            ' afterwards when it was active.
            Dim AktiverUnterbereichSicherung As String = AktiverUnterbereich
            BeurteilungSchliessen()
            If AktiverUnterbereichSicherung = DokumenteListe.Name Then AktiverUnterbereich = DokumenteListe.Name

            BrotkrumenpfadAktualisieren()

            ' The Tag goes to AktuelleOrgEinheit without a cast under Option Strict Off; an
            ' untagged node gives the generic panel title.
            AktuelleOrgEinheit = TvBaum.SelectedNode.Tag
            If AktuelleOrgEinheit IsNot Nothing Then
                PnlBeurteilungenDirektZugeordnet.Text = "Der Organisationseinheit '" & AktuelleOrgEinheit.Bezeichnung1 & "' zugeordnete Beurteilungen:"
            Else
                PnlBeurteilungenDirektZugeordnet.Text = "Der gewählten Organisationseinheit zugeordnete Beurteilungen:"
            End If

            ' Both grid pairs are refilled from memory without database access.
            BeurteilungenLadenUndAnzeigen(False, False)
            DokumenteLadenUndAnzeigen(False, False)

            ' Restoring the grid selection gives a grid focus, so the focus goes back to the tree.
            TvBaum.Select()

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right-click selects the node under the mouse so that the context menu acts on it; a click
    ''' on empty space selects Nothing.
    ''' </summary>
    Private Sub TvBaum_MouseClick(Sender As Object, e As MouseEventArgs) Handles TvBaum.MouseClick
        NLogger.Log.Trace("")
        If e.Button = MouseButtons.Right Then
            Dim knoten As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(Control.MousePosition))
            TvBaum.SelectedNode = knoten
        End If
    End Sub

    ''' <summary>
    ''' Dragging starts only with the left button and never for the company root (Level 0). The node
    ''' under the mouse is selected first because the drop code takes TvBaum.SelectedNode as the
    ''' source.
    ''' </summary>
    Private Sub Tvbaum_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles TvBaum.ItemDrag
        NLogger.Log.Trace("")
        Try
            Dim knoten As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(Control.MousePosition))
            TvBaum.SelectedNode = knoten
            ' The drag allows copy and move; DragOver decides which one applies.
            If e.Button = MouseButtons.Left AndAlso Not IsNothing(TvBaum.SelectedNode) AndAlso TvBaum.SelectedNode.Level > 0 Then
                TvBaum.DoDragDrop(e.Item, DragDropEffects.Copy Or DragDropEffects.Move)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Decides the drop effect for each hovered node and expands it so deeper targets become
    ''' reachable. Bit 8 of KeyState is the Ctrl key: with Ctrl held the drop copies, otherwise it
    ''' moves. Dragged tree nodes are checked for structure and rights; dragged grid rows only for
    ''' rights on the target.
    ''' </summary>
    Private Sub TvBaum_DragOver(sender As Object, e As DragEventArgs) Handles TvBaum.DragOver
        NLogger.Log.Trace("")
        Try
            Dim knoten As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(Control.MousePosition))
            ' Over empty space nothing can be dropped.
            If IsNothing(knoten) Then
                e.Effect = DragDropEffects.None
            Else
                knoten.Expand()
                If Not IsNothing(e.Data.GetData("System.Windows.Forms.TreeNode")) Then
                    If (e.KeyState And 8) = 8 Then
                        TvBaum_DragOverEffekt_Knoten(knoten, e, False)
                    Else
                        TvBaum_DragOverEffekt_Knoten(knoten, e, True)
                    End If

                ElseIf Not IsNothing(e.Data.GetData("System.Windows.Forms.DataGridViewSelectedRowCollection")) Then
                    ' The active view tells whether the dragged rows are assessments (list view)
                    ' or links (documents view); other views refuse the drop.
                    If AktiverUnterbereich = BeurteilungListe.Name Then
                        If (e.KeyState And 8) = 8 Then
                            TvBaum_DragOverEffekt_AndereObjekte(knoten, e, False)
                        Else
                            TvBaum_DragOverEffekt_AndereObjekte(knoten, e, True)
                        End If
                    ElseIf AktiverUnterbereich = DokumenteListe.Name Then
                        If (e.KeyState And 8) = 8 Then
                            TvBaum_DragOverEffekt_AndereObjekte(knoten, e, False)
                        Else
                            TvBaum_DragOverEffekt_AndereObjekte(knoten, e, True)
                        End If
                    Else
                        NLogger.Log.Warn("DragDrop Quelle nicht unterstützt.")
                    End If
                Else
                    NLogger.Log.Warn("DragDrop Quelle nicht unterstützt.")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dragged unit: the effect is None when TvBaum_KnotenEinfuegenZulaessig refuses the target,
    ''' otherwise Move or Copy.
    ''' </summary>
    Protected Sub TvBaum_DragOverEffekt_Knoten(ueberflugKnoten As TreeNode, e As DragEventArgs, verschieben As Boolean)
        NLogger.Log.Trace("")
        Try
            ' The dragged node is the tree's SelectedNode, set in the ItemDrag handler.
            If TvBaum_KnotenEinfuegenZulaessig(TvBaum.SelectedNode, ueberflugKnoten, verschieben) = False Then
                e.Effect = DragDropEffects.None
            Else
                If verschieben = True Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.Copy
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dragged grid rows: only write rights on the hovered unit decide whether they may land there.
    ''' </summary>
    Protected Sub TvBaum_DragOverEffekt_AndereObjekte(ueberflugKnoten As TreeNode, e As DragEventArgs, verschieben As Boolean)
        NLogger.Log.Trace("")
        Try
            Dim OrgEinheit As Organisationseinheit = ueberflugKnoten.Tag
            ' The ReturnValue converts to Boolean for Not.
            If Not BerechtigungPruefen(OrgEinheit, False) Then
                e.Effect = DragDropEffects.None
            Else
                If verschieben = True Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.Copy
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks, in order: a tagged target, write rights on the target unit, source differs from
    ''' target, target not below the source, and the depth limit. The first failure returns its
    ''' message. Without a source (a new unit) the added depth is 1. With MaximaleBaumTiefe 5 and
    ''' the root at level 0, a new unit under a level-4 node gives 4 + 1 = 5 and is allowed, under a
    ''' level-5 node 6 and is refused.
    ''' </summary>
    Private Function TvBaum_KnotenEinfuegenZulaessig(quellknoten As TreeNode, zielknoten As TreeNode, verschieben As Boolean) As ReturnValue
        NLogger.Log.Trace("")
        Dim errormessage As New ReturnValue(False, "")
        Try

            ' The target check comes first because every later check needs the target's unit.
            If zielknoten Is Nothing OrElse zielknoten.Tag Is Nothing Then
                errormessage.SetValues(False, "Bitte wählen Sie zunächst eine Organisationseinheit im Baum, unterhalb derer Sie eine weitere Organisationseinheit erstellen möchten.")
                Return errormessage
            End If

            Dim zielOrgEinheit As Organisationseinheit = zielknoten.Tag
            Dim retberechtigung As ReturnValue = BerechtigungPruefen(zielOrgEinheit, False)
            If retberechtigung = False Then
                errormessage.SetValues(False, "Eine Organisationseinheit kann an dieser Stelle nicht eingefügt werden." & vbCrLf & retberechtigung.Message)
                Return errormessage
            End If

            ' Dropping a node on itself is refused.
            If quellknoten Is zielknoten Then
                errormessage.SetValues(False, "Eine Organisationseinheit kann nicht in sich selbst eingefügt werden.")
                Return errormessage
            End If

            ' The source's whole subtree is collected; a target inside it would make the unit its
            ' own ancestor.
            Dim Nachfahren As New List(Of TreeNode)
            If quellknoten IsNot Nothing Then
                AlleNachfahrenErmitteln(Nachfahren, quellknoten)
            End If
            If Nachfahren.Contains(zielknoten) Then
                errormessage.SetValues(False, "Eine Organisationseinheit kann nicht unter sich selbst eingefügt werden.")
                Return errormessage
            End If

            ' BaumtiefeErmitteln gives the number of levels the source subtree spans, counting the
            ' source itself.
            Dim OeEbenenTiefe As Integer = 1
            If quellknoten IsNot Nothing Then
                BaumtiefeErmitteln(OeEbenenTiefe, quellknoten)
            End If
            ' Example: a source at level 2 with descendants down to level 3 spans 2 levels; on a
            ' level-4 target, 4 + 2 = 6 exceeds 5 and is refused.
            If zielknoten.Level + OeEbenenTiefe > MaximaleBaumTiefe Then
                errormessage.SetValues(False, "Es kann keine weitere untergeordnete OE an dieser Stelle erstellt werden, da die maximale Anzahl an Ebenen erreicht ist.")
                Return errormessage
            End If

            errormessage.SetValues(True, "")

        Catch ex As Exception
            NLogger.Log.Error(ex)
            errormessage.SetValues(False, "Einfügen an dieser Stelle nicht möglich.")
        End Try
        Return errormessage
    End Function

    ''' <summary>
    ''' Repeats DragOver's source dispatch on the node under the mouse. Grid rows set the clipboard
    ''' type from the active view before the insert helper reads it. A drop on empty space does
    ''' nothing.
    ''' </summary>
    Private Sub TvBaum_DragDrop(sender As Object, e As DragEventArgs) Handles TvBaum.DragDrop
        NLogger.Log.Trace("")
        ' The wait cursor covers the whole drop, including dialogs and reloads.
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim knoten As TreeNode = TvBaum.GetNodeAt(TvBaum.PointToClient(Control.MousePosition))
            If IsNothing(knoten) Then
            Else
                If Not IsNothing(e.Data.GetData("System.Windows.Forms.TreeNode")) Then
                    TvBaum_Einfuegen_Knoten(knoten, e)
                ElseIf Not IsNothing(e.Data.GetData("System.Windows.Forms.DataGridViewSelectedRowCollection")) Then
                    ' The type is set here because the drag data itself is not read; the rows come
                    ' from the active grid's selection.
                    If AktiverUnterbereich = BeurteilungListe.Name Then
                        ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung
                        TvBaum_Einfuegen_AndereObjekte(knoten, e)
                    ElseIf AktiverUnterbereich = DokumenteListe.Name Then
                        ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument
                        TvBaum_Einfuegen_AndereObjekte(knoten, e)
                    Else
                        NLogger.Log.Warn("DragDrop Quelle nicht unterstützt.")
                    End If
                Else
                    NLogger.Log.Warn("DragDrop Quelle nicht unterstützt.")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        ' Resets the cursor after the drop handling, whether it succeeded or failed.
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Treeview Beurteilungsbaum"

    ''' <summary>
    ''' Performs a dropped tree node as a one-off clipboard operation. The source node goes to the
    ''' clipboard, the target node becomes the selection for OeKopieraktionAusfuehren, the drop
    ''' effect picks copy or move, and afterwards the clipboard is emptied, which also replaces
    ''' anything cut or copied before.
    ''' </summary>
    Private Sub TvBaum_Einfuegen_Knoten(ueberflugKnoten As TreeNode, e As DragEventArgs)
        NLogger.Log.Trace("")
        Try
            If IsNothing(ueberflugKnoten) Then Return
            ' The check runs against the dragged node, which is still the selection at this point.
            Dim KannEinfuegenZulaessigRet = TvBaum_KnotenEinfuegenZulaessig(TvBaum.SelectedNode, ueberflugKnoten, Kopieraktion = KopierAktionsTyp.Verschieben)
            If KannEinfuegenZulaessigRet = False Then
                AuswahlDialog.SingleUse(KannEinfuegenZulaessigRet.Message, MsgBoxStyle.Exclamation, "Fehler")
                Exit Sub
            End If

            ' The dragged node becomes the clipboard source, replacing any earlier content.
            ZuKopierendeElementeTyp = KopierElementTyp.OE
            ZuKopierendeElemente.Clear()
            ZuKopierendeElemente.Add(TvBaum.SelectedNode)

            ' Selecting the target raises AfterSelect and makes it the node
            ' OeKopieraktionAusfuehren reads.
            TvBaum.SelectedNode = ueberflugKnoten

            ' Move effect (no Ctrl) moves, any other effect copies.
            If e.Effect = DragDropEffects.Move Then
                Kopieraktion = KopierAktionsTyp.Verschieben
            Else
                Kopieraktion = KopierAktionsTyp.Kopieren
            End If

            ' Failures are reported per action; the clipboard is reset in either case.
            Dim KopieraktionRet = OeKopieraktionAusfuehren()
            Select Case Kopieraktion
                Case KopierAktionsTyp.Kopieren
                    If Not KopieraktionRet = True Then
                        AuswahlDialog.SingleUse($"Es konnte keine Kopie der Organisationseinheit erstellt werden. {KopieraktionRet.Message}", MsgBoxStyle.Exclamation, "Einfügen")
                    End If
                Case KopierAktionsTyp.Verschieben
                    If Not KopieraktionRet = True Then
                        AuswahlDialog.SingleUse($"Die Organisationseinheit konnte nicht verschoben werden. {KopieraktionRet.Message}", MsgBoxStyle.Exclamation, "Einfügen")
                    End If
            End Select

            ZuKopierendeElemente.Clear()
            ZuKopierendeElementeTyp = KopierElementTyp.Keiner
            Kopieraktion = KopierAktionsTyp.Keiner
        Catch ex As Exception
            NLogger.Log.Error(ex)
            AuswahlDialog.SingleUse($"Fehler beim Einfügen der Organisationseinheit: {vbNewLine}{ex.Message}", MsgBoxStyle.Critical, "Fehler")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Dropped grid rows: the drop effect decides copy or move, the matching Initialisieren method
    ''' loads the active grid's selected rows into the clipboard, and the Ausfuehren method applies
    ''' them to the hovered node's unit. The clipboard is emptied afterwards.
    ''' </summary>
    Protected Sub TvBaum_Einfuegen_AndereObjekte(ueberflugKnoten As TreeNode, e As DragEventArgs)
        If e.Effect = DragDropEffects.Move Then
            Kopieraktion = KopierAktionsTyp.Verschieben
        Else
            Kopieraktion = KopierAktionsTyp.Kopieren
        End If

        ' The type was set by TvBaum_DragDrop from the active view.
        If ZuKopierendeElementeTyp = KopierElementTyp.Beurteilung Then
            ' Initialisieren reloads the selected records and resets the type to Keiner when none
            ' loads, in which case the Ausfuehren call fails with "nicht unterstützt".
            BeurteilungKopieraktionInitialisieren(Kopieraktion)
            ' The target is the hovered node, not the tree selection.
            Dim ret = BeurteilungKopieraktionAusfuehren(ueberflugKnoten)
            If ret Then
                BeurteilungenLadenUndAnzeigen(True, True)
            Else
                AuswahlDialog.SingleUse($"Die Beurteilung(en) konnte(n) nicht eingefügt werden!{vbNewLine}{ret.Message}", MsgBoxStyle.Exclamation, "Fehler")
            End If
        ElseIf ZuKopierendeElementeTyp = KopierElementTyp.Dokument Then
            DokumentKopieraktionInitialisieren(Kopieraktion)
            Dim ret = DokumentKopieraktionAusfuehren(ueberflugKnoten)
            If ret = True Then
                DokumenteLadenUndAnzeigen(True, True)
            Else
                AuswahlDialog.SingleUse($"Das Dokument konnte nicht eingefügt werden!{vbNewLine}{ret.Message}", MsgBoxStyle.Exclamation, "Fehler")
            End If
        Else
            NLogger.Log.Warn($"KopierElementTyp '{ZuKopierendeElementeTyp.ToString}' nicht unterstützt.")
        End If

        ' The drop leaves no clipboard behind.
        ZuKopierendeElemente.Clear()
        ZuKopierendeElementeTyp = KopierElementTyp.Keiner
        Kopieraktion = KopierAktionsTyp.Keiner
    End Sub

    ''' <summary>
    ''' Result = deepest descendant level − node level + 1. For example, a node at level 2 whose
    ''' deepest descendant is at level 4 gives 4 − 2 + 1 = 3; a node without children gives 1.
    ''' </summary>
    Public Sub BaumtiefeErmitteln(ByRef maxTiefe As Integer, node As TreeNode)
        maxTiefe = node.Level
        Dim nachfahren As New List(Of TreeNode)
        AlleNachfahrenErmitteln(nachfahren, node)
        For Each n As TreeNode In nachfahren
            If n.Level > maxTiefe Then
                maxTiefe = n.Level
            End If
        Next
        ' Before this line maxTiefe holds the deepest absolute level.
        maxTiefe -= node.Level - 1
    End Sub

    ''' <summary>
    ''' Appends all descendants to the passed list in depth-first preorder; the node itself is not
    ''' added.
    ''' </summary>
    Public Sub AlleNachfahrenErmitteln(ByRef nachfahren As List(Of TreeNode), knoten As TreeNode)
        For Each k As TreeNode In knoten.Nodes
            nachfahren.Add(k)
            AlleNachfahrenErmitteln(nachfahren, k)
        Next
    End Sub

    ''' <summary>
    ''' Appends the parent, grandparent and so on up to the root; a root adds nothing.
    ''' </summary>
    Public Sub AlleVorfahrenErmitteln(ByRef vorfahren As List(Of TreeNode), knoten As TreeNode)
        If knoten.Parent IsNot Nothing Then
            vorfahren.Add(knoten.Parent)
            AlleVorfahrenErmitteln(vorfahren, knoten.Parent)
        End If
    End Sub

    ''' <summary>
    ''' Enter and Ctrl+A are marked handled without any action. F2 renames, Delete deletes, Ctrl+C
    ''' and Ctrl+X fill the clipboard, and Ctrl+V pastes a unit.
    ''' </summary>
    Private Sub TvBaum_KeyShortcuts(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        End If
        If e.KeyCode = Keys.F2 Then
            e.Handled = True
            OeUmbenennen(sender, e)
        End If
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            OeLoeschen(sender, e)
        End If
        If e.Control Then
            If e.KeyCode = Keys.C Then
                e.Handled = True
                OeKopieraktionInitialisieren(KopierAktionsTyp.Kopieren)
            End If
            If e.KeyCode = Keys.X Then
                e.Handled = True
                OeKopieraktionInitialisieren(KopierAktionsTyp.Verschieben)
            End If
            ' sender is read late-bound (Option Strict Off) to get its Name.
            If sender.Name = TvBaum.Name Then
                If e.KeyCode = Keys.V Then
                    e.Handled = True
                    OeEinfuegen(sender, e)
                End If
            End If
            If e.KeyCode = Keys.A Then
                e.Handled = True
            End If
        End If
    End Sub
#End Region


#Region "Berechtigungsprüfung"

    ''' <summary>
    ''' Returns success or a reason for the user. SuperUser always passes. Without a user or below
    ''' Schreiben it fails, with a text chosen by what is being edited: company, unit, assessment
    ''' (oeNothingIsGefbu) or a generic entry. Without a company it fails. Outside Redaktion only
    ''' the template flags of the company and the unit are checked further.
    ''' </summary>
    Private Function BerechtigungPruefen(Optional oe As Organisationseinheit = Nothing, Optional oeNothingIsGefbu As Boolean = False) As ReturnValue
        NLogger.Log.Trace("")
        ' Starts as success; each failing check overwrites it and leaves through Exit Try to the
        ' single Return.
        Dim ret As New ReturnValue(True)
        Try
            ' SuperUser skips every other check.
            If AktuellerBenutzer IsNot Nothing AndAlso AktuellerBenutzer.Berechtigung = BenutzerBerechtigung.SuperUser Then
                ret.SetValues(True, "Für SuperUser gibt es keine gesperrten Datensätze.")
                Exit Try
            End If

            ' This relies on the enum order: any level below Schreiben is refused.
            If AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung < BenutzerBerechtigung.Schreiben Then
                ' The message names the unit when one is passed; without one, oeNothingIsGefbu
                ' picks the assessment wording.
                If Not oe Is Nothing Then
                    If oe.IstUnternehmen Then
                        ret.SetValues(False, "Sie haben nicht das Recht, ein Unternehmen zu bearbeiten.")
                    Else
                        ret.SetValues(False, "Sie haben nicht das Recht, eine Organisationseinheit zu bearbeiten.")
                    End If
                ElseIf oeNothingIsGefbu Then
                    ret.SetValues(False, "Sie haben nicht das Recht, eine Gefährdungsbeurteilung zu bearbeiten.")
                Else
                    ret.SetValues(False, "Sie haben nicht das Recht, einen Eintrag zu bearbeiten.")
                End If
                Exit Try
            End If

            ' Every check below needs a loaded company.
            If AktuellesUnternehmen Is Nothing Then
                ret.SetValues(False, "Es ist keine Unternehmen geladen.")
                Exit Try
            End If

            ' Outside Redaktion, templates of company or unit are read-only and anything else
            ' passes here.
            If Not AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If AktuellesUnternehmen.IstMuster Then
                    ret.SetValues(False, "Dieses Unternehmen ist ein Muster. Muster können nicht verändert werden.")
                    Exit Try
                End If
                If Not oe Is Nothing AndAlso oe.IstMuster Then
                    ret.SetValues(False, "Diese Organisationseinheit ist ein Muster. Muster können nicht verändert werden.")
                    Exit Try
                End If
                Exit Try
            End If

            ' Redaktion mode: only companies in AktivStatus Neu can be edited.
            If Not AktuellesUnternehmen.AktivStatus = AktivStatus.Neu Then
                ret.SetValues(False, $"Dieses Unternehmen ist ""{ToDescription(AktuellesUnternehmen.AktivStatus)}"", Sie können es deshalb nicht bearbeiten.{vbNewLine}Nur Unternehmen im Aktiv Status ""{ToDescription(AktivStatus.Neu)}"" können bearbeitet werden.")
                Exit Try
            End If

            ' Uses the ordering of GefbuSperrstatus: only values greater than Gesperrt pass.
            If Not AktuellesUnternehmen.SperrStatus > GefbuSperrstatus.Gesperrt Then
                ret.SetValues(False, "Sie sind nicht als Bearbeiter dieses Unternehmens festgelegt, Sie können es deshalb nicht bearbeiten.")
                Exit Try
            End If

            If ret.Success Then
                If AktuellerBenutzer IsNot Nothing And AktuellesUnternehmen IsNot Nothing Then
                    ' RolleErmitteln gives the user's role for the company's Branche.
                    Dim Benutzerrolle = AktuellerBenutzer.BranchenRollen.RolleErmitteln(AktuellesUnternehmen.Branche)
                    ' Only Keine and Leser are refused; any role not listed keeps
                    ' success.
                    Select Case Benutzerrolle
                        Case BenutzerRolle.Keine, BenutzerRolle.Leser
                            ret.SetValues(False, "Ihre Benutzer-Rolle ermöglicht es nicht, Unternehmen dieser Branche zu bearbeiten.")
                        Case BenutzerRolle.Redakteur, BenutzerRolle.Chefredakteur
                    End Select
                Else
                    ret.SetValues(False, "Ihre Benutzer-Rolle ermöglicht es nicht, etwas zu bearbeiten.")
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, $"Fehler beim Prüfen der Berechtigung:  {vbNewLine}{ex.Message}")
        End Try
        Return ret
    End Function
#End Region


#Region "Anzeigesteuerung"
    ''' <summary>
    ''' Enables or disables the editing menu items from one rights check without a unit. Read-only
    ''' entries stay as they are: the copy and open items, the content submenu item itself, line
    ''' copy and line edit, and in the lower grid menus also New and Paste. The hint buttons follow
    ''' the same check.
    ''' </summary>
    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")
        Try
            ' The ReturnValue converts to Boolean.
            Dim berechtigt As Boolean = BerechtigungPruefen(Nothing)
            BtnBeurteilungenLeerInfo.Enabled = berechtigt
            BtnDokumenteLeerInfo.Enabled = berechtigt
            For Each i In MiOrganisationsstruktur.DropDownItems
                ' Separators fail the type check and are skipped; i is an Object, so Name and
                ' Enabled are read late-bound.
                If i.GetType Is GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = MiOrganisationsstruktur_OeKopieren.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In MiBeurteilung.DropDownItems
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = MiBeurteilung_Oeffnen.Name And Not i.Name = MiBeurteilung_Kopieren.Name And Not i.Name = MiBeurteilung_Inhalt.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In MiBeurteilung_Inhalt.DropDownItems
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = MiBeurteilung_Inhalt_ZeileKopieren.Name And Not i.Name = MiBeurteilung_Inhalt_ZeileBearbeiten.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In MiDokumente.DropDownItems
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = MiDokumente_Oeffnen.Name And Not i.Name = MiDokumente_Kopieren.Name And i.Enabled = berechtigt Then
                    End If
                End If
            Next
            For Each i In CmsBaum.Items
                If i.GetType Is GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = CmsBaum_OeKopieren.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In CmsDgvBeurteilungenDirekt.Items
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = CmsDgvBeurteilungenDirekt_Oeffnen.Name And Not i.Name = CmsDgvBeurteilungenDirekt_Kopieren.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In CmsDgvBeurteilungenUntergeordnet.Items
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = CmsDgvBeurteilungenUntergeordnet_Oeffnen.Name And Not i.Name = CmsDgvBeurteilungenUntergeordnet_Kopieren.Name And Not i.Name = CmsDgvBeurteilungenUntergeordnet_Neu.Name And Not i.Name = CmsDgvBeurteilungenUntergeordnet_Einfuegen.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In CmsDgvDokumenteDirekt.Items
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = CmsDgvDokumenteDirekt_Oeffnen.Name And Not i.Name = CmsDgvDokumenteDirekt_Kopieren.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next
            For Each i In CmsDgvDokumenteUntergeordnet.Items
                If i.GetType = GetType(ToolStripMenuItem) Then
                    i = CType(i, ToolStripMenuItem)
                    If Not i.Name = CmsDgvDokumenteUntergeordnet_Oeffnen.Name And Not i.Name = CmsDgvDokumenteUntergeordnet_Kopieren.Name And Not i.Name = CmsDgvDokumenteUntergeordnet_Neu.Name And Not i.Name = CmsDgvDokumenteUntergeordnet_Einfuegen.Name Then
                        i.Enabled = berechtigt
                    End If
                End If
            Next

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Entering a grid makes it the active one for AusgewaehlteBeurteilungenIds and clears the
    ''' other grid's selection and current cell, so every command acts on one grid. The reset to the
    ''' first row applies only when MultiSelect is off; Initialisieren turns it on.
    ''' </summary>
    Private Sub DgvBeurteilungenDirekt_Enter(sender As Object, e As EventArgs) Handles DgvBeurteilungenDirekt.Enter
        NLogger.Log.Trace("")
        Try
            _AktivesBeurteilungsDataGridView = DgvBeurteilungenDirekt
            DgvBeurteilungenUntergeordnet.ClearSelection()
            DgvBeurteilungenUntergeordnet.CurrentCell = Nothing
            If DgvBeurteilungenDirekt.MultiSelect = False Then
                DgvBeurteilungenDirekt.ClearSelection()
                DgvBeurteilungenDirekt.CurrentCell = Nothing
                If DgvBeurteilungenDirekt.Rows.Count > 0 Then
                    DgvBeurteilungenDirekt.Rows(0).Selected = True
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Beurteilung Gridview"
    ''' <summary>
    ''' Same as Enter, but with MultiSelect off the row under the mouse is selected, or the first
    ''' row when the click hits no row. BeurteilungImGridAuswaehlen calls it with Nothing only to
    ''' switch the active grid.
    ''' </summary>
    Private Sub DgvBeurteilungenDirekt_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvBeurteilungenDirekt.MouseDown
        NLogger.Log.Trace("")
        Try
            _AktivesBeurteilungsDataGridView = DgvBeurteilungenDirekt
            DgvBeurteilungenUntergeordnet.ClearSelection()
            DgvBeurteilungenUntergeordnet.CurrentCell = Nothing
            If DgvBeurteilungenDirekt.MultiSelect = False Then
                DgvBeurteilungenDirekt.ClearSelection()
                DgvBeurteilungenDirekt.CurrentCell = Nothing
                ' Without event data the hit test is skipped.
                If e IsNot Nothing Then
                    Dim hti As DataGridView.HitTestInfo = DgvBeurteilungenDirekt.HitTest(e.X, e.Y)
                    If hti.RowIndex < 0 And DgvBeurteilungenDirekt.Rows.Count > 0 Then
                        DgvBeurteilungenDirekt.Rows(0).Selected = True
                    ElseIf hti.RowIndex >= 0 Then
                        DgvBeurteilungenDirekt.Rows(hti.RowIndex).Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Header row and header column report index -1 and are ignored; any other cell opens the
    ''' selected assessment and shows its content.
    ''' </summary>
    Private Sub DgvBeurteilungenDirekt_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvBeurteilungenDirekt.CellDoubleClick
        NLogger.Log.Trace("")
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex <> -1 Then
                BeurteilungOeffnenUndBearbeiten(True)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the upper grid's Enter handler for the lower grid.
    ''' </summary>
    Private Sub DgvBeurteilungenUntergeordnet_Enter(sender As Object, e As EventArgs) Handles DgvBeurteilungenUntergeordnet.Enter
        NLogger.Log.Trace("")
        Try
            _AktivesBeurteilungsDataGridView = DgvBeurteilungenUntergeordnet
            DgvBeurteilungenDirekt.ClearSelection()
            DgvBeurteilungenDirekt.CurrentCell = Nothing
            If DgvBeurteilungenUntergeordnet.MultiSelect = False Then
                DgvBeurteilungenUntergeordnet.ClearSelection()
                DgvBeurteilungenUntergeordnet.CurrentCell = Nothing
                If DgvBeurteilungenUntergeordnet.Rows.Count > 0 Then
                    DgvBeurteilungenUntergeordnet.Rows(0).Selected = True
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the upper grid's MouseDown handler for the lower grid.
    ''' </summary>
    Private Sub DgvBeurteilungenUntergeordnet_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvBeurteilungenUntergeordnet.MouseDown
        NLogger.Log.Trace("")
        Try
            _AktivesBeurteilungsDataGridView = DgvBeurteilungenUntergeordnet
            DgvBeurteilungenDirekt.ClearSelection()
            DgvBeurteilungenDirekt.CurrentCell = Nothing
            If DgvBeurteilungenUntergeordnet.MultiSelect = False Then
                DgvBeurteilungenUntergeordnet.ClearSelection()
                DgvBeurteilungenUntergeordnet.CurrentCell = Nothing
                If e IsNot Nothing Then
                    Dim hti As DataGridView.HitTestInfo = DgvBeurteilungenUntergeordnet.HitTest(e.X, e.Y)
                    If hti.RowIndex < 0 And DgvBeurteilungenUntergeordnet.Rows.Count > 0 Then
                        DgvBeurteilungenUntergeordnet.Rows(0).Selected = True
                    ElseIf hti.RowIndex >= 0 Then
                        DgvBeurteilungenUntergeordnet.Rows(hti.RowIndex).Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub DgvBeurteilungenUntergeordnet_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvBeurteilungenUntergeordnet.CellDoubleClick
        NLogger.Log.Trace("")
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex <> -1 Then
                BeurteilungOeffnenUndBearbeiten(True)
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enter opens, Delete deletes, Ctrl+C and Ctrl+X fill the clipboard, and Ctrl+A selects every
    ''' row of the grid that got the key. Ctrl+V works only in the upper grid.
    ''' </summary>
    Private Sub DgvBeurteilungen_KeyShortcuts(sender As Object, e As KeyEventArgs)
        'Öffnen durch Enter
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            BeurteilungOeffnenUndBearbeiten(True)
        End If
        'Löschen durch Delete
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            BeurteilungLoeschen(sender, e)
        End If
        If e.Control Then
            'Kopieren/Verschieben mit Strg+C/Strg+X
            If e.KeyCode = Keys.C Then
                e.Handled = True
                BeurteilungKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
            End If
            If e.KeyCode = Keys.X Then
                e.Handled = True
                BeurteilungKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
            End If
            'Einfügen mit Strg+V
            If sender.Name = DgvBeurteilungenDirekt.Name Then
                If e.KeyCode = Keys.V Then
                    e.Handled = True
                    ' Ctrl+V calls BeurteilungKopieraktionAusfuehren directly with the selected
                    ' node as target and reloads list and tree on success.
                    If BeurteilungKopieraktionAusfuehren(Nothing) Then BeurteilungenLadenUndAnzeigen(True, True)
                End If
            End If
            'Alles markieren mit Strg+A
            If e.KeyCode = Keys.A Then
                e.Handled = True
                Try
                    ' The sender is cast to the grid type to reach its rows; a failure shows a
                    ' message.
                    For Each row As DataGridViewRow In CType(sender, AllevanDataGridView).Rows
                        row.Selected = True
                    Next
                Catch ex As Exception
                    AuswahlDialog.SingleUse($"Fehler bei der Auswahl der Daten: {ex.Message}", MsgBoxStyle.Exclamation, "Fehler")
                End Try
            End If
        End If
    End Sub

#End Region
#Region "Dokumente Gridview"
    ''' <summary>
    ''' Unlike the assessment grids, entering a document grid always resets its selection to the
    ''' first row, whatever MultiSelect says.
    ''' </summary>
    Private Sub DgvDokumenteDirekt_Enter(sender As Object, e As EventArgs) Handles DgvDokumenteDirekt.Enter
        NLogger.Log.Trace("")
        Try
            _AktivesDokumenteDataGridView = DgvDokumenteDirekt
            DgvDokumenteUntergeordnet.ClearSelection()
            DgvDokumenteUntergeordnet.CurrentCell = Nothing
            DgvDokumenteDirekt.ClearSelection()
            DgvDokumenteDirekt.CurrentCell = Nothing
            If DgvDokumenteDirekt.Rows.Count > 0 Then DgvDokumenteDirekt.Rows(0).Selected = True
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' MouseDown only switches the active document grid and clears the other one; the grid's own
    ''' click handling selects the row.
    ''' </summary>
    Private Sub DgvDokumenteDirekt_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvDokumenteDirekt.MouseDown
        NLogger.Log.Trace("")
        Try
            _AktivesDokumenteDataGridView = DgvDokumenteDirekt
            DgvDokumenteUntergeordnet.ClearSelection()
            DgvDokumenteUntergeordnet.CurrentCell = Nothing
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' A double click on a cell opens the selected link; header clicks (index -1) are ignored.
    ''' </summary>
    Private Sub DgvDokumenteDirekt_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvDokumenteDirekt.CellDoubleClick
        NLogger.Log.Trace("")
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex <> -1 Then
                DokumentOeffnen()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the upper document grid's Enter handler.
    ''' </summary>
    Private Sub DgvDokumenteUntergeordnet_Enter(sender As Object, e As EventArgs) Handles DgvDokumenteUntergeordnet.Enter
        NLogger.Log.Trace("")
        Try
            _AktivesDokumenteDataGridView = DgvDokumenteUntergeordnet
            DgvDokumenteDirekt.ClearSelection()
            DgvDokumenteDirekt.CurrentCell = Nothing
            DgvDokumenteUntergeordnet.ClearSelection()
            DgvDokumenteUntergeordnet.CurrentCell = Nothing
            If DgvDokumenteUntergeordnet.Rows.Count > 0 Then DgvDokumenteUntergeordnet.Rows(0).Selected = True
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the upper document grid's MouseDown handler.
    ''' </summary>
    Private Sub DgvDokumenteUntergeordnet_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvDokumenteUntergeordnet.MouseDown
        NLogger.Log.Trace("")
        Try
            _AktivesDokumenteDataGridView = DgvDokumenteUntergeordnet
            DgvDokumenteDirekt.ClearSelection()
            DgvDokumenteDirekt.CurrentCell = Nothing
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
    Private Sub DgvDokumenteUntergeordnet_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvDokumenteUntergeordnet.CellDoubleClick
        NLogger.Log.Trace("")
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex <> -1 Then
                DokumentOeffnen()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same keys as the assessment grids, acting on document links.
    ''' </summary>
    Private Sub DgvDokumente_KeyShortcuts(sender As Object, e As KeyEventArgs)
        'Öffnen durch ENTER
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            DokumentOeffnen()
        End If
        'Löschen durch Delete
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            DokumentLoeschen(sender, e)
        End If
        If e.Control Then
            'Kopieren/Verschieben mit Strg+C/Strg+X
            If e.KeyCode = Keys.C Then
                e.Handled = True
                DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
            End If
            If e.KeyCode = Keys.X Then
                e.Handled = True
                DokumentKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
            End If
            'Einfügen mit Strg+V
            If sender.Name = DgvDokumenteDirekt.Name Then
                If e.KeyCode = Keys.V Then
                    e.Handled = True
                    ' Ctrl+V reloads only the document grids after success, not the tree.
                    If DokumentKopieraktionAusfuehren(Nothing) Then DokumenteLadenUndAnzeigen(True, False)
                End If
            End If
            'Alles markieren mit Strg+A
            If e.KeyCode = Keys.A Then
                e.Handled = True
                Try
                    For Each row As DataGridViewRow In CType(sender, AllevanDataGridView).Rows
                        row.Selected = True
                    Next
                Catch ex As Exception
                    AuswahlDialog.SingleUse($"Fehler bei der Auswahl der Daten: {ex.Message}", MsgBoxStyle.Exclamation, "Fehler")
                End Try
            End If
        End If
    End Sub

#End Region
#Region "Öffnen, Schließen, Initialisierung"

    ''' <summary>
    ''' Befehl zum internen Öffnen und Laden einer ausgewählten Beurteilung aus der DB Laden und Sperren wird versucht.
    ''' Hier werden keine Parameter zur Beurteilung im Dialogbereich geändert. Einfach nur die Beurteilung geladen.
    ''' </summary>
    Public Function BeurteilungOeffnen(Optional beurteilungsId As Integer? = Nothing) As ReturnValue
        NLogger.Log.Trace("")
        ' rv.Success is three-valued: True opens for editing, Nothing opens read-only with an
        ' explanation, False refuses. The Id defaults to the first selected row of the active
        ' grid.
        Dim rv As New ReturnValue
        Try
            Cursor = Cursors.WaitCursor

            ' Without an argument the selected row supplies the Id.
            If beurteilungsId Is Nothing Then
                Dim lstIds = AusgewaehlteBeurteilungenIds
                If lstIds IsNot Nothing AndAlso lstIds.Count > 0 Then beurteilungsId = lstIds.Select(Function(i) i).First
            End If

            ' No Id at all is a silent failure without a dialog.
            If beurteilungsId Is Nothing Then
                rv.SetValues(False, "Es wurde keine Id übergeben und es konnte keine gewählte Beurteilung ermittelt werden.")
                Return rv
            End If

            ' The global AktuelleBeurteilung is replaced here, or left Nothing on failure.
            rv = AktuelleBeurteilung_LadenVonId(beurteilungsId)
            If rv = True Then
                BrotkrumenpfadAktualisieren()
                ' A record whose unit is not in the current tree is refused, and the remembered
                ' last Id is cleared so that the next start does not try it again.
                If BaumknotenZuBeurteilungErmitteln(AktuelleBeurteilung) Is Nothing Then
                    rv.SetValues(False, "Die angeforderte Gefährdungsbeurteilung ist keiner Organisationseinheit dieses Unternehmens zugeordnet.")
                    If ConfigurationManager.LetzteBeurteilungOeffnen = True Then
                        ConfigurationManager.LetzteBeurteilungID = -1
                    End If
                End If
            End If
            If rv = True Then
                If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                    Dim rvBerechtigung = BerechtigungPruefen(Nothing, True)
                    ' In Redaktion mode nothing is locked; missing rights downgrade the open to
                    ' read-only by setting Success to Nothing.
                    If Not rvBerechtigung Then rv.Success = Nothing : rv.Message = rvBerechtigung.Message
                Else
                    ' Outside Redaktion the lock decides between editing, read-only and refusal.
                    rv = AktuelleBeurteilung_Sperren()
                End If
                ' A refusal also clears the remembered last Id.
                If rv.Success = False Then
                    ConfigurationManager.LetzteBeurteilungID = -1
                    AuswahlDialog.SingleUse($"Die angeforderte Gefährdungsbeurteilung konnte nicht geöffnet werden.{vbNewLine}{rv.Message}", MsgBoxStyle.Exclamation, "Sperren")
                Else
                    ' Read-only: BearbeitungsModus Keiner and a message; otherwise editing mode.
                    If rv.Success Is Nothing Then
                        BearbeitungsModus = Bearbeitungsmodus.Keiner
                        AuswahlDialog.SingleUse($"{rv.Message}{vbNewLine}Die Beurteilung wird nur lesend geöffnet.", MsgBoxStyle.Exclamation, "Sperren")
                    Else
                        BearbeitungsModus = Bearbeitungsmodus.Bearbeiten
                    End If
                    ' The Id is remembered for the next start only when that setting is on.
                    If ConfigurationManager.LetzteBeurteilungOeffnen = True Then
                        ConfigurationManager.LetzteBeurteilungID = AktuelleBeurteilung.Id
                    Else
                        ConfigurationManager.LetzteBeurteilungID = -1
                    End If
                End If
            Else
                AuswahlDialog.SingleUse($"Die angeforderte Gefährdungsbeurteilung konnte nicht geladen werden.{vbNewLine}{rv.Message}", MsgBoxStyle.Exclamation, "Sperren")
            End If
        Catch ex As Exception
            rv.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        Finally
            Cursor = Cursors.Default
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Befehl zum internen Öffnen und Laden einer neuen oder ausgewählten Beurteilung aus der DB Laden und Sperren --> dann öffnen.
    ''' Parameterübergabe zum anzeigen aller Inhalte.
    ''' </summary>
    Private Sub BeurteilungOeffnenUndBearbeiten(Optional inhaltAnzeigen As Boolean = False)
        NLogger.Log.Trace("")
        ' Read-only opens (Success Nothing) are shown as well; BearbeitungsModus, set by
        ' BeurteilungOeffnen to Keiner or Bearbeiten, is passed on.
        Dim rv = BeurteilungOeffnen(Nothing)
        If rv.Success Is Nothing OrElse rv.Success Then
            'Es wurde eine Beurteilung geöffnet
            BeurteilungBearbeiten(BearbeitungsModus, inhaltAnzeigen)
            FilterOptionenAnpassen()
        End If
    End Sub

    ''' <summary>
    ''' Befehl zum internen Öffnen und Laden einer frisch angelegten oder geöffneten Beurteilung.
    ''' </summary>
    Public Sub BeurteilungBearbeiten(Optional bearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten, Optional inhaltAutomatischAnzeigen As Boolean = True)
        NLogger.Log.Trace("")
        Try
            ' Both sub-views are reset and loaded in the given mode before the code chooses which
            ' one to show.
            UnterbereicheInitialisieren()
            BeurteilungKopfzeile1.Laden(bearbeitungsModus)
            BeurteilungInhalteZeilen1.ZeilenFuerAktuelleBeurteilungLadenUndAnzeigen(bearbeitungsModus)
            ' When the content is not shown automatically, the header is shown and the content tab
            ' is enabled only when the required fields are filled.
            If inhaltAutomatischAnzeigen Then
                AktiverUnterbereich_InhalteAnzeigenFallsPflichtfelderOkSonstKopfzeile()
            Else
                AktiverUnterbereich = BeurteilungKopfzeile1.Name
                If BeurteilungKopfzeile1.PflichtfelderGefuellt(False) = True Then
                    Steuerungsmenu.BtnInhalte.Enabled = True
                Else
                    Steuerungsmenu.BtnInhalte.Enabled = False
                End If
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Befehl zum internen (neuen) Anlegen einer Beurteilung.
    ''' </summary>
    Public Sub BeurteilungAnlegen()
        NLogger.Log.Trace("")
        Try
            ' A new record starts in the header in Neuanlage mode with the content tab disabled;
            ' the BeurteilungNeuAngelegt handler continues after the header has saved.
            UnterbereicheInitialisieren()
            BeurteilungKopfzeile1.Laden(Globales.Bearbeitungsmodus.Neuanlage)
            AktiverUnterbereich = BeurteilungKopfzeile1.Name
            Steuerungsmenu.BtnInhalte.Enabled = False
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Befehl zum freigeben der aktuell geöffneten Beurteilung.
    ''' </summary>
    Public Sub BeurteilungSchliessen()
        NLogger.Log.Trace("")
        ' Does nothing until loaded. Releases the lock outside Redaktion, returns to the list,
        ' reselects the row that was selected, re-enables every tab and rebuilds the list from the
        ' database through FilterAnwenden(True).
        If IstGeladen = True Then
            Try

                ' The selection is read before anything changes so that it can be restored.
                Dim lstBu_Ids = AusgewaehlteBeurteilungenIds
                Dim lstDok_Ids = AusgewaehlteDokumenteIds
                Dim aktuelleBeurteilungId As Integer? = Nothing
                Dim aktuellesDokumentId As Integer? = Nothing
                If lstBu_Ids IsNot Nothing AndAlso lstBu_Ids.Count > 0 Then aktuelleBeurteilungId = lstBu_Ids.Select(Function(i) i).First
                If lstDok_Ids IsNot Nothing AndAlso lstDok_Ids.Count > 0 Then aktuellesDokumentId = lstDok_Ids.Select(Function(i) i).First

                ' A failed release is reported but the list is still shown; the remembered Id is
                ' cleared only after a successful release.
                If AktuellerBetriebsmodus <> Betriebsmodus.Redaktion Then
                    Dim rv = AktuelleBeurteilung_Freigeben()
                    If rv = False Then
                        AuswahlDialog.SingleUse($"Die Beurteilung wurde nicht freigegeben.{vbNewLine}{rv.Message}", MsgBoxStyle.Exclamation, "Freigeben")
                    Else
                        ConfigurationManager.LetzteBeurteilungID = -1 'Reset. Nur eine Öffnung direkt nach dem Start soll erfolgen und eine gewählte Beurteilung nur im laufenden Session offen gehalten werden.
                    End If
                Else
                    ConfigurationManager.LetzteBeurteilungID = -1 'Reset. Nur eine Öffnung direkt nach dem Start soll erfolgen und eine gewählte Beurteilung nur im laufenden Session offen gehalten werden.
                End If

                ' The list becomes the active view before the reload below.
                AktiverUnterbereich = BeurteilungListe.Name
                BeurteilungImGridAuswaehlen(aktuelleBeurteilungId)
                Steuerungsmenu.BtnSchliessen.Enabled = True
                Steuerungsmenu.BtnKopfzeile.Enabled = True
                Steuerungsmenu.BtnInhalte.Enabled = True
                Steuerungsmenu.BtnDokumente.Enabled = True
                ' With the list view active, FilterAnwenden rebuilds the assessment grids rather
                ' than the content lines.
                FilterAnwenden(True)
                RtfInfo.Rtf = Infotexte.BereichBeurteilungenUebersicht
                BrotkrumenpfadAktualisieren()
                FilterOptionenAnpassen()
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The panel title is the path of the open assessment's unit, or of the selected node, from
    ''' Organisationseinheit.BrotkrumenpfadErmitteln, followed by ": " and the assessment name while
    ''' one is open. It is empty when no node is found and "..." after an error.
    ''' </summary>
    Private Sub BrotkrumenpfadAktualisieren()
        NLogger.Log.Trace("")
        Try
            Dim tn As TreeNode
            If AktuelleBeurteilung IsNot Nothing Then
                tn = BaumknotenZuBeurteilungErmitteln(AktuelleBeurteilung)
            Else
                tn = TvBaum.SelectedNode
            End If
            If tn IsNot Nothing Then
                PnlBeurteilungenUndInfo.Text = Organisationseinheit.BrotkrumenpfadErmitteln(tn.Tag)
                If AktuelleBeurteilung IsNot Nothing Then _
                PnlBeurteilungenUndInfo.Text &= $": {AktuelleBeurteilung.Bezeichnung}"
            Else
                PnlBeurteilungenUndInfo.Text = ""
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            PnlBeurteilungenUndInfo.Text = "..."
        End Try
    End Sub

    ''' <summary>
    ''' Resets header and content views before a record is loaded into them.
    ''' </summary>
    Public Sub UnterbereicheInitialisieren()
        NLogger.Log.Trace("")
        BeurteilungKopfzeile1.Initialisieren()
        BeurteilungInhalteZeilen1.Initialisieren()
    End Sub

    ''' <summary>
    ''' The content view is shown only when the header's required fields are filled and the header
    ''' has no unsaved changes; otherwise the header is shown with the content tab disabled.
    ''' </summary>
    Public Sub AktiverUnterbereich_InhalteAnzeigenFallsPflichtfelderOkSonstKopfzeile()
        NLogger.Log.Trace("")
        If BeurteilungKopfzeile1.PflichtfelderGefuellt(False) = True And Not BeurteilungKopfzeile1.DatenGeaendert = True Then
            AktiverUnterbereich = BeurteilungInhalteZeilen1.Name
            Steuerungsmenu.BtnInhalte.Enabled = True
        Else
            AktiverUnterbereich = BeurteilungKopfzeile1.Name
            Steuerungsmenu.BtnInhalte.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Replaces the global AktuelleBeurteilung with a fresh load; on failure the global is set to
    ''' Nothing.
    ''' </summary>
    Private Function AktuelleBeurteilung_LadenVonId(beurteilungsId As Integer) As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue()
        AktuelleBeurteilung = New GefaehrdungsBeurteilung
        rv = AktuelleBeurteilung.LadenAusDB(beurteilungsId, Nothing)
        If rv.Success = False Then AktuelleBeurteilung = Nothing
        Return rv
    End Function

    ''' <summary>
    ''' Findet den passenden Knoten anhand des Tag-Werts, dessen Id der OrgId der übergebenen Gefaehrdungsbeurteilung entspricht
    ''' </summary>
    ''' <param name="bu">Gefaehrdungsbeurteilung</param>
    Private Function BaumknotenZuBeurteilungErmitteln(bu As GefaehrdungsBeurteilung) As TreeNode
        NLogger.Log.Trace("")
        Try
            ' All roots and their descendants are flattened into one list and the first node with
            ' the record's OrgId is returned; Nothing when none matches or after an error.
            Dim nodesPopulatedToSearch As New List(Of TreeNode)
            For Each knoten As TreeNode In TvBaum.Nodes
                nodesPopulatedToSearch.Add(knoten)
                AlleNachfahrenErmitteln(nodesPopulatedToSearch, knoten)
            Next
            For Each knoten As TreeNode In nodesPopulatedToSearch
                Dim ou = CType(knoten.Tag, Organisationseinheit)
                If (ou.Id = bu.OrgId) Then Return knoten
            Next
            Return Nothing
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Sperren und Freigeben"

    ''' <summary>
    ''' Sperren der aktuellen Beurteilung in der Datenbank
    ''' </summary>
    Private Function AktuelleBeurteilung_Sperren() As ReturnValue
        NLogger.Log.Trace("")
        'Das Ergebnis der Ausführung
        Dim _ergebnis As New ReturnValue(Nothing, "")

        ' Network edition only: Frei and FreiFuerAktuellenBenutzer go on to lock, the latter
        ' renewing the lock. FreiFuerAdmin asks, and "Nein" opens read-only. Gesperrt refuses and
        ' clears AktuelleBeurteilung. Users below Schreiben keep Success Nothing and so open
        ' read-only. The single-user edition and no open record return True.
        Try
            If Globales.AktuelleBeurteilung IsNot Nothing Then
                If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Then
                    'Im Mehrplatz wird ein direktes Sperren in der Datenbank vorgenommen.
                    Dim _sperrstatus As Globales.GefbuSperrstatus = Globales.AktuelleBeurteilung.SperrStatus
                    Dim _sperrtext As String = ""
                    ' The lock text names since when and by whom the record is locked, where
                    ' known, and starts the dialog and refusal texts.
                    If Globales.AktuelleBeurteilung.GesperrtAm.HasValue Or Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId.HasValue Then
                        _sperrtext = "Die Beurteilung ist" & If(Globales.AktuelleBeurteilung.GesperrtAm.HasValue, " seit " & Globales.AktuelleBeurteilung.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm"), "") &
                            If(Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId.HasValue, " durch '" & Benutzer.BenutzerlisteNameZuIdErmitteln(Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId), "") & "' gesperrt." & vbCrLf
                    End If

                    'Abfragen, ob die Beurteilung schon gesperrt ist.
                    Select Case _sperrstatus
                        Case Globales.GefbuSperrstatus.Frei
                            _ergebnis.Success = Nothing
                            _ergebnis.Message = "Die Beurteilung ist auf keinen Benutzer gesperrt."

                        Case Globales.GefbuSperrstatus.FreiFuerAdmin

                            ' An admin answering "Ja" leaves Success at Nothing, so the lock below
                            ' is taken.
                            If AuswahlDialog.SingleUse(_sperrtext & "Möchten Sie die Beurteilung auf sich sperren?",
                                New List(Of String) From {"Ja", "Nein"}, "Nein", "Nein", "Sperren") = "Nein" Then
                                _ergebnis.Success = Nothing
                                _ergebnis.Message = "Die Beurteilung wurde vom Administrator geöffnet aber nicht gesperrt."
                                GoTo fertig
                            End If

                        Case Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer
                            _ergebnis.Success = Nothing
                            _ergebnis.Message = "Die Beurteilung ist bereits auf diesen Benutzer gesperrt, die Sperrfrist sollte aber erneuert werden."

                        Case Globales.GefbuSperrstatus.Gesperrt
                            _ergebnis.Success = False
                            _ergebnis.Message = _sperrtext
                            ' The refused record no longer counts as open.
                            Globales.AktuelleBeurteilung = Nothing
                    End Select

                    '###############################################
                    'Durchführen des Sperrens in der Datenbank
                    '###############################################

                    'Nur, wenn der aktuelle Benutzer die Berechtigung hat, die Beurteilungen zu sperren.
                    If Globales.AktuellerBenutzer Is Nothing OrElse Globales.AktuellerBenutzer.Berechtigung < Globales.BenutzerBerechtigung.Schreiben Then
                        ' Without write rights nothing is locked; an otherwise possible lock turns
                        ' into a read-only open with this note.
                        If _ergebnis.Success Is Nothing Then _ergebnis.Message += vbCrLf & "Die Beurteilung kann nicht für Sie gesperrt werden, weil Sie nicht die entsprechenden Rechte besitzen."
                        GoTo fertig
                    End If

                    'Sperren der Beurteilung in der Datenbank durchführen
                    If _ergebnis.Success Is Nothing Then
                        ' Any remaining Nothing result is resolved by the database lock.
                        Dim _sperrergebnis As ReturnValue = Globales.AktuelleBeurteilung.Sperren(Globales.GefbuSperrgrund.InBearbeitung)

                        ' A failed lock refuses the open, except when the record was already
                        ' locked by this user: then it opens with True and a note that the lock
                        ' period was not renewed.
                        If _sperrergebnis = False Then
                            If _sperrstatus <> Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer Then
                                _ergebnis.SetValues(False, "Die Beurteilung konnte in der Datenbank nicht gesperrt werden." & vbCrLf & _sperrergebnis.Message)
                            Else
                                _ergebnis.SetValues(True, "Die Beurteilung ist bereits auf diesen Benutzer gesperrt, die Sperrfrist konnte aber nicht aktualisiert werden." & vbCrLf & _sperrergebnis.Message)
                            End If
                        Else
                            _ergebnis.SetValues(True, "Die Beurteilung wurde in der Datenbank erfolgreich gesperrt.")
                        End If
                    ElseIf _ergebnis.Success = True Then
                        'Lokale Sperre aktualisieren
                        Globales.AktuelleBeurteilung.GesperrtAm = Now
                    End If
                Else
                    'Im Einzelplatz muss nicht gesperrt werden.
                    _ergebnis.SetValues(True, "Die Beurteilung muss in der Einzelplatzfassung nicht gesperrt werden.")
                End If
            Else
                _ergebnis.SetValues(True, "Keine Beurteilung vorhanden, die gesperrt werden müsste.")
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            _ergebnis.SetValues(False, ex.Message)
        End Try

fertig:
        Return _ergebnis
    End Function

    ''' <summary>
    ''' Freigeben der aktuellen Beurteilung in der Datenbank
    ''' </summary>
    Private Function AktuelleBeurteilung_Freigeben() As ReturnValue
        NLogger.Log.Trace("")
        'Das Ergebnis der Ausführung
        Dim _ergebnis As New ReturnValue(Nothing, "")

        ' Network edition: FreiFuerAktuellenBenutzer and an admin answering "Ja" release the lock
        ' in the database. An admin answering "Nein" keeps it (True), Frei needs nothing (True),
        ' and a lock by someone else fails. For every open record, AktuelleBeurteilung is set to
        ' Nothing afterwards, even when the release failed.
        Try
            If Globales.AktuelleBeurteilung IsNot Nothing Then

                'Nur im Mehrplatz kann eine Beurteilung für den Multiuserbetrieb gesperrt werden.
                If ProgrammVerwaltung.ProduktFassung = Globales.ProduktFassung.Netzwerk Then
                    Dim _sperrstatus As Globales.GefbuSperrstatus = Globales.AktuelleBeurteilung.SperrStatus
                    Dim _sperrtext As String = ""
                    If Globales.AktuelleBeurteilung.GesperrtAm.HasValue Or Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId.HasValue Then
                        _sperrtext = "Der Datensatz ist" & If(Not Globales.AktuelleBeurteilung.GesperrtAm.HasValue, "", " seit " & Globales.AktuelleBeurteilung.GesperrtAm.Value.ToString("dd.MM.yyyy  HH:mm")) & " " &
                            If(Not Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId.HasValue, "", " durch " & Benutzer.BenutzerlisteNameZuIdErmitteln(Globales.AktuelleBeurteilung.GesperrtDurchBenutzerId)) & " gesperrt." & vbCrLf
                    End If

                    'Abfragen, ob die Beurteilung vom aktuellen Benutzer gesperrt ist.
                    Select Case _sperrstatus
                        Case Globales.GefbuSperrstatus.FreiFuerAdmin

                            If AuswahlDialog.SingleUse(_sperrtext & "Möchten Sie den Datensatz jetzt freigeben?", New List(Of String) From {"Ja", "Nein"}, "Nein", "Nein", "Freigeben") = "Nein" Then
                                'Der Adminstrator soll warum auch immer ermöglicht werden, den Datensatz zu öffnen, ohne ihn dabei freizugeben.
                                _ergebnis.SetValues(True, "Der Datensatz wurde vom Administrator nicht freigegeben.")
                            End If

                        Case Globales.GefbuSperrstatus.FreiFuerAktuellenBenutzer
                            _ergebnis.Success = Nothing
                            _ergebnis.Message = "Der Datensatz ist auf den aktuellen Benutzer gesperrt und muss freigegeben werden."

                        Case Globales.GefbuSperrstatus.Frei
                            _ergebnis.SetValues(True, "Der Datensatz ist bereits freigegeben, z.B. weil er nur lesend geöffnet wurde.")

                        Case Globales.GefbuSperrstatus.Gesperrt
                            _ergebnis.SetValues(False, "Der Datensatz ist auf einen anderen Benutzer gesperrt und kann deshalb nicht freigegeben werden.")
                    End Select

                    '###############################################
                    'Durchführen des Freigebens in der Datenbank
                    '###############################################
                    If _ergebnis.Success Is Nothing Then
                        'Freigeben der Beurteilung in der Datenbank durchführen
                        Dim _entsperrergebnis As ReturnValue = Globales.AktuelleBeurteilung.Entsperren()

                        ' A failed database release is reported to the caller with the database
                        ' message.
                        If _entsperrergebnis = False Then
                            _ergebnis.SetValues(False, "Der Datensatz konnte in der Datenbank nicht entsperrt werden." & vbCrLf & _entsperrergebnis.Message)
                        Else
                            _ergebnis.SetValues(True, "Der Datensatz wurde in der Datenbank erfolgreich entsperrt.")
                        End If
                    End If

                Else
                    'Im Einzelplatz muss nicht gesperrt werden.
                    _ergebnis.SetValues(True, "Der Datensatz muss in der Einzelplatzfassung nicht entsperrt werden.")
                End If

                'Die Sperre für die Anwendung aufheben
                Globales.AktuelleBeurteilung = Nothing

            Else
                _ergebnis.SetValues(True, "Kein Datensatz vorhanden, der entsperrt werden müsste.")
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            _ergebnis.SetValues(False, ex.Message)
        End Try

        Return _ergebnis
    End Function

#End Region

#Region "Ansichtsanpassung"

    ''' <summary>
    ''' Updates the toggle menu text from the Collapsed state and stores that state once loaded, so
    ''' applying it from the settings during Initialisieren does not write it back.
    ''' </summary>
    Private Sub PnlBaum_VisibleChanged(sender As Object, e As EventArgs) Handles PnlBaum.VisibleChanged

        If PnlBaum.Collapsed Then
            MiAnzeige_ToggleBaum.Text = "&Strukturbaum ausblenden"
        Else
            MiAnzeige_ToggleBaum.Text = "&Strukturbaum einblenden"
        End If

        If IstGeladen Then ConfigurationManager.BaumAnzeigen = PnlBaum.Collapsed
    End Sub

    ''' <summary>
    ''' Same pattern for the info panel.
    ''' </summary>
    Private Sub PnlInfo_VisibleChanged(sender As Object, e As EventArgs) Handles PnlInfoBeurteilungen.VisibleChanged

        If PnlInfoBeurteilungen.Collapsed Then
            MiAnzeige_ToggleInfo.Text = "&Infobereich ausblenden"
        Else
            MiAnzeige_ToggleInfo.Text = "&Infobereich einblenden"
        End If

        If IstGeladen Then ConfigurationManager.InfoAnzeigenBeurteilungen = PnlInfoBeurteilungen.Collapsed

    End Sub

    ''' <summary>
    ''' Same pattern for the filter panel.
    ''' </summary>
    Private Sub PnlFilter_VisibleChanged(sender As Object, e As EventArgs) Handles PnlFilter.VisibleChanged

        If PnlFilter.Collapsed Then
            MiAnzeige_ToggleFilter.Text = "&Filter ausblenden"
        Else
            MiAnzeige_ToggleFilter.Text = "&Filter einblenden"
        End If

        If IstGeladen Then
            ConfigurationManager.FilterAnzeigen = PnlFilter.Collapsed
        End If
    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Alle Inhalte der Menus einfärben, die Einträge in den Menus anpassen
    ''' </summary>
    Private Shadows Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")
        'Alle im Menu 'Bereiche' vorhandenen Menus einfärben.
        MsMenueBeurteilungen.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
        ' Every top-level item is taken to be a ToolStripMenuItem. Font, back and fore colour come
        ' from the active scheme's enabled or disabled style according to the item's Enabled
        ' state; any Enabled change of these menus calls this again.
        For Each Menueeinrag As ToolStripMenuItem In MsMenueBeurteilungen.Items
            'Das Untermenu an die eingestellte Farbgebung anpassen.
            If Menueeinrag.Enabled Then
                'Das Untermenu ist aktivierbar
                Menueeinrag.Font = New Font(Menueeinrag.Font, Globales.AngewendetesFarbschema.UntermenueAktivierbar.Schriftformat)
                Menueeinrag.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
                Menueeinrag.ForeColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Vordergrund
            Else
                'Der Untermenueeintrag ist inaktiv
                Menueeinrag.Font = New Font(Menueeinrag.Font, Globales.AngewendetesFarbschema.UntermenueInaktiv.Schriftformat)
                Menueeinrag.BackColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Hintergrund
                Menueeinrag.ForeColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Vordergrund
            End If
        Next
    End Sub

    ''' <summary>
    ''' Drucken der ausgewählten Beurteilung/anzeigten Kindbeurteilungen/ausgewählte Kindbeurteilungen
    ''' </summary>
    Private Sub Drucken()
        NLogger.Log.Trace("")
        ' With an assessment open, only that record goes to the print dialog. Otherwise the
        ' displayed records are ordered by their unit's position in a list that starts with the
        ' selected unit, then by name, and numbered 0, 1, 2 in that order. For example, the
        ' selected unit (index 0) with "B" and "A" and a sub-unit (index 1) with "C" gives A=0,
        ' B=1, C=2.
        Try
            'Daten für den Druck der Druckliste hinzufügen
            Dim Datensätze As New List(Of GefaehrdungsBeurteilung)
            Dim markierteDatensätze As New List(Of GefaehrdungsBeurteilung)

            If BeurteilungInhalteZeilen1.Visible Or BeurteilungKopfzeile1.Visible Then
                'Es ist die Beurteilung ausgewählt.
                Datensätze.Add(Globales.AktuelleBeurteilung)
                markierteDatensätze.Add(Globales.AktuelleBeurteilung)
            Else
                'Es ist ein Strukturbaumobjekt ausgewählt.
                'Unter einer Beurteilung ist nichts drunter, also ausschliesslich Organisationseinheit
                Dim Organisationseinheiten As New List(Of Organisationseinheit)
                Organisationseinheiten.Add(TvBaum.SelectedNode.Tag)
                ' The units after the selected one come from Organisationseinheit.ListeLadenAusDB
                ' for the selected unit's Id.
                Organisationseinheiten.AddRange(Organisationseinheit.ListeLadenAusDB(CType(TvBaum.SelectedNode.Tag, Organisationseinheit).Id, 0, True, True))

                Datensätze.AddRange(AngezeigteGefaehrdungsbeurteilungen)
                'Sortierreihenfolge der Beurteilungen aus dem Strukturbaum übernehmen
                For Each beurteilung As GefaehrdungsBeurteilung In Datensätze
                    ' A record whose unit is not in the list gets −1 and sorts first.
                    beurteilung.Sortierreihenfolge = Organisationseinheiten.IndexOf(Organisationseinheiten.Find(Function(x) x.Id = beurteilung.OrgId))
                Next
                'Beurteilungen nach Strukturbaum sortieren und beurteilungsinterne Sortierung festlegen.
                Datensätze = Datensätze.OrderBy(Function(x) x.Sortierreihenfolge).ThenBy(Function(y) y.Bezeichnung).ToList
                'Sortierreihenfolge neu über die sortierte Liste providen
                For Each beurteilung As GefaehrdungsBeurteilung In Datensätze
                    ' Renumbers along the sorted list, looking each record up by Id.
                    beurteilung.Sortierreihenfolge = Datensätze.IndexOf(Datensätze.Find(Function(x) x.Id = beurteilung.Id))
                Next
                ' Both lists receive the same displayed records here.
                markierteDatensätze.AddRange(AngezeigteGefaehrdungsbeurteilungen)
            End If

            Using druckdialog As New Druckdialog
                druckdialog.DatensaetzeAngezeigt = Datensätze
                druckdialog.DatensaetzeAusgewaehlt = markierteDatensätze
                druckdialog.ShowDialog()
            End Using
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The grid width follows its panel.
    ''' </summary>
    Private Sub PnlBeurteilungenDirektZugeordnet_Resize(sender As Object, e As EventArgs) Handles PnlBeurteilungenDirektZugeordnet.Resize
        DgvBeurteilungenDirekt.Width = PnlBeurteilungenDirektZugeordnet.Width
    End Sub

    ''' <summary>
    ''' The grid width follows its panel.
    ''' </summary>
    Private Sub PnlBeurteilungenUntergeordnet_Resize(sender As Object, e As EventArgs) Handles PnlBeurteilungenUntergeordnet.Resize
        DgvBeurteilungenUntergeordnet.Width = PnlBeurteilungenUntergeordnet.Width
    End Sub

    ''' <summary>
    ''' Shows wizard step 5 again when the list view is the front-most child of its parent (index
    ''' 0), and step 4 when the template picker is front-most and shown.
    ''' </summary>
    Public Sub WizardWiederAnzeigen()

        If BeurteilungListe.Parent.Controls.GetChildIndex(BeurteilungListe) = 0 AndAlso Globales.WizardSchritt5Anzeigen Then
            'Schritt 5 anzeigen
            Globales.WizardAnzeigen(5, Me.ParentForm)
        End If

        If ScMusterauswahl.Parent.Controls.GetChildIndex(ScMusterauswahl) = 0 AndAlso MusterAuswahlAnzeigen Then
            'Wizard für Musterauswahl anzeigen
            Globales.WizardAnzeigen(4, Me.ParentForm)
        End If

    End Sub

#End Region

#Region "Steuerungsmenu"

    ''' <summary>
    ''' Places the non-modal filter dialog just below the Filter button and shifts it left when it
    ''' would cross the right edge of that screen's working area. For example, with the button at X
    ''' 1800, a dialog 300 wide and a working area from 0 to 1920, 1800 + 300 &gt; 1920, so X
    ''' becomes 1620. Only the right edge is adjusted.
    ''' </summary>
    Private Sub Filter_Click(sender As Object, e As EventArgs)
        'Zeige den Filterdialog an.
        With FilterDialog
            .StartPosition = FormStartPosition.Manual

            'Standardposition: Filter direkt unter dem Filter-Button anzeigen
            .Location = Steuerungsmenu.BtnFilter.PointToScreen(Point.Empty)
            Dim X As Integer = .Location.X
            Dim Y As Integer = .Location.Y + Steuerungsmenu.BtnFilter.Height
            'Rechnert prüfen, ob das Fenster innerhalb des Bildschrimbereichs angezeigt werden kann.
            Dim Bildschirmbereich As Rectangle = Screen.FromPoint(.Location).WorkingArea
            If X + .Width > Bildschirmbereich.X + Bildschirmbereich.Width Then
                'Das Fenster wird rechts aus dem Bildschirm herausragen, verschieben.
                X = Bildschirmbereich.X + Bildschirmbereich.Width - .Width
            End If
            .Location = New Point(X, Y)

            ' The dialog receives the current filter state and whether the filter panel is
            ' expanded.
            .IstGefiltert = Filter.IstGefiltert
            .IstEingeblendet = Not PnlFilter.Collapsed

            ' Show, not ShowDialog: the dialog stays open next to the panel and reports through
            ' its event.
            .Show()
        End With
    End Sub

    Private Sub UnterbereichWechsel_Liste()
        UnterbereichWechseln_Liste()
    End Sub

    Private Sub UnterbereichWechsel_Kopfdaten()
        UnterbereichWechseln_Kopfzeile()
    End Sub

    Private Sub UnterbereichWechsel_Zeilen()
        UnterbereichWechseln_Inhalte()
    End Sub

    Private Sub UnterbereichWechsel_Dokumente()
        UnterbereichWechseln_Dokumente()
    End Sub

    ''' <summary>
    ''' Same placement as Filter_Click, under the Zoom button.
    ''' </summary>
    Private Sub ZoomMenu_Click(sender As Object, e As EventArgs)
        'Zeige das Zoom-Formular an.
        With ZoomDialog
            .StartPosition = FormStartPosition.Manual

            'Standardposition: Standart direkt unter dem Button anzeigen
            .Location = Steuerungsmenu.BtnZoom.PointToScreen(Point.Empty)
            Dim X As Integer = .Location.X
            Dim Y As Integer = .Location.Y + Steuerungsmenu.BtnZoom.Height
            'Rechnert prüfen, ob das Fenster innerhalb des Bildschrimbereichs angezeigt werden kann.
            Dim Bildschirmbereich As Rectangle = Screen.FromPoint(.Location).WorkingArea
            If X + .Width > Bildschirmbereich.X + Bildschirmbereich.Width Then
                'Das Fenster wird rechts aus dem Bildschirm herausragen, verschieben.
                X = Bildschirmbereich.X + Bildschirmbereich.Width - .Width
            End If
            .Location = New Point(X, Y)

            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Same placement as Filter_Click, under the view button.
    ''' </summary>
    Private Sub InhalteAnsicht_Click(sender As Object, e As EventArgs)
        'Zeige das Ansicht-Formular an.
        With AnsichtDialog
            .StartPosition = FormStartPosition.Manual

            'Standardposition: Ansicht direkt unter dem Button anzeigen
            .Location = Steuerungsmenu.BtnAnsicht.PointToScreen(Point.Empty)
            Dim X As Integer = .Location.X
            Dim Y As Integer = .Location.Y + Steuerungsmenu.BtnAnsicht.Height
            'Rechnert prüfen, ob das Fenster innerhalb des Bildschrimbereichs angezeigt werden kann.
            Dim Bildschirmbereich As Rectangle = Screen.FromPoint(.Location).WorkingArea
            If X + .Width > Bildschirmbereich.X + Bildschirmbereich.Width Then
                'Das Fenster wird rechts aus dem Bildschirm herausragen, verschieben.
                X = Bildschirmbereich.X + Bildschirmbereich.Width - .Width
            End If
            .Location = New Point(X, Y)

            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Acts only when the panel becomes visible: reopens the current or last assessment and
    ''' refreshes menu enabling for the current rights.
    ''' </summary>
    Private Sub ToggleBeurteilung()
        If Me.Visible Then
            LetzteBeurteilungOeffnen()
            AnzeigeUmschalten()
        End If
    End Sub


    ''' <summary>
    ''' Each toggle flips the panel's Collapsed state; the panel's VisibleChanged handler updates
    ''' the menu text and the settings.
    ''' </summary>
    Private Sub ToggleBaum()
        PnlBaum.Collapsed = Not PnlBaum.Collapsed
    End Sub

    Private Sub ToggleInfoBereich()
        PnlInfoBeurteilungen.Collapsed = Not PnlInfoBeurteilungen.Collapsed
    End Sub

    Private Sub ToggleFilterBereich()
        PnlFilter.Collapsed = Not PnlFilter.Collapsed
    End Sub

    Private Sub Drucken_Click(sender As Object, e As EventArgs)
        Drucken()
    End Sub

    Private Sub FarbschemaAnwenden_Reaktion(sender As Object, e As EventArgs)
        FarbschemaAnwenden()
    End Sub

    Private Sub FarbschemaAnwenden_Reaktion_Scrollbar(sender As Object, e As EventArgs)
        FarbschemaAnwenden()
    End Sub

    Private Sub FarbschemaAnwenden_Reaktion_NeueFarbschemen(sender As Object, e As EventArgs)
        FarbschemaAnwenden()
    End Sub

    Private Sub FarbschemaAnwenden_Reaktion_NeueFarbschemenZuweisen(sender As Object, e As EventArgs)
        FarbschemaAnwenden()
    End Sub

#End Region

#Region "BeurteilungKlick"

    ''' <summary>
    ''' Menübalken einstellen 
    ''' </summary>
    Private Sub MenuAktualisieren_Beurteilungsliste(sender As Object, e As EventArgs)
        ' List actions (new, open, copy, cut, delete) are enabled only in the list view; paste
        ' also needs assessments on the clipboard; Close only outside the list; the content
        ' submenu only in the content view.
        MiBeurteilung_Inhalt.Enabled = BeurteilungInhalteZeilen1.Visible


        MiBeurteilung_Ausschneiden.Enabled = BeurteilungListe.Visible
        If ZuKopierendeElemente IsNot Nothing AndAlso ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung Then
            MiBeurteilung_Einfuegen.Enabled = BeurteilungListe.Visible
        Else
            MiBeurteilung_Einfuegen.Enabled = False
        End If

        MiBeurteilung_Kopieren.Enabled = BeurteilungListe.Visible
        MiBeurteilung_Loeschen.Enabled = BeurteilungListe.Visible
        MiBeurteilung_Neu.Enabled = BeurteilungListe.Visible
        MiBeurteilung_Oeffnen.Enabled = BeurteilungListe.Visible

        MiBeurteilung_Schliessen.Enabled = Not BeurteilungListe.Visible
    End Sub

    Private Sub MenuAktualisieren_Beurteilung(sender As Object, e As EventArgs) Handles TvBaum.AfterSelect
        ' Hooked to tree selection and (in AddHandlers) the visibility of both views, so the menu
        ' follows every view switch.
        MiBeurteilung.Enabled = BeurteilungListe.Visible Or BeurteilungKopfzeile1.Visible Or BeurteilungInhalteZeilen1.Visible
    End Sub

    Private Sub BtnBeurteilungen_Clear_Click(sender As Object, e As EventArgs)
        BeurteilungenLeerAktion()
    End Sub

    Private Sub BtnDokumente_Clear_Click(sender As Object, e As EventArgs)
        DokumenteLeerAktion()
    End Sub

    Private Sub Cms_Baum_Opening(sender As Object, e As CancelEventArgs)
        ' CmsBaum.Show unten löst Opening unter Mono erneut aus: dann nichts tun
        Static imOeffnen As Boolean
        ' imOeffnen is Static, so it keeps its value between calls and blocks the nested Opening.
        If imOeffnen Then Exit Sub
        imOeffnen = True
        'CMS Baum Einfügen einstellen
        If ZuKopierendeElemente IsNot Nothing Then
            CmsBaum_Einfuegen.Enabled = True
        Else
            CmsBaum_Einfuegen.Enabled = False
        End If

        'Beim Rechtsclick merken, wo der Punkt ist
        Try
            ' The menu is shown at the cursor when the right-click hit the selected node,
            ' otherwise just below the node's left edge.
            If TvBaum.SelectedNode IsNot Nothing Then
                Dim clientZeigerPosition As Point = TvBaum.PointToClient(MousePosition)
                Dim relativePosition As New Point(0, TvBaum.SelectedNode.Bounds.Height)
                Dim positionNachAktion As New Point(TvBaum.SelectedNode.Bounds.X + relativePosition.X, TvBaum.SelectedNode.Bounds.Y + relativePosition.Y)

                'Wenn der Mausklick innerhalb des Knotens erfolgt, sofort Menü dort anzeigen.
                'Ansonsten macht es Sinn, das Menü rechtsbündig zur Ausgangsposition - unterhalb des Knotens anzuzeigen.
                If TvBaum.SelectedNode.Bounds.Contains(clientZeigerPosition) Then
                    CmsBaum.Show(TvBaum, clientZeigerPosition)
                Else
                    CmsBaum.Show(TvBaum, positionNachAktion)
                End If

            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        ' Cleared only after Show has returned, so the nested Opening it raised has already been
        ' ignored.
        imOeffnen = False
    End Sub

#End Region

#Region "DgvClickContextMenu_Opening"

    ''' <summary>
    ''' The grid menu's paste item is enabled only while assessments are on the clipboard; runs on
    ''' selection change and on menu opening.
    ''' </summary>
    Private Sub MenuAktualisieren_BeurteilungenDirektAktiv(sender As Object, e As EventArgs) Handles DgvBeurteilungenDirekt.SelectionChanged
        'Einfügen Context Menu einstellen
        If ZuKopierendeElemente IsNot Nothing Then
            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.Beurteilung Then
                CmsDgvBeurteilungenDirekt_Einfuegen.Enabled = True
                Return
            End If
        End If
        CmsDgvBeurteilungenDirekt_Einfuegen.Enabled = False
    End Sub

    ''' <summary>
    ''' The document grid's paste item is enabled only while links are on the clipboard.
    ''' </summary>
    Private Sub MenuAktualisieren_DokumenteDirektAktiv(sender As Object, e As EventArgs) Handles DgvDokumenteDirekt.SelectionChanged
        'Einfügen Context Menu einstellen
        If ZuKopierendeElemente IsNot Nothing Then
            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument Then
                CmsDgvDokumenteDirekt_Einfuegen.Enabled = True
                Return
            End If
        End If
        CmsDgvDokumenteDirekt_Einfuegen.Enabled = False
    End Sub

#End Region

#Region "Dokumentklick_ContextMenu"

    ''' <summary>
    ''' Used for the Documents drop-down in the menu bar: the actions are enabled only in the
    ''' documents view, while paste depends only on links being on the clipboard, in any view.
    ''' </summary>
    Private Sub CmsDgvDokumente_Opening(sender As Object, e As EventArgs)

        MiDokumente_Ausschneiden.Enabled = DokumenteListe.Visible
        MiDokumente_Bearbeiten.Enabled = DokumenteListe.Visible

        If ZuKopierendeElemente IsNot Nothing AndAlso ZuKopierendeElementeTyp = Globales.KopierElementTyp.Dokument Then
            MiDokumente_Einfuegen.Enabled = True
        Else
            MiDokumente_Einfuegen.Enabled = False
        End If
        MiDokumente_Kopieren.Enabled = DokumenteListe.Visible
        MiDokumente_Loeschen.Enabled = DokumenteListe.Visible
        MiDokumente_Neu.Enabled = DokumenteListe.Visible
        MiDokumente_Oeffnen.Enabled = DokumenteListe.Visible
    End Sub

#End Region

#Region "Organisationsstruktur"

    ''' <summary>
    ''' Unit paste in the menu bar is enabled only while a unit is on the clipboard.
    ''' </summary>
    Private Sub MenuAktualisieren_OeEinfuegenZiel(sender As Object, e As EventArgs)
        If ZuKopierendeElemente IsNot Nothing Then
            If ZuKopierendeElementeTyp = Globales.KopierElementTyp.OE Then
                MiOrganisationsstruktur_OeEinfuegen.Enabled = True
                Return
            End If
        End If
        MiOrganisationsstruktur_OeEinfuegen.Enabled = False
    End Sub

    ''' <summary>
    ''' Menu bar and tree menu copy and cut both reach OeKopieraktionInitialisieren.
    ''' </summary>
    Private Sub OeKopieren(sender As Object, e As EventArgs)
        OeKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
    End Sub

    Private Sub OeVerschieben(sender As Object, e As EventArgs)
        OeKopieraktionInitialisieren(Globales.KopierAktionsTyp.Verschieben)
    End Sub

    Private Sub BaumKnotenSortierungNachOben(sender As Object, e As EventArgs)
        BaumKnotenNachObenVerschieben()
    End Sub

    Private Sub BaumKnotenSortierungNachUnten(sender As Object, e As EventArgs)
        BaumKnotenNachUntenVerschieben()
    End Sub

#End Region

#Region "Beurteilungen"

    ''' <summary>
    ''' Both open entries show the selected assessment with its content.
    ''' </summary>
    Private Sub BeurteilungBearbeitenContextMenu_CLick(sender As Object, e As EventArgs)
        BeurteilungOeffnenUndBearbeiten(True)
    End Sub

    Private Sub BeurteilungBearbeitenMenu_CLick(sender As Object, e As EventArgs)
        BeurteilungOeffnenUndBearbeiten(True)
    End Sub

    Private Sub BeurteilungenKopieren(sender As Object, e As EventArgs)
        BeurteilungKopieraktionInitialisieren(Globales.KopierAktionsTyp.Kopieren)
    End Sub

#End Region

#Region "Enum für die Views"

    ''' <summary>
    ''' States of the empty-grid hints. AllesLeer means the unit has no records at all;
    ''' EingeblendetLeerGefiltert means records exist but the filter hides every one. The values are
    ''' only compared, never calculated.
    ''' </summary>
    Private Enum LeerZustand
        <Description("-")>
        AllesOK = 0
        <Description("Zu dieser Organisationseinheit sind noch keine Beurteilungen erfasst." & vbNewLine & vbNewLine &
                     "Klicken Sie HIER um einer erste Beurteilung zu erstellen." & vbNewLine & vbNewLine &
                     "Weitere Beurteilungen können über [ Beurteilung > Neue Beurteilung anlegen ] erstellt werden.")>
        AllesLeer = 1
        <Description("In dieser OE sind keine Beurteilungen vorhanden, die auf den eingestellten Filter passen." & vbNewLine & vbNewLine &
                     "Ändern Sie den Filter, damit Zeilen angezeigt werden können.")>
        EingeblendetLeerGefiltert = 5
    End Enum

#End Region

#Region "OE, Organisationseinheiten: Schließen"
    ''' <summary>
    ''' Signature of UnternehmenGeschlossen, raised by OeLoeschen with the Id of the deleted
    ''' company.
    ''' </summary>
    Public Delegate Sub UnternehmenGeschlossenEventHandler(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs)

#End Region

End Class
