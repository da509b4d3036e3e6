Partial Public Class BeurteilungInhalte
    Inherits Basiselement

    Protected Friend WithEvents ColsContainer As C1.Win.C1SplitContainer.C1SplitContainer
    Protected Friend WithEvents col00_ZeilenAktion As C1.Win.C1SplitContainer.C1SplitterPanel

    ''' <summary>
    ''' Stored in ConfigurationManager, not in this instance.
    ''' </summary>
    Public Property AlleZeilenAngezeigt As Boolean
        Get
            Return ConfigurationManager.ZeilenAnzeigenAlle
        End Get
        Set(value As Boolean)
            ConfigurationManager.ZeilenAnzeigenAlle = value
        End Set
    End Property
    Public Property BearbeitungsModus As Globales.Bearbeitungsmodus
    Private ReadOnly Property Zeilenhoehe As Integer
    Private ReadOnly Property KopfzeilenHoehe As Integer
    ''' <summary>
    ''' Lazily summed width of all columns at 100 % zoom. Each column name of ColsRedaktion or Cols
    ''' must also exist in ColsBreiten (case ignored), or Enum.Parse throws. The sum is cached, so a
    ''' later change of Betriebsmodus is not picked up.
    ''' </summary>
    Private ReadOnly Property BreiteTabelle100Prozent As Integer
        Get
            ' Zero marks "not yet computed". A real sum of 0 would be recomputed on every read.
            If _BreiteTabelle100Prozent = 0 Then
                If Globales.AktuellerBetriebsmodus = Globales.Betriebsmodus.Redaktion Then
                    For Each col As ColsRedaktion In [Enum].GetValues(GetType(ColsRedaktion))
                        _BreiteTabelle100Prozent += CInt([Enum].Parse(GetType(ColsBreiten), col.ToString(), True))
                    Next
                Else
                    For Each col As Cols In [Enum].GetValues(GetType(Cols))
                        _BreiteTabelle100Prozent += CInt([Enum].Parse(GetType(ColsBreiten), col.ToString(), True))
                    Next
                End If
            End If
            Return _BreiteTabelle100Prozent
        End Get
    End Property
    Private Property _BreiteTabelle100Prozent As Integer
    ''' <summary>
    ''' Width, at 100 % zoom, of the columns the current view mode hides. In Benutzerdefiniert every
    ''' column switched off (setting 0) adds its fixed width; for example, hiding Arbeitsbereich and
    ''' Risiko gives 160 + 70 = 230. Vollständig hides nothing, so the result is 0.
    ''' </summary>
    Private ReadOnly Property BreiteAllerAusgeblendeteSpalten100Prozent As Integer
        Get
            Dim result As Integer = 0

            Select Case ConfigurationManager.SpaltenAnsichtmodus
                Case Globales.GefbuInhalteAnsichtmodus.Kompakt
                    ' In Redaktion the compact view hides nothing. Otherwise it uses a fixed
                    ' total, whatever the single column settings are.
                    If Globales.AktuellerBetriebsmodus <> Globales.Betriebsmodus.Redaktion Then
                        result = 867
                    End If
                Case Globales.GefbuInhalteAnsichtmodus.Benutzerdefiniert
                    If ConfigurationManager.SpalteAnzeigenArbeitsbereich = 0 Then result += 160
                    If ConfigurationManager.SpalteAnzeigenArbeitsumgebung = 0 Then result += 160
                    If ConfigurationManager.SpalteAnzeigenTeilbereich = 0 Then result += 160
                    If ConfigurationManager.SpalteAnzeigenGefaehrdung = 0 Then result += 368
                    If ConfigurationManager.SpalteAnzeigenAnhaenge = 0 Then result += 40
                    If ConfigurationManager.SpalteAnzeigenRisiko = 0 Then result += 70
                    If ConfigurationManager.SpalteAnzeigenSchutzmassnahmen = 0 Then result += 365
                    If ConfigurationManager.SpalteAnzeigenDurchfuehrung = 0 Then result += 196
                    If ConfigurationManager.SpalteAnzeigenWirksamkeit = 0 Then result += 196
                Case Globales.GefbuInhalteAnsichtmodus.Vollständig
            End Select
            Return result
        End Get
    End Property
    Private ReadOnly Property StandardSchriftgroesse As Single
    Private ReadOnly Property Rahmen0 As Padding
    Private ReadOnly Property Rahmen2 As Padding
    Private ReadOnly Property AnzahlDarstellbarerZeilen As Integer
        Get
            Dim result As Integer
            Try
                ' Ceiling counts a partly visible row as a whole row. For example, height 500,
                ' header 40 and row height 30 give 460 / 30 = 15.33, so 16. A row height of 0
                ' makes the Double quotient infinite or NaN, CInt throws, and the fallback of 1 is
                ' used.
                result = CInt(Math.Ceiling((Me.Height - KopfzeilenHoehe) / Zeilenhoehe))
            Catch ex As Exception
                NLogger.Log.Error(ex)
                result = 1
            End Try

            Return result
        End Get
    End Property
    ''' <summary>
    ''' -1 means no top row could be found.
    ''' </summary>
    Public ReadOnly Property AktuellObersteZeileIndex As Integer
        Get
            Dim result As Integer = -1
            Try
                If AktuellObersteZeile IsNot Nothing Then result = AktuellObersteZeile.AnzeigeZeileIndex
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            Return result
        End Get
    End Property
    Private ReadOnly Property AktuellObersteZeile As GefaehrdungsZeile
        Get
            ' The index counts the header row, so 1 is the first data row.
            Return ZeileInInhalt(1)
        End Get
    End Property
    ''' <summary>
    ''' Looks the row up through the action column: Panels(0), then its first control as a
    ''' TableLayoutPanel, then the control at the given position in that panel's Controls
    ''' collection. Any missing step or failed cast is logged, and Nothing is returned.
    ''' </summary>
    Private Function ZeileInInhalt(rowIndexMitKopfzeile As Integer) As GefaehrdungsZeile
        NLogger.Log.Trace("")
        Dim result As GefaehrdungsZeile = Nothing
        Try
            If Me.ColsContainer IsNot Nothing Then
                Dim col As C1.Win.C1SplitContainer.C1SplitterPanel = Me.ColsContainer.Panels(0)
                If col IsNot Nothing Then
                    If col.Controls.Count > 0 Then
                        Dim container As TableLayoutPanel = col.Controls(0)
                        If container IsNot Nothing Then
                            If container.Controls.Count > rowIndexMitKopfzeile Then
                                Dim aktion As BeurteilungAktionControl = container.Controls(rowIndexMitKopfzeile)
                                If aktion IsNot Nothing Then
                                    ' The row object is kept in the action control's Tag. A Tag of
                                    ' another type throws on conversion, and the exception is
                                    ' caught above.
                                    result = aktion.Tag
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
        If result Is Nothing Then NLogger.Log.Error("zeile is nothing")
        Return result

    End Function
    ''' <summary>
    ''' Setting this also changes the layout. Nein lets the columns fill the control. Any other
    ''' state docks the columns to the top and shows the notice button with the state's description.
    ''' </summary>
    Private Property LeerInfo As LeerZustand
        Get
            Return _LeerInfo
        End Get
        Set(ByVal value As LeerZustand)
            _LeerInfo = value
            BtnLeerInfo.Text = Globales.ToDescription(value)
            Select Case value
                Case LeerZustand.Nein
                    ColsContainer.Dock = DockStyle.Fill

                    BtnLeerInfo.Visible = False

                Case Else
                    ColsContainer.Dock = DockStyle.Top

                    BtnLeerInfo.Visible = True
                    ' Keeps the notice above the column container in z-order.
                    BtnLeerInfo.BringToFront()
            End Select
        End Set
    End Property
    Private Property _LeerInfo As LeerZustand
    Public Property Zoomfaktor As Single
        Get
            Return _Zoomfaktor
        End Get
        Set(value As Single)
            ' Clamps to just above 1/64 and to at most 64. For example, 0 becomes 0.015626 and 100
            ' becomes 64. Until the setter runs, the getter returns 0.
            If value <= 0.015625 Then
                _Zoomfaktor = 0.015626
            ElseIf value >= 64 Then
                _Zoomfaktor = 64
            Else
                _Zoomfaktor = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Percent view of Zoomfaktor, so 150 sets 1.5. The clamp applies, so 1 % reads back as about
    ''' 1.5626.
    ''' </summary>
    Public Property ZoomfaktorProzent As Single
        Get
            Return Me.Zoomfaktor * 100
        End Get
        Set(value As Single)
            Me.Zoomfaktor = value / 100
        End Set
    End Property
    Private Property _Zoomfaktor As Single
    ''' <summary>
    ''' Exposes the protected DoubleBuffered setting to callers outside the control.
    ''' </summary>
    Public Property DoppeltGepuffert As Boolean
        Get
            Return Me.DoubleBuffered
        End Get
        Set(value As Boolean)
            Me.DoubleBuffered = value
        End Set
    End Property
    Private Property LastVerticalScrollPostion As Integer
    Private Property LastHorizontalScrollPostion As Integer
    Private Property KopierteZeile As GefaehrdungsZeile
    Private Property SpaltenÄnderungHandeln As Boolean
    Public WithEvents Sbar As VScrollBar
    Private Property IstInitialisiert As Boolean
    Private Property HandleEvents As Boolean

End Class
