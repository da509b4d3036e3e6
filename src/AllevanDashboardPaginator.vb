''' <summary>
''' Shows a "Seite X von Y" label between a back button and a forward button and reports clicks
''' through two events, leaving the loading of page content to subscribers. The constructor calls
''' Initialisieren, which resets the display to page 1 of 1 with both buttons hidden. It wires the
''' click handlers only on its first successful run, so calling it again later resets the display
''' without adding the handlers twice. Callers then set AnzahlSeiten, which clamps the current page
''' and recomputes button visibility. Each click handler moves the page by one before raising its
''' event, so subscribers read the new page number.
''' </summary>
Public Class AllevanDashboardPaginator
    Inherits Basiselement

#Region "Events"

    Public Event VorherigeSeiteGeklickt()
    Public Event NächsteSeiteGeklickt()

#End Region

#Region "Properties"

    Private Property IstInitialisiert As Boolean

    ''' <summary>
    ''' Read-only to callers; only Initialisieren, the AnzahlSeiten setter and the two click
    ''' handlers change it, by writing the backing field _AktuelleSeite directly.
    ''' </summary>
    Public ReadOnly Property AktuelleSeite As Integer

    Private _AnzahlSeiten As Integer

    ''' <summary>
    ''' Legt die Gesamtzahl der Seiten fest und steuert das Tabnavigationsverhalten des Elements, sowie dessen Sichtbarkeit
    ''' </summary>
    Public Property AnzahlSeiten As Integer
        Get
            Return _AnzahlSeiten
        End Get
        Set(value As Integer)
            'Seitenzahl setzen
            _AnzahlSeiten = value
            'AktuelleSeite > Seitenzahl
            If _AktuelleSeite > _AnzahlSeiten Then
                ' Clamping example: on page 5, setting 3 pages moves to page 3. Setting 0 pages
                ' gives page 0, and the label then reads "Seite 0 von 0".
                _AktuelleSeite = _AnzahlSeiten
            ElseIf _AktuelleSeite = 0 AndAlso _AnzahlSeiten > 0 Then
                'Nach einer leeren Liste (Seite 0) wieder auf der ersten Seite beginnen
                _AktuelleSeite = 1
            End If
            'Pfeile steuern
            If AnzahlSeiten > 1 Then
                ' With 0 or 1 pages this block is skipped. The current page is then 0 or 1 and
                ' equal to the count, so the two checks below hide both buttons.
                BtnSeiteZurueck.Visible = True
                BtnSeiteWeiter.Visible = True
            End If
            'Befinden wir uns auf der ersten Seite, ersten Seite-Zurück ausblenden
            If _AktuelleSeite <= 1 Then
                BtnSeiteZurueck.Visible = False
            End If
            'Befinden wir uns auf der letzten Seite, Seite weiter ausblenden
            If _AktuelleSeite = _AnzahlSeiten Then
                BtnSeiteWeiter.Visible = False
            End If
            'Label aktualisieren
            lblSeitenzahl.Text = "Seite " & _AktuelleSeite & " von " & AnzahlSeiten
        End Set
    End Property


#End Region

#Region "Konstruktor"
    Public Sub New()

        ' Initialisierung
        IstInitialisiert = False
        ' Must run before Initialisieren, which writes to the designer-created buttons and label.
        Me.InitializeComponent()
        Initialisieren()

    End Sub
#End Region

#Region "Methoden"
    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            If IstInitialisiert = False Then
                ' If an exception occurs before IstInitialisiert is set, the next call runs Init
                ' again.
                Me.Init()
            End If

            ' Allgemeine Anzeigeeinstellungen
            _AktuelleSeite = 1
            _AnzahlSeiten = 1
            Me.BtnSeiteZurueck.Visible = False
            Me.BtnSeiteWeiter.Visible = False
            Me.lblSeitenzahl.Text = "Seite " & _AktuelleSeite & " von " & _AnzahlSeiten

            If IstInitialisiert = False Then
                Me.AddHandlers()
                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        AddHandler BtnSeiteZurueck.Click, AddressOf PFOnBtnSeiteZurueckClick
        AddHandler BtnSeiteWeiter.Click, AddressOf PFOnBtnSeiteWeiterClick
    End Sub

    Private Sub AllevanDashboardPaginator_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        NLogger.Log.Trace("")

        Try
            If IstInitialisiert And Me.Parent IsNot Nothing Then
                ' Stretches the panel to the parent's width minus the vertical scrollbar width
                ' when that scrollbar is shown, never below the panel's minimum width; e.g. parent
                ' 800 and scrollbar 17 give 783. A parent that is not a ScrollableControl makes
                ' the cast throw, which is logged and leaves the width unchanged.
                Me.AllevanPanel1.Width = Math.Max(AllevanPanel1.MinimumSize.Width, Me.Parent.Width - IIf(CType(Me.Parent, ScrollableControl).VerticalScroll.Visible, System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0))
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Its signature matches a ScrollEventHandler, so it can be attached to a scrollbar's Scroll
    ''' event. It moves the panel's left edge to the new scroll value.
    ''' </summary>
    Public Sub ScrollIntoView(sender As Object, e As System.Windows.Forms.ScrollEventArgs)
        NLogger.Log.Trace("")
        Try

            Me.AllevanPanel1.Left = e.NewValue
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub PFOnBtnSeiteZurueckClick()
        NLogger.Log.Trace("")
        Try
            ' The page changes before the label and the event, so handlers of
            ' VorherigeSeiteGeklickt read the already decremented AktuelleSeite.
            Me._AktuelleSeite -= 1
            ' Label aktualisieren
            lblSeitenzahl.Text = "Seite " & _AktuelleSeite & " von " & AnzahlSeiten
            'Befinden wir uns am Anfang
            If _AktuelleSeite = 1 Then
                BtnSeiteZurueck.Visible = False
            End If
            'Seite weiter sichtbar
            BtnSeiteWeiter.Visible = True
            'Event vorherige Seite klick
            RaiseEvent VorherigeSeiteGeklickt()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub PFOnBtnSeiteWeiterClick()
        NLogger.Log.Trace("")
        Try
            ' The page is incremented first, so NächsteSeiteGeklickt subscribers see the new page.
            ' The back button is shown unconditionally because a page before this one now exists.
            Me._AktuelleSeite += 1
            'Label aktuaisieren
            lblSeitenzahl.Text = "Seite " & _AktuelleSeite & " von " & AnzahlSeiten
            'Wenn letzte Seite, nächste Seite ausblenden
            If _AktuelleSeite = _AnzahlSeiten Then
                BtnSeiteWeiter.Visible = False
            End If
            'Diese Seite immer sichtbar
            BtnSeiteZurueck.Visible = True
            'Nächste Seite geklickt
            RaiseEvent NächsteSeiteGeklickt()
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

End Class
