''' <summary>
''' Bereich Unternehmen: Unternehmensliste (in der Redaktion die Musterunternehmen), Stammdaten und Personal.
''' Reicht die Unternehmens-Ereignisse der Stammdaten mit sich selbst als Absender weiter.
''' </summary>
Public Class BereichUnternehmen
    Inherits Basiselement

    ''' <summary>
    ''' The highlighted menu item, kept for FarbschemaAnwenden.
    ''' </summary>
    Dim AktivesMenueelement As ToolStripMenuItem = Nothing

    Private Property IstInitialisiert As Boolean = False

    ''' <summary>
    ''' These events re-raise the Stammdaten events with this control as sender, so listeners need
    ''' to know only this area.
    ''' </summary>
    Public Event NeuesUnternehmenAnlegen(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs)
    Public Event NeuesUnternehmenAngelegt(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs)
    Public Event UnternehmenGeoeffnet(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs)
    Public Event UnternehmenBearbeitet(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs)
    Public Event UnternehmenGeloescht(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs)
    Public Event UnternehmenGeschlossen As BereichBeurteilungen.UnternehmenGeschlossenEventHandler

#Region "Properties"

    ''' <summary>
    ''' Name des angezeigten Unterbereichs; beim Setzen wird der Unterbereich mit diesem Namen angezeigt.
    ''' </summary>
    Public Property AktiverUnterbereich As String
        Get
            ' Returns the Name of the first visible sub-area in list order, or an empty string if
            ' none is visible.
            For Each unterbereich As Control In Unterbereiche()
                If unterbereich.Visible Then Return unterbereich.Name
            Next
            Return ""
        End Get
        Set(value As String)
            Dim menueelement As ToolStripMenuItem = Nothing
            For Each unterbereich As Control In Unterbereiche()
                ' The comparison ignores case and surrounding spaces in value, so a name typed in
                ' another case still matches. If no name matches, every sub-area is hidden and the
                ' highlight stays unchanged.
                unterbereich.Visible = (unterbereich.Name.ToUpper = value.Trim.ToUpper)
                If unterbereich.Visible Then
                    unterbereich.BringToFront()
                    ' Both list controls map to the company list menu item.
                    menueelement = MenueelementZu(unterbereich)
                End If
            Next
            If menueelement IsNot Nothing Then HighlightMenuItem(menueelement)
        End Set
    End Property

    Public ReadOnly Property DatenGeaendert As Boolean
        Get
            ' Or evaluates all four flags, including the list that is not used in the current
            ' operating mode.
            Return BereichUnternehmenListe1.DatenGeaendert Or BereichUnternehmenMusterListe1.DatenGeaendert Or
                BereichUnternehmenStammdaten1.DatenGeaendert Or BereichUnternehmenPersonal1.DatenGeaendert
        End Get
    End Property

#End Region

