''' <summary>
''' These tests run against a newly created database. They check that the updater brings the schema
''' up to date in one pass, that the connection check works on the shared connection, and that the
''' single program administration record can be written and read back. Two further cases change the
''' password or the database type in the settings and expect a failing result from the connection
''' check. The connection manager's shared current connection is state shared by all calls, so tests
''' close it before changing settings that a new connection would read.
''' </summary>
Public Class DatenbankTests

    <Fact>
    Public Sub SchemaWirdAngelegtUndProgrammVerwaltungGespeichertUndGeladen()
        Testdatenbank.NeueDatenbank(False)
        Assert.True(DatabaseTools.CheckDatabaseConnection().ToBoolean)
        ' On a new database an update is required, and after one DoUpdate it no longer is.
        Assert.True(DatabaseUpdater.UpdateRequired().ToBoolean)
        Assert.True(DatabaseUpdater.DoUpdate().ToBoolean)
        Assert.False(DatabaseUpdater.UpdateRequired().ToBoolean)

        ' The shared connection is opened first so that the check runs against an already open
        ' connection.
        DatabaseConnectionManager.GetCurrentConnection().Open()
        ' Die Prüfung lässt die offene, geteilte Verbindung offen.
        Assert.True(DatabaseTools.CheckDatabaseConnection().ToBoolean)
        Assert.Equal(System.Data.ConnectionState.Open, DatabaseConnectionManager.CurrentConnection.State)
        ' Leere Tabelle: Success Nothing, dann legt das Programm den Datensatz an.
        Assert.Null(ProgrammVerwaltung.LadenAusDb().Success)
        ' The value is set, cleared and then loaded, so the final assertion proves it came from
        ' the database and not from memory.
        ProgrammVerwaltung.KatalogStand = "20261215"
        Assert.True(ProgrammVerwaltung.SpeichernInDB().ToBoolean)
        ProgrammVerwaltung.KatalogStand = ""
        Assert.True(ProgrammVerwaltung.LadenAusDb().ToBoolean)
        Assert.Equal("20261215", ProgrammVerwaltung.KatalogStand)
    End Sub

    <Fact>
    Public Sub FalschesPasswortMeldetKeineVerbindung()
        Testdatenbank.NeueDatenbank(False)
        Dim passwort = ConfigurationManager.SqlServerAuthPass
        Try
            ' The connection is closed first so that the check builds a new one with the wrong
            ' password instead of reusing an open one.
            DatabaseConnectionManager.CloseCurrentConnection()
            ConfigurationManager.SqlServerAuthPass = "falsch"
            Dim rv = DatabaseTools.CheckDatabaseConnection()
            Assert.False(rv.ToBoolean)
            Assert.Contains("Login failed", rv.Message)
        Finally
            ' The password is restored and the connection closed even if an assertion fails, so
            ' later tests connect normally.
            ConfigurationManager.SqlServerAuthPass = passwort
            DatabaseConnectionManager.CloseCurrentConnection()
        End Try
    End Sub

    ' Ein Datenbanktyp in den Einstellungen, den das Programm nicht kennt (z. B. 2), ergibt Nothing statt einer Ausnahme.
    <Fact>
    Public Sub UnbekannterDatenbankTypLiefertKeineVerbindung()
        DatabaseConnectionManager.CloseCurrentConnection()
        ' The program's settings object is reached through reflection on its assembly, via the
        ' shared Default instance. Its indexer changes DBTyp in memory for the running process.
        Dim einstellungen = CType(GetType(Programm).Assembly.GetType("GefBU_ALLEVAN.My.MySettings").GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
        einstellungen("DBTyp") = CType(2, Globales.DatenbankTyp)
        Assert.Null(DatabaseConnectionManager.GetCurrentConnection())
        Assert.False(DatabaseTools.CheckDatabaseConnection().ToBoolean)
    End Sub

End Class
