''' <summary>
''' Holds the supported provider invariant names; ToList returns both in a new list, with SqlClient
''' first.
''' </summary>
Public NotInheritable Class DatabaseProviders
    Public Const SystemDataSqlClient = "System.Data.SqlClient"
    Public Const SystemDataSqlServerCe40 = "System.Data.SqlServerCe.4.0"

    Public Shared Function ToList() As Generic.List(Of String)
        Dim liProviders As New Generic.List(Of String)
        liProviders.Add(SystemDataSqlClient)
        liProviders.Add(SystemDataSqlServerCe40)
        Return liProviders
    End Function

End Class
