Imports C1.Win.C1SplitContainer

Partial Public Class KatalogInhalte
    Inherits Basiselement

    Protected Friend WithEvents ColsContainer As C1SplitContainer
    Protected Friend WithEvents col00_ZeilenAktion As C1SplitterPanel


#Region "Zeile hinzufügen, anzeigen, markieren"


#Region "Steuerelemente, Eigenschaften"

    Public Property AlleZeilenAngezeigt() As Boolean
        Get
            Return ConfigurationManager.ZeilenAnzeigenAlle
        End Get
        Set(value As Boolean)
            ConfigurationManager.ZeilenAnzeigenAlle = value
        End Set
    End Property


    Public Property BearbeitungsModus As Globales.Bearbeitungsmodus = Globales.Bearbeitungsmodus.Bearbeiten

    Private ReadOnly Property Zeilenhoehe As Integer = 209

    Private ReadOnly Property KopfzeilenHoehe As Integer = 90

    ''' <summary>
    ''' Summe des default Werts der Spaltenbreiten über die gesamte Tabelle am Anfang der Bearbeitung.
    ''' Ist vor einer Breitenanpassung aufgrund der geänderten Fensterbreite zu setzen.
    ''' Kann wiederfergestellt werden über die ConfigurationPropertySetttins
    ''' </summary>
    Private ReadOnly Property BreiteTabelle100Prozent As Integer
        Get
            ' The sum is built only while it is 0 and is then kept for the lifetime of the
            ' control. Every ColsKatalog member needs a ColsKatalogBreiten member of the same name
            ' (case ignored), or Enum.Parse throws.
            If _BreiteTabelle100Prozent = 0 Then
                For Each [Enum] As ColsKatalog In System.[Enum].GetValues(GetType(ColsKatalog))
                    _BreiteTabelle100Prozent += CInt(System.[Enum].Parse(GetType(ColsKatalogBreiten), [Enum].ToString, True))
                Next
            End If
            Return _BreiteTabelle100Prozent
        End Get
    End Property
    Private Property _BreiteTabelle100Prozent As Integer = 0

    Private ReadOnly Property BreiteAllerAusgeblendeteSpalten100Prozent As Integer
        Get
            Dim Breite As Integer = 0
            ' Kompakt always hides a fixed 392. Benutzerdefiniert adds the default width of each
            ' column whose setting is 0, so hiding Arbeitsbereich and Kommentar gives 160 + 196 =
            ' 356. Vollständig hides nothing and gives 0.
            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case GefbuInhalteAnsichtmodus.Kompakt
                    Breite = 392
                Case GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    If ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then
                        Breite += 160
                    End If
                    If ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then
                        Breite += 160
                    End If
                    If ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then
                        Breite += 160
                    End If
                    If ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then
                        Breite += 368
                    End If
                    If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0 Then
                        Breite += 365
                    End If
                    If ConfigurationManager.SpalteAnzeigenInfotexte = 0 Then
                        Breite += 196
                    End If
                    If ConfigurationManager.SpalteAnzeigenKommentar = 0 Then
                        Breite += 196
                    End If
                Case GefbuInhalteAnsichtmodus.Vollständig
            End Select
            Return Breite
        End Get
    End Property

    Private ReadOnly Property StandardSchriftgroesse() As Single = 10.0F

    Private ReadOnly Property Rahmen0() As Padding = New Padding(0)

    Private ReadOnly Property Rahmen2() As Padding = New Padding(2)

    Private ReadOnly Property AnzahlDarstellbarerZeilen() As Integer
        Get
            Dim summe As Integer
            Try
                ' The rows below the header are rounded up, so a partly visible row still counts.
                ' A height of 508 gives 418 / 209 = 2 rows, and 509 gives 3. A control no taller
                ' than the header gives 0.
                summe = Math.Ceiling((Me.Height - KopfzeilenHoehe) / Zeilenhoehe)
            Catch ex As Exception
                NLogger.Log.Error(ex)
                ' If the count cannot be computed, at least one row is assumed.
                Return 1
            End Try
            Return summe
        End Get
    End Property

    ''' <summary>
    ''' liefert -1 wenn Instanzen nicht gesetzt
    ''' </summary>
    ''' <returns>mit Kopfzeile, -sonst 1</returns>
    Public ReadOnly Property AktuellObersteZeileIndex As Integer
        Get
            ' Stays -1 when no top row can be found, for example when the table has no data rows.
            Dim vorerst As Integer = -1
            Try
                If AktuellObersteZeile Is Nothing = False Then
                    vorerst = AktuellObersteZeile.AnzeigeZeileIndex
                End If

            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            Return vorerst
        End Get
    End Property

    Private ReadOnly Property AktuellObersteZeile As KatalogZeile
        Get
            ' Index 1 is the first data row, because index 0 of the first column is the header.
            Return ZeileInInhalt(1)
        End Get
    End Property

    ''' <summary>
    ''' Ermöglicht die rows direkt anzusprechen in der Anzeige Mit Numerierung
    ''' </summary>
    ''' <param name="rowIndexMitKopfzeile">Kopfzeile ist die 0</param>
    Private Function ZeileInInhalt(rowIndexMitKopfzeile As Integer) As KatalogZeile
        NLogger.Log.Trace("")
        Dim kzeile As KatalogZeile = Nothing
        Try
            If ColsContainer Is Nothing = False Then
                Dim col As C1SplitterPanel = ColsContainer.Panels(0)
                If col Is Nothing = False Then
                    If col.Controls.Count > 0 Then
                        Dim rows As TableLayoutPanel = col.Controls.Item(0)
                        If rows Is Nothing = False Then
                            If rows.Controls.Count > rowIndexMitKopfzeile Then
                                ' The row object is read from the Tag of the action control in the
                                ' first column. A control of another type throws on the cast,
                                ' which is logged, and Nothing is returned.
                                Dim aktion As KatalogAktionControl = rows.Controls.Item(rowIndexMitKopfzeile)
                                If aktion Is Nothing = False Then
                                    kzeile = aktion.Tag
                                Else
                                    NLogger.Log.Warn("aktion is nothing")
                                End If
                            Else
                                NLogger.Log.Warn("rows zu wenig")
                            End If
                        Else
                            NLogger.Log.Warn("rows is nothing")
                        End If
                    Else
                        NLogger.Log.Warn("cols zu wenig")
                    End If
                Else
                    NLogger.Log.Warn("col is nothing")
                End If
            Else
                NLogger.Log.Warn("container is nothing")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
        ' Every path that finds no row, including an empty table, ends here with Nothing.
        If kzeile Is Nothing Then
            NLogger.Log.Error("zeile is nothing")
        End If
        Return kzeile
    End Function

    Private Property LeerInfo As LeerZustand
        Get
            Return _LeerInfo
        End Get
        Set(value As LeerZustand)
            _LeerInfo = value
            BtnLeerInfo.Text = ToDescription(value)
            ' A state of 0 lets the columns fill the control and hides the button. Any other state
            ' docks the columns to the top and brings the button to the front, so that the columns
            ' do not cover it.
            If value = 0 Then
                ColsContainer.Dock = DockStyle.Fill
                BtnLeerInfo.Visible = False
            Else
                ColsContainer.Dock = DockStyle.Top
                BtnLeerInfo.Visible = True
                BtnLeerInfo.BringToFront()
            End If
        End Set
    End Property
    Private Property _LeerInfo As LeerZustand

    Private _Zoomfaktor As Single = 1.0
    Public Property Zoomfaktor As Single
        Get
            Return _Zoomfaktor
        End Get
        Set(value As Single)
            ' Values at or below 2^-6 are stored as 0.015626 and values at or above 2^6 as 64, so
            ' the factor never reaches zero or grows without limit. For example, 0.01 becomes
            ' 0.015626, 100 becomes 64 and 1.25 stays 1.25.
            If value <= 0.015625 Then '2^-6 
                _Zoomfaktor = 0.015626
            ElseIf value >= 64 Then ' 2^6
                _Zoomfaktor = 64
            Else
                _Zoomfaktor = value
            End If
        End Set
    End Property
    Public Property ZoomfaktorProzent As Single
        Get
            Return Zoomfaktor * 100
        End Get
        Set(value As Single)
            ' A value of 150 sets the factor to 1.5, and the same limits as for Zoomfaktor apply.
            Zoomfaktor = value / 100
        End Set
    End Property

    Public Property DoppeltGepuffert As Boolean
        Get
            ' Passes the protected DoubleBuffered flag of the base control through to callers
            ' outside the class.
            Return MyBase.DoubleBuffered
        End Get
        Set(value As Boolean)
            MyBase.DoubleBuffered = value
        End Set
    End Property

    Private Property LastVerticalScrollPostion As Integer = 0
    Private Property LastHorizontalScrollPostion As Integer = 0
    Private Property KopierteZeile As KatalogZeile = Nothing

    Private Property SpaltenÄnderungHandeln As Boolean = False

    Private Property ZeileGeradeVerschoben As Boolean = False


#End Region

    Public WithEvents Sbar As New VScrollBar

    Private TextBoxScrollbars As New List(Of TextBoxScollbar)

    Private Property IstInitialisiert As Boolean = False

    Private Property HandleEvents As Boolean = False

#End Region

#Region "Initialisierung"

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.

        InitializeComponent()

        NLogger.Log.Trace("")

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu

        AddHandlers()

        'Einzug der Scrolleiste am rechten Rand, um Platz für die X-Scroleiste der Detailbereiche zu schaffen
        PnlScrollbarYsbar.Controls.Add(Sbar)
        ' The vertical scroll bar lives in its own panel rather than in the columns.
        Sbar.Visible = True

        Dim tooltip As New ToolTip
        ' The tooltips are set only in debug mode. Each one labels the innermost control of a
        ' column with the column panel name so that columns can be told apart on screen.
        If JV_DEBUG_DEV = True Then
            tooltip.SetToolTip(Sbar, "Sbar")
            tooltip.SetToolTip(PnlScrollbarY, "PnlKopfScrollbarYplatzhalter")
            tooltip.SetToolTip(PnlScrollbarYsbar, "PnlInhaltScrollbarYsbar")
            If ColsContainer Is Nothing = False AndAlso ColsContainer.Panels Is Nothing = False Then
                If ColsContainer.Panels.Count > 0 Then
                    For Each colcontainer As Global.C1.Win.C1SplitContainer.C1SplitterPanel In ColsContainer.Panels
                        If colcontainer.Controls.Count > 0 Then
                            If colcontainer.Controls(0).Controls.Count > 0 Then
                                tooltip.SetToolTip(colcontainer.Controls(0).Controls(0), colcontainer.Name)
                            Else
                                tooltip.SetToolTip(colcontainer.Controls(0), colcontainer.Name)
                            End If

                        Else
                            tooltip.SetToolTip(colcontainer, colcontainer.Name)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    Public Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            ' Outside Redaktion mode, nothing is initialised. Exceptions are logged and not passed
            ' on to the caller.
            If AktuellerBetriebsmodus = Betriebsmodus.Redaktion Then
                If IstInitialisiert = False Then
                    IstInitialisiert = True
                End If

                ' The colour scheme is applied before the content table is built.
                FarbschemaAnwenden()

                TlpInhalt_Initialisieren()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub
#End Region

End Class
