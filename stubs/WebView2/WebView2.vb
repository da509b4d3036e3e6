' Stand-in for Microsoft.Web.WebView2 (not the real library): a control that keeps its address, raises the navigation events and renders no page.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports Microsoft.Web.WebView2.Core

Namespace Microsoft.Web.WebView2.WinForms

    Public Class CoreWebView2CreationProperties
    End Class

    ''' <summary>Shows the address it holds (and the last script alert) in a label instead of a page.</summary>
    Public Class WebView2
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _anzeige As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        Private _source As Uri
        Private _hinweis As String = ""

        Public Event CoreWebView2InitializationCompleted As EventHandler(Of CoreWebView2InitializationCompletedEventArgs)
        Public Event NavigationStarting As EventHandler(Of CoreWebView2NavigationStartingEventArgs)
        Public Event SourceChanged As EventHandler(Of CoreWebView2SourceChangedEventArgs)
        Public Event ContentLoading As EventHandler(Of CoreWebView2ContentLoadingEventArgs)
        Public Event NavigationCompleted As EventHandler(Of CoreWebView2NavigationCompletedEventArgs)

        Public Sub New()
            Controls.Add(_anzeige)
            AddHandler _anzeige.MouseUp, AddressOf Anzeige_MouseUp
            Anzeigen()
        End Sub

        Public Property AllowExternalDrop As Boolean = True
        Public Property CreationProperties As CoreWebView2CreationProperties
        Public Property ZoomFactor As Double = 1.0R

        Public Property DefaultBackgroundColor As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property

        Public ReadOnly Property CoreWebView2 As CoreWebView2

        ''' <summary>
        ''' This creates the core object, raises CoreWebView2InitializationCompleted inside this
        ''' call and then returns a finished task, ignoring the environment. WebView2 instead
        ''' initialises asynchronously and raises the event afterwards.
        ''' </summary>
        Public Function EnsureCoreWebView2Async(Optional environment As CoreWebView2Environment = Nothing) As Task
            If CoreWebView2 Is Nothing Then
                _CoreWebView2 = New CoreWebView2(Me)
                RaiseEvent CoreWebView2InitializationCompleted(Me, New CoreWebView2InitializationCompletedEventArgs())
            End If
            Return Task.FromResult(True)
        End Function

        Friend Sub Navigieren(uri As String)
            Dim start As New CoreWebView2NavigationStartingEventArgs(uri)
            RaiseEvent NavigationStarting(Me, start)
            If start.Cancel Then Return
            Dim neu As Uri = Nothing
            System.Uri.TryCreate(uri, UriKind.RelativeOrAbsolute, neu)
            _source = neu
            _hinweis = ""
            Anzeigen()
            RaiseEvent SourceChanged(Me, New CoreWebView2SourceChangedEventArgs())
            RaiseEvent ContentLoading(Me, New CoreWebView2ContentLoadingEventArgs())
            RaiseEvent NavigationCompleted(Me, New CoreWebView2NavigationCompletedEventArgs())
        End Sub

        Friend Sub Hinweis(text As String)
            _hinweis = text
            Anzeigen()
        End Sub

        Private Sub Anzeigen()
            _anzeige.Text = "Adresse: " & If(_source Is Nothing, "(keine)", _source.OriginalString) & vbCrLf &
                "(Diese Ansicht zeigt keine Webseiten an.)" & If(_hinweis = "", "", vbCrLf & vbCrLf & _hinweis)
        End Sub

        ''' <summary>A right click asks the handlers which menu items to keep and shows those (inert).</summary>
        Private Sub Anzeige_MouseUp(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Right OrElse CoreWebView2 Is Nothing Then Return
            Dim args = CoreWebView2.KontextmenuAnfordern()
            Dim menu As New ContextMenuStrip()
            For Each item In args.MenuItems
                menu.Items.Add(item.Name).Enabled = False
            Next
            If menu.Items.Count > 0 Then menu.Show(_anzeige, e.Location)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace Microsoft.Web.WebView2.Core

    Public Class CoreWebView2
        Private ReadOnly _owner As WinForms.WebView2

        Public Event ContextMenuRequested As EventHandler(Of CoreWebView2ContextMenuRequestedEventArgs)

        Friend Sub New(owner As WinForms.WebView2)
            _owner = owner
        End Sub

        ''' <summary>
        ''' All navigation events are raised synchronously inside this call and no page loads,
        ''' unlike WebView2, where Navigate returns first and the events follow.
        ''' </summary>
        Public Sub Navigate(uri As String)
            _owner.Navigieren(uri)
        End Sub

        ''' <summary>No script runs; the text of an alert(...) call is shown in the control.</summary>
        Public Function ExecuteScriptAsync(javaScript As String) As Task(Of String)
            ' No script runs and the task always holds "null", unlike WebView2, which returns the
            ' script's result as JSON. Only a lone alert('…') is recognised, and its text is shown
            ' with backslash escapes removed.
            Dim m = System.Text.RegularExpressions.Regex.Match(If(javaScript, ""), "^\s*alert\(\s*'(.*)'\s*\)\s*;?\s*$", System.Text.RegularExpressions.RegexOptions.Singleline)
            If m.Success Then _owner.Hinweis(System.Text.RegularExpressions.Regex.Replace(m.Groups(1).Value, "\\(.)", "$1"))
            Return Task.FromResult("null")
        End Function

        Friend Function KontextmenuAnfordern() As CoreWebView2ContextMenuRequestedEventArgs
            Dim args As New CoreWebView2ContextMenuRequestedEventArgs()
            ' These fixed items and a Page target are offered on every right click, unlike
            ' WebView2, whose items depend on what was clicked.
            For Each name In {"back", "forward", "reload", "saveAs", "copy", "inspectElement"}
                args.MenuItems.Add(New CoreWebView2ContextMenuItem(name))
            Next
            RaiseEvent ContextMenuRequested(Me, args)
            Return args
        End Function
    End Class

    Public Class CoreWebView2Environment
        Public Shared Function CreateAsync(Optional browserExecutableFolder As String = Nothing, Optional userDataFolder As String = Nothing,
                                           Optional options As CoreWebView2EnvironmentOptions = Nothing) As Task(Of CoreWebView2Environment)
            Return Task.FromResult(New CoreWebView2Environment())
        End Function
    End Class

    Public Class CoreWebView2EnvironmentOptions
    End Class

    Public Class CoreWebView2InitializationCompletedEventArgs
        Inherits EventArgs
    End Class

    Public Class CoreWebView2NavigationStartingEventArgs
        Inherits EventArgs
        Public ReadOnly Property Uri As String
        Public Property Cancel As Boolean

        Friend Sub New(uri As String)
            Me.Uri = uri
        End Sub
    End Class

    Public Class CoreWebView2SourceChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class CoreWebView2ContentLoadingEventArgs
        Inherits EventArgs
    End Class

    Public Class CoreWebView2NavigationCompletedEventArgs
        Inherits EventArgs
    End Class

    Public Enum CoreWebView2ContextMenuTargetKind
        Page = 0
        Image = 1
        SelectedText = 2
    End Enum

    Public Class CoreWebView2ContextMenuTarget
        Public ReadOnly Property Kind As CoreWebView2ContextMenuTargetKind = CoreWebView2ContextMenuTargetKind.Page
    End Class

    Public Class CoreWebView2ContextMenuItem
        Public ReadOnly Property Name As String

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class CoreWebView2ContextMenuRequestedEventArgs
        Inherits EventArgs
        Public ReadOnly Property MenuItems As IList(Of CoreWebView2ContextMenuItem) = New List(Of CoreWebView2ContextMenuItem)
        Public ReadOnly Property ContextMenuTarget As New CoreWebView2ContextMenuTarget
    End Class

End Namespace
