<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Richtet für einen Test eine neue, leere Datenbank auf dem SQL-Server-Ersatz ein (über die Klassen des
''' Programms) und meldet den Windows-Benutzer an, damit kein Dialog nachfragt.
''' </summary>
Public Module Testdatenbank

    Public Function NeueDatenbank(Optional schemaAnlegen As Boolean = True) As String
        Dim name As String = "GefBU_Test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
        DatabaseConnectionManager.CloseCurrentConnection()
        ' Verbindung wie in den Standardeinstellungen, auch wenn ein früherer Test sie geändert hat.
        ConfigurationManager.DBTyp = Globales.DatenbankTyp.SqlServer
        ConfigurationManager.SqlServerServerName = "localhost"
        ConfigurationManager.SqlServerAuthTrusted = False
        ConfigurationManager.SqlServerAuthUser = "gefbu"
        ConfigurationManager.SqlServerAuthPass = "GefBU-lokal-2026"
        ConfigurationManager.SqlServerDBName = name
        Assert.True(DatabaseTools.CreateDatabase().ToBoolean, "Datenbank anlegen")
        If schemaAnlegen Then Assert.True(DatabaseUpdater.DoUpdate().ToBoolean, "Schema anlegen")
        Return name
    End Function

    ''' <summary>
    ''' Neue Datenbank, Windows-Benutzer angelegt, Programm initialisiert wie beim Start.
    ''' </summary>
    Public Function ProgrammStarten() As ReturnValue
        NeueDatenbank()
        DatabaseConnectionManager.GetCurrentConnection().Open()
        ' Der Administrator zuerst, wie beim Start des Programms: er bekommt die Id 1.
        Benutzer.Administrator.Id = 0
        Assert.True(Benutzer.Administrator.SpeichernInDB().ToBoolean, "Administrator anlegen")
        Dim nutzer As New Benutzer With {.Benutzername = Benutzer.WindowsLoginNameErmitteln(), .Passwort = Benutzer.PasswortVerschluesseln(""),
                                         .Berechtigung = Globales.BenutzerBerechtigung.Schreiben}
        Assert.True(nutzer.SpeichernInDB().ToBoolean, "Benutzer anlegen")
        DatabaseConnectionManager.CloseCurrentConnection()
        Return Programm.Initialisieren(True)
    End Function

End Module
