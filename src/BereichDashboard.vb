''' <summary>
''' Dashboard area, derived from Basiselement, that does its one-time setup on the first
''' Initialisieren call: Init, then a VisibleChanged handler. Every call reloads the info text,
''' initialises the embedded dashboard control and sets the info panel by operating mode. Once the
''' handler is registered, the embedded dashboard reloads its data each time the area becomes
''' visible. Menu highlighting recolours all items of MsMenueUnternehmen from the applied colour
''' scheme and stores the selected item, which FarbschemaAnwenden reuses. DatenLaden and
''' DatenSpeichern only log and report success, and UnternehmenOeffnen reports False.
''' </summary>
Public Class BereichDashboard
    Inherits Basiselement

    ''' <summary>
    ''' Holds the item last passed to HighlightMenuItem; it is Nothing until then, and
    ''' FarbschemaAnwenden passes it back unchanged.
    ''' </summary>
    Dim AktivesMenueelement As ToolStripMenuItem = Nothing

    ''' <summary>
    ''' Kennung, ob das Element vollstaendig initialisiert ist.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

#Region "Initialisierung / Rückgabeparameter"

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            ' Init runs only on the first pass, while the info text and dashboard initialisation
            ' below run on every call.
            If Not IstInitialisiert Then Call Init()
            RtfInfo.Rtf = Infotexte.BereichDashboard

            ' Toplist
            BereichDashboardDashboard1.Initialisieren()

            'Infobereich anzeigen
            If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then

                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    ' In Redaktion mode the info panel is forced open and locked so the user
                    ' cannot collapse it.
                    PnlInfo.Collapsed = False
                    PnlInfo.Collapsible = False
                Else
                    PnlInfo.Collapsed = ConfigurationManager.InfoAnzeigenBeurteilungen
                End If
            Else
                ' Outside Redaktion mode the collapse state comes from the configured value
                ' InfoAnzeigenUnternehmen.
                PnlInfo.Collapsed = ConfigurationManager.InfoAnzeigenUnternehmen
            End If

            ' Registering only once keeps repeated Initialisieren calls from stacking
            ' VisibleChanged handlers that would each reload the dashboard.
            If Not IstInitialisiert Then AddHandlers()

            ' The flag is set last, so an exception earlier in the block leaves it False and the
            ' next call repeats Init and handler registration.
            IstInitialisiert = True

        Catch ex As Exception
            ' Exceptions are logged and swallowed; the caller gets no failure signal.
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Handler"

    Private Sub AddHandlers()
        NLogger.Log.Trace("")


        ' Bereich sichtbar
        AddHandler Me.VisibleChanged,
            Sub()
                ' VisibleChanged also fires when the area is hidden, so the reload runs only when
                ' it becomes visible.
                If Visible Then
                   BereichDashboardDashboard1.DashboardDatenLaden(False)
                End If
            End Sub

    End Sub

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Laden der Unternehmensliste-Daten
    ''' </summary>
    Public Sub UnternehmenslisteLaden()

        Select Case Globales.AktuellerBetriebsmodus
            Case Globales.Betriebsmodus.Redaktion

        End Select

    End Sub

    ''' <summary>
    ''' Die nächsten drei Methoden dienen der Steuerung der Menues
    ''' </summary>
    Public Sub UnterbereichAnzeigen(sender As Object, e As System.EventArgs)
        NLogger.Log.Trace("")

        ' CType throws InvalidCastException if the sender is not a ToolStripMenuItem.
        UnterbereichAnzeigen(CType(sender, ToolStripMenuItem))
    End Sub

    Public Sub UnterbereichAnzeigen(menuItem As ToolStripMenuItem)
        NLogger.Log.Trace("")

    End Sub

    ''' <summary>
    ''' Datensatz laden und Darstellung initialisieren
    ''' </summary>
    Public Function DatenLaden() As ReturnValue
        NLogger.Log.Trace("")

        Return New ReturnValue(True, "")

    End Function

    ''' <summary>
    ''' Datensatz speichern
    ''' </summary>
    Public Function DatenSpeichern() As ReturnValue
        NLogger.Log.Trace("")

        Return New ReturnValue(True, "")

    End Function

    ''' <summary>
    ''' Liste mit ausgewaehltem Unternehmen aktualisieren
    ''' </summary>
    Public Sub AktuellesUnternehmenAnzeigen()
        NLogger.Log.Trace("")

    End Sub

    ''' <summary>
    ''' Uebergebenes Unternehmen oeffnen
    ''' </summary>
    Public Function UnternehmenOeffnen(OrgIdUnternehmen As Integer) As ReturnValue
        NLogger.Log.Trace("")

        Return New ReturnValue(False, "")
    End Function

#End Region

#Region "Steuerung Menues"

    Private Sub HighlightMenuItem(menuItem As ToolStripMenuItem)
        NLogger.Log.Trace("")

        MsMenueUnternehmen.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
        For Each Menueelement As ToolStripMenuItem In MsMenueUnternehmen.Items
            ' Enabled items get the activatable style and disabled ones the inactive style, giving
            ' every item a base look before the selection is marked.
            If Menueelement.Enabled Then
                ' Building the font from the existing one keeps its family and size and changes
                ' only the style.
                Menueelement.Font = New System.Drawing.Font(Menueelement.Font, Globales.AngewendetesFarbschema.UntermenueAktivierbar.Schriftformat)
                Menueelement.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
                Menueelement.ForeColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Vordergrund
            Else
                Menueelement.Font = New System.Drawing.Font(Menueelement.Font, Globales.AngewendetesFarbschema.UntermenueInaktiv.Schriftformat)
                Menueelement.BackColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Hintergrund
                Menueelement.ForeColor = Globales.AngewendetesFarbschema.UntermenueInaktiv.Vordergrund
            End If
        Next
        ' This runs after the loop so the selected style overrides the base style just given to
        ' the same item.
        menuItem.Font = New System.Drawing.Font(menuItem.Font, Globales.AngewendetesFarbschema.UntermenueAusgewaehlt.Schriftformat)
        menuItem.BackColor = Globales.AngewendetesFarbschema.UntermenueAusgewaehlt.Hintergrund
        menuItem.ForeColor = Globales.AngewendetesFarbschema.UntermenueAusgewaehlt.Vordergrund

        AktivesMenueelement = menuItem
    End Sub

    Private Shadows Sub FarbschemaAnwenden()
        ' Reapplying the scheme means re-highlighting the stored item, which restyles every menu
        ' item with the current colours.
        HighlightMenuItem(AktivesMenueelement)
    End Sub

#End Region

    Public Sub WizardWiederAnzeigen()

    End Sub

    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")

    End Sub
End Class
