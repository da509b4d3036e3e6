' Adds a nested NativeWindow to a RichTextBox that follows the box's current parent and listens to
' that parent's window messages. When the parent changes, the listener moves to the new parent's
' window and tracks its handle being created and destroyed. After the parent has handled message
' &H20 for the text box, a zero result is changed to one. The box disposes the listener when it is
' disposed.
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Windows.Forms


<DebuggerStepThrough()> Public Class RTBNoFlicker
	Inherits RichTextBox

	Private Class RTBParentListener
		Inherits NativeWindow
		Implements IDisposable

		Private _container As Control
		Private owner As RTBNoFlicker
		Public Sub New(owner As RTBNoFlicker)
			Me.owner = owner
			WireOwner()
		End Sub
		Private Sub WireOwner()
			AddHandler owner.ParentChanged, AddressOf NewParent
		End Sub
		Private Sub UnWireOwner()
			RemoveHandler owner.ParentChanged, AddressOf NewParent
		End Sub
		Private Sub NewParent(sender As Object, e As EventArgs)
			Container = owner.Parent
		End Sub
		Private Property Container() As Control
			Get
				Return (Me._container)
			End Get
			Set(value As Control)
				' The old window is released first, so the listener is never attached to two
				' parents or left on a window that is gone.
				If Me.Handle <> IntPtr.Zero Then
					Me.ReleaseHandle()
				End If
				If (Not (_container Is Nothing)) AndAlso (Not _container.IsDisposed) Then
					RemoveHandler Container.HandleCreated, AddressOf OnHandleCreated
					RemoveHandler Container.HandleDestroyed, AddressOf OnHandleDestroyed
				End If
				Me._container = value
				If (Not (_container Is Nothing)) Then
					AddHandler _container.HandleCreated, AddressOf OnHandleCreated
					AddHandler _container.HandleDestroyed, AddressOf OnHandleDestroyed
					' If the new parent's window already exists, the listener attaches now,
					' because its HandleCreated event will not fire again.
					If Me._container.IsHandleCreated Then
						Me.AssignHandle(Me._container.Handle)
					End If
				End If
			End Set
		End Property

		Private Sub OnHandleCreated(sender As Object, e As EventArgs)
			AssignHandle(DirectCast(sender, Control).Handle)
		End Sub
		Private Sub OnHandleDestroyed(sender As Object, e As EventArgs)
			ReleaseHandle()
		End Sub
		<DebuggerStepThrough()> _
		<PermissionSet(SecurityAction.Demand, Name:="FullTrust")> _
		Protected Overrides Sub WndProc(ByRef m As Message)
			MyBase.WndProc(m)
			' Only the message whose WParam is the owner's handle is changed, and only when the
			' parent's default handling returned 0.
			If (m.Msg = &H20) AndAlso (m.WParam = owner.Handle) Then
				If (m.Result.ToInt32() = 0) Then m.Result = New IntPtr(1)
			End If
		End Sub

#Region "IDisposable Support"
		Private disposedValue As Boolean ' To detect redundant calls

		' IDisposable
		Protected Overridable Sub Dispose(disposing As Boolean)
			If Not Me.disposedValue Then
				If disposing Then
					ReleaseHandle()
					If (Not (Me.Container Is Nothing)) Then Me.Container = Nothing
					If (Not (owner Is Nothing)) Then
						UnWireOwner()
						owner = Nothing
					End If
				End If
			End If
			Me.disposedValue = True
		End Sub

		Public Sub Dispose() Implements IDisposable.Dispose
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub
#End Region
	End Class

	Public Interface IMousable
		Sub DoMouseWheel(e As MouseEventArgs)
	End Interface

	Public HasScroll As Boolean = False
	Private parentListener As New RTBParentListener(Me)
	Protected Overrides Sub Dispose(disposing As Boolean)
		If disposing AndAlso Me.parentListener IsNot Nothing Then
			Me.parentListener.Dispose()
			Me.parentListener = Nothing
		End If
		MyBase.Dispose(disposing)
	End Sub
	Private Sub RTBNoFlicker_ClientSizeChanged(sender As System.Object, e As System.EventArgs) Handles Me.ClientSizeChanged
		' The flag is flipped on every client-size change rather than recalculated, so its value
		' depends on how many changes have happened.
		Me.HasScroll = Not Me.HasScroll
	End Sub
End Class
