Public Class ProgrammStartTests

    <Fact>
    Public Sub ErsterStartLegtKatalogAdministratorUndLesezeichentypenAn()
        Dim rv = Testdatenbank.ProgrammStarten()
        Assert.True(rv.ToBoolean, rv.Message)
        ' Der mitgelieferte Katalog wurde beim Start eingelesen.
        Assert.Contains(Katalog.Kataloge, Function(k) k.Bezeichnung = "Basiskatalog Arbeitsschutz")
        Assert.True(Benutzer.Administrator.LadenAusDB().ToBoolean)
        Assert.Equal(3, Globales.BenutzerLesezeichenTypen.Count)
        Assert.Equal(Benutzer.WindowsLoginNameErmitteln(), Globales.AktuellerBenutzer.Benutzername)
    End Sub

End Class
