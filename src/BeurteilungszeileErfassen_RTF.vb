<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class BeurteilungszeileErfassen_RTF
    Inherits BasisForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BtnRtfInfotexteToggle As AllevanButton
    Friend WithEvents BtnSchließen As AllevanButton
    Friend WithEvents StatusmeldungStrip As StatusStrip
    Friend WithEvents Statusmeldung As ToolStripStatusLabel
    Friend WithEvents RtfGefaehrdung As AllevanRichTextbox
    Friend WithEvents RtfSchutzmassnahmen As AllevanRichTextbox
    Friend WithEvents RtfInfotexte As AllevanRichTextbox
    Friend WithEvents GrpKommentar As System.Windows.Forms.GroupBox
    Friend WithEvents TxtKommentar As AllevanTextbox
    Friend WithEvents TsFormatierungGefaehrdung As ToolStrip
    Friend WithEvents BtnRtfGefaehrdungFett As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungKursiv As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungFormatierung As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungUnterstrichen As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungTextfarbe As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungAufzaehlung As ToolStripButton
    Friend WithEvents BtnRtfGefaehrdungNummerierung As ToolStripButton
    Friend WithEvents PnlLesezeichen As AllevanPanel
    Friend WithEvents BtnLesezeichenBearbeiten As Button
    Friend WithEvents AllevanLesezeichenSymbol3 As AllevanLesezeichenSymbol
    Friend WithEvents AllevanLesezeichenSymbol2 As AllevanLesezeichenSymbol
    Friend WithEvents AllevanLesezeichenSymbol1 As AllevanLesezeichenSymbol
    Friend WithEvents AllevanLesezeichenSymbolLetzteBearbeitung As AllevanLesezeichenSymbol
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnMassnahmeMailTo As AllevanButton
    Friend WithEvents BtnWirksamkeitskontrolleMailTo As AllevanButton
    Friend WithEvents BtnMassnahmeMailToKalender As AllevanButton
    Friend WithEvents BtnWirksamkeitskontrolleMailToKalender As AllevanButton
    Friend WithEvents TTip As ToolTip
    Friend WithEvents BtnKiChatGefaehrdung As Button
    Friend WithEvents BtnKiSucheGefaehrdung As Button
    Friend WithEvents BtnKiSucheSchutzmassnahmen As Button
    Friend WithEvents BtnKiChatSchutzmassnahmen As Button

    Private AktiveRichtextbox As AllevanRichTextbox
    Private _RTF_SelectionHangingIndent As Integer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, when disposing is
        ' True. On the finalizer path they may already have been finalized. components stays
        ' Nothing when the designer created no container, so the check prevents a
        ' NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths so BasisForm and the Form base can release the window handle and
        ' their own resources. Skipping it would leak them.
        MyBase.Dispose(disposing)
    End Sub

End Class
