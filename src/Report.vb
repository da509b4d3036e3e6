' Wraps a combit List & Label engine so a caller can bind a DataTable or DataSet together with
' named variables and then print, preview, export to PDF or open the designer for a report project
' file. The caller sets the public properties, calls DatenBinden, which binds the data and then
' copies ReportVariablen into the engine, and then calls Ausgeben. Ausgeben resolves the project
' path, optionally runs the designer, and then either exports or prints. ReportVariablen keeps
' name, value and type entries unique by name, and Dispose releases the engine.
Imports System.Drawing.Printing

Imports System.Linq
Imports combit.Reporting

Public Class Report
    Implements IDisposable

    '===========================================================================
    Public Property ReportName As String = ""
    Public Property ReportTitel As String = ""
    ''' <summary>
    ''' DatenBinden replaces this table when it is given one, and always renames the bound table to
    ''' "ReportDaten".
    ''' </summary>
    Public Property ReportDaten As New DataTable
    ''' <summary>Coloriertes Hintergrundraster noch Vorder- und Hintergrund anzeigen</summary>
    Public Property Vorschau As Boolean = False
    ''' <summary>der Designer kann aufgerufen werden um die reportvorlage zu bearbeiten</summary>
    Public Property DesignMode As Boolean = False
    ''' <summary>Ich will den Reportmenuedialog haben</summary>
    Public Property MitDruckMenu As Boolean = True
    ''' <summary>
    ''' Only takes effect while Vorschau is False; Ausgeben then exports and returns before any
    ''' printer check or print dialog.
    ''' </summary>
    Public Property PdfAusgabe As Boolean = False
    Public Property PdfAutoOpen As Boolean = False
    Public Property PdfFileName As String = ""
    Public Property PdfZielpfad As String = ""
    '===========================================================================
    Private WithEvents LLReport As ListLabel
    ''' <summary>
    ''' Replacing or filling this collection reaches the engine only at the next DatenBinden call.
    ''' </summary>
    Private _ReportVariablen As New ReportVariablen
    '===========================================================================
    Public Property ReportVariablen As ReportVariablen
        Get
            Return _ReportVariablen
        End Get
        Set(value As ReportVariablen)
            _ReportVariablen = value
        End Set
    End Property

    '===========================================================================
    Private ReadOnly Property ReportPfad As String
        Get
            ' With the debug flag off the path stays empty, and Directory.Exists("") is False, so
            ' the application folder is used; for example, ReportName "Liste.lst" in C:\App gives
            ' C:\App\Reports\Liste.lst.
            Dim p As String = ""
            If JV_DEBUG_DEV Then
                p = "D:\dev\GefBU-ALLEVAN\trunk\GefBU-ALLEVAN\Reports\"
            End If

            If Not IO.Directory.Exists(p) Then
                p = My.Application.Info.DirectoryPath & "\Reports\"
            End If
            Return p & ReportName
        End Get
    End Property

    '===========================================================================
    Public Sub New()
        NLogger.Log.Trace("")
        ' Setup errors are only logged, so the object can exist with an unusable engine and later
        ' calls fall into their own Catch blocks.
        Try
            LLReport = New ListLabel

            LLReport.ConvertCRLF = True
            LLReport.Core.LlSetOption(CType(56, LlOption), 173)
            LLReport.Core.LlSetOption(CType(77, LlOption), 1)
            LLReport.Core.LlSetOption(171, 1)
            LLReport.LicensingInfo = "YOUR_LICENSING_INFO"
            DesignMode = False
            PdfFileName = "MeinBericht"
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If LLReport IsNot Nothing Then LLReport.Dispose()
        LLReport = Nothing
    End Sub

    Public Function DatenBinden(Optional reportDaten As DataTable = Nothing) As Boolean
        NLogger.Log.Trace("")
        Try
            ' Passing Nothing keeps the table already held in ReportDaten.
            If reportDaten IsNot Nothing Then Me.ReportDaten = reportDaten
            Me.ReportDaten.TableName = "ReportDaten"
            LLReport.SetDataBinding(Me.ReportDaten)
            ' Each binding call also pushes the current variables, so variables changed after
            ' binding need another DatenBinden call.
            ReportVariablenBinden()
            Return True
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return False
        End Try
    End Function

    Public Function DatenBinden(Dataset As DataSet, Optional DatenMember As String = "") As Boolean
        NLogger.Log.Trace("")
        Try
            ' This overwrites the name on the caller's own DataSet object.
            Dataset.DataSetName = "ReportDaten"
            ' An empty DatenMember binds the whole set without choosing a table.
            If DatenMember <> "" Then
                LLReport.SetDataBinding(Dataset, DatenMember)
            Else
                LLReport.SetDataBinding(Dataset)
            End If
            ReportVariablenBinden()
            Return True
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return False
        End Try
    End Function

    Private Sub ReportVariablenBinden()
        NLogger.Log.Trace("")
        LLReport.AddVarsToFields = True
        ' Clearing first means variables removed from ReportVariablen since the last binding
        ' disappear, and repeated binding adds no duplicates.
        LLReport.Variables.Clear()

        For Each var As ReportVariable In ReportVariablen.Variablen
            CType(LLReport.Variables, ElementBaseCollection).Add(var.Name, CStr(var.Wert), var.Typ)
        Next
    End Sub

    Private Function DesignAufrufen() As Boolean
        NLogger.Log.Trace("")

        Try
            ' Ausgeben can reach this point even when no file exists at ReportPfad, as long as
            ' DesignMode is set.
            LLReport.AutoFileAlsoNew = True

            LLReport.Design("Design bearbeiten", CType(2, LlProject), ReportPfad, False)
            Return True
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return False
        End Try
    End Function

    Public Function Ausgeben(Optional t As System.Threading.Thread = Nothing) As Boolean
        NLogger.Log.Trace("")
        Try


            ' Return Nothing in a Boolean function yields False.
            If IsNothing(ReportName) Then
                AuswahlDialog.SingleUse("Der Reportname wurde nicht festgelegt. (*.lst)", MsgBoxStyle.Exclamation, "Fehler")
                Return Nothing
            End If
            ' A missing file ends the call after the message only outside design mode; in design
            ' mode the designer still opens.
            If Not IO.File.Exists(ReportPfad) Then
                AuswahlDialog.SingleUse("Der Reportpfad '" & ReportPfad & "' ist nicht erreichbar.", MsgBoxStyle.Exclamation, "Fehler")
                If Not DesignMode Then Return Nothing
            End If

            '....................................
            If DesignMode Then
                ' After a successful design session the flow goes on to preview, print or export
                ' in the same call.
                If Not DesignAufrufen() Then Return Nothing
            End If
            LLReport.AutoBoxType = CType(4, LlBoxType)
            '....................................
            If PdfAusgabe And Not Vorschau Then
                LLReport.AutoShowPrintOptions = False
                LLReport.ExportOptions(CType(4, LlExportOption)) = CStr(False)
                LLReport.ExportOptions(CType(3, LlExportOption)) = "PDF"
                LLReport.ExportOptions(CType(1, LlExportOption)) = PdfFileName
                LLReport.ExportOptions(CType(5, LlExportOption)) = CStr(1)
                LLReport.ExportOptions(CType(74, LlExportOption)) = "PdfFileName"
                LLReport.ExportOptions(CType(62, LlExportOption)) = "1"
                ' With an empty PdfZielpfad the export target folder is left to the engine.
                LLReport.Export(New ExportConfiguration(CType(0, LlExportTarget), PdfZielpfad, ReportPfad))
                Return True
            End If
            '....................................
            If MitDruckMenu And Not Vorschau Then
                LLReport.AutoShowPrintOptions = True
            Else
                LLReport.AutoShowPrintOptions = False
            End If
            '....................................
            Dim anzDrucker As Integer = 1
            Dim druckenWeiter As Boolean = True
            Try
                anzDrucker = PrinterSettings.InstalledPrinters.Count
            Catch ex As Exception
            End Try
            If anzDrucker = 0 Then
                ' Any answer other than "Ja" stops printing, but Ausgeben still returns True.
                If AuswahlDialog.SingleUse("Auf Ihrem System ist offenbar kein Drucker installiert. Möchten sie trotzdem mit dem Druck fortfahren? ", {"Ja", "Abbrechen"}.ToList, "Ja", "Abbrechen", "Kein Drucker?") <> "Ja" Then druckenWeiter = False
            End If
            '....................................
            If druckenWeiter Then
                ' The preview and the direct print use the same project and differ only in the
                ' print mode value and the viewer restrictions.
                If Vorschau Then
                    NLogger.Log.Debug("Report.Vorschau Print()")
                    LLReport.Core.LlViewerProhibitAction(CType(115, LlViewerAction)) 'verbietet Ausgabeknopf
                    LLReport.Core.LlViewerProhibitAction(CType(126, LlViewerAction)) 'verbietet Exportknopf
                    LLReport.Core.LlViewerProhibitAction(CType(116, LlViewerAction))  'verbietet EMailknopf
                    LLReport.Core.LlSetOption(CType(25, LlOption), 75)
                    LLReport.Print(CType(2, LlProject), ReportPfad, False, CType(512, LlPrintMode))
                Else

                    LLReport.Print(CType(2, LlProject), ReportPfad, False, CType(256, LlPrintMode))
                End If
            End If

            Return True
        Catch ex1 As LL_User_Aborted_Exception
            Return False

        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return False
        End Try
    End Function

