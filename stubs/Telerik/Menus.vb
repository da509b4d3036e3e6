' Stand-in for Telerik UI for WinForms (not the real library): context menu and menu items.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Class RadMenuItem
        Inherits RadItem
        Public Property Image As Image
    End Class

    Public Class RadItemOwnerCollection
        Inherits Collection(Of RadItem)

        Public Sub AddRange(ParamArray items As RadItem())
            For Each neu In items
                Add(neu)
            Next
        End Sub
    End Class

    ''' <summary>A context menu component; its DropDown shows the items and raises their Click.</summary>
    Public Class RadContextMenu
        Inherits Component

        Private ReadOnly _items As New RadItemOwnerCollection()
        Private _dropDown As RadDropDownMenu

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        Public ReadOnly Property Items As RadItemOwnerCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property DropDown As RadDropDownMenu
            Get
                If _dropDown Is Nothing Then _dropDown = New RadDropDownMenu(_items)
                Return _dropDown
            End Get
        End Property

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _dropDown?.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The shown menu: builds one menu entry per item each time it opens.</summary>
    Public Class RadDropDownMenu
        Inherits ContextMenuStrip

        Private ReadOnly _radItems As IList(Of RadItem)

        Friend Sub New(items As IList(Of RadItem))
            _radItems = items
        End Sub

        Protected Overrides Sub OnOpening(e As CancelEventArgs)
            For Each alt In Items.OfType(Of ToolStripItem)().ToList()
                alt.Dispose()
            Next
            Items.Clear()
            For Each item In _radItems
                ' Only text, image, name, padding, font and Click reach each shown entry; other
                ' settings of a Telerik item have no effect on this menu.
                Dim eintrag As New ToolStripMenuItem(item.Text, TryCast(item, RadMenuItem)?.Image) With {.Name = item.Name, .Padding = item.Padding}
                If item.Font IsNot Nothing Then eintrag.Font = item.Font
                Dim quelle = item
                AddHandler eintrag.Click, Sub() quelle.PerformClick()
                Items.Add(eintrag)
            Next
            MyBase.OnOpening(e)
        End Sub
    End Class

    Public Class ContextMenuOpeningEventArgs
        Inherits CancelEventArgs
        Friend Sub New(contextMenu As RadDropDownMenu)
            Me.ContextMenu = contextMenu
        End Sub
        ''' <summary>The menu to show; Nothing shows none.</summary>
        Public Property ContextMenu As RadDropDownMenu
    End Class

End Namespace
