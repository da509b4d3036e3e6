Imports System.ComponentModel
Imports System.Net.Mail
Imports C1.Win.C1SuperTooltip
Imports Telerik.WinControls
Imports Telerik.WinControls.Primitives
Imports Telerik.WinControls.UI


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BeurteilungInhalte
    Inherits Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True; on the finalizer path
        ' (False) they are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base cleanup runs in both cases, and also when no components container was ever created.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Handles clauses bind to these WithEvents fields, so assigning a new control moves its
    ''' handlers and the old control stops raising events here.
    ''' </summary>
    Friend WithEvents PnlScrollbarYsbar As AllevanPanel
    Friend WithEvents BtnLeerInfo As AllevanButton
    Friend WithEvents PnlScrollbarY As AllevanPanel
    Friend WithEvents col01_Arbeitsbereich As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Arbeitsbereich As Label
    Friend WithEvents col02_Arbeitsumgebung As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Arbeitsumgebung As Label
    Friend WithEvents col03_Teilbereich As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Teilbereich As Label
    Friend WithEvents col04_Gefaehrdung As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Gefaehrdung As Label
    Friend WithEvents col05_Anhaenge As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Anhaenge As PictureBox
    Friend WithEvents col06_Risiko As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents col07_Massnahme As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Massnahme As Label
    Friend WithEvents col08_MassnahmeWerWannWie As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents MassnahmeWerWannWie As Label
    Friend WithEvents col09_WirksamkeitWerWannWie As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents WirksamkeitWerWannWie As Label
    Friend WithEvents col10_Kommentar As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Kommentar As Label
    Friend WithEvents pnl00_ZeilenAktion As TableLayoutPanel
    Friend WithEvents pnl01_Arbeitsbereich As TableLayoutPanel
    Friend WithEvents pnl02_Arbeitsumgebung As TableLayoutPanel
    Friend WithEvents pnl03_Teilbereich As TableLayoutPanel
    Friend WithEvents pnl04_Gefaehrdung As TableLayoutPanel
    Friend WithEvents pnl05_Anhaenge As TableLayoutPanel
    Friend WithEvents pnl07_Massnahme As TableLayoutPanel
    Friend WithEvents pnl08_MassnahmeWerWannWie As TableLayoutPanel
    Friend WithEvents pnl09_WirksamkeitWerWannWie As TableLayoutPanel
    Friend WithEvents pnl10_Kommentar As TableLayoutPanel
    Friend WithEvents pnl06_Risiko As TableLayoutPanel
    Friend WithEvents Risiko As Label
    Friend WithEvents PnlScrollbarYspacer As AllevanPanel
    Friend WithEvents PnlScrollbarX As AllevanPanel
    Friend WithEvents ZeilenSchnellfilter1 As BeurteilungZeilenSchnellfilter

#Region "Instanzvariablen"

#End Region
    ''' <summary>
    ''' The first member is the default value of __LeerInfo, so it starts as GanzLeer; moving
    ''' another member to the top changes that start state.
    ''' </summary>
    Private Enum LeerZustand
        GanzLeer
        Textbausteinauswahl
        Vorlageauswahl
        Zeitenaufzeichnung
        TOPSAuswahl
    End Enum

#Region "Properties 1. Teil"
    ''' <summary>
    ''' A Single defaults to 0, so the zoom factor is 0 until it is set.
    ''' </summary>
    Private _Zoomfaktor As Single

#End Region

    ''' <summary>
    ''' Not created here; stays Nothing until assigned, and use before that throws.
    ''' </summary>
    Private TextBoxScrollbars As List(Of TextBoxScollbar)
    Private DragBoxFromMouseDown As Rectangle
    Private DragDropZeile As GefaehrdungsZeile
    ''' <summary>
    ''' Nothing means no drag scroll time is recorded yet, which a plain DateTime could not express.
    ''' </summary>
    Private DragScrollTime As DateTime?

End Class
