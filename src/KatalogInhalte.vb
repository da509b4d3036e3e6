Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Primitives
Imports Telerik.WinControls.UI
Imports C = GefBU_ALLEVAN.Provider
Imports System.Reflection.Emit
Imports GefBU_ALLEVAN.KatalogTreeElement

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class KatalogInhalte : Inherits Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not when the finalizer
        ' runs, and only if the designer created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class is always disposed, whichever path was taken above.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses. Replacing one of
    ''' these fields moves its handlers to the new instance.
    ''' </summary>
    Friend WithEvents PnlScrollbarYsbar As AllevanPanel
    Friend WithEvents BtnLeerInfo As AllevanButton
    Friend WithEvents PnlScrollbarY As AllevanPanel
    Friend WithEvents col01_Arbeitsbereich As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Arbeitsbereich As System.Windows.Forms.Label
    Friend WithEvents col02_Arbeitsumgebung As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Arbeitsumgebung As System.Windows.Forms.Label
    Friend WithEvents col03_Teilbereich As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Teilbereich As System.Windows.Forms.Label
    Friend WithEvents col04_Gefaehrdung As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Gefaehrdung As System.Windows.Forms.Label
    Friend WithEvents col05_Massnahme As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Massnahme As System.Windows.Forms.Label
    Friend WithEvents col07_Kommentar As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents Kommentar As System.Windows.Forms.Label
    Friend WithEvents pnl00_ZeilenAktion As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl01_Arbeitsbereich As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl02_Arbeitsumgebung As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl03_Teilbereich As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl04_Gefaehrdung As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl05_Massnahme As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl07_Kommentar As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PnlScrollbarYspacer As AllevanPanel
    Friend WithEvents PnlScrollbarX As AllevanPanel
    Friend WithEvents col06_Zusatzinfo As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents pnl06_Zusatzinfo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Zusatzinfo As System.Windows.Forms.Label
    Friend WithEvents ZeilenSchnellfilter1 As KatalogZeilenSchnellfilter


#Region "Konstanten und Variable"

#End Region

#Region "Eigenschaften (auch Zeilen und Panels)"

#End Region

#Region "Grundlegende Darstellung"

#End Region

#Region "Steuern"

#End Region

#Region "Copy Paste Duplicate"

#End Region

#Region "Spaltenänderung"


#End Region

#Region "ScrollBar"


#End Region

#Region "TextBox.ScrollBar"

#End Region

#Region "Event-Handling"

#End Region

#Region "Schriftvergrößerung"


#End Region

#Region "clsLevelSortingEventArgs"


#End Region

#Region "clsZeileSelectionChanging"

#End Region

#Region "Einfuegen eines Radrows"

    ''' <summary>
    ''' This is Nothing until it is assigned.
    ''' </summary>
    Private _AnzuzeigendeZeilen As List(Of KatalogZeile)

#End Region

End Class
