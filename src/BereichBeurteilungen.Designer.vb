Partial Class BereichBeurteilungen
    Inherits GefBU_ALLEVAN.Basiselement

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    '@@INIT@@


    Friend WithEvents ScBasis As AllevanC1SplitContainer
    Friend WithEvents PnlBaum As AllevanC1SplitterPanel
    Friend WithEvents PnlBeurteilungenUndFilterUndInfo As AllevanC1SplitterPanel
    Friend WithEvents ScBeurteilungenUndInfoUndFilter As AllevanC1SplitContainer
    Friend WithEvents PnlBeurteilungenUndInfo As AllevanC1SplitterPanel
    Friend WithEvents PnlFilter As AllevanC1SplitterPanel
    Friend WithEvents TvBaum As TreeView
    Friend WithEvents MsMenueBeurteilungen As MenuStrip
    Friend WithEvents MiAnzeige As ToolStripMenuItem
    Friend WithEvents MiAnzeige_ToggleBaum As ToolStripMenuItem
    Friend WithEvents MiAnzeige_ToggleFilter As ToolStripMenuItem
    Friend WithEvents MiAnzeige_ToggleInfo As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeNeu As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeLoeschen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Neu As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Oeffnen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Kopieren As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeKopieren As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeBearbeiten As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeAusschneiden As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeEinfuegen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Ausschneiden As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Einfuegen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Loeschen As ToolStripMenuItem
    Friend WithEvents CmsBaum As ContextMenuStrip
    Friend WithEvents CmsBaum_OeNeu As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeBearbeiten As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeAusschneiden As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeKopieren As ToolStripMenuItem
    Friend WithEvents CmsBaum_Einfuegen As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeLoeschen As ToolStripMenuItem
    Friend WithEvents CmsBaum_Trenner03 As ToolStripSeparator
    Friend WithEvents CmsBaum_Trenner04 As ToolStripSeparator
    Friend WithEvents CmsBaum_OeVerschiebenHoch As ToolStripMenuItem
    Friend WithEvents CmsBaum_OeVerschiebenRunter As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_Trenner01 As ToolStripSeparator
    Friend WithEvents MiOrganisationsstruktur_Trenner02 As ToolStripSeparator
    Friend WithEvents MiOrganisationsstruktur_OeVerschiebenHoch As ToolStripMenuItem
    Friend WithEvents MiOrganisationsstruktur_OeVerschiebenRunter As ToolStripMenuItem
    Private WithEvents C1CommandLink3 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents ScBeurteilungenUndInfo As AllevanC1SplitContainer
    Friend WithEvents PnlBeurteilungen As AllevanC1SplitterPanel
    Friend WithEvents BeurteilungListe As AllevanC1SplitContainer
    Friend WithEvents PnlBeurteilungenDirektZugeordnet As AllevanC1SplitterPanel
    Friend WithEvents DgvBeurteilungenDirekt As AllevanDataGridView
    Friend WithEvents PnlBeurteilungenUntergeordnet As AllevanC1SplitterPanel
    Friend WithEvents DgvBeurteilungenUntergeordnet As AllevanDataGridView
    Friend WithEvents PnlInfoBeurteilungen As AllevanC1SplitterPanel
    Friend WithEvents MiDrucken As ToolStripMenuItem
    Friend WithEvents LblHinweisBaum As Label
    Friend WithEvents PnlInfoBeurteilungenInnen As AllevanPanel
    Friend WithEvents CmsBaum_BuNeu As ToolStripMenuItem
    Friend WithEvents CmsBaum_Trenner02 As ToolStripSeparator
    Friend WithEvents MusterAuswahl As BereichBeurteilungenMusterauswahl
    Friend WithEvents Filter As BereichBeurteilungenFilter
    Friend WithEvents Steuerungsmenu As BereichBeurteilungenSteuerungsmenu

    Friend WithEvents ScMusterauswahl As AllevanC1SplitContainer
    Friend WithEvents PnlMusterauswahl As AllevanC1SplitterPanel
    Friend WithEvents PnlInfoMusterauswahl As AllevanC1SplitterPanel
    Friend WithEvents PnlInfoMusterauswahlInnen As AllevanPanel
    Friend WithEvents RtfInfoMusterauswahl As RichTextBox
    Friend WithEvents RtfInfo As RichTextBox
    Friend WithEvents CmsDgvBeurteilungenDirekt As ContextMenuStrip
    Friend WithEvents CmsDgvBeurteilungenDirekt_Neu As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Trenner01 As ToolStripSeparator
    Friend WithEvents CmsDgvBeurteilungenDirekt_Oeffnen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Trenner02 As ToolStripSeparator
    Friend WithEvents CmsDgvBeurteilungenDirekt_Kopieren As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Ausschneiden As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Einfuegen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenDirekt_Loeschen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet As ContextMenuStrip
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Neu As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Trenner01 As ToolStripSeparator
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Oeffnen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Trenner02 As ToolStripSeparator
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Kopieren As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Ausschneiden As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Einfuegen As ToolStripMenuItem
    Friend WithEvents CmsDgvBeurteilungenUntergeordnet_Loeschen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileNeuKatalog As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileNeuLeer As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileBearbeiten As ToolStripMenuItem

    Friend WithEvents MiBeurteilung_Inhalt_ZeileKopieren As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileKopieEinfuegen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileLöschen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileVerschiebenHoch As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileVerschiebenRunter As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Inhalt_ZeileAusblenden As ToolStripMenuItem
    Friend WithEvents BtnBeurteilungenLeerInfo As AllevanButton
    Friend WithEvents BeurteilungInhalteZeilen1 As BeurteilungInhalte
    Friend WithEvents BeurteilungKopfzeile1 As BeurteilungKopfzeile
    Friend WithEvents MiBeurteilung_Schliessen As ToolStripMenuItem

    Friend WithEvents DokumenteListe As AllevanC1SplitContainer
    Friend WithEvents PnlDokumenteDirekt As AllevanC1SplitterPanel
    Friend WithEvents BtnDokumenteLeerInfo As AllevanButton

    Friend WithEvents DgvDokumenteDirekt As AllevanDataGridView
    Friend WithEvents PnlDokumenteUntergeordnet As AllevanC1SplitterPanel
    Friend WithEvents DgvDokumenteUntergeordnet As AllevanDataGridView
    Friend WithEvents MiDokumente As ToolStripMenuItem
    Friend WithEvents MiDokumente_Neu As ToolStripMenuItem
    Friend WithEvents MiDokumente_Oeffnen As ToolStripMenuItem
    Friend WithEvents MiDokumente_Kopieren As ToolStripMenuItem
    Friend WithEvents MiDokumente_Ausschneiden As ToolStripMenuItem
    Friend WithEvents MiDokumente_Einfuegen As ToolStripMenuItem
    Friend WithEvents MiDokumente_Loeschen As ToolStripMenuItem
    Friend WithEvents MiBeurteilung_Trenner01 As ToolStripSeparator
    Friend WithEvents MiBeurteilung_Trenner02 As ToolStripSeparator
    Friend WithEvents MiBeurteilung_Trenner03 As ToolStripSeparator
    Friend WithEvents MiDokumente_Trenner01 As ToolStripSeparator
    Friend WithEvents MiDokumente_Bearbeiten As ToolStripMenuItem
End Class
