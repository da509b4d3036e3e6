Option Strict Off

Imports System.Drawing.Drawing2D
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Progress
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class BereichBeurteilungen
    Inherits Basiselement

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents ColDokumenteDirektId As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteDirektBeschreibung As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteDirektPfad As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteDirektErstelltDurch As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteDirektGeaendertAm As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The subordinate document grid has OrgId and OrgBezeichnung columns that the direct grid
    ''' lacks, because its rows can belong to different sub-units.
    ''' </summary>
    Friend WithEvents ColDokumenteUntergeordnetId As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetOrgId As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetOrgBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetBeschreibung As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetPfad As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetErstelltDurch As DataGridViewTextBoxColumn
    Friend WithEvents ColDokumenteUntergeordnetGeaendertAm As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenDirektId As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenDirektBezeichnung As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenDirektBearbeitungsstand As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenDirektErstelltDurch As DataGridViewTextBoxColumn
    Friend WithEvents ColBeurteilungenDirektGeaendertAm As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The subordinate assessment grid likewise adds OrgId and OrgBezeichnung columns, naming the
    ''' unit each row belongs to.
    ''' </summary>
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

    ' Anzeigen
    Private _AktivesBeurteilungsDataGridView As AllevanDataGridView    ' Das aktive DataGridView für Beurteilungen
    Private _AktivesDokumenteDataGridView As AllevanDataGridView    ' Das aktive DataGridView für Dokumente

    ' Inhaltsbereiche
    Private _WurzelknotenUnternehmen As TreeNode    ' Der Wurzelknoten des Unternehmens

    ' Kopierte Objekte

    ' Angezeigte Referenzen (man spart sich bei jeder Änderung das ermitteln der Listen aus der Organisationseinheit)

    ' Dialoge

    ' Bearbeitungsmodus

    ' Events, die nach Außen gereicht werden müssen
    Public Event UnternehmenGeschlossen As UnternehmenGeschlossenEventHandler

#End Region

End Class
