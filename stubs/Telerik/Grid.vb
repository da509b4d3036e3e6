' Stand-in for Telerik UI for WinForms (not the real library): grid view with columns, rows and cells.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Enum GridViewAutoSizeColumnsMode
        None = 0
        Fill = 1
    End Enum

    ''' <summary>
    ''' Only Disabled is defined in this stub, whereas Telerik's enum also has modes that enable
    ''' cutting cells to the clipboard.
    ''' </summary>
    Public Enum GridViewClipboardCutMode
        Disabled = 0
    End Enum

    ''' <summary>The plain table view (the only view of the stand-in).</summary>
    Public Class TableViewDefinition
    End Class

    Public MustInherit Class GridViewDataColumn
        Private _textAlignment As ContentAlignment = ContentAlignment.MiddleLeft
        Friend Owner As RadGridView

        ''' <summary>
        ''' Name, HeaderText, the widths and WrapText reach the shown grid only through
        ''' ApplyTemplate, which runs at the template's EndInit. ReadOnly is never applied, since
        ''' the whole view is read-only. Telerik's grid applies column changes immediately.
        ''' </summary>
        Public Property Name As String = ""
        Public Property HeaderText As String = ""
        Public Property Width As Integer = 100
        Public Property MinWidth As Integer
        Public Property MaxWidth As Integer
        Public Property [ReadOnly] As Boolean
        Public Property WrapText As Boolean
        ''' <summary>False: a value starting with &lt;html&gt; is shown as formatted text (here: without its tags).</summary>
        Public Property DisableHTMLRendering As Boolean = True

        ''' <summary>Alignment of the text in every cell of this column.</summary>
        Public Property TextAlignment As ContentAlignment
            Get
                Return _textAlignment
            End Get
            Set(value As ContentAlignment)
                _textAlignment = value
                Owner?.Invalidate(True)
            End Set
        End Property
    End Class

    Public Class GridViewTextBoxColumn
        Inherits GridViewDataColumn
    End Class

    Public Class GridViewImageColumn
        Inherits GridViewDataColumn
        Public Property ImageAlignment As ContentAlignment = ContentAlignment.MiddleCenter
    End Class

    Public Class GridViewColumnCollection
        Inherits Collection(Of GridViewDataColumn)

        Private ReadOnly _owner As RadGridView

        Friend Sub New(owner As RadGridView)
            _owner = owner
        End Sub

        Public Sub AddRange(ParamArray columns As GridViewDataColumn())
            For Each neu In columns
                Add(neu)
            Next
        End Sub

        ''' <summary>
        ''' Only insertion is mirrored into the shown grid; removing, replacing or clearing columns
        ''' leaves its columns unchanged, unlike Telerik, where the grid follows its column
        ''' collection.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As GridViewDataColumn)
            MyBase.InsertItem(index, item)
            _owner.ColumnInserted(index, item)
        End Sub
    End Class

    ''' <summary>The grid's settings and columns.</summary>
    Public Class MasterGridViewTemplate
        Implements ISupportInitialize

        Private ReadOnly _owner As RadGridView
        Private ReadOnly _columns As GridViewColumnCollection

        Friend Sub New(owner As RadGridView)
            _owner = owner
            _columns = New GridViewColumnCollection(owner)
        End Sub

        Public ReadOnly Property Columns As GridViewColumnCollection
            Get
                Return _columns
            End Get
        End Property

        ''' <summary>
        ''' AllowAddNewRow, ClipboardCutMode and ViewDefinition are only stored and never read, so
        ''' no new-row line appears even when AllowAddNewRow is True, as it would in Telerik's grid.
        ''' </summary>
        Public Property AllowAddNewRow As Boolean = True
        Public Property AllowColumnReorder As Boolean = True
        Public Property AllowColumnResize As Boolean = True
        Public Property ShowColumnHeaders As Boolean = True
        Public Property ShowRowHeaderColumn As Boolean = True
        Public Property AutoSizeColumnsMode As GridViewAutoSizeColumnsMode
        Public Property ClipboardCutMode As GridViewClipboardCutMode
        Public Property ViewDefinition As TableViewDefinition = New TableViewDefinition()

        ''' <summary>
        ''' Empty in this stub, while Telerik's template defers updates between BeginInit and
        ''' EndInit; here only EndInit acts, reapplying settings and column sizes.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _owner.ApplyTemplate()
        End Sub
    End Class

    Public Class GridViewCellStyle
        Public Property CustomizeBorder As Boolean
        ''' <summary>
        ''' BorderGradientStyle and BorderColor2 to BorderColor4 are kept but never drawn here,
        ''' where Telerik uses them for gradient borders.
        ''' </summary>
        Public Property BorderGradientStyle As GradientStyles
        Public Property BorderColor As Color
        Public Property BorderColor2 As Color
        Public Property BorderColor3 As Color
        Public Property BorderColor4 As Color
        Public Property BorderWidth As Integer
    End Class

    Public Class GridViewCellInfo
        Private _value As Object
        Private _editing As Boolean
        Private ReadOnly _style As New GridViewCellStyle()

        Friend Sub New(row As GridViewRowInfo, column As GridViewDataColumn)
            RowInfo = row
            ColumnInfo = column
        End Sub

        Friend ReadOnly Property RowInfo As GridViewRowInfo
        Public ReadOnly Property ColumnInfo As GridViewDataColumn

        Public ReadOnly Property Style As GridViewCellStyle
            Get
                Return _style
            End Get
        End Property

        ''' <summary>The cell's value; the grid shows a new value at once, or at EndEdit while editing.</summary>
        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                If Not _editing Then RowInfo.ShowCell(Me)
            End Set
        End Property

        Public Sub BeginEdit()
            _editing = True
        End Sub

        Public Sub EndEdit()
            _editing = False
            RowInfo.ShowCell(Me)
        End Sub
    End Class

    Public Class GridViewCellCollection
        Private ReadOnly _cells As New List(Of GridViewCellInfo)

        Friend Sub New(row As GridViewRowInfo, columns As IEnumerable(Of GridViewDataColumn))
            For Each c In columns
                _cells.Add(New GridViewCellInfo(row, c))
            Next
        End Sub

        ''' <summary>
        ''' Friend in this stub, so code outside it can reach a cell only by column name; Telerik's
        ''' cell collection is also indexable by position.
        ''' </summary>
        Default Friend ReadOnly Property Item(index As Integer) As GridViewCellInfo
            Get
                Return _cells(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As GridViewCellInfo
            Get
                Dim cell = _cells.FirstOrDefault(Function(c) String.Equals(c.ColumnInfo.Name, name, StringComparison.OrdinalIgnoreCase))
                If cell Is Nothing Then Throw New ArgumentException("No column named " & name, NameOf(name))
                Return cell
            End Get
        End Property

        Friend ReadOnly Property Count As Integer
            Get
                Return _cells.Count
            End Get
        End Property

        Friend Function GetEnumerator() As IEnumerator(Of GridViewCellInfo)
            Return _cells.GetEnumerator()
        End Function
    End Class

    Public Class GridViewRowInfo
        Private ReadOnly _cells As GridViewCellCollection
        Private _minHeight As Integer
        Friend Grid As RadGridView

        Friend Sub New(columns As IEnumerable(Of GridViewDataColumn))
            _cells = New GridViewCellCollection(Me, columns)
        End Sub

        Public ReadOnly Property Cells As GridViewCellCollection
            Get
                Return _cells
            End Get
        End Property

        Public Property MinHeight As Integer
            Get
                Return _minHeight
            End Get
            Set(value As Integer)
                _minHeight = value
                Grid?.ShowRow(Me)
            End Set
        End Property

        Friend Sub ShowCell(cell As GridViewCellInfo)
            Grid?.ShowCell(Me, cell)
        End Sub
    End Class

    Public Class GridViewRowCollection
        Inherits Collection(Of GridViewRowInfo)

        Private ReadOnly _owner As RadGridView

        Friend Sub New(owner As RadGridView)
            _owner = owner
        End Sub

        ''' <summary>A new row with a cell per column; it shows once it is added.</summary>
        Public Function NewRow() As GridViewRowInfo
            Return New GridViewRowInfo(_owner.MasterTemplate.Columns)
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As GridViewRowInfo)
            MyBase.InsertItem(index, item)
            _owner.RowInserted(index, item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Grid = Nothing
            MyBase.RemoveItem(index)
            _owner.RowRemoved(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For i = Count - 1 To 0 Step -1
                RemoveItem(i)
            Next
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As GridViewRowInfo)
            RemoveItem(index)
            InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>A visual element whose fill, padding and text alignment a CellFormatting handler may set.</summary>
    Public Class LightVisualElement
        Inherits RadElement
        Public Property DrawFill As Boolean
        Public Property BackColor As Color
        Public Property GradientStyle As GradientStyles
        Public Property TextAlignment As ContentAlignment
    End Class

    Public Class CellFormattingEventArgs
        Inherits EventArgs
        Friend Sub New(cellElement As LightVisualElement, column As GridViewDataColumn, row As GridViewRowInfo)
            Me.CellElement = cellElement
            Me.Column = column
            Me.Row = row
        End Sub
        Public ReadOnly Property CellElement As LightVisualElement
        Public ReadOnly Property Column As GridViewDataColumn
        Public ReadOnly Property Row As GridViewRowInfo
    End Class

    ''' <summary>
    ''' Shows its rows in a read-only DataGridView: images in image columns, text (HTML-like markup
    ''' without its tags) in text columns. CellFormatting may set padding, fill and alignment per cell;
    ''' a right click selects the row and raises ContextMenuOpening, then shows the menu chosen there.
    ''' </summary>
    Public Class RadGridView
        Inherits RadControl

        Private ReadOnly _view As New DataGridView()
        Private ReadOnly _template As MasterGridViewTemplate
        Private ReadOnly _rows As GridViewRowCollection
        Private _autoSizeRows As Boolean
        Private Shared ReadOnly LeeresBild As New Bitmap(1, 1)

        Public Event CellFormatting As EventHandler(Of CellFormattingEventArgs)
        Public Event ContextMenuOpening As EventHandler(Of ContextMenuOpeningEventArgs)

        Public Sub New()
            _template = New MasterGridViewTemplate(Me)
            _rows = New GridViewRowCollection(Me)
            With _view
                .Dock = DockStyle.Fill
                .ReadOnly = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .BackgroundColor = SystemColors.Window
                .BorderStyle = BorderStyle.None
                .CellBorderStyle = DataGridViewCellBorderStyle.None
            End With
            Controls.Add(_view)
            AddHandler _view.CellFormatting, AddressOf ViewCellFormatting
            AddHandler _view.CellPainting, AddressOf ViewCellPainting
            AddHandler _view.MouseDown, AddressOf ViewMouseDown
            AddHandler _view.ColumnWidthChanged, Sub() AlleZeilenhoehen()
        End Sub

        Public ReadOnly Property MasterTemplate As MasterGridViewTemplate
            Get
                Return _template
            End Get
        End Property

        Public ReadOnly Property Rows As GridViewRowCollection
            Get
                Return _rows
            End Get
        End Property

        ''' <summary>The row of the current cell, or Nothing.</summary>
        Public ReadOnly Property CurrentRow As GridViewRowInfo
            Get
                Dim index = If(_view.CurrentCell Is Nothing, -1, _view.CurrentCell.RowIndex)
                Return If(index >= 0 AndAlso index < _rows.Count, _rows(index), Nothing)
            End Get
        End Property

        ''' <summary>Rows grow to the height of their wrapped text (at least MinHeight).</summary>
        Public Property AutoSizeRows As Boolean
            Get
                Return _autoSizeRows
            End Get
            Set(value As Boolean)
                _autoSizeRows = value
                AlleZeilenhoehen()
            End Set
        End Property

        ''' <summary>The stand-in has no group panel; the setting is kept.</summary>
        Public Property ShowGroupPanel As Boolean

        Friend Sub ColumnInserted(index As Integer, column As GridViewDataColumn)
            column.Owner = Me
            Dim vc As DataGridViewColumn
            If TypeOf column Is GridViewImageColumn Then
                vc = New DataGridViewImageColumn() With {.ImageLayout = DataGridViewImageCellLayout.Normal}
                vc.DefaultCellStyle.NullValue = Nothing
            Else
                vc = New DataGridViewTextBoxColumn()
            End If
            ' Sorting by header click is switched off for every column, whereas Telerik's grid
            ' sorts on a header click by default.
            vc.SortMode = DataGridViewColumnSortMode.NotSortable
            _view.Columns.Insert(index, vc)
            ApplyColumn(column, vc)
        End Sub

        Private Sub ApplyColumn(column As GridViewDataColumn, vc As DataGridViewColumn)
            vc.Name = column.Name
            vc.HeaderText = column.HeaderText
            vc.MinimumWidth = Math.Max(2, column.MinWidth)
            vc.DefaultCellStyle.WrapMode = If(column.WrapText, DataGridViewTriState.True, DataGridViewTriState.False)
            ' With Fill, columns of fixed width (MinWidth = MaxWidth) keep it and the others share the rest.
            If _template.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill AndAlso Not (column.MinWidth > 0 AndAlso column.MinWidth = column.MaxWidth) Then
                vc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                vc.FillWeight = Math.Max(1, column.Width)
            Else
                vc.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                vc.Width = Math.Max(vc.MinimumWidth, If(column.MaxWidth > 0, Math.Min(column.Width, column.MaxWidth), column.Width))
            End If
        End Sub

        ''' <summary>Applies the template's settings and the columns' sizes to the view.</summary>
        Friend Sub ApplyTemplate()
            _view.AllowUserToOrderColumns = _template.AllowColumnReorder
            _view.AllowUserToResizeColumns = _template.AllowColumnResize
            _view.ColumnHeadersVisible = _template.ShowColumnHeaders
            _view.RowHeadersVisible = _template.ShowRowHeaderColumn
            For i = 0 To Math.Min(_template.Columns.Count, _view.Columns.Count) - 1
                ApplyColumn(_template.Columns(i), _view.Columns(i))
            Next
        End Sub

        Friend Sub RowInserted(index As Integer, row As GridViewRowInfo)
            row.Grid = Me
            _view.Rows.Insert(index, 1)
            For Each cell In row.Cells
                ShowCell(row, cell)
            Next
            ShowRow(row)
        End Sub

        Friend Sub RowRemoved(index As Integer)
            _view.Rows.RemoveAt(index)
        End Sub

        Friend Sub ShowRow(row As GridViewRowInfo)
            Dim index = _rows.IndexOf(row)
            If index < 0 Then Return
            Dim hoehe = Math.Max(2, row.MinHeight)
            _view.Rows(index).MinimumHeight = hoehe
            If Not _autoSizeRows Then Return
            ' Height of the wrapped text of each cell (markup shown without tags), plus padding.
            For spalte = 0 To Math.Min(_view.Columns.Count, row.Cells.Count) - 1
                Dim text = AnzeigeText(_template.Columns(spalte), row.Cells(spalte).Value)
                If text Is Nothing Then Continue For
                Dim breite = Math.Max(10, _view.Columns(spalte).Width - 12)
                Dim groesse = TextRenderer.MeasureText(text, _view.Font, New Size(breite, Integer.MaxValue), TextFormatFlags.WordBreak)
                hoehe = Math.Max(hoehe, groesse.Height + 14)
            Next
            _view.Rows(index).Height = hoehe
        End Sub

        Private Sub AlleZeilenhoehen()
            For Each row In _rows
                ShowRow(row)
            Next
        End Sub

        ''' <summary>The text a cell shows, or Nothing for a non-text value.</summary>
        Private Shared Function AnzeigeText(column As GridViewDataColumn, value As Object) As String
            Dim text = TryCast(value, String)
            If text IsNot Nothing AndAlso Not column.DisableHTMLRendering AndAlso HtmlText.IsHtml(text) Then Return HtmlText.ToPlainText(text)
            Return text
        End Function

        Friend Sub ShowCell(row As GridViewRowInfo, cell As GridViewCellInfo)
            Dim index = _rows.IndexOf(row)
            Dim spalte = _template.Columns.IndexOf(cell.ColumnInfo)
            If index >= 0 AndAlso spalte >= 0 AndAlso spalte < _view.Columns.Count Then
                _view.Rows(index).Cells(spalte).Value = cell.Value
                ShowRow(row)
            End If
        End Sub

        Private Sub ViewCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= _rows.Count OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= _template.Columns.Count Then Return
            Dim column = _template.Columns(e.ColumnIndex)
            Dim bild = TryCast(column, GridViewImageColumn)
            If bild IsNot Nothing AndAlso e.Value Is Nothing Then
                e.Value = LeeresBild
                e.FormattingApplied = True
            ElseIf TypeOf e.Value Is String Then
                e.Value = AnzeigeText(column, e.Value)
                e.FormattingApplied = True
            End If
            e.CellStyle.Alignment = CType(If(bild IsNot Nothing, bild.ImageAlignment, column.TextAlignment), DataGridViewContentAlignment)

            ' A fresh element is made for each formatting call, so nothing a handler sets carries
            ' over to other cells; Telerik reuses cell elements, so handlers there must reset
            ' values they changed. Only padding, alignment for text columns, and BackColor when
            ' DrawFill is set come back from the handler.
            Dim element As New LightVisualElement() With {.Name = column.Name, .BackColor = e.CellStyle.BackColor, .Padding = e.CellStyle.Padding, .TextAlignment = column.TextAlignment}
            RaiseEvent CellFormatting(Me, New CellFormattingEventArgs(element, column, _rows(e.RowIndex)))
            e.CellStyle.Padding = element.Padding
            If bild Is Nothing Then e.CellStyle.Alignment = CType(element.TextAlignment, DataGridViewContentAlignment)
            If element.DrawFill Then e.CellStyle.BackColor = element.BackColor
        End Sub

        ''' <summary>Draws a customised cell border (solid, in BorderColor) over the painted cell.</summary>
        Private Sub ViewCellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= _rows.Count OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= _rows(e.RowIndex).Cells.Count Then Return
            Dim style = _rows(e.RowIndex).Cells(e.ColumnIndex).Style
            If Not style.CustomizeBorder OrElse style.BorderWidth <= 0 Then Return
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim w = style.BorderWidth
            Dim r = e.CellBounds
            Using b As New SolidBrush(style.BorderColor)
                e.Graphics.FillRectangle(b, r.Left, r.Top, r.Width, w)
                e.Graphics.FillRectangle(b, r.Left, r.Bottom - w, r.Width, w)
                e.Graphics.FillRectangle(b, r.Left, r.Top, w, r.Height)
                e.Graphics.FillRectangle(b, r.Right - w, r.Top, w, r.Height)
            End Using
            e.Handled = True
        End Sub

        Private Sub ViewMouseDown(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Right Then Return
            Dim hit = _view.HitTest(e.X, e.Y)
            If hit.RowIndex < 0 Then Return
            _view.CurrentCell = _view.Rows(hit.RowIndex).Cells(Math.Max(0, hit.ColumnIndex))
            ' Starts with no menu, so nothing opens unless a handler sets ContextMenu; Telerik's
            ' grid passes its default context menu here.
            Dim args As New ContextMenuOpeningEventArgs(Nothing)
            RaiseEvent ContextMenuOpening(Me, args)
            If Not args.Cancel AndAlso args.ContextMenu IsNot Nothing Then args.ContextMenu.Show(_view, e.Location)
        End Sub
    End Class

End Namespace
