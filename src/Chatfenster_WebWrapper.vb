' Hosts a chat website in an embedded WebView2 browser inside a form. The constructor starts
' browser setup without waiting for it, so all navigation and context-menu filtering happen in
' handlers that run once the browser core is ready. Navigations to anything other than https are
' cancelled, and the last accepted address is copied into the address bar. The address bar stays
' visible only when Globales.JV_DEBUG_DEV is set, and closing the window by the user hides it
' instead of destroying it.
Imports Microsoft.Web.WebView2.Core

Public Class Chatfenster_WebWrapper

    ''' <summary>
    ''' Read once when the form is constructed and used only for the first navigation after the
    ''' browser core is ready.
    ''' </summary>
    Private Property InitialUri As String = ConfigurationManager.KiChatWebsiteUrl
    ''' <summary>
    ''' Holds the last URI that NavigationStarting let through, so the address bar only ever shows
    ''' addresses that were not cancelled.
    ''' </summary>
    Private tmpUri As String = ""

    Public Sub New()
        MyBase.New
        'Diese Methode ist für den Designer erforderlich.
        InitializeComponent()

        'Initialisierungen hinzufügen
        NLogger.Log.Trace("")
        Initialisieren()
    End Sub

    ''' <summary>
    ''' InitializeAsync returns at its first Await, so AddHandlers runs before the browser core
    ''' exists and the form may load and show before the start page is requested.
    ''' </summary>
    Private Sub Initialisieren()
        NLogger.Log.Debug("")
        If Not Globales.JV_DEBUG_DEV Then
            AddressBar.Visible = False
        End If

        'CoreWebView 2 initialisieren
        InitializeAsync()

        'EventHandler hinzufügen
        AddHandlers()
    End Sub

    ''' <summary>
    ''' The core object exists only from this point on, so both the first navigation and the
    ''' context-menu hook must happen here rather than in the constructor.
    ''' </summary>
    Private Sub WebView_CoreWebView2InitializationCompleted()
        NLogger.Log.Debug("")
        If WebView IsNot Nothing AndAlso WebView.CoreWebView2 IsNot Nothing Then
            WebView.CoreWebView2.Navigate(InitialUri)
            ' Referenzimplementierung Windows-Community-Toolkit-Sample-App - ContextMenuItems
            ' https://github.com/WindowsCommunityToolkit/Microsoft-Edge-WebView2/blob/master/FeatureSamples/ContextMenuItems/ContextMenuItemsControl.xaml.cs

            ' Das ContextMenu im Rahmen der fachlichen Beschränkungen ermöglichen
            AddHandler WebView.CoreWebView2.ContextMenuRequested, AddressOf WebView_CoreWebView2_ContextMenuRequestedSub
        Else
            NLogger.Log.Debug("WebView_CoreWebView2InitializationCompleted ABER NICHT READY")
        End If
    End Sub

    ''' <summary>
    ''' Trims the browser's default context menu in place, by item name, according to what was
    ''' right-clicked.
    ''' </summary>
    Private Sub WebView_CoreWebView2_ContextMenuRequestedSub(ByVal sender As Object, ByVal args As CoreWebView2ContextMenuRequestedEventArgs)
        NLogger.Log.Debug("")
        Try
            If WebView IsNot Nothing AndAlso WebView.CoreWebView2 IsNot Nothing Then
                Dim menuItems As Collections.Generic.IList(Of CoreWebView2ContextMenuItem) = args.MenuItems
                Dim targetKind As CoreWebView2ContextMenuTargetKind = args.ContextMenuTarget.Kind
                Dim deleteItemsAtIndexes As Collections.Generic.List(Of Integer) = New Collections.Generic.List(Of Integer)()

                Select Case targetKind
                    ' For page and selected-text targets, the listed names are removed and every
                    ' other default entry, such as back, forward or copy, stays.
                    Case CoreWebView2ContextMenuTargetKind.Page, CoreWebView2ContextMenuTargetKind.SelectedText
                        Dim pageMenusOrderd As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)
                        pageMenusOrderd.Add("back")
                        pageMenusOrderd.Add("forward")
                        pageMenusOrderd.Add("copy")

                        Dim pageMenus As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)
                        pageMenus.Add("reload")
                        pageMenus.Add("saveAs")
                        pageMenus.Add("share")
                        pageMenus.Add("webCapture")
                        pageMenus.Add("inspectElement")
                        pageMenus.Add("copyLinkToHighlight")
                        pageMenus.Add("saveLinkAs")
                        ' Indexes are collected first and removed later, so that removing items
                        ' does not disturb this scan.
                        For index As Integer = 0 To menuItems.Count - 1 Step 1
                            NLogger.Log.Debug(menuItems(index).Name)
                            If (pageMenus.Contains(menuItems(index).Name)) Then
                                deleteItemsAtIndexes.Add(index)
                            End If
                        Next index
                        Exit Select
                    Case CoreWebView2ContextMenuTargetKind.Image
                        Dim imageMenusOrderd As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)
                        Dim imageMenus As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)
                        imageMenus.Add("saveImageAs")
                        imageMenus.Add("copyImage")
                        imageMenus.Add("copyImageLocation")
                        imageMenus.Add("magnifyImage")
                        imageMenus.Add("share")
                        imageMenus.Add("webCapture")
                        imageMenus.Add("inspectElement")
                        For index As Integer = 0 To menuItems.Count - 1 Step 1
                            NLogger.Log.Debug(menuItems(index).Name)
                            If (Not imageMenusOrderd.Contains(menuItems(index).Name)) Then
                                deleteItemsAtIndexes.Add(index)
                            End If
                        Next index
                        Exit Select
                    ' Any other target kind, such as audio or video, has every index marked, so no
                    ' context menu entries remain.
                    Case Else
                        For index As Integer = 0 To menuItems.Count - 1 Step 1
                            deleteItemsAtIndexes.Add(index)
                        Next index
                End Select

                ' Iterate in reverse and remove the item from the CoreWebView2ContextMenuItemCollection Object
                For index As Integer = menuItems.Count - 1 To 0 Step -1
                    If (deleteItemsAtIndexes.Contains(index)) Then
                        menuItems.RemoveAt(index)
                    End If
                Next index
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Debug("")
        AddHandler WebView.NavigationStarting, AddressOf WebView_NavigationStarting
        AddHandler WebView.SourceChanged, AddressOf WebView_SourceChanged
        AddHandler WebView.ContentLoading, AddressOf WebView_ContentLoading
        AddHandler WebView.NavigationCompleted, AddressOf WebView_NavigationCompleted
        AddHandler AddressBar.KeyDown, AddressOf AddressBar_KeyDown
        AddHandler Shown, AddressOf Chatfenster_WebWrapper_Shown
        AddHandler Load, AddressOf Chatfenster_WebWrapper_Load
        AddHandler FormClosing, AddressOf Chatfenster_WebWrapper_FormClosing
    End Sub

    Private Sub WebView_NavigationStarting(ByVal sender As Object, ByVal e As CoreWebView2NavigationStartingEventArgs)
        NLogger.Log.Trace("1")
        Dim uri As String = e.Uri
        If (Not uri.StartsWith("https://")) Then
            ' Backslashes and single quotes are escaped so the URI can sit inside the
            ' single-quoted JavaScript string of the alert.
            Dim scriptUri As String = uri.Replace("\", "\\").Replace("'", "\'")
            WebView.CoreWebView2.ExecuteScriptAsync($"alert('{scriptUri} is not safe, try an https link')")
            e.Cancel = True
        Else
            tmpUri = uri
        End If
    End Sub

    Private Sub WebView_SourceChanged(ByVal sender As Object, ByVal e As CoreWebView2SourceChangedEventArgs)
        NLogger.Log.Trace("2")
    End Sub

    Private Sub WebView_ContentLoading(ByVal sender As Object, ByVal e As CoreWebView2ContentLoadingEventArgs)
        NLogger.Log.Trace("3")
    End Sub

    ''' <summary>
    ''' Shows the address saved by NavigationStarting rather than reading it from the browser.
    ''' </summary>
    Private Sub WebView_NavigationCompleted(ByVal sender As Object, ByVal args As CoreWebView2NavigationCompletedEventArgs)
        NLogger.Log.Trace("7")
        AddressBar.Text = tmpUri
    End Sub

    Private Sub AddressBar_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Only a plain Enter with non-blank text navigates, and only once the browser core exists;
        ' a non-https address typed here is still cancelled in NavigationStarting.
        If (e.KeyValue = System.Windows.Forms.Keys.Enter And e.Modifiers = System.Windows.Forms.Keys.None And AddressBar.Text.Trim() <> "" AndAlso WebView IsNot Nothing AndAlso WebView.CoreWebView2 IsNot Nothing) Then
            WebView.CoreWebView2.Navigate(AddressBar.Text)
        End If
    End Sub


    ''' <summary>
    ''' Only logs whether the browser core is ready yet; because setup is asynchronous, both
    ''' outcomes are possible.
    ''' </summary>
    Private Sub Chatfenster_WebWrapper_Shown()
        NLogger.Log.Debug("SHOWN")
        Try
            If WebView IsNot Nothing AndAlso WebView.CoreWebView2 IsNot Nothing Then
                NLogger.Log.Debug("SHOWN WebView initialized")
            Else
                NLogger.Log.Debug("SHOWN WebView not initialized")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like the Shown handler, this only logs readiness, which at load time usually depends on
    ''' whether the asynchronous setup has finished.
    ''' </summary>
    Private Sub Chatfenster_WebWrapper_Load()
        Try
            NLogger.Log.Debug("LOAD")
            If WebView IsNot Nothing AndAlso WebView.CoreWebView2 IsNot Nothing Then
                NLogger.Log.Debug("LOAD WebView initialized")
            Else
                NLogger.Log.Debug("LOAD WebView not initialized")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub Chatfenster_WebWrapper_FormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' Closing a visible window by the user only hides it, so the page and its session remain. When the
        ' window is already hidden, closing goes ahead. Shown modal, the close is not cancelled:
        ' a modal dialog is hidden, not disposed, anyway, and a cancelled modal close leaves the
        ' other windows disabled under Mono.
        If Visible AndAlso DirectCast(e, FormClosingEventArgs).CloseReason = CloseReason.UserClosing Then
            Hide()
            e.Cancel = Not Modal
        End If
    End Sub

    ''' <summary>
    ''' As an Async Sub it cannot be awaited by the caller, and its errors are only logged; after a
    ''' failure the completion handler never navigates.
    ''' </summary>
    Private Async Sub InitializeAsync()
        NLogger.Log.Debug("")
        Try
            ' Attached before the core is created so that the completion event cannot be missed.
            AddHandler Me.WebView.CoreWebView2InitializationCompleted, AddressOf WebView_CoreWebView2InitializationCompleted
            ' Passing Nothing as the browser folder uses the installed WebView2 runtime, and the
            ' system temp folder serves as the user data folder for cookies and cache.
            Dim environment As CoreWebView2Environment = Await CoreWebView2Environment.CreateAsync(Nothing, System.IO.Path.GetTempPath(), New CoreWebView2EnvironmentOptions())
            Await WebView.EnsureCoreWebView2Async(environment)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
End Class
