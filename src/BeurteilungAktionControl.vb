' A header control for one hazard-table row, with buttons to hide or show the row, edit a note,
' assign bookmarks, set the processing status and open an action menu. The row object lives in the
' control's Tag as a GefaehrdungsZeile, and each row event passes that Tag on so the host knows
' which row is meant. Each popup form is created on first use, kept in a field and reused. The
' action menu, note and bookmark popups are pushed back inside the screen's working area before
' ShowDialog. The writable flag comes from the current user's permission, optionally narrowed by a
' display mode, and is handed to every popup so it can switch itself to read-only.
Imports System.ComponentModel

Public Class BeurteilungAktionControl
    Inherits Basiselement

    ''' <summary>
    ''' Every Zeile… event and NeueZeileAngelegt carry Me.Tag, the row object at the moment of
    ''' raising, not at the moment the handler was attached.
    ''' </summary>
    Public Event ZeileBearbeiten(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileBearbeitet(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileHochschieben(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileRunterschieben(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileLoeschen(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileKopieren(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileEinfuegenKopiert(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileEinfuegenLeer(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileEinfuegenKatalog(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileAusblendenEinblenden(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event NeueZeileAngelegt(sender As Object, e As ZeileNeuAngelegtEventArgs)
    ''' <summary>
    ''' Plain EventArgs with no row; raised by a click on the control surface and again just before
    ''' the action menu opens.
    ''' </summary>
    Public Event ZelleGeklickt(sender As Object, e As EventArgs)
    Public Zoomfaktor As Single = 1.0

    Private StandardSchriftgroesse As Single = 8.0
    Private ButtonBreite100Prozent As Integer = 24

    Private ToolTip1 As New ToolTip
    ''' <summary>
    ''' Writable flag, recomputed by AnzeigeUmschalten and passed to each popup's AnzeigeUmstellen;
    ''' the constructor sets it from the user before any popup can open.
    ''' </summary>
    Private Beschreibbar As Boolean = True

    ''' <summary>
    ''' The action menu is built once and reused, so its event handlers are attached only on
    ''' creation; recreating it each time would stack handlers.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Friend AktionsMenu As BeurteilungAktionForm = Nothing

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Friend BearbeitungsstandForm As BeurteilungBearbeitsungsstandForm = Nothing

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Friend NotizForm As BeurteilungszeileNotizErfassen = Nothing

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Friend LesezeichenForm As BeurteilungszeileLesezeichenZuordnen = Nothing


    ''' <summary>
    ''' Guards AddHandlers so the button handlers are attached once per instance.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    Public Property AusblendenEinblendenIstAusgeblendet As Boolean
        Get
            ' Tag "Ausblenden" means the row is visible and the button offers hiding; any other
            ' value, including an unset Tag, reads as hidden.
            Return Not (BtnAusblendenEinblenden.Tag = "Ausblenden")
        End Get
        Set(value As Boolean)
            ' The Tag switches to the opposite action's word and image, and TooltipSetzen rebuilds
            ' the tooltip text from that Tag.
            If value Then
                BtnAusblendenEinblenden.Tag = "Einblenden"
                BtnAusblendenEinblenden.Image = My.Resources.einblenden_30x25
            Else
                BtnAusblendenEinblenden.Tag = "Ausblenden"
                BtnAusblendenEinblenden.Image = My.Resources.ausblenden_30x25
            End If
            TooltipSetzen()
        End Set
    End Property


    Public Property BearbeitungsstandStatus As Bearbeitungsstatus
        Get
            ' The setter stores the enum itself in the Tag; the getter converts it back through
            ' CInt.
            Return CInt(BtnBearbeitungsstand.Tag)
        End Get
        Set(value As Bearbeitungsstatus)
            BtnBearbeitungsstand.Tag = value
            ' A value outside these three cases keeps the previous image but still replaces Tag
            ' and tooltip.
            Select Case value
                Case Bearbeitungsstatus.Bearbeitet
                    BtnBearbeitungsstand.Image = My.Resources.bearbeitungsstand_bearbeitet
                Case Bearbeitungsstatus.InBearbeitung
                    BtnBearbeitungsstand.Image = My.Resources.bearbeitungsstand_inbearbeitung
                Case Bearbeitungsstatus.Unbearbeitet
                    BtnBearbeitungsstand.Image = My.Resources.bearbeitungsstand_unbearbeitet
            End Select
            TooltipSetzen()
        End Set
    End Property

    Public Property Notiz As String
        Get
            Return BtnNotiz.Tag
        End Get
        Set(value As String)
            ' Calls Trim on the value, so Nothing is not accepted; a whitespace-only note is
            ' stored as an empty string and shows the empty-note image.
            BtnNotiz.Tag = value.Trim
            If value.Trim <> "" Then
                BtnNotiz.Image = My.Resources.actionBar_notiz
            Else
                BtnNotiz.Image = My.Resources.actionBar_notiz_0
            End If
            TooltipSetzen()
        End Set
    End Property

    Public Sub New()

        ' Dieser Aufruf ist erforderlich, da der Designer dies benötigt.
        InitializeComponent()

        If Not Me.IstInitialisiert Then
            AddHandlers()
            IstInitialisiert = True
        End If

        ' Colors first, then tooltips, then the writable state from the current user, so a freshly
        ' built control is already read-only for a user without permission.
        FarbschemaAnwenden()
        TooltipSetzen()
        AnzeigeUmschalten()

    End Sub

    ''' <summary>
    ''' Mouse clicks and Enter key-ups on the hide and status buttons and the menu button lead to
    ''' the same action, so keyboard users reach it too; the note and bookmark buttons listen only
    ''' to Click.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler BtnAusblendenEinblenden.MouseClick, Sub()
                                                           RaiseEvent ZeileAusblendenEinblenden(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                       End Sub

        AddHandler BtnAusblendenEinblenden.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                      If e.KeyValue = Keys.Enter Then
                                                          RaiseEvent ZeileAusblendenEinblenden(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                      End If
                                                  End Sub

        ' Only clicks on the control's own surface arrive here; clicks on the buttons go to their
        ' own handlers.
        AddHandler Me.Click, Sub()
                                 RaiseEvent ZelleGeklickt(Me, New EventArgs)
                             End Sub

        AddHandler BtnAktionsMenu.MouseClick, Sub()
                                                  AktionsMenuAnzeigen()
                                              End Sub

        AddHandler BtnAktionsMenu.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                             If e.KeyValue = Keys.Enter Then
                                                 AktionsMenuAnzeigen()
                                             End If
                                         End Sub

        AddHandler BtnLesezeichen.Click, Sub()
                                             LesezeichenBearbeiten()
                                         End Sub

        AddHandler BtnNotiz.Click, Sub()
                                       NotizFormAnzeigen()
                                   End Sub

        AddHandler BtnBearbeitungsstand.MouseClick, Sub()
                                                        BearbeitungtsstandFormAnzeigen()
                                                    End Sub

        AddHandler BtnBearbeitungsstand.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                                   If e.KeyValue = Keys.Enter Then
                                                       BearbeitungtsstandFormAnzeigen()
                                                   End If
                                               End Sub

    End Sub

    Protected Overrides Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")

        Me.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund

        ' Sets the button colors only once the designer controls exist, so this method cannot hit
        ' a missing child control.
        If Not Me.PnlBasis Is Nothing Then
            Me.BtnLesezeichen.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
            Me.BtnNotiz.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        End If
    End Sub

    ''' <summary>
    ''' Requires Tag to already hold the row; copies its hidden state, status and note onto the
    ''' buttons and redraws the bookmarks. Each setter rebuilds the tooltips on its own.
    ''' </summary>
    Public Sub AnzeigeAktualisieren()

        Dim zeile As GefaehrdungsZeile = CType(Me.Tag, GefaehrdungsZeile)

        Me.AusblendenEinblendenIstAusgeblendet = zeile.IstAusgeblendet
        Me.BearbeitungsstandStatus = zeile.Bearbeitungsstatus
        Me.Notiz = zeile.Notiz
        LesezeichenAnzeigen()

    End Sub

    Private Sub AktionsMenuAnzeigen()
        NLogger.Log.Trace("")

        Try
            ' Raised first because the menu's ShowDialog blocks until it closes, so the host
            ' learns of the click on this row beforehand.
            RaiseEvent ZelleGeklickt(Me, New EventArgs)

            Dim pos As Point = New Point(BtnAktionsMenu.PointToScreen(Point.Empty))
            pos.X = pos.X - 1

            AktionsMenuAnzeigen(pos, Beschreibbar)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Public overload so a host can open the menu at any screen point with its own writable value;
    ''' the parameter hides the field of the same name.
    ''' </summary>
    Public Sub AktionsMenuAnzeigen(location As Point, beschreibbar As Boolean)
        NLogger.Log.Trace("")

        Try
            ' Handlers are attached only when the form is first created; insert-empty and
            ' insert-from-catalog run local methods, all other menu events are passed on with this
            ' row's Tag.
            If AktionsMenu Is Nothing Then
                AktionsMenu = New BeurteilungAktionForm(True)

                With AktionsMenu
                    AddHandler .ZeileBearbeiten, Sub()
                                                     RaiseEvent ZeileBearbeiten(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                 End Sub

                    AddHandler .ZeileHochschieben, Sub()
                                                       RaiseEvent ZeileHochschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                   End Sub

                    AddHandler .ZeileRunterschieben, Sub()
                                                         RaiseEvent ZeileRunterschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                     End Sub

                    AddHandler .ZeileLoeschen, Sub()
                                                   RaiseEvent ZeileLoeschen(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                               End Sub

                    AddHandler .ZeileKopieren, Sub()
                                                   RaiseEvent ZeileKopieren(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                               End Sub

                    AddHandler .ZeileEinfuegenKopiert, Sub()
                                                           RaiseEvent ZeileEinfuegenKopiert(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                       End Sub

                    AddHandler .ZeileEinfuegenLeer, Sub()
                                                        ZeileLeerEinfuegen()
                                                    End Sub

                    AddHandler .ZeileEinfuegenKatalog, Sub()
                                                           ZeileAusKatalogEinfuegen()
                                                       End Sub
                End With

            End If

            With AktionsMenu

                ' Applied on every opening, because writability can change between openings of the
                ' reused menu.
                .AnzeigeUmstellen(beschreibbar)

                .StartPosition = FormStartPosition.Manual
                .Location = location

                Dim x = CInt(.Location.X)
                Dim y = CInt(.Location.Y)
                ' Only the right and bottom edges are clamped: with a working area at X 0 and
                ' width 1920, a 300 px menu requested at x 1800 would end at 2100, so x becomes
                ' 1620. A point left of or above the area is left as is.
                Dim arbeitsbereich As Rectangle = Screen.FromPoint(.Location).WorkingArea

                If x + CInt(.Width) > arbeitsbereich.X + arbeitsbereich.Width Then
                    x = arbeitsbereich.X + arbeitsbereich.Width - .Width
                End If
                If y + CInt(.Height) > arbeitsbereich.Y + arbeitsbereich.Height Then
                    y = arbeitsbereich.Y + arbeitsbereich.Height - .Height
                End If

                .Location = New Point(x, y)

                .ShowDialog()

            End With

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    Private Sub BearbeitungtsstandFormAnzeigen()
        NLogger.Log.Trace("")

        Try
            BearbeitungtsstandFormAnzeigen(BtnBearbeitungsstand.PointToScreen(Point.Empty))
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the status popup at the given point with no screen clamping; ZeileBearbeitet is raised
    ''' only on OK, a cancel raises nothing.
    ''' </summary>
    Public Sub BearbeitungtsstandFormAnzeigen(location As Point)
        NLogger.Log.Trace("")

        Try

            If BearbeitungsstandForm Is Nothing Then
                BearbeitungsstandForm = New BeurteilungBearbeitsungsstandForm(True)
            End If

            With BearbeitungsstandForm

                .AnzeigeUmstellen(Beschreibbar)
                .DatensatzAnzeigen(CType(Me.Tag, GefaehrdungsZeile))

                .StartPosition = FormStartPosition.Manual
                .Location = location

                If .ShowDialog() = DialogResult.OK Then
                    RaiseEvent ZeileBearbeitet(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                End If
            End With

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This control does not update its own note button here; on OK it only raises ZeileBearbeitet
    ''' for the row.
    ''' </summary>
    Private Sub NotizFormAnzeigen()
        NLogger.Log.Trace("")

        Try

            If NotizForm Is Nothing Then
                NotizForm = New BeurteilungszeileNotizErfassen(True)
            End If

            With NotizForm
                Dim location As Point = BtnNotiz.PointToScreen(Point.Empty)
                ' Places the popup just right of the button: a button at x 500 and 24 px wide
                ' gives x 524, then the same right and bottom clamping as the action menu applies.
                Dim x = CInt(location.X + BtnNotiz.Width)
                Dim y = CInt(location.Y)
                Dim arbeitsbereich As Rectangle = Screen.FromPoint(location).WorkingArea

                If x + NotizForm.Width > arbeitsbereich.X + arbeitsbereich.Width Then
                    x = arbeitsbereich.X + arbeitsbereich.Width - NotizForm.Width
                End If
                If y + NotizForm.Height > arbeitsbereich.Y + arbeitsbereich.Height Then
                    y = arbeitsbereich.Y + arbeitsbereich.Height - NotizForm.Height
                End If

                location = New Point(x, y)

                .AnzeigeUmstellen(Beschreibbar)
                .DatensatzAnzeigen(CType(Me.Tag, GefaehrdungsZeile))

                .StartPosition = FormStartPosition.Manual
                .Location = location

                If .ShowDialog() = DialogResult.OK Then
                    RaiseEvent ZeileBearbeitet(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                End If
            End With

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the bookmark image list with a synthetic "LetzteZeile" entry first, followed by the
    ''' row's own bookmarks; errors, such as a missing row in Tag, are only logged.
    ''' </summary>
    Public Sub LesezeichenAnzeigen()
        NLogger.Log.Trace("")

        Try

            Dim zeile As GefaehrdungsZeile = CType(Me.Tag, GefaehrdungsZeile)
            Dim lst As New List(Of GefaehrdungsZeileLesezeichen)

            Dim existierendeLesezeichen As GefaehrdungsZeileLesezeichen = New GefaehrdungsZeileLesezeichen
            With existierendeLesezeichen
                ' The synthetic entry is a default in blue only for the row whose Id matches the
                ' configured last row; for every other row it takes the header background color.
                If zeile.Id = ConfigurationManager.LetzteGefaehrdungsZeileId Then
                    .Typ = New LesezeichenTyp With {.Bezeichnung = "LetzteZeile", .IstVorgabe = True, .Farbe = Farbschema.DGUVBlau}
                Else
                    .Typ = New LesezeichenTyp With {.Bezeichnung = "LetzteZeile", .IstVorgabe = False, .Farbe = AngewendetesFarbschema.TabellenKopf.Hintergrund}
                End If

            End With
            lst.Add(existierendeLesezeichen)

            lst.AddRange(zeile.Lesezeichen)
            BtnLesezeichen.BildSetzen(lst)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The bookmark popup receives only the row Id, and on OK this control redraws its bookmarks
    ''' itself instead of raising an event.
    ''' </summary>
    Private Sub LesezeichenBearbeiten()
        NLogger.Log.Trace("")

        Try

            If LesezeichenForm Is Nothing Then
                LesezeichenForm = New BeurteilungszeileLesezeichenZuordnen(True)
            End If

            With LesezeichenForm
                Dim location As Point = BtnLesezeichen.PointToScreen(Point.Empty)
                Dim x = CInt(location.X + BtnLesezeichen.Width)
                Dim y = CInt(location.Y)
                Dim arbeitsbereich As Rectangle = Screen.FromPoint(location).WorkingArea

                If x + LesezeichenForm.Width > arbeitsbereich.X + arbeitsbereich.Width Then
                    x = arbeitsbereich.X + arbeitsbereich.Width - LesezeichenForm.Width
                End If
                If y + LesezeichenForm.Height > arbeitsbereich.Y + arbeitsbereich.Height Then
                    y = arbeitsbereich.Y + arbeitsbereich.Height - LesezeichenForm.Height
                End If

                location = New Point(x, y)

                .AnzeigeUmstellen(Beschreibbar)
                .DatensatzAnzeigen(CType(Me.Tag, GefaehrdungsZeile).Id)

                .StartPosition = FormStartPosition.Manual
                .Location = location

                If .ShowDialog() = DialogResult.OK Then
                    LesezeichenAnzeigen()
                End If
            End With

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds all tooltips from the buttons' Tags, clearing old text first, so each property
    ''' setter can call it after changing a Tag.
    ''' </summary>
    Private Sub TooltipSetzen()
        Try
            ToolTip1.RemoveAll()
            ToolTip1.SetToolTip(BtnAktionsMenu, "Menü öffnen")
            If BtnAusblendenEinblenden.Tag = "Ausblenden" Then
                ToolTip1.SetToolTip(BtnAusblendenEinblenden, "Diese Zeile ausblenden")
            Else
                ToolTip1.SetToolTip(BtnAusblendenEinblenden, "Diese Zeile einblenden (Zeile ist aktuell ausgeblendet)")
            End If
            ToolTip1.SetToolTip(Me.BtnLesezeichen, "Lesezeichen setzen oder entfernen")
            ' An unset Tag compares equal to "" in Visual Basic, so a note never set also gets the
            ' no-note tooltip.
            If BtnNotiz.Tag = "" Then
                ToolTip1.SetToolTip(BtnNotiz, "Es ist keine Notiz vorhanden. Klicken Sie hier, um eine anzulegen.")
            Else
                ToolTip1.SetToolTip(BtnNotiz, CType(BtnNotiz.Tag, String))
            End If
            ' The status text comes from the enum's description, read from the Tag stored by the
            ' status setter.
            ToolTip1.SetToolTip(BtnBearbeitungsstand, "Die Zeile ist " & ToDescription(CType(BtnBearbeitungsstand.Tag, Globales.Bearbeitungsstatus)))

            ' With the debug flag set and a row present, the control surface shows the row Id as
            ' its tooltip.
            If JV_DEBUG_DEV AndAlso Not Me.Tag Is Nothing Then
                ToolTip1.SetToolTip(Me, CType(Me.Tag, GefaehrdungsZeile).Id)
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub ZeileAusKatalogEinfuegen()
        NLogger.Log.Trace("")

        Try
            ' The wizard is hidden while the catalog dialog is open; the Finally block shows it
            ' again even if the dialog fails.
            If ConfigurationManager.WizardAnzeigen AndAlso Not Globales.Wizard Is Nothing Then Globales.Wizard.Visible = False

            Dim katalogForm As KatalogSucheFormular = CType(KatalogSucheFormular.CreateInstance(), KatalogSucheFormular)
            With katalogForm
                .NurAnzeigen = False
                .KiSucheAnzeigen = True

                ' The dialog is owned by the hosting window when there is one, and is otherwise
                ' shown without an owner.
                If Not Me.ParentForm Is Nothing Then
                    .ShowDialog(Me.ParentForm)
                Else
                    .ShowDialog()
                End If

                ' The event fires only when the user accepted and chose at least one Id; those Ids
                ' go to the host together with the current row.
                If .ZeilenUebernommen AndAlso .GewaehlteZeilenIds.Count > 0 Then

                    RaiseEvent NeueZeileAngelegt(Me, New ZeileNeuAngelegtEventArgs(.GewaehlteZeilenIds, Me.Tag))

                End If
            End With


        Catch ex As Exception
            NLogger.Log.Error(ex)
        Finally
            If ConfigurationManager.WizardAnzeigen AndAlso Not Globales.Wizard Is Nothing Then Globales.Wizard.Visible = True
        End Try
    End Sub

    Public Sub ZeileLeerEinfuegen()
        NLogger.Log.Trace("")

        ' An empty Id list marks a blank new row; the host gets the same event as for catalog
        ' rows.
        RaiseEvent NeueZeileAngelegt(Me, New ZeileNeuAngelegtEventArgs(New List(Of Integer), Me.Tag))
    End Sub

    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")

        Try

            ' No user, or a permission value below 1, gives read-only; a value of 1 or more gives
            ' write access.
            If AktuellerBenutzer Is Nothing OrElse CInt(AktuellerBenutzer.Berechtigung) < 1 Then
                Beschreibbar = False
            Else
                Beschreibbar = True
            End If

            ' The action menu stays enabled even when read-only, since the menu switches itself to
            ' read-only through AnzeigeUmstellen; only the hide button is disabled.
            Me.BtnAktionsMenu.Enabled = True
            Me.BtnAusblendenEinblenden.Enabled = Beschreibbar

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The mode can only narrow access: the user-based result is computed first, Anzeigen then
    ''' forces read-only, and any other mode keeps the user result.
    ''' </summary>
    Public Sub AnzeigeUmschalten(anzeigeModus As Bearbeitungsmodus)
        NLogger.Log.Trace("")

        Try

            AnzeigeUmschalten()

            If anzeigeModus = Bearbeitungsmodus.Anzeigen Then
                Beschreibbar = False
            End If

            ' Button states are set again because Beschreibbar may have changed after the call
            ' above set them.
            Me.BtnAktionsMenu.Enabled = True
            Me.BtnAusblendenEinblenden.Enabled = Beschreibbar

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

End Class
