' Stand-in for DbUp (not the real library): DeployChanges, SupportedDatabases and UpgradeEngineBuilder.
Imports System.Reflection
Imports DbUp.Builder
Imports DbUp.Engine
Imports DbUp.Engine.Output

Namespace DbUp
    Public NotInheritable Class DeployChanges
        Public Shared ReadOnly Property [To] As SupportedDatabases
            Get
                Return New SupportedDatabases()
            End Get
        End Property
    End Class
End Namespace

Namespace DbUp.Builder
    Public Class SupportedDatabases
        ''' <summary>SQL Server über System.Data.SqlClient.</summary>
        Public Function SqlDatabase(connectionString As String) As UpgradeEngineBuilder
            Return New UpgradeEngineBuilder With {.ConnectionString = connectionString}
        End Function
    End Class

    Public Class UpgradeEngineBuilder
        Friend ConnectionString As String
        Friend ScriptAssembly As Assembly
        Friend ScriptFilter As Func(Of String, Boolean)
        Friend JournalSchema As String = "dbo"
        Friend JournalTable As String = "SchemaVersions"
        Friend Log As IUpgradeLog

        Public Function WithScriptsEmbeddedInAssembly(assembly As Assembly, filter As Func(Of String, Boolean)) As UpgradeEngineBuilder
            ScriptAssembly = assembly
            ScriptFilter = filter
            Return Me
        End Function

        Public Function JournalToSqlTable(schema As String, table As String) As UpgradeEngineBuilder
            JournalSchema = schema
            JournalTable = table
            Return Me
        End Function

        Public Function LogTo(logger As IUpgradeLog) As UpgradeEngineBuilder
            Log = logger
            Return Me
        End Function

        Public Function Build() As UpgradeEngine
            If String.IsNullOrEmpty(ConnectionString) Then Throw New InvalidOperationException("Keine Verbindungszeichenfolge angegeben.")
            Return New UpgradeEngine(Me)
        End Function
    End Class
End Namespace
