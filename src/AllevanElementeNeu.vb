' Provides three WinForms controls that draw themselves from the shared colour scheme
' AngewendetesFarbschema, including an image picker. AllevanBildAuswahl stores one file path and
' redraws from it on each change. It loads HEIF files through the FileOnQ decoder and other
' formats through GDI+, shrinks them to fit 800 by 600, and carries the EXIF orientation in the
' bitmap's Tag so it can be turned into a RotateFlipType. AllevanNumericUpDown and
' AllevanMoshButton recolour themselves on each paint message, based on whether they are enabled
' and focused. The button also reacts to scheme changes and mouse hover.
Imports System.Drawing.Imaging
Imports FileOnQ.Imaging.Heif

''' <summary>
''' The picture box PicBild and the button BtnBildInfo lie on top of each other. Whichever one is
''' brought to the front is visible: the picture once an image is shown, otherwise the button with a
''' hint text. Both open the selection and share one tooltip.
''' </summary>
Public Class AllevanBildAuswahl
    Inherits Basiselement

    ''' <summary>
    ''' Raised only by BildWaehlen, after a new file is picked or the image is removed. Assigning
    ''' BildPfad does not raise it.
    ''' </summary>
    Public Event PfadGeaendert(sender As Object, e As EventArgs)

    Private Property _Text_Label_BildInitial As String = "Hier klicken um ein Bild auszuwählen."
    Private Property _Text_Label_BildAendern As String = "Klicken um ein anderes Bild auszuwählen."
    Private Property _Text_Label_BildNichtverfuegbar As String = "Das Bild ist momentan nicht verfügbar."
    Private Property _Text_Dialog_BildAenderOderLoeschen As String = "Möchten Sie ein neues Bild auswählen oder nur das vorhandene Bild entfernen?"
    ''' <summary>
    ''' Used as the OpenFileDialog filter. Files ending in .heif or .heic are sent to the HEIF
    ''' decoder in BildLaden, and all others go to Bitmap.FromFile.
    ''' </summary>
    Public DateiFilter As String = "Bild-Dateien (*.jpg;*.jpeg;*.png;*.gif;*.tif;*.bmp;*.ico;*.heif;*.heic)|*.jpg;*.jpeg;*.png;*.gif;*.tif;*.bmp;*.ico;*.heif;*.heic"

    ''' <summary>
    ''' The bitmap currently handed to PicBild. BildAusrichtenUndAnzeigen replaces it on every
    ''' redraw and disposes the previous one.
    ''' </summary>
    Private BildAngezeigt As Image
    Private BildAngezeigtPfad As String = ""

    Dim TltBildInfo As New ToolTip()

    ''' <summary>
    ''' Tag id of the EXIF orientation entry. BildLaden reads it from the source bitmap, and the
    ''' redraw removes it after rotating.
    ''' </summary>
    Dim OrientationId As Integer = &H112 '274

    Public Property Text_Label_BildInitial As String
        Get
            Return _Text_Label_BildInitial
        End Get
        Set(value As String)
            _Text_Label_BildInitial = value
            ' Each text setter redraws at once. When the path points to an existing file, this
            ' reloads and rescales the image from disk.
            BildAusrichtenUndAnzeigen()
        End Set
    End Property

    Public Property Text_Label_BildAendern As String
        Get
            Return _Text_Label_BildAendern
        End Get
        Set(value As String)
            _Text_Label_BildAendern = value
            BildAusrichtenUndAnzeigen()
        End Set
    End Property

    Public Property Text_Label_BildNichtverfuegbar As String
        Get
            Return _Text_Label_BildNichtverfuegbar
        End Get
        Set(value As String)
            _Text_Label_BildNichtverfuegbar = value
            BildAusrichtenUndAnzeigen()
        End Set
    End Property

    Public Property Text_Dialog_BildAenderOderLoeschen As String
        Get
            Return _Text_Dialog_BildAenderOderLoeschen
        End Get
        Set(value As String)
            _Text_Dialog_BildAenderOderLoeschen = value
            BildAusrichtenUndAnzeigen()
        End Set
    End Property

    ''' <summary>
    ''' The redraw uses the orientation last stored in BildAusrichtung. Only BildWaehlen recomputes
    ''' that value, so assigning a path here keeps the previous orientation.
    ''' </summary>
    Public Property BildPfad As String
        Get
            Return BildAngezeigtPfad
        End Get
        Set(value As String)
            BildAngezeigtPfad = value
            BildAusrichtenUndAnzeigen()
        End Set
    End Property

    'Sucht nach einer EXIF-Information zur Ausrichtung, rotiert das Bild falls erforderlich
    Private _BildAusrichtung As RotateFlipType
    Public Property BildAusrichtung As RotateFlipType
        Get
            Return _BildAusrichtung
        End Get
        Set(value As RotateFlipType)
            _BildAusrichtung = value
        End Set
    End Property

    ''' <summary>
    ''' When True, BildWaehlen is told to skip the choose-or-remove dialog and open the file dialog
    ''' directly.
    ''' </summary>
    Public Property BildWaehlenImmerNeuauswahl As Boolean = True

    Public Sub New()
        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()
        AddHandlers()
    End Sub

    Private Sub AddHandlers()
        ' A mouse click or the Enter key on either stacked control starts the selection, but only
        ' while this control is enabled.
        AddHandler PicBild.MouseClick, Sub()
                                           If Me.Enabled Then
                                               BildWaehlen(BildWaehlenImmerNeuauswahl)
                                           End If
                                       End Sub
        AddHandler PicBild.KeyUp, Sub(sender, e)
                                      If e.KeyValue = Keys.Enter AndAlso Me.Enabled Then
                                          BildWaehlen(BildWaehlenImmerNeuauswahl)
                                      End If
                                  End Sub

        AddHandler BtnBildInfo.MouseClick, Sub()
                                               If Me.Enabled Then
                                                   BildWaehlen(BildWaehlenImmerNeuauswahl)
                                               End If
                                           End Sub
        AddHandler BtnBildInfo.KeyUp, Sub(sender, e)
                                          If e.KeyValue = Keys.Enter AndAlso Me.Enabled Then
                                              BildWaehlen(BildWaehlenImmerNeuauswahl)
                                          End If
                                      End Sub
    End Sub

    ''' <summary>
    ''' Shows the path tooltip for 2000 ms on focus. When nothing is selected, the text would only
    ''' repeat the hint already shown on the button, so nothing is shown.
    ''' </summary>
    Private Sub PicBild_GotFocus(sender As Object, e As EventArgs) Handles PicBild.GotFocus,
          BtnBildInfo.GotFocus
        NLogger.Log.Debug("GOT:" & sender.GetType.ToString)

        If GetToolTipText() <> Text_Label_BildInitial Then
            TltBildInfo.Show(GetToolTipText(), CType(sender, IWin32Window), 2000)
        End If
    End Sub

    Private Sub PicBild_LostFocus(sender As Object, e As EventArgs) Handles PicBild.LostFocus,
      BtnBildInfo.LostFocus
        NLogger.Log.Debug("LOST:" & sender.GetType.ToString)
        TltBildInfo.Hide(CType(sender, IWin32Window))
    End Sub

    'Bild wählen
    Public Sub BildWaehlen(Optional neuWaehlen As Boolean = True)
        NLogger.Log.Trace("")
        Try
            Dim s As String = ""
            Dim d As AuswahlDialog

            ' The dialog appears only when a path exists and the caller did not force a new
            ' selection. An empty answer, for example from closing the dialog, counts as
            ' Auswählen. Entfernen leaves s empty, so the path is cleared below.
            If BildAngezeigtPfad.Trim <> "" And neuWaehlen = False Then

                d = New AuswahlDialog(Text_Dialog_BildAenderOderLoeschen, New List(Of String)({"Auswählen", "Entfernen", "Abbrechen"}), "Auswählen", "Abbrechen", "Auswahl")

                d.Owner = Me.ParentForm
                d.ShowDialog()
                Dim auswahl = d.SelectedOption
                d.Dispose()

                If auswahl = "Abbrechen" Then
                    Exit Sub
                ElseIf auswahl = "Auswählen" Or auswahl = "" Then
                    neuWaehlen = True
                ElseIf auswahl = "Entfernen" Then
                    neuWaehlen = False
                End If
            Else
                neuWaehlen = True
            End If

            If neuWaehlen Then
                Using o As New OpenFileDialog()
                o.Filter = DateiFilter
                o.Multiselect = False
                o.CheckFileExists = True

                ' Cancelling, or a file that vanished meanwhile, ends the method with the path and
                ' image unchanged and no event raised.
                If o.ShowDialog = DialogResult.OK AndAlso
                   System.IO.File.Exists(o.FileName) Then
                    s = o.FileName
                Else
                    Exit Sub
                End If
                End Using

                If s.ToString = "" Then
                    Exit Sub
                End If
            End If

            ' The path is set first because BildLaden reads it. The orientation is then read from
            ' the loaded bitmap's Tag, and that bitmap is disposed because the redraw loads its
            ' own copy. On removal, s is empty and the display returns to the initial hint.
            BildAngezeigtPfad = s
            BildAngezeigt = BildLaden()
            BildAusrichtungErmitteln()
            If BildAngezeigt IsNot Nothing Then BildAngezeigt.Dispose()
            BildAusrichtenUndAnzeigen()
            RaiseEvent PfadGeaendert(Me, Nothing)
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' On any failure the path and image are reset without a redraw and without raising
            ' PfadGeaendert.
            BildAngezeigtPfad = ""
            BildAngezeigt = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns a separate bitmap scaled to fit 800 by 600, carrying the orientation entry in its
    ''' Tag when the source has one. The source bitmap and any HEIF stream are disposed before
    ''' returning. Any error is logged and yields Nothing.
    ''' </summary>
    Private Function BildLaden() As Image
        NLogger.Log.Trace("")
        Dim nb As Bitmap
        Try
            Dim b As Bitmap
            Dim st As IO.Stream = Nothing
            If BildAngezeigtPfad.EndsWith(".heic", StringComparison.OrdinalIgnoreCase) _
                Or BildAngezeigtPfad.EndsWith(".heif", StringComparison.OrdinalIgnoreCase) Then
                ' The HEIF primary image is converted into a stream GDI+ can read. The stream
                ' stays open after the Heif objects are disposed and is closed at the end.
                Using hi As New HeifImage(BildAngezeigtPfad), pi = hi.PrimaryImage
                    Dim ms As New IO.MemoryStream()
                    st = pi.ToStream(90)
                End Using
                b = Bitmap.FromStream(st)
            Else
                b = Bitmap.FromFile(BildAngezeigtPfad)
            End If

            ' Width is limited first, then height, keeping the aspect ratio. For 1600x1200: h =
            ' 1200/(1600/800) = 600, giving 800x600. For 1000x2000: h = 1600 > 600, so h = 600 and
            ' w = 1000/(2000/600) = 300. Results are rounded to Integer.
            Dim w = 800
            If CType(b, Bitmap).Width > w Or CType(b, Bitmap).Height > 600 Then
                Dim h As Integer = b.Height / (b.Width / w)
                If h > 600 Then
                    h = 600
                    w = b.Width / (b.Height / h)
                End If
                nb = ResizeImage(b, w, h)
            Else
                ' Copies the pixels into a new bitmap, so disposing b below does not affect the
                ' returned image.
                nb = New Bitmap(b)
            End If
            ' The copy has no property items, and Mono cannot add one to it, so the orientation
            ' is passed on in its Tag.
            If b.PropertyIdList.Contains(OrientationId) Then
                nb.Tag = b.GetPropertyItem(OrientationId)
            End If
            b.Dispose()
            b = Nothing
            If st IsNot Nothing Then st.Dispose()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            nb = Nothing
        End Try

        Return nb
    End Function

    Private Sub BildAusrichtungErmitteln()
        NLogger.Log.Trace("")
        ' Stays RotateNoneFlipNone when the bitmap has no orientation entry in its Tag.
        Dim iBildAusrichtung As RotateFlipType = RotateFlipType.RotateNoneFlipNone
        Try
            If BildAngezeigt Is Nothing Then
                Exit Sub
            End If

            If TypeOf BildAngezeigt.Tag Is PropertyItem Then
                Dim propItem As PropertyItem = BildAngezeigt.Tag
                ' Reads only the first byte of the entry's value. EXIF values 1 to 8 map to the
                ' matching rotation and mirroring. For example, 6 becomes Rotate90FlipNone, and
                ' any other value means no change.
                Select Case propItem.Value(0)
                    Case 1
                        iBildAusrichtung = RotateFlipType.RotateNoneFlipNone
                    Case 2
                        iBildAusrichtung = RotateFlipType.RotateNoneFlipX
                    Case 3
                        iBildAusrichtung = RotateFlipType.Rotate180FlipNone
                    Case 4
                        iBildAusrichtung = RotateFlipType.Rotate180FlipX
                    Case 5
                        iBildAusrichtung = RotateFlipType.Rotate90FlipX
                    Case 6
                        iBildAusrichtung = RotateFlipType.Rotate90FlipNone
                    Case 7
                        iBildAusrichtung = RotateFlipType.Rotate270FlipX
                    Case 8
                        iBildAusrichtung = RotateFlipType.Rotate270FlipNone
                    Case Else
                        iBildAusrichtung = RotateFlipType.RotateNoneFlipNone
                End Select
            End If
            Me._BildAusrichtung = iBildAusrichtung
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Me._BildAusrichtung = RotateFlipType.RotateNoneFlipNone
        End Try
    End Sub

    ''' <summary>
    ''' Redraws from BildAngezeigtPfad in one of three states: no path shows the initial hint, an
    ''' existing file shows the image, and a missing file shows the unavailable hint. It then
    ''' updates the tooltips of both controls.
    ''' </summary>
    Sub BildAusrichtenUndAnzeigen()
        NLogger.Log.Trace("")
        Try
            Dim altesBild As Image = PicBild.Image
            If BildAngezeigtPfad.Trim = "" Then
                BildAngezeigt = Nothing
                PicBild.Image = Nothing
                PicBild.SendToBack()
                BtnBildInfo.Text = Text_Label_BildInitial
                BtnBildInfo.BringToFront()

            ElseIf IO.File.Exists(BildAngezeigtPfad) Then
                BildAngezeigt = BildLaden()

                ' Zero is RotateNoneFlipNone. The rotation is applied to the freshly loaded
                ' bitmap, so repeated redraws never stack rotations.
                If BildAusrichtung <> 0 Then
                    BildAngezeigt.RotateFlip(BildAusrichtung)
                    If BildAngezeigt.PropertyIdList.Contains(OrientationId) Then
                        BildAngezeigt.RemovePropertyItem(OrientationId)
                    End If
                End If

                PicBild.Image = BildAngezeigt
                BtnBildInfo.Text = ""
                BtnBildInfo.SendToBack()
                PicBild.BringToFront()
            Else
                PicBild.Image = Nothing
                PicBild.SendToBack()
                BtnBildInfo.Text = Text_Label_BildNichtverfuegbar
                BtnBildInfo.BringToFront()
            End If
            ' The previous image is disposed only after PicBild no longer shows it, and never when
            ' it is the same object.
            If altesBild IsNot Nothing AndAlso altesBild IsNot PicBild.Image Then altesBild.Dispose()

            'Tooltip anpassen
            Dim tt As String = GetToolTipText()
            TltBildInfo.SetToolTip(PicBild, tt)
            TltBildInfo.SetToolTip(BtnBildInfo, tt)

        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' Any load or display error is reported to the user as a dialog rather than passed on
            ' to the caller.
            AuswahlDialog.SingleUse("Fehler beim Anzeigen des Bildes: " & ex.Message &
                       vbCrLf & "Möglicherweise handelt es sich bei der ausgewählten Datei um kein Bild.", MsgBoxStyle.Exclamation, "Fehler")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the tooltip text from the path and the hint texts. For a missing file it gives three
    ''' lines: the path, the unavailable hint and the change hint.
    ''' </summary>
    Private Function GetToolTipText() As String
        NLogger.Log.Trace("")
        Dim tt As String = ""
        If BildAngezeigtPfad = "" Then
            tt = Text_Label_BildInitial
        ElseIf IO.File.Exists(BildAngezeigtPfad) Then
            tt = BildAngezeigtPfad & vbCrLf & Text_Label_BildAendern
        Else
            tt = BildAngezeigtPfad & vbCrLf & Text_Label_BildNichtverfuegbar & vbCrLf &
                Text_Label_BildAendern
        End If
        Return tt
    End Function

End Class

''' <summary>
''' A NumericUpDown that paints its own border and colours from the scheme. It recolours on every
''' paint message and in OnPaint.
''' </summary>
Public Class AllevanNumericUpDown
    Inherits System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Captured by field initializers when the control is created. Every enabled, unfocused repaint
    ''' restores them, overwriting colours set later.
    ''' </summary>
    Private Hintergrund As Color = Me.BackColor
    Private Vordergrund As Color = Me.ForeColor

    Public Sub New()
        Me.DoubleBuffered = True

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu
        If Not Me.DesignMode Then
            AddHandlers()
        End If

    End Sub

    Public Sub AddHandlers()

    End Sub

    'Mit diesen beiden Overrides kann das Steuerlement an das Farbschema angepasst werden
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If Not Me.DesignMode Then
            ' The background is cleared with the normal text-input colour. The border colour
            ' depends on focus first, then enabled state, and is 2 px wide when focused and 1 px
            ' otherwise.
            e.Graphics.Clear(AngewendetesFarbschema.TexteingabeNormal.Hintergrund)
            Me.BorderStyle = BorderStyle.None

            Using p As New Pen(If(Me.Focused, AngewendetesFarbschema.TexteingabeAngesteuert.Rahmen,
                            If(Me.Enabled, AngewendetesFarbschema.TexteingabeNormal.Rahmen,
                            AngewendetesFarbschema.TexteingabeInaktiv.Rahmen)), If(Me.Focused, 2, 1))
                ' With a 2 px pen the rectangle starts at (1,1) and is 2 smaller, so the thick
                ' line stays inside the client area. The 1 px rectangle is 1 smaller so its right
                ' and bottom edges land on the last pixel.
                e.Graphics.DrawRectangle(p, New Rectangle(If(Me.Focused, 1, 0), If(Me.Focused, 1, 0), Me.ClientSize.Width - If(Me.Focused, 2, 1), Me.ClientSize.Height - If(Me.Focused, 2, 1)))

            End Using
            FarbschemaAnwenden()


        End If
        MyBase.OnPaint(e)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If Not Me.DesignMode Then
            ' The colours are set before the base control handles the paint, so the message is
            ' drawn with them.
            If m.Msg = WM_PAINT Then
                FarbschemaAnwenden()
            End If

        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Focused input uses the highlighted input colours. Disabled controls reuse the inactive
    ''' button colours, and otherwise the colours from construction return.
    ''' </summary>
    Private Sub FarbschemaAnwenden()
        If Me.Enabled Then
            If Me.Focused Then
                Me.BackColor = AngewendetesFarbschema.EingabefelderAngesteuert.Hintergrund
                Me.ForeColor = AngewendetesFarbschema.EingabefelderAngesteuert.Vordergrund
            Else
                Me.BackColor = Hintergrund
                Me.ForeColor = Vordergrund
            End If
        Else
            Me.BackColor = AngewendetesFarbschema.SchaltflaecheInaktiv.Hintergrund
            Me.ForeColor = AngewendetesFarbschema.SchaltflaecheInaktiv.Vordergrund
        End If

    End Sub
End Class

''' <summary>
''' A button that takes its colours from the scheme by enabled and focused state. It shows
''' highlighted colours and an optional alternate background image while the mouse is over it.
''' </summary>
Public Class AllevanMoshButton
    Inherits System.Windows.Forms.Button

    Public Property BackgroundImageMouseoverImage As Image
    Private Property BackgroundImageOriginal As Image
    Private IsHover As Boolean = False

    ''' <summary>
    ''' As in AllevanNumericUpDown, these are the colours at construction time. Unfocused, enabled
    ''' buttons return to them.
    ''' </summary>
    Private Hintergrund As Color = Me.BackColor
    Private Vordergrund As Color = Me.ForeColor
    Private Rahmen As Color = Me.FlatAppearance.BorderColor

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu
        If Not Me.DesignMode Then
            'Handler registrieren
            AddHandlers()
        End If

        Me.Cursor = Cursors.Hand

    End Sub

    Private Sub AddHandlers()
        ' The handler is removed again when the button is disposed, so the global event no longer
        ' refers to a disposed button.
        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden

        AddHandler Me.MouseEnter, Sub() MeMouseHover()
        AddHandler Me.MouseHover, Sub() MeMouseHover()
        AddHandler Me.MouseMove, Sub() MeMouseHover()

        AddHandler Me.MouseLeave, Sub() MeMouseLeave()

        AddHandler Me.Disposed, Sub() RemoveHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If Not Me.DesignMode Then
            ' While the mouse is over the button, repaints skip the scheme colours, so the hover
            ' colours set by MeMouseHover stay visible.
            If m.Msg = WM_PAINT And IsHover = False Then 'Wird nur darauf geprüft, um die Performance zu erhöhen
                FarbschemaAnwenden()
            End If

        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' The optional parameters give this method an event-handler signature, so it can be attached
    ''' to FarbschemaGewechselt as well as called directly.
    ''' </summary>
    Private Sub FarbschemaAnwenden(Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)

        If Me.Enabled Then

            If Me.Focused Then
                Me.BackColor = AngewendetesFarbschema.SchaltflaecheAngesteuert.Hintergrund
                Me.ForeColor = AngewendetesFarbschema.SchaltflaecheAngesteuert.Vordergrund
                Me.FlatAppearance.BorderColor = AngewendetesFarbschema.SchaltflaecheAngesteuert.Rahmen
            Else

                Me.BackColor = Hintergrund
                Me.ForeColor = Vordergrund
                Me.FlatAppearance.BorderColor = Rahmen

            End If
        Else

            Me.BackColor = AngewendetesFarbschema.SchaltflaecheInaktiv.Hintergrund
            Me.ForeColor = AngewendetesFarbschema.SchaltflaecheInaktiv.Vordergrund
            Me.FlatAppearance.BorderColor = AngewendetesFarbschema.SchaltflaecheInaktiv.Rahmen

        End If

    End Sub

    Private Sub MeMouseHover()
        IsHover = True

        If BackgroundImageMouseoverImage IsNot Nothing Then
            ' The original image is cloned only on the first hover. Later hovers keep that copy,
            ' because BackgroundImage then already holds the mouse-over image.
            If BackgroundImageOriginal Is Nothing AndAlso BackgroundImage IsNot Nothing Then
                BackgroundImageOriginal = BackgroundImage.Clone
            End If
            BackgroundImage = BackgroundImageMouseoverImage
        End If

        Me.BackColor = AngewendetesFarbschema.SchaltflaecheAngesteuert.Hintergrund
        Me.ForeColor = AngewendetesFarbschema.SchaltflaecheAngesteuert.Vordergrund
        Me.FlatAppearance.BorderColor = AngewendetesFarbschema.SchaltflaecheAngesteuert.Rahmen

    End Sub

    Private Sub MeMouseLeave()
        IsHover = False

        If BackgroundImageMouseoverImage IsNot Nothing Then
            ' Restores the saved original, which is Nothing when the button had no background
            ' image before the first hover. The colours are then recomputed by focus and enabled
            ' state.
            BackgroundImage = BackgroundImageOriginal
        End If

        FarbschemaAnwenden()

    End Sub

End Class
