' Stand-in for combit List & Label (not the real library): keeps the variables and bound data and writes them out as plain text lines (PDF file, preview window, printer).
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms

Namespace combit.Reporting

    Public Enum LlFieldType
        Text = &H10000001
        [Boolean] = &H10000004
    End Enum

    ' Only numeric values reach the following enums; they name just what the stand-in reads.
    Public Enum LlOption
        None = 0
    End Enum

    Public Enum LlProject
        List = 2
    End Enum

    Public Enum LlViewerAction
        None = 0
    End Enum

    Public Enum LlPrintMode
        Printer = 256
        Preview = 512
    End Enum

    Public Enum LlExportOption
        ExportFile = 1
        ExportTarget = 3
    End Enum

    Public Enum LlExportTarget
        Pdf = 0
    End Enum

    Public Enum LlBoxType
        None = 0
    End Enum

    Public Class LL_User_Aborted_Exception
        Inherits Exception
        Public Sub New()
            MyBase.New("Die Ausgabe wurde vom Benutzer abgebrochen.")
        End Sub
    End Class

    Public Class ExportConfiguration
        Public ReadOnly Property ExportTarget As LlExportTarget
        Public ReadOnly Property Path As String
        Public ReadOnly Property ProjectFile As String

        Public Sub New(exportTarget As LlExportTarget, path As String, projectFile As String)
            Me.ExportTarget = exportTarget
            Me.Path = path
            Me.ProjectFile = projectFile
        End Sub
    End Class

    ''' <summary>A named value with its field type, as handed over by the program.</summary>
    Public Class Element
        Public Property Name As String
        Public Property Value As String
        Public Property FieldType As LlFieldType
    End Class

    Public Class ElementBaseCollection
        Inherits List(Of Element)

        Public Overloads Sub Add(name As String, value As String, fieldType As LlFieldType)
            RemoveAll(Function(e) e.Name = name)
            Add(New Element With {.Name = name, .Value = value, .FieldType = fieldType})
        End Sub
    End Class

    Public Class VariableCollection
        Inherits ElementBaseCollection
    End Class

    ''' <summary>Options and viewer restrictions are kept; the text output has no buttons to restrict.</summary>
    Public Class ListLabelCore
        Public ReadOnly Property Options As New Dictionary(Of Integer, Integer)
        Public ReadOnly Property ProhibitedViewerActions As New HashSet(Of Integer)

        Public Sub LlSetOption(opt As LlOption, value As Integer)
            Options(CInt(opt)) = value
        End Sub

        Public Sub LlViewerProhibitAction(action As LlViewerAction)
            ProhibitedViewerActions.Add(CInt(action))
        End Sub
    End Class

    Public Class ListLabel
        Implements IDisposable

        Public ReadOnly Property Core As New ListLabelCore
        Public ReadOnly Property Variables As New VariableCollection
        Public ReadOnly Property ExportOptions As New Dictionary(Of LlExportOption, String)
        Public Property DataSource As Object
        Public Property DataMember As String = ""
        Public Property LicensingInfo As String = ""
        Public Property ConvertCRLF As Boolean
        Public Property AddVarsToFields As Boolean
        Public Property AutoFileAlsoNew As Boolean
        Public Property AutoShowPrintOptions As Boolean
        Public Property AutoBoxType As LlBoxType

        ''' <summary>No print job is held; the bound data and the variables are let go.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Variables.Clear()
            DataSource = Nothing
        End Sub

        Public Sub SetDataBinding(dataSource As Object, Optional dataMember As String = "")
            Me.DataSource = dataSource
            Me.DataMember = If(dataMember, "")
        End Sub

        ''' <summary>There is no designer; the template is left as it is.</summary>
        Public Sub Design(title As String, project As LlProject, projectFile As String, showFileSelect As Boolean)
            Trace.WriteLine("ListLabel: kein Designer vorhanden (" & projectFile & ")")
        End Sub

        ''' <summary>
        ''' The project file supplies only the title line, unlike List &amp; Label, which lays out
        ''' the report from it; every mode other than Preview prints the text lines.
        ''' </summary>
        Public Sub Print(project As LlProject, projectFile As String, showFileSelect As Boolean, mode As LlPrintMode)
            Dim zeilen = Textzeilen(projectFile)
            If mode = LlPrintMode.Preview Then
                Using f As New Form With {.Text = zeilen(0), .Width = 1000, .Height = 700, .StartPosition = FormStartPosition.CenterScreen}
                    Dim tb As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False,
                                   .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9), .Lines = zeilen.ToArray()}
                    f.Controls.Add(tb)
                    AddHandler f.Shown, Sub() tb.Select(0, 0)
                    f.ShowDialog()
                End Using
                Return
            End If

            Using doc As New PrintDocument With {.DocumentName = zeilen(0)}
                doc.DefaultPageSettings.Landscape = True
                If AutoShowPrintOptions Then
                    Using dlg As New PrintDialog With {.Document = doc, .UseEXDialog = True}
                        If dlg.ShowDialog() <> DialogResult.OK Then Throw New LL_User_Aborted_Exception()
                    End Using
                End If
                Dim naechste = 0
                Using schrift As New Font(FontFamily.GenericSansSerif, 9)
                    AddHandler doc.PrintPage,
                        Sub(s As Object, e As PrintPageEventArgs)
                            Dim y As Single = e.MarginBounds.Top
                            While naechste < zeilen.Count AndAlso y + schrift.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                                e.Graphics.DrawString(zeilen(naechste), schrift, Brushes.Black, e.MarginBounds.Left, y)
                                y += schrift.GetHeight(e.Graphics)
                                naechste += 1
                            End While
                            e.HasMorePages = naechste < zeilen.Count
                        End Sub
                    doc.Print()
                End Using
            End Using
        End Sub

        Public Sub Export(config As ExportConfiguration)
            Dim ziel As String = Nothing
            ExportOptions.TryGetValue(LlExportOption.ExportTarget, ziel)
            ' Anything other than PDF throws here, unlike List & Label, which exports to many
            ' formats. The check passes when either the configuration or the ExportTarget option
            ' names PDF.
            If config.ExportTarget <> LlExportTarget.Pdf AndAlso Not String.Equals(ziel, "PDF", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Nur PDF-Export wird unterstützt.")
            End If

            Dim datei = config.Path
            If String.IsNullOrEmpty(datei) OrElse Directory.Exists(datei) Then
                Dim name As String = Nothing
                If Not ExportOptions.TryGetValue(LlExportOption.ExportFile, name) OrElse name = "" Then name = "Export"
                If Path.GetExtension(name) = "" Then name &= ".pdf"
                datei = Path.Combine(If(datei, ""), name)
            End If
            PdfDatei.Schreiben(datei, Textzeilen(config.ProjectFile))
        End Sub

        ''' <summary>Title (first line of the template, else its file name), variables, then every bound row.</summary>
        Private Function Textzeilen(projectFile As String) As List(Of String)
            Dim titel = Path.GetFileName(If(projectFile, "").Replace("\"c, "/"c))
            If File.Exists(projectFile) Then
                Dim erste = File.ReadAllLines(projectFile).FirstOrDefault(Function(z) z.Trim() <> "")
                If erste IsNot Nothing Then titel = erste.Trim()
            End If
            Dim roh As New List(Of String) From {titel, ""}
            If Variables.Count > 0 Then
                roh.Add("Variablen")
                For Each v In Variables
                    roh.Add("  " & v.Name & " = " & Einzeilig(v.Value))
                Next
            End If

            Dim tabellen As New List(Of DataTable)
            If TypeOf DataSource Is DataTable Then
                tabellen.Add(DirectCast(DataSource, DataTable))
            ElseIf TypeOf DataSource Is DataSet Then
                Dim ds = DirectCast(DataSource, DataSet)
                If DataMember <> "" AndAlso ds.Tables.Contains(DataMember) Then
                    tabellen.Add(ds.Tables(DataMember))
                Else
                    tabellen.AddRange(ds.Tables.Cast(Of DataTable))
                End If
            ElseIf TypeOf DataSource Is DataView Then
                tabellen.Add(DirectCast(DataSource, DataView).ToTable())
            ElseIf TypeOf DataSource Is IEnumerable AndAlso Not TypeOf DataSource Is String Then
                roh.Add("")
                roh.Add("Daten")
                For Each o In DirectCast(DataSource, IEnumerable)
                    roh.Add("  " & Einzeilig(o))
                Next
            End If
            For Each t In tabellen
                roh.Add("")
                roh.Add("Tabelle " & t.TableName & " (" & t.Rows.Count & " Zeilen)")
                Dim nr = 0
                For Each r As DataRow In t.Rows
                    nr += 1
                    roh.Add("  " & nr & ". " & String.Join(" | ", t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName & ": " & Einzeilig(r(c)))))
                Next
            Next

            ' Long lines are broken at spaces so that they fit a landscape A4 line.
            Dim zeilen As New List(Of String)
            For Each z In roh
                Dim einzug = If(z.StartsWith("  "), "      ", "")
                While z.Length > ZeichenJeZeile
                    Dim schnitt = z.LastIndexOf(" "c, ZeichenJeZeile)
                    If schnitt <= einzug.Length + 10 Then schnitt = ZeichenJeZeile
                    zeilen.Add(z.Substring(0, schnitt))
                    z = einzug & z.Substring(schnitt).TrimStart()
                End While
                zeilen.Add(z)
            Next
            Return zeilen
        End Function

        Friend Const ZeichenJeZeile As Integer = 140

        Private Shared Function Einzeilig(wert As Object) As String
            If wert Is Nothing OrElse IsDBNull(wert) Then Return ""
            If TypeOf wert Is Byte() Then Return "[" & DirectCast(wert, Byte()).Length & " Bytes]"
            Dim text = wert.ToString()
            ' Rich-text fields are printed with their text, as the renderer would format them.
            If text.StartsWith("{\rtf") Then
                Using rtf As New RichTextBox With {.Rtf = text}
                    text = rtf.Text
                End Using
            End If
            Return String.Join(" ", text.Split({vbCrLf, vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries))
        End Function
    End Class

End Namespace