End Class

''' <summary>
''' Keeps at most one entry per name: Add overwrites the value and type of a match in place;
''' otherwise it stores a new copy, so later changes to the passed object do not reach the stored
''' entry.
''' </summary>
Public Class ReportVariablen
    Public Property Variablen As New List(Of ReportVariable)
    Public Sub Add(var As ReportVariable)
        For Each v As ReportVariable In Variablen
            If v.Name = var.Name Then
                v.Wert = var.Wert
                v.Typ = var.Typ
                Return
            End If
        Next

        Variablen.Add(New ReportVariable(var.Name, var.Wert, var.Typ))
    End Sub

    ''' <summary>
    ''' Never returns Nothing: an unknown name yields a fresh empty-named placeholder that is not
    ''' stored. The setter ignores the index and adds or updates under value.Name.
    ''' </summary>
    Default Public Property Variable(variablenName As String) As ReportVariable
        Get
            ' The placeholder goes through the constructor, so its Nothing value becomes "".
            Dim vx As New ReportVariable("", Nothing, CType(268435456, LlFieldType))
            For Each v As ReportVariable In Variablen
                If v.Name = variablenName Then
                    vx = v
                    Exit For
                End If
            Next
            Return vx
        End Get
        Set(value As ReportVariable)
            Add(value)
        End Set
    End Property

End Class

Public Class ReportVariable
    Public Name As String = ""

    Public Wert As Object = Nothing

    Public Typ As LlFieldType = CType(268435456, LlFieldType)

    Public Sub New(variablenName As String, variablenWert As Object, Optional variablenTyp As LlFieldType = CType(268435456, LlFieldType))
        NLogger.Log.Trace("")
        Try
            Name = variablenName
            Wert = variablenWert
            Typ = variablenTyp

            ' For the listed types a Nothing value becomes an empty string; any other type keeps
            ' Nothing.
            If (Typ = CType(268435456, LlFieldType) Or Typ = CType(268435456, LlFieldType) Or Typ = CType(268435457, LlFieldType) Or Typ = CType(268435458, LlFieldType)) And Wert Is Nothing Then Wert = ""

        Catch ex As Exception
            ' Plain field assignments are all that happens here, so this Catch only guards the
            ' logging and assignments.
            NLogger.Log.Error(ex)
        End Try
    End Sub


End Class
