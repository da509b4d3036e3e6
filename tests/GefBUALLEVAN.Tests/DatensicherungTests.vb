Imports System.IO

''' <summary>
''' Datensicherung: LocalDB wird vor dem Sichern oder Wiederherstellen mit SqlLocalDB.exe angehalten (Ersatz neben
''' dem Programm, das der Testlauf in seinem Ordner startet); beim nächsten Verbinden liest der Server die
''' inzwischen ersetzte Datenbankdatei.
''' </summary>
Public Class DatensicherungTests

    <Fact>
    Public Sub AngehalteneDatenbankDateiWirdErsetztUndBeimNaechstenVerbindenGelesen()
        ' The database file lies in the folder named by GEFBU_SQLSERVER_DATA or, if that is unset,
        ' under local application data. Its name is the lowercased name returned by NeueDatenbank.
        Dim datei = Path.Combine(If(Environment.GetEnvironmentVariable("GEFBU_SQLSERVER_DATA"), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "GefBUALLEVAN")),
                                 Testdatenbank.NeueDatenbank().ToLowerInvariant() & ".sqlite")
        Dim sicherung = Path.GetTempFileName()
        ' The routine saves the given stamp, closes the shared connection and stops the LocalDB
        ' instance, so the server releases the file and it can be copied or overwritten.
        Dim speichernUndAnhalten = Sub(stand As String)
                                       DatabaseConnectionManager.GetCurrentConnection().Open()
                                       ProgrammVerwaltung.LadenAusDb()
                                       ProgrammVerwaltung.KatalogStand = stand
                                       Dim rv = ProgrammVerwaltung.SpeichernInDB()
                                       Assert.True(rv.ToBoolean, rv.Message)
                                       DatabaseConnectionManager.CloseCurrentConnection()
                                       rv = DatabaseConnectionManager.LocalDBManager.StopInstance("MSSQLLocalDB")
                                       Assert.True(rv.ToBoolean, rv.Message)
                                   End Sub
        Try
            ' Worked sequence: the first stamp is saved and the file copied to the backup, then
            ' the second stamp is saved and the backup copied back. Reconnecting must then read
            ' the first stamp.
            speichernUndAnhalten("20260101")
            File.Copy(datei, sicherung, True)
            speichernUndAnhalten("20270202")
            File.Copy(sicherung, datei, True)
            DatabaseConnectionManager.GetCurrentConnection().Open()
            ProgrammVerwaltung.LadenAusDb()
            Assert.Equal("20260101", ProgrammVerwaltung.KatalogStand)
            DatabaseConnectionManager.CloseCurrentConnection()
        Finally
            ' The temporary backup is removed even when an assertion fails.
            File.Delete(sicherung)
        End Try
    End Sub

End Class
