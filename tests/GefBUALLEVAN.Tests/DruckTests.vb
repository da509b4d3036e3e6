Imports System.Reflection
Imports combit.Reporting

''' <summary>
''' Die Druckdialoge bereiten Variablen und Tabellen selbst auf und übergeben sie über Report an den Renderer;
''' geprüft wird, was beim Renderer ankommt, und dass die Dateiausgabe die Datei schreibt.
''' </summary>
Public Class DruckTests

    ''' <summary>
    ''' Calls the dialog's private preparation step and asserts that it succeeded. It then returns
    ''' the first report of the dialog, whose Berichte member is resolved at run time because the
    ''' dialog is typed as Object.
    ''' </summary>
    Private Shared Function Aufbereiten(dialog As Object) As Report
        Dim rv = CType(dialog.GetType().GetMethod("BerichtDatenBereitstellenUndBinden", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, Nothing), ReturnValue)
        Assert.True(rv.ToBoolean, rv.Message)
        Return CType(dialog.Berichte(0), Report)
    End Function

    Private Shared Function Renderer(bericht As Report) As ListLabel
        ' The renderer is the report's private _LLReport field, which holds the variables and data
        ' source that were actually handed over.
        Return Feld(Of ListLabel)(bericht, "_LLReport")
    End Function

    Private Shared Function Variable(ll As ListLabel, name As String) As String
        ' Single throws if the variable is missing or registered twice, so each lookup also checks
        ' that the name is unique.
        Return ll.Variables.Single(Function(v) v.Name = name).Value
    End Function

    Private Shared Function Tabelle(ll As ListLabel, name As String) As DataTable
        ' The data source must be a DataSet. A missing table name yields Nothing and makes the
        ' calling assertion fail.
        Return DirectCast(ll.DataSource, DataSet).Tables(name)
    End Function

    Private Shared Function PdfSchreiben(bericht As Report) As String
        ' A GUID in the "N" format gives a unique file name in the temp folder. Turning off the
        ' preview makes Ausgeben write the PDF without any user interface.
        Dim pfad = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        bericht.PdfAusgabe = True
        bericht.Vorschau = False
        bericht.PdfZielpfad = pfad
        Assert.True(bericht.Ausgeben())
        Assert.True(IO.File.Exists(pfad))
        Return pfad
    End Function

    ' Die ausgewählten Beurteilungen des Unternehmens mit ihren Zeilen und den Ausgabeoptionen.
    <Fact>
    Public Sub BeurteilungDruckenUebergibtUnternehmenZeilenUndOptionen()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        Dim u = UnternehmenAnlegen("Druck GmbH")
        Dim b = BeurteilungAnlegen(u, "Werkstatt")
        Dim presse = ZeileAnlegen(b, "Quetschen an der Presse", Date.Today.AddDays(3))
        Dim stapler = ZeileAnlegen(b, "Anfahren durch den Stapler")
        ' Both rows share the work area "Halle" and differ only in their work environment, and the
        ' assessment created next has no rows. That gives three table rows: the two rows and a
        ' hint row with an empty hazard text.
        presse.Arbeitsbereich = "Halle" : presse.Arbeitsumgebung = "Presse"
        stapler.Arbeitsbereich = "Halle" : stapler.Arbeitsumgebung = "Stapler"
        Assert.True(presse.SpeichernInDB().ToBoolean AndAlso stapler.SpeichernInDB().ToBoolean)
        Dim leer = BeurteilungAnlegen(u, "Büro")
        ' The company is reloaded from the database by its Id, so the dialog reads the stored
        ' values.
        Globales.AktuellesUnternehmen = New Organisationseinheit(u.Id)

        Using d As New Druckdialog
            ' Both assessments count as displayed and selected, so the empty one is printed too.
            d.DatensaetzeAngezeigt = New List(Of GefaehrdungsBeurteilung) From {New GefaehrdungsBeurteilung(b.Id), New GefaehrdungsBeurteilung(leer.Id)}
            d.DatensaetzeAusgewaehlt = d.DatensaetzeAngezeigt
            Dim bericht = Aufbereiten(d)
            Dim ll = Renderer(bericht)
            Assert.Equal("Druck GmbH", Variable(ll, "Unternehmen.Bezeichnung1"))
            ' Report variables are passed as strings, so the flag is compared with CStr(True).
            Assert.Equal(CStr(True), Variable(ll, "Ausgabe.Beurteilungen"))
            Dim zeilen = Tabelle(ll, "Zeilen")
            Assert.Equal({"Quetschen an der Presse", "Anfahren durch den Stapler", ""}, zeilen.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Gefaehrdung"))))
            ' Der Arbeitsbereich wechselt nur bei einem neuen Arbeitsbereich, nicht mit der Arbeitsumgebung.
            Assert.Equal({True, False, True}, zeilen.Rows.Cast(Of DataRow).Select(Function(r) CBool(r("ArbeitsbereichWECHSEL"))))
            ' Eine Beurteilung ohne Zeilen bekommt eine Hinweiszeile; die Zeilennummern laufen durch.
            Assert.Equal("Diese Beurteilung enthält keine Zeilen.", zeilen.Rows(2)("Arbeitsbereich"))
            Assert.Equal({1, 2, 3}, zeilen.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ZeilennummerGeneriert"))))
            ' The assessment table also contains the assessment without rows.
            Assert.Equal(2, Tabelle(ll, "Beurteilungen").Rows.Count)
            PdfSchreiben(bericht)
        End Using
    End Sub

    ' Eine einzelne Zeile aus dem Zeileneditor.
    <Fact>
    Public Sub ZeileDruckenUebergibtDieZeile()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        Dim u = UnternehmenAnlegen("Zeilen AG")
        Dim b = BeurteilungAnlegen(u, "Lager")
        Dim z = ZeileAnlegen(b, "Herabfallende Lasten")
        Globales.AktuellesUnternehmen = New Organisationseinheit(u.Id)
        ' The row dialog takes the company and assessment from Globales and only the row itself
        ' from its constructor.
        Globales.AktuelleBeurteilung = New GefaehrdungsBeurteilung(b.Id)

        Using d As New DruckdialogBeurteilungszeile(New GefaehrdungsZeile(z.Id))
            Dim ll = Renderer(Aufbereiten(d))
            Assert.Equal("Zeilen AG", Variable(ll, "Unternehmen.Bezeichnung1"))
            Assert.Equal({"Herabfallende Lasten"}, Tabelle(ll, "Zeilen").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Gefaehrdung"))))
            Assert.Equal({"Lager"}, Tabelle(ll, "Beurteilungen").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Bezeichnung"))))
        End Using
    End Sub

    ' Ein Katalog mit seiner Version und seinen Zeilen.
    <Fact>
    Public Sub KatalogDruckenUebergibtVersionUndZeilen()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        ' Uses the first catalog version present after program start. The title assertion below
        ' depends on which catalog that is.
        Dim version = KatalogVersion.ListeLadenAusDB().First()

        Using d As New DruckdialogKatalog
            d.DatensaetzeAngezeigt = New List(Of KatalogVersion) From {version}
            d.DatensaetzeAusgewaehlt = d.DatensaetzeAngezeigt
            Dim bericht = Aufbereiten(d)
            Dim ll = Renderer(bericht)
            Assert.Equal({"Basiskatalog Arbeitsschutz"}, Tabelle(ll, "Kataloge").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Bezeichnung"))))
            ' Every catalog row of the version is handed to the renderer, so the counts must
            ' match.
            Assert.Equal(version.KatalogZeilen.Count, Tabelle(ll, "Zeilen").Rows.Count)
            Assert.Contains(version.KatalogZeilen(0).Gefaehrdung, Tabelle(ll, "Zeilen").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Gefaehrdung"))))
            PdfSchreiben(bericht)
        End Using
    End Sub

End Class
