''' <summary>
''' Programm-Updates gegen den Update-Server-Ersatz
''' (https://gedoku.beispielverlag.example, stubs/UpdateServer).
''' </summary>
Public Class UpdateTests

    <Fact>
    Public Sub UpdatePruefungZeigtAngeboteneVersionUndReleaseNotes()
        ' With MitAusfuehrlichemStatus, the message reports the version offered online.
        Dim rv = Updater.UpdatePruefen(Updater.UpdatePruefoption.MitAusfuehrlichemStatus)
        Assert.True(rv.ToBoolean, rv.Message)
        Assert.Contains("Online ist Version 2.0.0.0 verfügbar.", rv.Message)
        ' The version file lists exactly one component, of type Programm.
        Assert.Equal(Updater.UpdateKomponente.Programm, Updater.UpdateDateiDefinitionen.Single().KomponentenTyp)
        Assert.True(Updater.UpdateReleaseNotes.ToBoolean)
        Assert.Contains("Neuerungen in Version 2.0.0.0", Updater.UpdateReleaseNotes.Message)

        ' Ein "=" in der Adresse bleibt beim Auswerten der Versionsdatei erhalten.
        Dim versionsdatei As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(versionsdatei, "Programm=https://gedoku.beispielverlag.example/updates/GEDOKU_Setup_2.0.0.0.exe?v=1")
        ' A file URI lets VersionInfoLadenUndVergleichen read the local version file.
        Assert.True(Updater.VersionInfoLadenUndVergleichen(New Uri(versionsdatei).AbsoluteUri).ToBoolean)
        IO.File.Delete(versionsdatei)
        Assert.Equal("https://gedoku.beispielverlag.example/updates/GEDOKU_Setup_2.0.0.0.exe?v=1", Updater.UpdateDateiDefinitionen.Single().Url)
    End Sub

    <Fact>
    Public Sub UpdateSucheImBereichSpeichertPruefdatumUndIntervall()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ' In der Netzwerkfassung stellt nur ein Administrator das Intervall ein.
        Globales.AktuellerBenutzer.Berechtigung = Globales.BenutzerBerechtigung.SuperUser
        Using bereich As New BereichAktualisierungen()
            bereich.Initialisieren()
            bereich.UpdatesSuchenUndStatusSetzen()
            Dim woechentlich = CType(bereich.Controls.Find("RbnIntervallWoechentlich", True).Single(), Windows.Forms.RadioButton)
            Assert.True(bereich.Controls.Find("GrpUpdatePruefInterval", True).Single().Enabled)
            woechentlich.Checked = True
        End Using
        ' The in-memory values are overwritten first. Reloading from the database then proves that
        ' the search stored today's date and the radio button stored Woechentlich.
        ProgrammVerwaltung.UpdateGesuchtAm = #01/01/2018#
        ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Manuell
        Assert.True(ProgrammVerwaltung.LadenAusDb().ToBoolean)
        Assert.Equal(Date.Today, ProgrammVerwaltung.UpdateGesuchtAm.Date)
        Assert.Equal(Globales.UpdateIntervall.Woechentlich, ProgrammVerwaltung.UpdateIntervall)
        ' Ohne angemeldeten Benutzer bietet die Netzwerkfassung keinen Download an und startet keinen.
        Dim benutzer = Globales.AktuellerBenutzer
        Globales.AktuellerBenutzer = Nothing
        Using bereich As New BereichAktualisierungen()
            bereich.UpdatesSucheStatusSetzen(New ReturnValue(True, ""))
            ' Without a user, UpdatesStarten only shows an AuswahlDialog, which is confirmed with
            ' "OK".
            Testdatenbank.Bedienen(Of AuswahlDialog)(AddressOf bereich.UpdatesStarten, Sub(d) Testdatenbank.Klicken(d, "OK"))
        End Using
        Globales.AktuellerBenutzer = benutzer
    End Sub

    <Fact>
    Public Sub VersionWirdAusDemDateinamenGelesen()
        Assert.Equal(New Version(2, 0, 0, 0), Updater.VersionAusDateinamen("https://x/updates/GEDOKU_Setup_2.0.0.0.exe"))
        Assert.Equal(New Version(20, 26, 12, 1), Updater.VersionAusDateinamen("https://x/updates/GEDOKU_Kataloge_20261201.katalog.vbgx"))
        Assert.Equal(New Version(2, 1, 0, 0), Updater.VersionAusDateinamen("GEDOKU_Setup_21.exe"))
        Assert.Equal(New Version(0, 0, 0, 0), Updater.VersionAusDateinamen("GEDOKU_Setup_neu.exe"))
    End Sub

    <Fact>
    Public Sub AutomatischePruefungFolgtDemIntervall()
        ' Both shared values are saved in a tuple and restored in Finally.
        Dim alt = (ProgrammVerwaltung.UpdateIntervall, ProgrammVerwaltung.UpdateGesuchtAm)
        Try
            ProgrammVerwaltung.UpdateGesuchtAm = Date.Today
            ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Manuell
            ' Manuell never checks automatically, while Programmstart does. Woechentlich does not
            ' check on the same day but does after 8 days. For Monatlich, the expected result is
            ' true only if the month of the date 8 days ago differs from the current month.
            Assert.False(Updater.AutomatischPruefen())
            ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Programmstart
            Assert.True(Updater.AutomatischPruefen())
            ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Woechentlich
            Assert.False(Updater.AutomatischPruefen())
            ProgrammVerwaltung.UpdateGesuchtAm = Date.Today.AddDays(-8)
            Assert.True(Updater.AutomatischPruefen())
            ProgrammVerwaltung.UpdateIntervall = Globales.UpdateIntervall.Monatlich
            Assert.Equal(Date.Today.Month <> Date.Today.AddDays(-8).Month, Updater.AutomatischPruefen())
        Finally
            ProgrammVerwaltung.UpdateIntervall = alt.Item1
            ProgrammVerwaltung.UpdateGesuchtAm = alt.Item2
        End Try
    End Sub

End Class
