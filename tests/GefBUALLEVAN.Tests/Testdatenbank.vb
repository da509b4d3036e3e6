Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: Testdatenbank.Aufraeumen>

''' <summary>
''' Richtet für einen Test eine neue, leere Datenbank auf dem SQL-Server-Ersatz ein (über die Klassen des
''' Programms). Nach jedem Test werden seine Datenbanken gelöscht und die Einstellungen des Programms
''' auf ihre Werte von vor dem Test zurückgesetzt.
''' </summary>
Public Module Testdatenbank

    Private ReadOnly Datenbanken As New List(Of String)
    Private Einstellungen As Dictionary(Of String, Object)

    Private Function Gespeichert() As System.Configuration.ApplicationSettingsBase
        Return CType(GetType(Programm).Assembly.GetType("GefBU_ALLEVAN.My.MySettings").GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
    End Function

    ''' <summary>Merkt die Einstellungen einmal je Test: in Before oder schon in NeueDatenbank, wenn ein Klassenkonstruktor
    ''' (KatalogTests) die Datenbank vor Before anlegt.</summary>
    Private Sub EinstellungenMerken()
        If Einstellungen IsNot Nothing Then Return
        Dim s = Gespeichert()
        Einstellungen = s.Properties.Cast(Of System.Configuration.SettingsProperty).ToDictionary(Function(p) p.Name, Function(p) s(p.Name))
    End Sub

    ''' <summary>Vor jedem Test die Einstellungen merken, danach seine Datenbanken löschen und die Einstellungen zurücksetzen.</summary>
    Public Class AufraeumenAttribute
        Inherits Xunit.Sdk.BeforeAfterTestAttribute

        Public Overrides Sub Before(methodUnderTest As Reflection.MethodInfo)
            EinstellungenMerken()
        End Sub

        Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
            DatabaseConnectionManager.CloseCurrentConnection()
            For Each name In Datenbanken
                ConfigurationManager.SqlServerDBName = name
                Dim rv = DatabaseTools.DropDatabase()
                Assert.True(rv.ToBoolean, "Datenbank " & name & " löschen: " & rv.Message)
            Next
            Datenbanken.Clear()
            Dim s = Gespeichert()
            For Each e In Einstellungen
                If Not Equals(s(e.Key), e.Value) Then s(e.Key) = e.Value
            Next
            s.Save()
            Einstellungen = Nothing
        End Sub
    End Class

    Public Function NeueDatenbank(Optional schemaAnlegen As Boolean = True, Optional name As String = Nothing) As String
        EinstellungenMerken()
        If name Is Nothing Then name = "GefBU_Test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
        DatabaseConnectionManager.CloseCurrentConnection()
        ' Verbindung wie in den Standardeinstellungen, auch wenn ein früherer Test sie geändert hat.
        ConfigurationManager.DBTyp = Globales.DatenbankTyp.SqlServer
        ConfigurationManager.SqlServerServerName = "localhost"
        ConfigurationManager.SqlServerAuthTrusted = False
        ConfigurationManager.SqlServerAuthUser = "gefbu"
        ConfigurationManager.SqlServerAuthPass = "GefBU-lokal-2026"
        ConfigurationManager.SqlServerDBName = name
        Datenbanken.Add(name)
        Assert.True(DatabaseTools.CreateDatabase().ToBoolean, "Datenbank anlegen")
        If schemaAnlegen Then Assert.True(DatabaseUpdater.DoUpdate().ToBoolean, "Schema anlegen")
        Return name
    End Function

    ''' <summary>
    ''' Neue Datenbank, Programm initialisiert wie beim ersten Start: das Programm legt den Administrator an
    ''' und, nach seiner Rückfrage (mit "Ja" beantwortet), den Windows-Benutzer.
    ''' </summary>
    Public Function ProgrammStarten(Optional name As String = Nothing) As ReturnValue
        NeueDatenbank(name:=name)
        Dim rv As ReturnValue = Nothing
        Bedienen(Of AuswahlDialog)(Sub() rv = Programm.Initialisieren(True), Sub(d) Klicken(d, "Ja"))
        Return rv
    End Function

    ''' <summary>
    ''' Führt aktion aus; jedes Fenster vom Typ T, das dabei (modal) erscheint, bedient antwort wie ein Benutzer.
    ''' </summary>
    Public Sub Bedienen(Of T As Form)(aktion As Action, antwort As Action(Of T))
        Dim bedient As New List(Of Form)
        Using uhr As New Timer With {.Interval = 50}
            AddHandler uhr.Tick, Sub()
                                     For Each f In Application.OpenForms.OfType(Of T).Where(Function(x) x.Visible AndAlso Not bedient.Contains(x)).ToList()
                                         bedient.Add(f)
                                         antwort(f)
                                     Next
                                 End Sub
            uhr.Start()
            aktion()
        End Using
    End Sub

    ''' <summary>Klickt im Fenster auf die Schaltfläche mit dem Text (Click und MouseClick, wie die Maus).</summary>
    Public Sub Klicken(fenster As Control, text As String)
        Dim knopf = Steuerelemente(fenster).OfType(Of Button).First(Function(b) b.Text = text)
        Dim ereignisse = GetType(Control).GetMethods(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ereignisse.Single(Function(m) m.Name = "OnClick").Invoke(knopf, {EventArgs.Empty})
        ereignisse.Single(Function(m) m.Name = "OnMouseClick").Invoke(knopf, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    Private Function Steuerelemente(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Steuerelemente(k)))
    End Function

End Module
