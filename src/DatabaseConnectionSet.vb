''' <summary>
''' Holds one connection's display name, connection string, provider invariant name and default
''' flag, as passed to the constructor.
''' </summary>
Public Class DatabaseConnectionSet
    Public Property ConnectionName As String
    Public Property ConnectionString As String
    Public Property ConnectionProvider As String
    Public Property ConnectionIsDefault As Boolean = False

    Public Sub New(conName As String, conString As String, conProvider As String, Optional conIsDefault As Boolean = False)
        Me.ConnectionName = conName
        Me.ConnectionString = conString
        Me.ConnectionProvider = conProvider
        Me.ConnectionIsDefault = conIsDefault
    End Sub

    ''' <summary>
    ''' Blanks every value. DatabaseConnectionManager reads a blank string or provider as a set that
    ''' must be reloaded.
    ''' </summary>
    Public Sub Clear()
        Me.ConnectionName = ""
        Me.ConnectionString = ""
        Me.ConnectionProvider = ""
        Me.ConnectionIsDefault = False
    End Sub

End Class
