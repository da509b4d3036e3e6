''' <summary>
''' KI-Assistent gegen den KI-Dienst-Ersatz unter KiApiUrl (stubs/KiServer). Der Ersatz durchsucht die
''' SQLite-Datei GEFBU_KI_DATA des SQL-Server-Ersatzes; diese Datenbank legen die Tests hier selbst an, und das
''' Programm füllt sie beim Start mit dem mitgelieferten Katalog.
''' </summary>
Public Class KiTests

    ''' <summary>
    ''' Testdatenbank.ProgrammStarten auf der Datenbank, die der KI-Dienst-Ersatz liest.
    ''' </summary>
    Private Shared Function KiDatenbankStarten() As ReturnValue
        Dim datei = Environment.GetEnvironmentVariable("GEFBU_KI_DATA")
        Assert.False(String.IsNullOrEmpty(datei), "GEFBU_KI_DATA (die Datenbank des KI-Dienst-Ersatzes, siehe .ci/run) fehlt")
        SqlClient.SqlConnection.ClearAllPools() ' ein früherer Test hat sie gelöscht und dabei ihre Verbindungen getrennt
        Return Testdatenbank.ProgrammStarten(IO.Path.GetFileNameWithoutExtension(datei))
    End Function

    <Fact>
    Public Sub KiSucheFindetKatalogzeileDerBeurteilung()
        Assert.True(KiDatenbankStarten().ToBoolean)
        Dim ids = KiApi.SEARCH_GetUUIDs("herumliegende Kabel Stolperstellen")
        Assert.NotEmpty(ids)
        ' Die beste Fundstelle ist eine Zeile des beim Start eingelesenen Katalogs, die das Programm übernehmen kann.
        Dim zeile As New KatalogZeile
        Assert.True(zeile.LadenAusDB(katalogZeileUuid:=ids(0)).ToBoolean)
        Assert.Contains("Kabel", zeile.GefaehrdungTEXT)
    End Sub

    <Fact>
    Public Sub KiChatFensterLaesstNurHttpsZu()
        Using fenster As New Chatfenster_WebWrapper()
            Dim web = CType(fenster.Controls.Find("WebView", True).Single(), Microsoft.Web.WebView2.WinForms.WebView2)
            Dim adresse = CType(fenster.Controls.Find("AddressBar", True).Single(), AllevanTextbox)
            Dim abgebrochen As Boolean? = Nothing
            AddHandler web.NavigationStarting, Sub(s, e) abgebrochen = e.Cancel
            web.CoreWebView2.Navigate(ConfigurationManager.KiChatWebsiteUrl)
            Assert.False(abgebrochen)
            Assert.Equal(ConfigurationManager.KiChatWebsiteUrl, adresse.Text)
            web.CoreWebView2.Navigate("http://localhost:8580/chat")
            Assert.True(abgebrochen)
            Assert.Equal(ConfigurationManager.KiChatWebsiteUrl, adresse.Text)
        End Using
    End Sub

    <Fact>
    Public Sub KiChatAntwortetGestreamtMitQuellenUndFuehrtVerlauf()
        Assert.True(KiDatenbankStarten().ToBoolean)
        Dim chat As New KiApi.KI_CHAT
        Dim antwort = KiApi.CHAT_GetResponse("Was hilft gegen Stolpern über Kabel?", chat)
        Assert.True(antwort.ToBoolean, antwort.Message)
        Assert.Contains("Kabel", antwort.Message)
        Assert.Single(chat.History)
        Assert.StartsWith("Quellen:", chat.History(0).References(0))
    End Sub

    <Fact>
    Public Sub KiChatFensterZeigtQuellenAuchOhneStreaming()
        Assert.True(KiDatenbankStarten().ToBoolean)
        KiApi.API_CHAT_Request_UseStreamingResponse = False
        Try
            Using fenster As New Chatfenster_RadGrid()
                fenster.GetType().GetMethod("AnfrageSchicken", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(fenster, {"Was hilft gegen Stolpern über Kabel?"})
                ' Die Antwort nennt die Quellen als Katalog-UUIDs; das Fenster zeigt darunter den Namen des Katalogs.
                Dim log = CType(fenster.Controls.Find("dgvLog", True).Single(), Telerik.WinControls.UI.RadGridView)
                Assert.Contains($"<i>{Katalog.Kataloge.Single().Bezeichnung}</i>", CStr(log.Rows.Last().Cells("colMessageText").Value))
            End Using
        Finally
            KiApi.API_CHAT_Request_UseStreamingResponse = True
        End Try
    End Sub

    <Fact>
    Public Sub KiChatVerlaufSendetNurDieNeuestenPaare()
        Dim chat As New KiApi.KI_CHAT
        For i = 1 To 5
            chat.History.Add(New KiApi.KI_ChatHistoryItem("Frage " & i, "Antwort " & i))
        Next
        chat.History.Insert(4, Nothing)
        Dim verlauf = chat.Get_ChatHistory()
        ' Höchstens API_CHAT_Request_HistoryLengthToSend (3) Paare, neueste zuerst; leere Einträge zählen nicht.
        Assert.Equal({"Frage 5", "Frage 4", "Frage 3"}, verlauf.Select(Function(p) p(0)).ToArray())
        Assert.Equal("Antwort 5", verlauf(0)(1))
    End Sub

    <Fact>
    Public Sub KiAnmeldungMitVorhandenemTokenFragtNichtNeuAn()
        Dim token As String = ""
        Assert.True(KiApi.SetAuthToken(token).ToBoolean)
        Assert.NotEqual("", token)
        Dim vorher = token
        Dim rv = KiApi.SetAuthToken(token)
        Assert.Equal("Anmelde-Token bereits gesetzt", rv.Message)
        Assert.Equal(vorher, token)
    End Sub

End Class
