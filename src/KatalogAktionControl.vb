''' <summary>
''' A row-level control that shows a mark toggle and an action-menu button for the catalog row
''' stored in its Tag, which must be a KatalogZeile. Clicking the mark button, or pressing Enter on
''' it, flips the row's Markierung, saves the row, redraws the button and raises ZeileMarkieren. The
''' menu button opens a modal BeurteilungAktionForm, and its events are re-raised with the row in
''' Tag; the two insert actions go through ZeileNeuLeer or ZeileNeuAusKatalog, which raise
''' NeueZeileAngelegt. AnzeigeUmschalten derives IstBeschreibbar from user rights and, optionally,
''' the display mode; that flag is passed to the menu and decides whether the mark button is
''' enabled.
''' </summary>
Public Class KatalogAktionControl
    Inherits Basiselement

    Public Delegate Sub NeueZeileAngelegtEventHandler(sender As Object, e As ZeileNeuAngelegtEventArgs)
    Public Delegate Sub ZeileBearbeitenEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Delegate Sub ZeileBearbeitetEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Delegate Sub ZeileEinfuegenKatalogEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Delegate Sub ZeileEinfuegenKopiertEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Delegate Sub ZeileEinfuegenLeerEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Delegate Sub ZeileHochschiebenEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Delegate Sub ZeileKopierenEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Delegate Sub ZeileLoeschenEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Delegate Sub ZeileMarkierenEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Delegate Sub ZeileRunterschiebenEventHandler(sender As Object, e As ZeileBearbeitenEventArgs)

    ''' <summary>
    ''' Every event except NeueZeileAngelegt carries a ZeileBearbeitenEventArgs that wraps this
    ''' control's Tag, so handlers identify the row through the args rather than through the sender.
    ''' </summary>
    Public Event NeueZeileAngelegt As NeueZeileAngelegtEventHandler
    Public Event ZeileBearbeiten As ZeileBearbeitenEventHandler
    Public Event ZeileBearbeitet As ZeileBearbeitetEventHandler
    Public Event ZeileHochschieben As ZeileHochschiebenEventHandler
    Public Event ZeileRunterschieben As ZeileRunterschiebenEventHandler
    Public Event ZeileLoeschen As ZeileLoeschenEventHandler
    Public Event ZeileKopieren As ZeileKopierenEventHandler
    Public Event ZeileEinfuegenKopiert As ZeileEinfuegenKopiertEventHandler
    Public Event ZeileEinfuegenLeer As ZeileEinfuegenLeerEventHandler
    Public Event ZeileEinfuegenKatalog As ZeileEinfuegenKatalogEventHandler
    Public Event ZeileMarkieren As ZeileMarkierenEventHandler

    Public Zoomfaktor As Single = 1.0
    Dim StandardSchriftgroesse As Single = 8
    Dim ButtonBreite100Prozent As Integer = 24
    Dim TTip As New ToolTip

    ''' <summary>
    ''' Starts True, but the constructor's call to AnzeigeUmschalten replaces it at once; afterwards
    ''' only the AnzeigeUmschalten overloads change it.
    ''' </summary>
    Private IstBeschreibbar As Boolean = True

    ''' <summary>
    ''' Hidden from designer serialization, so the forms designer writes no code for this field.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Protected Friend AktionsMenu As BeurteilungAktionForm = Nothing

    ''' <summary>
    ''' The button's Tag holds the current Markierung and so returns Nothing until the setter has
    ''' run once.
    ''' </summary>
    Public Property BtnZeileMarkieren_Markierung() As Markierung
        Get
            Return BtnZeileMarkieren.Tag
        End Get
        Set(ByVal value As Markierung)
            ' Haken shows the checked image and every other value shows the unchecked one, so any
            ' future Markierung value is drawn as unmarked.
            Select Case value
                Case Markierung.Haken
                    BtnZeileMarkieren.Tag = value
                    BtnZeileMarkieren.Image = My.Resources.checkbox_checked
                Case Else
                    BtnZeileMarkieren.Tag = value
                    BtnZeileMarkieren.Image = My.Resources.checkbox_unchecked
            End Select
            ' The tooltip text is built from the button's Tag, so it has to be refreshed after
            ' every change of the mark.
            TooltipSetzen()
        End Set
    End Property

    Public Shared ReadOnly Property FarbeNormal() As Color = Color.FromArgb(240, 240, 240)

    ''' <summary>
    ''' Guards AddHandlers so the button handlers are attached only once per instance.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If Not IstInitialisiert Then
            AddHandlers()
            IstInitialisiert = True
        End If
        ' Runs after InitializeComponent, because colors, tooltips and enabled states are applied
        ' to buttons created there; AnzeigeUmschalten runs last so the buttons start with the
        ' enabled state that matches the current user.
        FarbschemaAnwenden()
        TooltipSetzen()
        AnzeigeUmschalten()
    End Sub

    Private Sub AddHandlers()

        ' Mouse clicks and the Enter key lead to the same action on both buttons, so they can be
        ' used from the keyboard as well.
        AddHandler BtnZeileMarkieren.MouseClick,
            Sub()
                MarkierungsTypErmittelnUndMarkierungSetzen()
            End Sub
        AddHandler BtnZeileMarkieren.KeyUp,
            Sub(sender As Object, e As KeyEventArgs)
                If e.KeyValue = Keys.Enter Then
                    MarkierungsTypErmittelnUndMarkierungSetzen()
                End If
            End Sub
        AddHandler BtnAktionsMenu.MouseClick,
            Sub()
                AktionsMenuAnzeigen()
            End Sub
        AddHandler BtnAktionsMenu.KeyUp,
            Sub(sender As Object, e As KeyEventArgs)
                If e.KeyValue = Keys.Enter Then
                    AktionsMenuAnzeigen()
                End If
            End Sub
    End Sub

    Protected Overrides Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")

        Me.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
        ' The buttons are recolored only when BtnAktionsMenu already exists; Me itself is always
        ' recolored.
        If BtnAktionsMenu IsNot Nothing AndAlso BtnAktionsMenu IsNot Nothing Then
            BtnAktionsMenu.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
            BtnZeileMarkieren.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
            BtnAktionsMenu.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
            BtnZeileMarkieren.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
        End If
    End Sub

    ''' <summary>
    ''' Toggles between two states: Keine becomes Haken, and Haken or any other value becomes Keine.
    ''' For example, a row with Haken goes to Keine, is stored, and its button then shows the
    ''' unchecked image.
    ''' </summary>
    Private Sub MarkierungsTypErmittelnUndMarkierungSetzen()
        Dim Zeile As KatalogZeile = Me.Tag
        Dim Markierungsart As Markierung = Zeile.Markierung
        Select Case Markierungsart
            Case Markierung.Keine
                Zeile.Markierung = Markierung.Haken
            Case Else
                Zeile.Markierung = Markierung.Keine
        End Select
        ' The row is passed to SpeichernInDB before the display is refreshed and before
        ' ZeileMarkieren is raised, so handlers receive a row whose new mark has already been
        ' saved.
        Zeile.SpeichernInDB(False)

        AnzeigeAktualisieren()

        RaiseEvent ZeileMarkieren(Me, New ZeileBearbeitenEventArgs(Me.Tag))

    End Sub

    Public Sub AnzeigeAktualisieren()
        Dim Zeile As KatalogZeile = Me.Tag
        ' Goes through the property setter, which also updates the image and the tooltip.
        BtnZeileMarkieren_Markierung = Zeile.Markierung
    End Sub

    Private Sub AktionsMenuAnzeigen()
        NLogger.Log.Trace("")

        Try
            ' Opens the menu at the button's top-left corner in screen coordinates and passes the
            ' current write permission.
            AktionsMenuAnzeigen(BtnAktionsMenu.PointToScreen(Point.Empty), IstBeschreibbar)
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub AktionsMenuAnzeigen(location As Point, beschreibbar As Boolean)

        Try

            ' A new modal form is created on every call and disposed by Using; the handlers
            ' attached below belong only to that instance and end with it.
            Using AktionsMenu As New BeurteilungAktionForm(beschreibbar)
                AktionsMenu.StartPosition = FormStartPosition.Manual
                AktionsMenu.Location = location

                AddHandler AktionsMenu.ZeileBearbeiten,
                    Sub()
                        RaiseEvent ZeileBearbeiten(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                    End Sub
                AddHandler AktionsMenu.ZeileHochschieben,
                    Sub()
                        RaiseEvent ZeileHochschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                    End Sub
                AddHandler AktionsMenu.ZeileRunterschieben,
                    Sub()
                        RaiseEvent ZeileRunterschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                    End Sub
                AddHandler AktionsMenu.ZeileLoeschen,
                    Sub()
                        RaiseEvent ZeileLoeschen(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                    End Sub
                AddHandler AktionsMenu.ZeileKopieren,
                    Sub()
                        RaiseEvent ZeileKopieren(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                    End Sub
                AddHandler AktionsMenu.ZeileEinfuegenKopiert,
                    Sub()
                        RaiseEvent ZeileEinfuegenKopiert(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                    End Sub
                ' The two insert actions are handled here instead of being passed straight on,
                ' because they first build the list of new row ids.
                AddHandler AktionsMenu.ZeileEinfuegenLeer,
                    Sub()
                        ZeileNeuLeer()
                    End Sub
                AddHandler AktionsMenu.ZeileEinfuegenKatalog,
                    Sub()
                        ZeileNeuAusKatalog()
                    End Sub

                ' ShowDialog blocks until the menu closes, so every event above is raised while
                ' the dialog is still open.
                AktionsMenu.ShowDialog()
            End Using

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub TooltipSetzen()
        Try
            ' Clearing first keeps repeated calls from piling up tooltips.
            TTip.RemoveAll()
            TTip.SetToolTip(BtnAktionsMenu, "Menü öffnen")
            ' The tooltip offers the opposite of the current mark; an unset Tag is treated as
            ' Keine, so the text then invites setting Haken.
            Select Case IstDBNull(BtnZeileMarkieren.Tag, Markierung.Keine)
                Case Markierung.Haken
                    TTip.SetToolTip(BtnZeileMarkieren, "Diese Zeile als " + ToDescription(Markierung.Keine).ToLower + " markieren")
                Case Else
                    TTip.SetToolTip(BtnZeileMarkieren, "Diese Zeile als " + ToDescription(Markierung.Haken).ToLower + " markieren")
            End Select
            If JV_DEBUG_DEV AndAlso Me.Tag IsNot Nothing Then
                ' In the developer debug build, hovering over the control shows the row's Id.
                TTip.SetToolTip(Me, CStr(DirectCast(Me.Tag, KatalogZeile).Id))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub ZeileNeuAusKatalog()
        NLogger.Log.Trace("")

        Try

            Dim SucheKatalog As KatalogSucheFormular = KatalogSucheFormular.CreateInstance()
            SucheKatalog.NurAnzeigen = False
            SucheKatalog.KiSucheAnzeigen = True

            ' The dialog is owned by the parent form when there is one, so it stays in front of
            ' that form.
            If Me.ParentForm IsNot Nothing Then
                SucheKatalog.ShowDialog(Me.ParentForm)
            Else
                SucheKatalog.ShowDialog()
            End If


            ' NeueZeileAngelegt is raised only when the user confirmed the selection and at least
            ' one row id was chosen; cancelling or choosing nothing raises no event.
            If SucheKatalog.ZeilenUebernommen Then
                'Ausgewählte Zeilen IDs an das übergeordnete Element zurückgeben, das neue Zeilen 
                'vom Typ KatalogElement.Beurteilung einfügt
                If SucheKatalog.GewaehlteZeilenIds.Count > 0 Then
                    RaiseEvent NeueZeileAngelegt(Me, New ZeileNeuAngelegtEventArgs(SucheKatalog.GewaehlteZeilenIds, Me.Tag))
                End If
            End If

            ' After the search closes, the wizard is made visible again if the configuration asks
            ' for it.
            If ConfigurationManager.WizardAnzeigen AndAlso Wizard IsNot Nothing Then
                Wizard.Visible = True
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub ZeileNeuLeer()
        NLogger.Log.Trace("")

        ' An empty id list tells handlers to insert a blank row rather than catalog rows; Tag
        ' tells them which row was the starting point.
        RaiseEvent NeueZeileAngelegt(Me, New ZeileNeuAngelegtEventArgs(New List(Of Integer), Me.Tag))

    End Sub

    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")

        Try
            ' A missing user or a Berechtigung below 1 means read-only. For example, Berechtigung
            ' 0 gives False and Berechtigung 1 gives True.
            If (AktuellerBenutzer Is Nothing OrElse AktuellerBenutzer.Berechtigung < 1) Then
                IstBeschreibbar = False
            Else
                IstBeschreibbar = True
            End If

            ' The menu always stays enabled so that read-only users can still open it; the menu
            ' form gets the permission flag instead.
            BtnAktionsMenu.Enabled = True
            BtnZeileMarkieren.Enabled = IstBeschreibbar
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Public Sub AnzeigeUmschalten(anzeigeModus As Bearbeitungsmodus)
        NLogger.Log.Trace("")

        Try
            ' User rights set the base first. Bearbeitungsmodus.Anzeigen can only lower this to
            ' read-only and never grants writing.
            AnzeigeUmschalten()
            If anzeigeModus = Bearbeitungsmodus.Anzeigen Then
                IstBeschreibbar = False
            End If
            ' The enabled states must be set again here, because the call above set them before
            ' the display mode could lower IstBeschreibbar.
            BtnAktionsMenu.Enabled = True
            BtnZeileMarkieren.Enabled = IstBeschreibbar
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

End Class
