''' <summary>
''' Stammdaten eines Unternehmens (Organisationseinheit vom Typ Unternehmen): anlegen, bearbeiten, schließen, löschen.
''' </summary>
Public Class BereichUnternehmenStammdaten
    Inherits Basiselement

    ''' <summary>
    ''' Ereignisdaten mit der Id des betroffenen Unternehmens.
    ''' </summary>
    Public Class UnternehmenBearbeitenEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Id of the affected company; 0 while a new company is being entered.
        ''' </summary>
        Public Property OrgIdUnternehmen As Integer

        Public Sub New(orgIdUnternehmen As Integer)
            Me.OrgIdUnternehmen = orgIdUnternehmen
        End Sub
    End Class

    Public Event NeuesUnternehmenAnlegen(sender As Object, e As UnternehmenBearbeitenEventArgs)
    Public Event NeuesUnternehmenAngelegt(sender As Object, e As UnternehmenBearbeitenEventArgs)
    Public Event UnternehmenBearbeitet(sender As Object, e As UnternehmenBearbeitenEventArgs)
    Public Event UnternehmenGeloescht(sender As Object, e As UnternehmenBearbeitenEventArgs)
    Public Event UnternehmenGeschlossen(sender As Object, e As UnternehmenBearbeitenEventArgs)

    ''' <summary>
    ''' Set by field edits only while HandleEvents is True; FelderFuellen and a successful save
    ''' reset it.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False

    ''' <summary>
    ''' Das bearbeitete Unternehmen: das aktuelle oder ein neues (Id 0).
    ''' </summary>
    Private Unternehmen As Organisationseinheit = Nothing
    Private Property IstInitialisiert As Boolean = False
    ''' <summary>
    ''' False while FelderFuellen writes the fields, so programmatic changes do not count as user
    ''' edits.
    ''' </summary>
    Private Property HandleEvents As Boolean = False

    ''' <summary>
    ''' The branch list and the handlers are set up once; the fields are reloaded on every call.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then
                Init()
                BranchenErstellen()
                AddHandlers()
                IstInitialisiert = True
            End If
            DatenLaden()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        AddHandler BtnOK.Click, Sub() DatenSpeichern()
        ' Cancel discards edits by reloading the current company or the empty mask.
        AddHandler BtnCancel.Click, Sub() DatenLaden()
        AddHandler BtnSchliessen.Click, Sub() UnternehmenSchliessen()
        AddHandler BtnLoeschen.Click, Sub() UnternehmenLoeschen()
        ' Any text change in these boxes marks the data as changed, subject to HandleEvents.
        For Each txt In New AllevanTextbox() {TxtBezeichnung1, TxtBezeichnung2, TxtBezeichnung3, TxtAnschrift1, TxtAnschrift2, TxtAnschrift3, TxtKommentar}
            AddHandler txt.TextChanged, Sub() DatenAendern(True)
        Next
        AddHandler CboBranche.SelectedIndexChanged, Sub() DatenAendern(True)
    End Sub

    Private Sub BranchenErstellen()
        ' The key is the description and the value is the enum value. Two members with the same
        ' description would leave one entry, with the later value. The BindingSource yields
        ' KeyValuePair items, hence the "Key" and "Value" members.
        Dim dictBranche As New Dictionary(Of String, Integer)
        For Each branche As Globales.Branche In [Enum].GetValues(GetType(Globales.Branche))
            dictBranche(Globales.ToDescription(branche)) = branche
        Next
        CboBranche.DisplayMember = "Key"
        CboBranche.ValueMember = "Value"
        CboBranche.DataSource = New BindingSource(dictBranche, Nothing)
    End Sub

    Private Sub DatenAendern(aendern As Boolean)
        If HandleEvents Then DatenGeaendert = aendern
    End Sub

    ''' <summary>
    ''' Zeigt das aktuelle Unternehmen an (ohne geöffnetes Unternehmen: leere Maske für ein neues).
    ''' </summary>
    Public Function DatenLaden() As ReturnValue
        NLogger.Log.Trace("")
        If Globales.AktuellesUnternehmen IsNot Nothing Then
            ' Builds a separate instance from the Id. Edits in the mask do not touch the global
            ' object; saving an existing company writes the result into Globales.
            Unternehmen = New Organisationseinheit(Globales.AktuellesUnternehmen.Id)
        Else
            Unternehmen = New Organisationseinheit With {.OrganisationsTyp = Globales.Organisationstyp.Unternehmen}
        End If
        FelderFuellen()
        Return New ReturnValue(True, "")
    End Function

    Private Sub FelderFuellen()
        ' Order matters: events are suppressed before the fields are written, the flag is reset
        ' afterwards and events are re-enabled last. Otherwise filling the mask would mark it as
        ' changed.
        HandleEvents = False
        TxtBezeichnung1.Text = Unternehmen.Bezeichnung1
        TxtBezeichnung2.Text = Unternehmen.Bezeichnung2
        TxtBezeichnung3.Text = Unternehmen.Bezeichnung3
        TxtAnschrift1.Text = Unternehmen.Anschrift1
        TxtAnschrift2.Text = Unternehmen.Anschrift2
        TxtAnschrift3.Text = Unternehmen.Anschrift3
        TxtKommentar.Text = Unternehmen.Kommentar
        ' Only set once BranchenErstellen has filled the combo box.
        If CboBranche.Items.Count > 0 Then CboBranche.SelectedValue = CInt(Unternehmen.Branche)
        ' An Id above 0 marks an existing company, which gets the title and the close and delete
        ' buttons; Id 0 gives the new-company mask.
        LblUeberschrift.Text = If(Unternehmen.Id > 0, "Stammdaten: " & Unternehmen.Bezeichnung1, "Neues Unternehmen anlegen")
        BtnSchliessen.Visible = Unternehmen.Id > 0
        BtnLoeschen.Visible = Unternehmen.Id > 0
        DatenGeaendert = False
        HandleEvents = True
        ' Field permissions are applied after filling, for the company just loaded.
        AnzeigeUmschalten()
    End Sub

    ''' <summary>
    ''' Leere Maske für ein neues Unternehmen.
    ''' </summary>
    Public Sub NeuesUnternehmenErfassen()
        NLogger.Log.Trace("")
        Unternehmen = New Organisationseinheit With {.OrganisationsTyp = Globales.Organisationstyp.Unternehmen}
        FelderFuellen()
        ' Id 0 signals that no company exists yet.
        RaiseEvent NeuesUnternehmenAnlegen(Me, New UnternehmenBearbeitenEventArgs(0))
        TxtBezeichnung1.Select()
    End Sub

    ''' <summary>
    ''' Maske mit der Kopie eines (Muster-)Unternehmens; gespeichert wird sie als neues Unternehmen.
    ''' </summary>
    Public Sub NeuesUnternehmenKopieAnlegen(copy As Organisationseinheit)
        NLogger.Log.Trace("")
        Unternehmen = copy
        FelderFuellen()
        ' Set after FelderFuellen has reset it, so the filled copy counts as unsaved and a parent
        ' DatenSpeichern will store it.
        DatenGeaendert = True
        RaiseEvent NeuesUnternehmenAnlegen(Me, New UnternehmenBearbeitenEventArgs(0))
    End Sub

    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        ' An empty or whitespace-only name cancels the save before anything is written.
        If TxtBezeichnung1.Text.Trim = "" Then
            AuswahlDialog.SingleUse("Bitte geben Sie einen Namen für das Unternehmen ein.", MsgBoxStyle.Exclamation, "Speichern")
            TxtBezeichnung1.Select()
            Return New ReturnValue(False, "Kein Unternehmensname angegeben.")
        End If

        ' Taken before saving, so the branch after the save is chosen by the state before it; an
        ' Id of 0 or less counts as new.
        Dim neu As Boolean = Unternehmen.Id <= 0
        Unternehmen.Bezeichnung1 = TxtBezeichnung1.Text.Trim
        Unternehmen.Bezeichnung2 = TxtBezeichnung2.Text.Trim
        Unternehmen.Bezeichnung3 = TxtBezeichnung3.Text.Trim
        Unternehmen.Anschrift1 = TxtAnschrift1.Text.Trim
        Unternehmen.Anschrift2 = TxtAnschrift2.Text.Trim
        Unternehmen.Anschrift3 = TxtAnschrift3.Text.Trim
        Unternehmen.Kommentar = TxtKommentar.Text.Trim
        ' The branch is taken only while the combo box has a selection; otherwise the object keeps
        ' its previous branch code.
        If CboBranche.SelectedValue IsNot Nothing Then Unternehmen.BrancheCode = CInt(CboBranche.SelectedValue)

        ' Eine Kopie wird mit allen untergeordneten Einheiten und Beurteilungen gespeichert.
        Dim rv As ReturnValue = Unternehmen.SpeichernInDB(neu)
        ' On failure DatenGeaendert stays True and the mask keeps the user's input.
        If rv = False Then
            AuswahlDialog.SingleUse("Das Unternehmen konnte nicht gespeichert werden: " & vbCrLf & rv.Message, MsgBoxStyle.Critical, "Fehler")
            Return rv
        End If

        DatenGeaendert = False
        ' A new company is reported with the Id it has after saving, and the global company is not
        ' set here. An edited company replaces the global one.
        If neu Then
            RaiseEvent NeuesUnternehmenAngelegt(Me, New UnternehmenBearbeitenEventArgs(Unternehmen.Id))
        Else
            Globales.AktuellesUnternehmen = Unternehmen
            RaiseEvent UnternehmenBearbeitet(Me, New UnternehmenBearbeitenEventArgs(Unternehmen.Id))
        End If
        ' Refilling resets the flag and updates the title and the buttons for the saved state.
        FelderFuellen()
        Return rv
    End Function

    Private Sub UnternehmenSchliessen()
        NLogger.Log.Trace("")
        RaiseEvent UnternehmenGeschlossen(Me, New UnternehmenBearbeitenEventArgs(Unternehmen.Id))
    End Sub

    Private Sub UnternehmenLoeschen()
        NLogger.Log.Trace("")
        ' The default answer is "Nein"; only the exact answer "Ja" continues.
        Dim antw As String = AuswahlDialog.SingleUse("Soll das Unternehmen """ & Unternehmen.Bezeichnung1 & """ mit allen Organisationseinheiten, Beurteilungen, Dokumenten und seinem Personal wirklich gelöscht werden?",
                                                     New List(Of String) From {"Ja", "Nein"}, "Nein", "Nein", "Löschen")
        If antw <> "Ja" Then Exit Sub

        ' The Id is kept before the recursive delete, so the event reports the deleted company.
        Dim id As Integer = Unternehmen.Id
        ' The subordinate units are loaded first, so that LoeschenRekursiv has the full tree.
        Unternehmen.OrganisationseinheitenLaden(True)
        Unternehmen.LoeschenRekursiv()
        RaiseEvent UnternehmenGeloescht(Me, New UnternehmenBearbeitenEventArgs(id))
    End Sub

    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")
        ' Without a logged-in user the permission stays Keine, so the mask is read-only.
        Dim ber = Globales.BenutzerBerechtigung.Keine
        If Globales.AktuellerBenutzer IsNot Nothing Then ber = Globales.AktuellerBenutzer.Berechtigung
        ' Musterunternehmen sind außerhalb der Redaktion nur lesbar.
        If Unternehmen IsNot Nothing AndAlso Unternehmen.IstMuster AndAlso Not Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then ber = Globales.BenutzerBerechtigung.Lesen
        ' Only SuperUser and Schreiben may edit. For example, a SuperUser viewing a sample company
        ' outside Redaktion is reduced to Lesen, so fields, OK, Cancel and Delete are disabled,
        ' while Close stays usable.
        Dim schreiben As Boolean = ber = Globales.BenutzerBerechtigung.SuperUser OrElse ber = Globales.BenutzerBerechtigung.Schreiben
        PnlFelder.Enabled = schreiben
        BtnOK.Enabled = schreiben
        BtnCancel.Enabled = schreiben
        BtnLoeschen.Enabled = schreiben
    End Sub

End Class
