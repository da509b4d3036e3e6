' Stand-in for ComponentOne C1Combo (not the real library): a drop-down list over ComboBox, rows added with AddItem.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms

Namespace C1.Win.C1List

    Public Enum ComboStyleEnum
        DropdownCombo
        DropdownList
    End Enum

    Public Enum DataModeEnum
        AddItem
    End Enum

    Public Enum FlatModeEnum
        Flat
    End Enum

    Public Enum LineStyleEnum
        None
    End Enum

    Public Enum VisualStyle
        System
    End Enum

    Public Class C1ListRowDivider
        Public Property Style As LineStyleEnum
    End Class

    Public Class C1ListCellStyle
        Public Property Font As Font
    End Class

    Public Class FetchRowStyleEventArgs
        Inherits EventArgs

        Public Sub New(row As Integer, cellStyle As C1ListCellStyle)
            Me.Row = row
            Me.CellStyle = cellStyle
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property CellStyle As C1ListCellStyle
    End Class

    ''' <summary>One column of the rows: CellValue(row) is that row's part.</summary>
    Public Class C1ComboColumn
        Private ReadOnly _combo As C1Combo
        Private ReadOnly _index As Integer

        Friend Sub New(combo As C1Combo, index As Integer)
            _combo = combo
            _index = index
        End Sub

        Public ReadOnly Property CellValue(row As Integer) As Object
            Get
                If row < 0 OrElse row >= _combo.Items.Count Then Return Nothing
                Dim werte As String() = DirectCast(_combo.Items(row), C1ComboZeile).Werte
                Return If(_index < werte.Length, werte(_index), "")
            End Get
        End Property
    End Class

    Public Class C1ComboColumns
        Private ReadOnly _combo As C1Combo

        Friend Sub New(combo As C1Combo)
            _combo = combo
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As C1ComboColumn
            Get
                Return New C1ComboColumn(_combo, index)
            End Get
        End Property
    End Class

    Public Class C1ComboDisplayColumn
        Public Property Visible As Boolean = True
        Public Property Width As Integer = 100
    End Class

    Public Class C1ComboDisplayColumns
        Private ReadOnly _spalten As New List(Of C1ComboDisplayColumn)

        Default Public ReadOnly Property Item(index As Integer) As C1ComboDisplayColumn
            Get
                While _spalten.Count <= index
                    _spalten.Add(New C1ComboDisplayColumn())
                End While
                Return _spalten(index)
            End Get
        End Property

        Friend Function Sichtbar(index As Integer) As Boolean
            Return index >= _spalten.Count OrElse _spalten(index).Visible
        End Function
    End Class

    Public Class C1ComboSplit
        Public ReadOnly Property DisplayColumns As New C1ComboDisplayColumns()
    End Class

    ''' <summary>The combo shows a single split; every index gives it.</summary>
    Public Class C1ComboSplits
        Private ReadOnly _split As New C1ComboSplit()

        Default Public ReadOnly Property Item(index As Integer) As C1ComboSplit
            Get
                Return _split
            End Get
        End Property
    End Class

    ''' <summary>A row: its parts, shown as the visible columns side by side.</summary>
    Friend Class C1ComboZeile
        Private ReadOnly _combo As C1Combo
        Public ReadOnly Werte As String()

        Public Sub New(combo As C1Combo, werte As String())
            _combo = combo
            Me.Werte = werte
        End Sub

        Public Overrides Function ToString() As String
            Dim anzahl As Integer = If(_combo.AddItemCols > 0, Math.Min(_combo.AddItemCols, Werte.Length), Werte.Length)
            Dim teile = Enumerable.Range(0, anzahl).Where(Function(i) _combo.Splits(0).DisplayColumns.Sichtbar(i)).Select(Function(i) Werte(i))
            Return String.Join("  ", teile)
        End Function
    End Class

    Public Class C1Combo
        Inherits ComboBox
        Implements ISupportInitialize

        ''' <summary>Raised by a pick of the user before Row changes, so Row still holds the old row.</summary>
        Public Event SelectionChanging As EventHandler

        Private _row As Integer = -1
        Private _imCode As Boolean

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        Public ReadOnly Property Columns As New C1ComboColumns(Me)
        Public ReadOnly Property Splits As New C1ComboSplits()
        Public ReadOnly Property RowDivider As New C1ListRowDivider()
        Public ReadOnly Property Images As New List(Of Image)

        Public Property AddItemCols As Integer
        Public Property AddItemSeparator As Char = ";"c
        ''' <summary>
        ''' Of the flags from here down, the stub reads only AddItemCols and AddItemSeparator, so
        ''' setting ColumnHeaders, AutoCompletion or LimitToList changes nothing. In the real
        ''' C1Combo these show column headers, complete typed text and restrict entries to the list.
        ''' </summary>
        Public Property AllowColMove As Boolean
        Public Property AllowColSelect As Boolean
        Public Property AllowSort As Boolean
        Public Property AutoCompletion As Boolean
        Public Property AutoSelect As Boolean
        Public Property Caption As String = ""
        Public Property CharacterCasing As CharacterCasing
        Public Property ColumnHeaders As Boolean
        Public Property ColumnWidth As Integer
        Public Property ContentHeight As Integer
        Public Property DataMode As DataModeEnum
        Public Property DeadAreaBackColor As Color
        Public Property FetchRowStyles As Boolean
        Public Property LimitToList As Boolean
        Public Property MatchEntryTimeout As Long
        Public Property PropBag As String
        Public Property RowSubDividerColor As Color
        Public Property VisualStyle As VisualStyle
        Public Property BorderStyle As BorderStyle

        Public Property MouseCursor As Cursor
            Get
                Return Cursor
            End Get
            Set(value As Cursor)
                Cursor = value
            End Set
        End Property

        Public Property ComboStyle As ComboStyleEnum
            Get
                Return If(DropDownStyle = ComboBoxStyle.DropDownList, ComboStyleEnum.DropdownList, ComboStyleEnum.DropdownCombo)
            End Get
            Set(value As ComboStyleEnum)
                DropDownStyle = If(value = ComboStyleEnum.DropdownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        ''' <summary>
        ''' The value passed in is ignored: the getter always reports Flat, and the setter always
        ''' makes the underlying ComboBox flat. The real C1Combo keeps whichever flat mode was
        ''' chosen.
        ''' </summary>
        Public Shadows Property FlatStyle As FlatModeEnum
            Get
                Return FlatModeEnum.Flat
            End Get
            Set(value As FlatModeEnum)
                MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            End Set
        End Property

        ''' <summary>Adds a row; its columns are separated by AddItemSeparator.</summary>
        Public Sub AddItem(zeile As String)
            Items.Add(New C1ComboZeile(Me, If(zeile, "").Split(AddItemSeparator)))
        End Sub

        Public ReadOnly Property ListCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Public Overrides Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(value As Integer)
                _imCode = True
                Try
                    MyBase.SelectedIndex = value
                Finally
                    _imCode = False
                End Try
                _row = MyBase.SelectedIndex
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            If Not _imCode AndAlso MyBase.SelectedIndex <> _row Then RaiseEvent SelectionChanging(Me, EventArgs.Empty)
            _row = MyBase.SelectedIndex
            MyBase.OnSelectedIndexChanged(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