#Region "Initialisierung"

    ''' <summary>
    ''' Handlers are added once. The list matching the operating mode and the other sub-areas are
    ''' initialized on every call. If a company is already open, AktuellesUnternehmenAnzeigen
    ''' switches to Stammdaten; otherwise the company list is shown.
    ''' </summary>
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If Not IstInitialisiert Then
                Init()
                AddHandlers()
            End If

            ' In der Redaktion werden Musterunternehmen statt der Unternehmen gelistet.
            If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                BereichUnternehmenMusterListe1.Initialisieren()
            Else
                BereichUnternehmenListe1.Initialisieren()
            End If
            BereichUnternehmenStammdaten1.Initialisieren()
            BereichUnternehmenPersonal1.Initialisieren()

            ' Restores the stored info panel state on each call.
            PnlInfo.Collapsed = ConfigurationManager.InfoAnzeigenUnternehmen
            AktuellesUnternehmenAnzeigen()
            If Globales.AktuellesUnternehmen Is Nothing Then UnterbereichAnzeigen(MiUnternehmensliste)

            IstInitialisiert = True
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        AddHandler MiUnternehmensliste.Click, AddressOf UnterbereichAnzeigen
        AddHandler MiStammdaten.Click, AddressOf UnterbereichAnzeigen
        AddHandler MiPersonal.Click, AddressOf UnterbereichAnzeigen

        ' Both lists open a company through UnternehmenOeffnen. The returned result is ignored
        ' here, and a failure is only logged there.
        AddHandler BereichUnternehmenListe1.UnternehmenOeffnen, Sub(id As Integer) UnternehmenOeffnen(id)
        AddHandler BereichUnternehmenMusterListe1.UnternehmenOeffnen, Sub(id As Integer) UnternehmenOeffnen(id)
        ' In der Redaktion legt der Knopf der Musterliste ebenso ein neues Unternehmen an.
        For Each btnNeu In New Button() {BereichUnternehmenListe1.BtnNeuesUnternehmen, BereichUnternehmenMusterListe1.BtnMuNeu}
            ' Each button gets its own handler. It clears the Stammdaten mask for a new company
            ' first and then switches to it.
            AddHandler btnNeu.Click,
                Sub()
                    BereichUnternehmenStammdaten1.NeuesUnternehmenErfassen()
                    UnterbereichAnzeigen(MiStammdaten)
                End Sub
        Next

        AddHandler BereichUnternehmenStammdaten1.NeuesUnternehmenAnlegen, Sub(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs) RaiseEvent NeuesUnternehmenAnlegen(Me, e)
        AddHandler BereichUnternehmenStammdaten1.NeuesUnternehmenAngelegt, Sub(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs) RaiseEvent NeuesUnternehmenAngelegt(Me, e)
        AddHandler BereichUnternehmenStammdaten1.UnternehmenBearbeitet, Sub(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs) RaiseEvent UnternehmenBearbeitet(Me, e)
        ' Listeners receive UnternehmenGeloescht before UnternehmenGeschlossen.
        AddHandler BereichUnternehmenStammdaten1.UnternehmenGeloescht,
            Sub(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs)
                RaiseEvent UnternehmenGeloescht(Me, e)
                ' Ein gelöschtes Unternehmen ist zugleich geschlossen.
                BereichUnternehmenStammdaten1_UnternehmenGeschlossen(sender, e)
            End Sub
        AddHandler BereichUnternehmenStammdaten1.UnternehmenGeschlossen, AddressOf BereichUnternehmenStammdaten1_UnternehmenGeschlossen

        ' Stores the Collapsed state when the info panel's visibility changes; Initialisieren
        ' restores it.
        AddHandler PnlInfo.VisibleChanged, Sub() ConfigurationManager.InfoAnzeigenUnternehmen = PnlInfo.Collapsed
    End Sub

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Öffnet das Unternehmen mit der übergebenen Id als aktuelles Unternehmen.
    ''' </summary>
    Public Function UnternehmenOeffnen(id As Integer) As ReturnValue
        ' Loads into a fresh object, so a failed load leaves the current company untouched. Only
        ' on success is the global company replaced, its Id stored as the last company and
        ' UnternehmenGeoeffnet raised.
        NLogger.Log.Trace("")
        Dim unternehmen As New Organisationseinheit
        Dim rv As ReturnValue = unternehmen.LadenAusDB(id)
        ' A unit that loads correctly but is not a company is turned into a failure with its own
        ' message.
        If rv = True AndAlso Not unternehmen.IstUnternehmen Then rv.SetValues(False, "Die Organisationseinheit " & id & " ist kein Unternehmen.")
        If rv = False Then
            NLogger.Log.Warn("Unternehmen " & id & " nicht geöffnet: " & rv.Message)
            Return rv
        End If

        Globales.AktuellesUnternehmen = unternehmen
        ConfigurationManager.LetztesUnternehmenID = unternehmen.Id
        RaiseEvent UnternehmenGeoeffnet(Me, New BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs(unternehmen.Id))
        Return rv
    End Function

    ''' <summary>
    ''' Schließt das aktuelle Unternehmen (auch nach dem Löschen) und zeigt die Unternehmensliste.
    ''' </summary>
    Public Sub BereichUnternehmenStammdaten1_UnternehmenGeschlossen(sender As Object, e As BereichUnternehmenStammdaten.UnternehmenBearbeitenEventArgs)
        ' Raises the event before refreshing the display. AktuellesUnternehmenAnzeigen then reads
        ' Globales.AktuellesUnternehmen; while it is still set, the Stammdaten would be shown, but
        ' the call after it switches to the list in any case.
        NLogger.Log.Trace("")
        ' Mit Me als Absender räumt das Hauptfenster Unternehmen und Beurteilung ab.
        RaiseEvent UnternehmenGeschlossen(Me, e)
        AktuellesUnternehmenAnzeigen()
        UnterbereichAnzeigen(MiUnternehmensliste)
    End Sub

    Public Sub UnternehmenslisteLaden()
        NLogger.Log.Trace("")
        ' Reloads only the list that matches the operating mode, the same choice as in
        ' Initialisieren and UnterbereichAnzeigen.
        If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
            BereichUnternehmenMusterListe1.UnternehmenslisteLaden()
        Else
            BereichUnternehmenListe1.UnternehmenslisteLaden()
        End If
    End Sub

    ''' <summary>
    ''' Stammdaten und Personal gibt es nur für ein geöffnetes Unternehmen.
    ''' </summary>
    Public Sub AktuellesUnternehmenAnzeigen()
        ' The Personal menu is enabled only while a company is open. Stammdaten are always
        ' reloaded, as an empty mask when no company is open, and are shown only for an open
        ' company.
        NLogger.Log.Trace("")
        Dim offen As Boolean = Globales.AktuellesUnternehmen IsNot Nothing
        MiPersonal.Enabled = offen
        BereichUnternehmenStammdaten1.DatenLaden()
        If offen Then
            BereichUnternehmenPersonal1.PersonalListeAnzeigen()
            UnterbereichAnzeigen(MiStammdaten)
        End If
    End Sub

    ''' <summary>
    ''' Only the Stammdaten result is returned; the list and the personnel display report nothing.
    ''' </summary>
    Public Function DatenLaden() As ReturnValue
        NLogger.Log.Trace("")
        UnternehmenslisteLaden()
        BereichUnternehmenPersonal1.PersonalListeAnzeigen()
        Return BereichUnternehmenStammdaten1.DatenLaden()
    End Function

    ''' <summary>
    ''' Personnel is saved first, and Stammdaten only if that succeeded; a personnel failure is
    ''' returned unchanged.
    ''' </summary>
    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        Dim rv As New ReturnValue(True, "")
        If BereichUnternehmenPersonal1.DatenGeaendert Then rv = BereichUnternehmenPersonal1.PersonalListeSpeichern()
        If rv = True AndAlso BereichUnternehmenStammdaten1.DatenGeaendert Then rv = BereichUnternehmenStammdaten1.DatenSpeichern()
        Return rv
    End Function

    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")
        BereichUnternehmenListe1.AnzeigeUmschalten()
        BereichUnternehmenStammdaten1.AnzeigeUmschalten()
        BereichUnternehmenPersonal1.AnzeigeUmschalten()
    End Sub

    Public Sub WizardWiederAnzeigen()
        ' Step 2 applies while the Stammdaten show a new, unsaved company; step 3 applies while
        ' Personal is visible. Each step also needs its flag in Globales.
        If BereichUnternehmenStammdaten1.Visible AndAlso Globales.AktuellesUnternehmen Is Nothing AndAlso Globales.WizardSchritt2Anzeigen Then
            'Schritt 2: Unternehmensdaten eingeben
            Globales.WizardAnzeigen(2, Me.ParentForm)
        ElseIf BereichUnternehmenPersonal1.Visible AndAlso Globales.WizardSchritt3Anzeigen Then
            'Schritt 3: Personal eingeben
            Globales.WizardAnzeigen(3, Me.ParentForm)
        End If
    End Sub

#End Region

#Region "Steuerung Menues"

    Public Sub UnterbereichAnzeigen(sender As Object, e As System.EventArgs)
        NLogger.Log.Trace("")
        UnterbereichAnzeigen(CType(sender, ToolStripMenuItem))
    End Sub

    Public Sub UnterbereichAnzeigen(menuItem As ToolStripMenuItem)
        NLogger.Log.Trace("")
        ' Select Case True runs the first case whose condition is True. An unknown item changes
        ' neither the sub-area nor the info text, but the wizard check still runs.
        Select Case True
            Case menuItem Is MiUnternehmensliste
                ' In Redaktion mode the sample list takes the place of the normal company list.
                AktiverUnterbereich = If(Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion, BereichUnternehmenMusterListe1.Name, BereichUnternehmenListe1.Name)
                RtfInfo.Rtf = Infotexte.BereichUnternehmenListe
            Case menuItem Is MiStammdaten
                AktiverUnterbereich = BereichUnternehmenStammdaten1.Name
                RtfInfo.Rtf = Infotexte.BereichUnternehmenStammdaten
            Case menuItem Is MiPersonal
                AktiverUnterbereich = BereichUnternehmenPersonal1.Name
                RtfInfo.Rtf = Infotexte.BereichUnternehmenPersonal
        End Select
        WizardWiederAnzeigen()
    End Sub

    ''' <summary>
    ''' The order matters: the AktiverUnterbereich getter reports the first visible entry.
    ''' </summary>
    Private Function Unterbereiche() As List(Of Control)
        Return New List(Of Control) From {BereichUnternehmenListe1, BereichUnternehmenMusterListe1, BereichUnternehmenStammdaten1, BereichUnternehmenPersonal1}
    End Function

    Private Function MenueelementZu(unterbereich As Control) As ToolStripMenuItem
        If unterbereich Is BereichUnternehmenStammdaten1 Then Return MiStammdaten
        If unterbereich Is BereichUnternehmenPersonal1 Then Return MiPersonal
        ' Both lists, and any other control, fall back to the company list item.
        Return MiUnternehmensliste
    End Function

    Private Sub HighlightMenuItem(menuItem As ToolStripMenuItem)
        UntermenueHervorheben(MsMenueUnternehmen, menuItem)
        AktivesMenueelement = menuItem
    End Sub

    Protected Overrides Sub FarbschemaAnwenden()
        MyBase.FarbschemaAnwenden()
        ' Restores the highlight with the remembered item after the base class recolours the
        ' control.
        UntermenueHervorheben(MsMenueUnternehmen, AktivesMenueelement)
    End Sub

#End Region

End Class
