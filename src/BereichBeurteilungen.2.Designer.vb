Partial Class BereichBeurteilungen
    Inherits Basiselement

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
