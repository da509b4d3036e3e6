Public Class DatenbankTests

    <Fact>
    Public Sub SchemaWirdAngelegtUndProgrammVerwaltungGespeichertUndGeladen()
        Testdatenbank.NeueDatenbank(False)
        Assert.True(DatabaseTools.CheckDatabaseConnection().ToBoolean)
        Assert.True(DatabaseUpdater.UpdateRequired().ToBoolean)
        Assert.True(DatabaseUpdater.DoUpdate().ToBoolean)
        Assert.False(DatabaseUpdater.UpdateRequired().ToBoolean)

        DatabaseConnectionManager.GetCurrentConnection().Open()
        ' Leere Tabelle: Success Nothing, dann legt das Programm den Datensatz an.
        Assert.Null(ProgrammVerwaltung.LadenAusDb().Success)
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
            DatabaseConnectionManager.CloseCurrentConnection()
            ConfigurationManager.SqlServerAuthPass = "falsch"
            Dim rv = DatabaseTools.CheckDatabaseConnection()
            Assert.False(rv.ToBoolean)
            Assert.Contains("Login failed", rv.Message)
        Finally
            ConfigurationManager.SqlServerAuthPass = passwort
            DatabaseConnectionManager.CloseCurrentConnection()
        End Try
    End Sub

End Class
