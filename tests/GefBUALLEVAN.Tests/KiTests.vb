''' <summary>
''' KI-Assistent (K1-K4) gegen den KI-Dienst-Ersatz unter KiApiUrl (stubs/KiServer, liest den mitgelieferten Katalog).
''' </summary>
Public Class KiTests

    <Fact>
    Public Sub KiSucheFindetKatalogzeileDerBeurteilung()
        Assert.True(Testdatenbank.ProgrammStarten().ToBoolean)
        Dim ids = KiApi.SEARCH_GetUUIDs("herumliegende Kabel Stolperstellen")
        Assert.NotEmpty(ids)
        ' Die beste Fundstelle ist eine Zeile des beim Start eingelesenen Katalogs, die das Programm übernehmen kann.
        Dim zeile As New KatalogZeile
        Assert.True(zeile.LadenAusDB(katalogZeileUuid:=ids(0)).ToBoolean)
        Assert.Contains("Kabel", zeile.GefaehrdungTEXT)
    End Sub

    <Fact>
    Public Sub KiSucheMitFeedbackLiefertWeiterTreffer()
        Dim ohne = KiApi.SEARCH_GetUUIDs("Feuerlöscher Fluchtwege")
        Dim mit = KiApi.SEARCH_GetUUIDs("Feuerlöscher Fluchtwege", "   Treffer passt gut   ")
        Assert.NotEmpty(mit)
        Assert.Equal(ohne, mit)
    End Sub

    <Fact>
    Public Sub KiChatFensterOeffnetKonfigurierteAdresseUndLaesstNurHttpsZu()
        Using fenster As New Chatfenster_WebWrapper()
            Dim web = CType(fenster.Controls.Find("WebView", True).Single(), Microsoft.Web.WebView2.WinForms.WebView2)
            Assert.Equal(ConfigurationManager.KiChatWebsiteUrl, web.Source.OriginalString)
            web.CoreWebView2.Navigate("http://localhost:8580/chat")
            Assert.Equal(ConfigurationManager.KiChatWebsiteUrl, web.Source.OriginalString)
        End Using
    End Sub

    <Fact>
    Public Sub KiChatAntwortetGestreamtMitQuellenUndFuehrtVerlauf()
        Dim chat As New KiApi.KI_CHAT
        Dim antwort = KiApi.CHAT_GetResponse("Was hilft gegen Stolpern über Kabel?", chat)
        Assert.True(antwort.ToBoolean, antwort.Message)
        Assert.Contains("Kabel", antwort.Message)
        Assert.Single(chat.History)
        Assert.StartsWith("Quellen:", chat.History(0).References(0))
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
