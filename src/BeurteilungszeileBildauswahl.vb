''' <summary>
''' A modal dialog for choosing one image and entering a name and rights notes for it, all exposed
''' as properties that read and write the child controls directly. The embedded picker BildAuswahl
''' holds the path and orientation; when it reports a path change, the OK and rotation buttons are
''' re-enabled or disabled, and an empty name is filled from the file name. The rotation buttons
''' step the orientation a quarter turn and ask the picker to redraw. OK and Cancel only set
''' DialogResult, so the caller reads the properties after the dialog returns OK.
''' </summary>
Public Class BeurteilungszeileBildauswahl

    Public Property Pfad() As String
        Get
            Return BildAuswahl.BildPfad
        End Get
        Set(ByVal value As String)
            ' Setting the path from outside does not go through the picker's change event here, so
            ' the button states are refreshed explicitly.
            BildAuswahl.BildPfad = value
            ButtonsUmschalten()
        End Set
    End Property

    Public Property BildAusrichtung() As String
        Get
            Return BildAuswahl.BildAusrichtung
        End Get
        Set(ByVal value As String)
            BildAuswahl.BildAusrichtung = value
        End Set
    End Property


    Public Property Bezeichnung() As String
        Get
            Return TxtBezeichnung.Text
        End Get
        Set(ByVal value As String)
            TxtBezeichnung.Text = value
        End Set
    End Property

    Public Property Hinweise() As String
        Get
            Return TxtHinweiseZuBildrechten.Text
        End Get
        Set(ByVal value As String)
            TxtHinweiseZuBildrechten.Text = value
        End Set
    End Property


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' With key preview on, the form sees KeyUp before the focused control, so CloseOnEscape
        ' works whichever control has focus.
        Me.KeyPreview = True

        ' Add any initialization after the InitializeComponent() call.
        AddHandlers()

        ' Sets the initial button states; with no path assigned yet, OK starts disabled.
        ButtonsUmschalten()

    End Sub

    Private Sub AddHandlers()
        NLogger.Log.Trace("")

        ' MouseClick does not fire when the button is activated from the keyboard, so the Enter
        ' key is handled separately through KeyUp.
        AddHandler BtnOK.MouseClick, Sub() BtnSpeichernClick()
        AddHandler BtnOK.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                    If e.KeyValue = Keys.Enter Then
                                        ' Setting DialogResult on a modally shown form closes it.
                                        Me.DialogResult = DialogResult.OK
                                    End If
                                End Sub

        AddHandler BtnCancel.MouseClick, Sub() BtnAbbrechenClick()
        AddHandler BtnCancel.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                        If e.KeyValue = Keys.Enter Then
                                            Me.DialogResult = DialogResult.Cancel
                                        End If
                                    End Sub

        AddHandler btnLinksdrehung.Click, Sub() GrafikNachLinksRotieren()
        AddHandler btnRechtsdrehung.Click, Sub() GrafikNachRechtsRotieren()

        AddHandler LblBezeichnung.Click, Sub() LabelBezeichnungClick()
        AddHandler LblHinweiseZuBildrechten.Click, Sub() LabelHinweiseClick()

        AddHandler BildAuswahl.PfadGeaendert, Sub() BildAuswahlPfadchanged()

        AddHandler Me.Load, Sub() MeLoad()
        AddHandler Me.KeyUp, AddressOf CloseOnEscape
    End Sub

    Private Sub CloseOnEscape(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        NLogger.Log.Trace("")

        ' With Escape, close the form
        If e.KeyCode = Keys.Escape Then
            ' Marked handled so the Escape press is not processed further after the form starts
            ' closing.
            e.Handled = True
            Close()
        End If

    End Sub

    Private Sub ButtonsUmschalten()
        ' OK is allowed only once a path exists. The rotation buttons depend on whether the picker
        ' actually shows an image, which can differ from having a path.
        If Pfad = "" Then
            BtnOK.Enabled = False
        Else
            BtnOK.Enabled = True
        End If
        btnLinksdrehung.Enabled = BildAuswahl.PicBild.Image IsNot Nothing
        btnRechtsdrehung.Enabled = BildAuswahl.PicBild.Image IsNot Nothing
    End Sub

    Private Sub GrafikNachLinksRotieren()
        NLogger.Log.Trace("")
        Try
            ' RotateFlipType rotates first and then flips, so a turn to the left lowers the angle
            ' by 90 for unflipped values and raises it for FlipX values. For example,
            ' Rotate90FlipNone becomes RotateNoneFlipNone, and Rotate90FlipX becomes
            ' Rotate180FlipX. Any value not listed resets to no rotation.
            Select Case BildAuswahl.BildAusrichtung
                Case System.Drawing.RotateFlipType.RotateNoneFlipNone
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate270FlipNone
                Case System.Drawing.RotateFlipType.RotateNoneFlipX
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate90FlipX
                Case System.Drawing.RotateFlipType.Rotate90FlipNone
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.RotateNoneFlipNone
                Case System.Drawing.RotateFlipType.Rotate90FlipX
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate180FlipX
                Case System.Drawing.RotateFlipType.Rotate180FlipNone
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate90FlipNone
                Case System.Drawing.RotateFlipType.Rotate180FlipX
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate270FlipX
                Case System.Drawing.RotateFlipType.Rotate270FlipNone
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate180FlipNone
                Case System.Drawing.RotateFlipType.Rotate270FlipX
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.RotateNoneFlipX
                Case Else
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.RotateNoneFlipNone
            End Select
            ' The new orientation takes effect only when the picker re-applies it and redraws.
            BildAuswahl.BildAusrichtenUndAnzeigen()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GrafikNachRechtsRotieren()
        NLogger.Log.Trace("")
        Try
            ' This is the exact inverse of the left-turn table. Unflipped values gain 90 degrees
            ' and FlipX values lose 90, so RotateNoneFlipX becomes Rotate270FlipX.
            Select Case BildAuswahl.BildAusrichtung
                Case System.Drawing.RotateFlipType.RotateNoneFlipNone
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate90FlipNone
                Case System.Drawing.RotateFlipType.RotateNoneFlipX
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate270FlipX
                Case System.Drawing.RotateFlipType.Rotate90FlipNone
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate180FlipNone
                Case System.Drawing.RotateFlipType.Rotate90FlipX
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.RotateNoneFlipX
                Case System.Drawing.RotateFlipType.Rotate180FlipNone
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate270FlipNone
                Case System.Drawing.RotateFlipType.Rotate180FlipX
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate90FlipX
                Case System.Drawing.RotateFlipType.Rotate270FlipNone
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.RotateNoneFlipNone
                Case System.Drawing.RotateFlipType.Rotate270FlipX
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.Rotate180FlipX
                Case Else
                    BildAuswahl.BildAusrichtung = System.Drawing.RotateFlipType.RotateNoneFlipNone
            End Select
            BildAuswahl.BildAusrichtenUndAnzeigen()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtnSpeichernClick()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnAbbrechenClick()
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub LabelBezeichnungClick()
        TxtBezeichnung.Select()
        ' Puts the caret after the existing text without selecting it, so typing appends instead
        ' of replacing.
        TxtBezeichnung.Select(TxtBezeichnung.Text.Length, 0)
    End Sub

    Private Sub LabelHinweiseClick()
        TxtHinweiseZuBildrechten.Select()
        TxtHinweiseZuBildrechten.Select(TxtHinweiseZuBildrechten.Text.Length, 0)
    End Sub

    Private Sub BildAuswahlPfadchanged()
        ButtonsUmschalten()
        ' An existing name is never overwritten. Only an empty name takes the last path segment,
        ' so a path ending in a folder separator and a file name foto.jpg gives foto.jpg.
        If TxtBezeichnung.Text = "" Then
            TxtBezeichnung.Text = BildAuswahl.BildPfad.Split(System.IO.Path.DirectorySeparatorChar).Last
            TxtBezeichnung.Select()
            TxtBezeichnung.Select(TxtBezeichnung.Text.Length, 0)
        End If
    End Sub

    Private Sub MeLoad()
        ' A dialog opened without a path starts on the picker. One that already has an image
        ' starts on Cancel, so a stray Enter does not confirm it.
        If Pfad = "" Then
            BildAuswahl.Select()
        Else
            BtnCancel.Select()
        End If
    End Sub

End Class
