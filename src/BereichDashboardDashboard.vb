Option Strict On
Imports System.Web.Script.Serialization
Imports Ical.Net.CalendarComponents
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class BereichDashboardDashboard
    Inherits GefBU_ALLEVAN.Basiselement

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no container-hosted components, so the
        ' check guards the call. When disposing is False the call comes from the finalizer, and
        ' managed objects must not be touched then.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class disposes last, after the components this partial class owns are released.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With no As clause, Option Strict infers Integer from the literal. Const values are compiled
    ''' into each use, so changing one needs a rebuild of this assembly.
    ''' </summary>
    Private Const TerminFilterAnzahlNaechsteTage = 30

    Private Krumen As List(Of String)
    Private Datum As Date
    Private Unternehmen As String
    Private OeEbene1 As String
    Private OeEbene2 As String
    Private OeEbene3 As String
    Private OeEbene4 As String
    Private LinkText As String
    Private Hinweise As String
    ''' <summary>
    ''' ReadOnly allows assignment only here or in a constructor of this class. Without an
    ''' assignment it keeps Color.Empty.
    ''' </summary>
    Private ReadOnly BackgroundFadeColor As Color
    Private _UseFadedBackground As Boolean

End Class
