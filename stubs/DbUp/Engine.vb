' Stand-in for DbUp (not the real library): the upgrade engine, scripts, result and log interface.
Imports System.Data.SqlClient
Imports System.IO
Imports DbUp.Builder
Imports DbUp.Engine.Output

Namespace DbUp.Engine.Output
    Public Interface IUpgradeLog
        Sub WriteInformation(format As String, ParamArray args() As Object)
        Sub WriteError(format As String, ParamArray args() As Object)
        Sub WriteWarning(format As String, ParamArray args() As Object)
    End Interface
End Namespace

Namespace DbUp.Engine
    Public Class SqlScript
        Public ReadOnly Property Name As String
        Friend ReadOnly Property Contents As String
        Friend Sub New(name As String, contents As String)
            Me.Name = name
            Me.Contents = contents
        End Sub
    End Class

    Public Class DatabaseUpgradeResult
        Public ReadOnly Property Scripts As IEnumerable(Of SqlScript)
        Public ReadOnly Property Successful As Boolean
        Public ReadOnly Property [Error] As Exception
        Friend Sub New(scripts As IEnumerable(Of SqlScript), successful As Boolean, [error] As Exception)
            Me.Scripts = scripts
            Me.Successful = successful
            Me.Error = [error]
        End Sub
    End Class

    Public Class UpgradeEngine
        Private ReadOnly cfg As UpgradeEngineBuilder

        Friend Sub New(builder As UpgradeEngineBuilder)
            cfg = builder
        End Sub

        Public Function IsUpgradeRequired() As Boolean
            Return GetScriptsToExecute().Count > 0
        End Function

        ''' <summary>Eingebettete Skripte (nach Filter), die noch nicht im Journal stehen, in Namensreihenfolge.</summary>
        Public Function GetScriptsToExecute() As List(Of SqlScript)
            Using conn = Open()
                Dim erledigt = AusgefuehrteSkripte(conn)
                Return EingebetteteSkripte().Where(Function(s) Not erledigt.Contains(s.Name)).ToList()
            End Using
        End Function

        ''' <summary>Trägt alle ausstehenden Skripte ins Journal ein, ohne sie auszuführen.</summary>
        Public Function MarkAsExecuted() As DatabaseUpgradeResult
            Dim markiert As New List(Of SqlScript)
            Try
                Using conn = Open()
                    Dim erledigt = AusgefuehrteSkripte(conn)
                    JournalAnlegen(conn)
                    For Each s In EingebetteteSkripte().Where(Function(x) Not erledigt.Contains(x.Name))
                        Journalisieren(conn, Nothing, s)
                        Info("Marking script {0} as executed", s.Name)
                        markiert.Add(s)
                    Next
                End Using
                Return New DatabaseUpgradeResult(markiert, True, Nothing)
            Catch ex As Exception
                Fehler("Upgrade failed due to an unexpected exception:{0}{1}", Environment.NewLine, ex.ToString())
                Return New DatabaseUpgradeResult(markiert, False, ex)
            End Try
        End Function

        ''' <summary>Führt die ausstehenden Skripte in Namensreihenfolge aus, je Skript eine Transaktion samt Journaleintrag.</summary>
        Public Function PerformUpgrade() As DatabaseUpgradeResult
            Dim ausgefuehrt As New List(Of SqlScript)
            Dim aktuell As SqlScript = Nothing
            Dim block As Integer = -1
            Try
                Info("Beginning database upgrade")
                Using conn = Open()
                    Dim erledigt = AusgefuehrteSkripte(conn)
                    Dim ausstehend = EingebetteteSkripte().Where(Function(s) Not erledigt.Contains(s.Name)).ToList()
                    If ausstehend.Count = 0 Then
                        Info("No new scripts need to be executed - completing.")
                        Return New DatabaseUpgradeResult(ausgefuehrt, True, Nothing)
                    End If
                    JournalAnlegen(conn)
                    For Each s In ausstehend
                        aktuell = s
                        Info("Executing Database Server script '{0}'", s.Name)
                        block = -1
                        ' Each script and its journal row share one transaction here, so a failing
                        ' script leaves neither its batches nor a row behind. DbUp's default
                        ' transaction mode runs scripts with no transaction at all.
                        Using tx = conn.BeginTransaction()
                            For Each befehl In SplitScriptIntoCommands(s.Contents)
                                block += 1
                                Using cmd As New SqlCommand(befehl, conn, tx)
                                    cmd.ExecuteNonQuery()
                                End Using
                            Next
                            Journalisieren(conn, tx, s)
                            tx.Commit()
                        End Using
                        ausgefuehrt.Add(s)
                    Next
                End Using
                Info("Upgrade successful")
                Return New DatabaseUpgradeResult(ausgefuehrt, True, Nothing)
            Catch ex As Exception
                If aktuell IsNot Nothing Then Fehler("Script block number: {0}; Script: {1}; Message: {2}", block, aktuell.Name, ex.Message)
                Fehler("Upgrade failed due to an unexpected exception:{0}{1}", Environment.NewLine, ex.ToString())
                Return New DatabaseUpgradeResult(ausgefuehrt, False, ex)
            End Try
        End Function

        Private Function Open() As SqlConnection
            Dim conn As New SqlConnection(cfg.ConnectionString)
            conn.Open()
            Return conn
        End Function

        Private Function EingebetteteSkripte() As List(Of SqlScript)
            Dim liste As New List(Of SqlScript)
            If cfg.ScriptAssembly Is Nothing Then Return liste
            Dim namen = cfg.ScriptAssembly.GetManifestResourceNames().Where(Function(n) cfg.ScriptFilter Is Nothing OrElse cfg.ScriptFilter(n)).OrderBy(Function(n) n, StringComparer.Ordinal)
            For Each n In namen
                Using sr As New StreamReader(cfg.ScriptAssembly.GetManifestResourceStream(n), Text.Encoding.UTF8, True)
                    ' Script text is stored exactly as read. DbUp would also run its
                    ' preprocessors, such as $name$ variable substitution, before executing it;
                    ' this stub does not.
                    liste.Add(New SqlScript(n, sr.ReadToEnd()))
                End Using
            Next
            Return liste
        End Function

        Private ReadOnly Property JournalName As String
            Get
                Return Klammern(cfg.JournalSchema) & "." & Klammern(cfg.JournalTable)
            End Get
        End Property

        Private Shared Function Klammern(name As String) As String
            Return "[" & name.Replace("]", "]]") & "]"
        End Function

        Private Function JournalVorhanden(conn As SqlConnection) As Boolean
            Using cmd As New SqlCommand("select 1 from INFORMATION_SCHEMA.TABLES where TABLE_NAME = @tabelle and TABLE_SCHEMA = @schema", conn)
                cmd.Parameters.AddWithValue("@tabelle", cfg.JournalTable)
                cmd.Parameters.AddWithValue("@schema", cfg.JournalSchema)
                Dim r = cmd.ExecuteScalar()
                Return r IsNot Nothing AndAlso Not IsDBNull(r)
            End Using
        End Function

        Private Function AusgefuehrteSkripte(conn As SqlConnection) As HashSet(Of String)
            Dim namen As New HashSet(Of String)(StringComparer.Ordinal)
            If Not JournalVorhanden(conn) Then Return namen
            Using cmd As New SqlCommand("select [ScriptName] from " & JournalName & " order by [ScriptName]", conn)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        namen.Add(rd.GetString(0))
                    End While
                End Using
            End Using
            Return namen
        End Function

        Private Sub JournalAnlegen(conn As SqlConnection)
            If JournalVorhanden(conn) Then Return
            Info("Creating the {0} table", JournalName)
            Using cmd As New SqlCommand("create table " & JournalName & " ([Id] int identity(1,1) not null constraint " & Klammern("PK_" & cfg.JournalTable & "_Id") & " primary key, [ScriptName] nvarchar(255) not null, [Applied] datetime not null)", conn)
                cmd.ExecuteNonQuery()
            End Using
            Info("The {0} table has been created", JournalName)
        End Sub

        Private Sub Journalisieren(conn As SqlConnection, tx As SqlTransaction, s As SqlScript)
            Using cmd As New SqlCommand("insert into " & JournalName & " (ScriptName, Applied) values (@scriptName, @applied)", conn, tx)
                cmd.Parameters.AddWithValue("@scriptName", s.Name)
                cmd.Parameters.AddWithValue("@applied", DateTime.Now)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Private Sub Info(format As String, ParamArray args() As Object)
            If cfg.Log IsNot Nothing Then cfg.Log.WriteInformation(format, args)
        End Sub

        Private Sub Fehler(format As String, ParamArray args() As Object)
            If cfg.Log IsNot Nothing Then cfg.Log.WriteError(format, args)
        End Sub

        ''' <summary>Teilt ein Skript an Zeilen, die nur "GO" enthalten; leere Blöcke entfallen.</summary>
        Private Shared Function SplitScriptIntoCommands(scriptContents As String) As IEnumerable(Of String)
            Dim bloecke As New List(Of String)
            Dim aktuell As New Text.StringBuilder()
            ' Any line equal to GO splits here, even inside a block comment or a string literal.
            ' DbUp's SQL Server command reader skips GO in comments and quoted text.
            For Each zeile In scriptContents.Replace(vbCrLf, vbLf).Split(ChrW(10))
                If zeile.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                    If aktuell.ToString().Trim() <> "" Then bloecke.Add(aktuell.ToString().Trim())
                    aktuell.Clear()
                Else
                    aktuell.AppendLine(zeile)
                End If
            Next
            If aktuell.ToString().Trim() <> "" Then bloecke.Add(aktuell.ToString().Trim())
            Return bloecke
        End Function
    End Class
End Namespace
