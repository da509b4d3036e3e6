Public Class ProgrammStartTests

    <Fact>
    Public Sub ErsterStartLegtKatalogAdministratorUndLesezeichentypenAn()
        Dim rv = Testdatenbank.ProgrammStarten()
        Assert.True(rv.ToBoolean, rv.Message)
        ' Der mitgelieferte Katalog wurde beim Start eingelesen.
        Assert.Contains(Katalog.Kataloge, Function(k) k.Bezeichnung = "Basiskatalog Arbeitsschutz")
        ' Der Start legt in der leeren Datenbank den Administrator mit seinem vorgegebenen Passwort an ...
        Dim admin As New Benutzer
        Assert.True(admin.LadenAusDB("Administrator", Benutzer.PasswortVerschluesseln("allevan"), True).ToBoolean, "Administrator angelegt")
        Assert.Equal(Globales.BenutzerBerechtigung.SuperUser, admin.Berechtigung)
        ' ... und nach seiner Rückfrage den Windows-Benutzer, der angemeldet wird und kein SuperUser ist.
        Dim nutzer As New Benutzer(Globales.AktuellerBenutzer.Id)
        Assert.Equal(Benutzer.WindowsLoginNameErmitteln(), nutzer.Benutzername)
        Assert.NotEqual(admin.Id, nutzer.Id)
        Assert.Equal(Globales.BenutzerBerechtigung.Schreiben, nutzer.Berechtigung)
        Assert.Equal(3, Globales.BenutzerLesezeichenTypen.Count)
    End Sub

End Class
