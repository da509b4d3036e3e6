' Stand-in for Telerik UI for WinForms (not the real library): RadDock, its events and its XML layout.
Imports System.Globalization
Imports System.IO
Imports System.Xml
Imports System.Xml.Linq
Imports Telerik.WinControls.UI

Namespace Telerik.WinControls.UI.Docking

    ''' <summary>
    ''' The docking manager: a split container whose tree of containers and tab strips holds the
    ''' dock windows. State changes and closing go through its events; SaveToXml/LoadFromXml write and
    ''' read that tree (containers, strips, windows, dock states and sizes).
    ''' </summary>
    Public Class RadDock
        Inherits RadSplitContainer

        Private ReadOnly _dragDropService As New DragDropService()
        Private _activeWindow As DockWindow

        Public Event DockWindowClosing As EventHandler(Of DockWindowCancelEventArgs)
        Public Event DockWindowClosed As EventHandler(Of DockWindowEventArgs)
        Public Event DockStateChanged As EventHandler(Of DockWindowEventArgs)
        Public Event TransactionCommitting As EventHandler(Of RadDockTransactionCancelEventArgs)

        Public Property MainDocumentContainer As DocumentContainer

        Public Property ActiveWindow As DockWindow
            Get
                Return _activeWindow
            End Get
            Set(value As DockWindow)
                _activeWindow = value
                Dim strip = TryCast(value?.Parent, DockTabStrip)
                If strip IsNot Nothing Then strip.SelectedWindow = value
            End Set
        End Property

        Public Overloads Function GetService(Of T As DragDropService)() As T
            Return _dragDropService
        End Function

        ''' <summary>All windows of this dock, hidden ones included.</summary>
        Friend Function DockWindows() As List(Of DockWindow)
            Dim result As New List(Of DockWindow)
            Sammeln(Me, result)
            Return result
        End Function

        Private Shared Sub Sammeln(c As Control, result As List(Of DockWindow))
            For Each child As Control In c.Controls
                If TypeOf child Is DockWindow Then
                    result.Add(CType(child, DockWindow))
                ElseIf TypeOf child Is SplitPanel Then
                    Sammeln(child, result)
                End If
            Next
        End Sub

        ''' <summary>Lays out the whole tree again after a window appeared or disappeared.</summary>
        Friend Sub LayoutAll()
            LayoutTree(Me)
        End Sub

        Private Shared Sub LayoutTree(c As Control)
            c.PerformLayout()
            c.Invalidate()
            For Each child In c.Controls.OfType(Of SplitPanel)().ToList()
                LayoutTree(child)
            Next
        End Sub

        ''' <summary>Closes a window: DockWindowClosing (may cancel), then hide it, then DockWindowClosed.</summary>
        Friend Sub CloseWindow(window As DockWindow)
            ' Built without the window, so a DockWindowClosing handler cannot learn from these
            ' args which window closes; Telerik's closing args carry it.
            Dim e As New DockWindowCancelEventArgs()
            RaiseEvent DockWindowClosing(Me, e)
            If e.Cancel Then Return
            ' Closing always only hides the window here, while Telerik acts per the window's
            ' CloseAction, which can also remove or dispose it.
            If Not ChangeState(window, DockState.Hidden) Then Return
            RaiseEvent DockWindowClosed(Me, New DockWindowEventArgs(window))
        End Sub

        ''' <summary>Changes a window's dock state through TransactionCommitting; False when refused or cancelled.</summary>
        Friend Function ChangeState(window As DockWindow, state As DockState) As Boolean
            If window.DockState = state Then Return True
            ' Any state other than Docked and TabbedDocument is checked against the Hidden flag
            ' here, whereas Telerik checks each state against its own allowed flag.
            If (window.AllowedDockState And Erlaubt(state)) = 0 Then Return False
            ' The transaction handed to TransactionCommitting is created empty, so handlers learn
            ' neither the window nor the target state; Telerik's transaction describes both.
            Dim e As New RadDockTransactionCancelEventArgs(New RadDockTransaction())
            RaiseEvent TransactionCommitting(Me, e)
            If e.Cancel Then Return False

            window.PreviousDockState = window.DockState
            window.SetState(state)
            LayoutAll()
            RaiseEvent DockStateChanged(Me, New DockWindowEventArgs(window))
            Return True
        End Function

        Private Shared Function Erlaubt(state As DockState) As AllowedDockState
            Select Case state
                Case DockState.Docked : Return AllowedDockState.Docked
                Case DockState.TabbedDocument : Return AllowedDockState.TabbedDocument
                Case Else : Return AllowedDockState.Hidden
            End Select
        End Function

        ' ----- Layout as XML -----

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ''' <summary>Writes the tree of containers, strips and windows with their states and sizes.</summary>
        Public Sub SaveToXml(stream As Stream)
            Dim doc As New XDocument(New XElement("DockLayout", New XAttribute("Version", 1), PanelXml(Me)))
            Dim settings As New XmlWriterSettings With {.Indent = True, .Encoding = New Text.UTF8Encoding(False)}
            Using writer = XmlWriter.Create(stream, settings)
                doc.Save(writer)
            End Using
        End Sub

        Private Function PanelXml(panel As SplitPanel) As XElement
            Dim info = panel.SizeInfo
            Dim x As New XElement(If(TypeOf panel Is DockTabStrip, "TabStrip", "Container"),
                New XAttribute("Name", panel.Name),
                New XAttribute("Type", panel.GetType().Name),
                New XAttribute("SizeMode", info.SizeMode),
                New XAttribute("RelativeRatio", String.Format(Inv, "{0} {1}", info.RelativeRatio.Width, info.RelativeRatio.Height)),
                New XAttribute("AbsoluteSize", SizeText(info.AbsoluteSize)),
                New XAttribute("MinimumSize", SizeText(info.MinimumSize)),
                New XAttribute("SplitterCorrection", SizeText(info.SplitterCorrection)))
            Dim container = TryCast(panel, RadSplitContainer)
            If container IsNot Nothing Then
                x.Add(New XAttribute("Orientation", container.Orientation), New XAttribute("SplitterWidth", container.SplitterWidth))
                For Each child In container.Controls.OfType(Of SplitPanel)()
                    x.Add(PanelXml(child))
                Next
            End If
            Dim strip = TryCast(panel, DockTabStrip)
            If strip IsNot Nothing Then
                x.Add(New XAttribute("SelectedIndex", strip.SelectedIndex))
                For Each w In strip.Windows
                    x.Add(New XElement("Window",
                        New XAttribute("Name", w.Name),
                        New XAttribute("Type", w.GetType().Name),
                        New XAttribute("DockState", w.DockState),
                        New XAttribute("PreviousDockState", w.PreviousDockState)))
                Next
            End If
            Return x
        End Function

        Private Shared Function SizeText(s As Size) As String
            Return String.Format(Inv, "{0} {1}", s.Width, s.Height)
        End Function

        Private Shared Function ParseSize(text As String) As Size
            Dim teile = If(text, "").Split(" "c)
            If teile.Length <> 2 Then Return Size.Empty
            Return New Size(Integer.Parse(teile(0), Inv), Integer.Parse(teile(1), Inv))
        End Function

        Private Shared Function ParseSizeF(text As String) As SizeF
            Dim teile = If(text, "").Split(" "c)
            If teile.Length <> 2 Then Return SizeF.Empty
            Return New SizeF(Single.Parse(teile(0), Inv), Single.Parse(teile(1), Inv))
        End Function

        Private Shared Function ParseEnum(Of T As Structure)(text As String, standard As T) As T
            Dim result As T = Nothing
            Return If([Enum].TryParse(text, result), result, standard)
        End Function

        ''' <summary>
        ''' Reads a layout written by SaveToXml: windows and panels are matched by name and moved into
        ''' the containers and strips named there (missing panels are created); dock states and sizes
        ''' are restored. An empty stream leaves the layout as it is.
        ''' </summary>
        Public Sub LoadFromXml(stream As Stream)
            If stream.CanSeek AndAlso stream.Length - stream.Position = 0 Then Return
            Dim doc = XDocument.Load(stream)
            Dim rootX = doc.Root?.Element("Container")
            ' Only this stub's own format is accepted; a layout written by Telerik's RadDock has
            ' another structure and fails here with an XmlException.
            If doc.Root.Name.LocalName <> "DockLayout" OrElse rootX Is Nothing Then
                Throw New XmlException("The XML is no dock layout (root element " & doc.Root.Name.LocalName & ").")
            End If

            Dim windows = DockWindows()
            Dim panels As New Dictionary(Of String, SplitPanel)(StringComparer.OrdinalIgnoreCase)
            PanelsSammeln(Me, panels)
            ' Detach every panel the layout names, so moving them cannot nest a panel in itself.
            For Each x In rootX.Descendants().Where(Function(e) e.Name = "Container" OrElse e.Name = "TabStrip")
                Dim p As SplitPanel = Nothing
                If panels.TryGetValue(CStr(x.Attribute("Name")), p) AndAlso p IsNot Me Then p.Parent?.Controls.Remove(p)
            Next

            SuspendLayout()
            Try
                Dim nachName As New Dictionary(Of String, DockWindow)(StringComparer.OrdinalIgnoreCase)
                For Each w In windows.Where(Function(f) f.Name <> "")
                    nachName(w.Name) = w
                Next
                PanelLaden(rootX, Me, panels, nachName)
            Finally
                ResumeLayout(False)
            End Try
            LayoutAll()
        End Sub

        Private Shared Sub PanelsSammeln(c As Control, panels As Dictionary(Of String, SplitPanel))
            For Each child In c.Controls.OfType(Of SplitPanel)()
                If child.Name <> "" Then panels(child.Name) = child
                PanelsSammeln(child, panels)
            Next
        End Sub

        Private Sub PanelLaden(x As XElement, panel As SplitPanel, panels As Dictionary(Of String, SplitPanel), windows As Dictionary(Of String, DockWindow))
            Dim info = panel.SizeInfo
            info.SizeMode = ParseEnum(CStr(x.Attribute("SizeMode")), info.SizeMode)
            info.RelativeRatio = ParseSizeF(CStr(x.Attribute("RelativeRatio")))
            info.AbsoluteSize = ParseSize(CStr(x.Attribute("AbsoluteSize")))
            info.MinimumSize = ParseSize(CStr(x.Attribute("MinimumSize")))
            info.SplitterCorrection = ParseSize(CStr(x.Attribute("SplitterCorrection")))

            Dim container = TryCast(panel, RadSplitContainer)
            If container IsNot Nothing Then
                container.Orientation = ParseEnum(CStr(x.Attribute("Orientation")), container.Orientation)
                If x.Attribute("SplitterWidth") IsNot Nothing Then container.SplitterWidth = CInt(x.Attribute("SplitterWidth"))
                Dim index = 0
                For Each childX In x.Elements().Where(Function(e) e.Name = "Container" OrElse e.Name = "TabStrip")
                    Dim name = CStr(childX.Attribute("Name"))
                    Dim child As SplitPanel = Nothing
                    If Not panels.TryGetValue(name, child) OrElse child Is Me Then
                        child = NeuesPanel(CStr(childX.Attribute("Type")), childX.Name = "TabStrip")
                        child.Name = name
                    End If
                    container.Controls.Add(child)
                    container.Controls.SetChildIndex(child, index)
                    index += 1
                    PanelLaden(childX, child, panels, windows)
                Next
            End If

            Dim strip = TryCast(panel, DockTabStrip)
            If strip IsNot Nothing Then
                Dim index = 0
                For Each wx In x.Elements("Window")
                    Dim w As DockWindow = Nothing
                    If Not windows.TryGetValue(CStr(wx.Attribute("Name")), w) Then Continue For
                    strip.Controls.Add(w)
                    strip.Controls.SetChildIndex(w, index)
                    index += 1
                    w.PreviousDockState = ParseEnum(CStr(wx.Attribute("PreviousDockState")), w.PreviousDockState)
                    w.SetState(ParseEnum(CStr(wx.Attribute("DockState")), w.DockState))
                Next
                If x.Attribute("SelectedIndex") IsNot Nothing Then strip.SelectedIndex = CInt(x.Attribute("SelectedIndex"))
            End If
        End Sub

        Private Shared Function NeuesPanel(type As String, isStrip As Boolean) As SplitPanel
            If isStrip Then
                If type = NameOf(ToolTabStrip) Then Return New ToolTabStrip()
                Return New DocumentTabStrip()
            End If
            If type = NameOf(DocumentContainer) Then Return New DocumentContainer()
            Return New RadSplitContainer()
        End Function
    End Class

End Namespace
