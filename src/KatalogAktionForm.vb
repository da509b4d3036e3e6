' Shows a small popup of row actions. Each action button raises one row event whose
' ZeileBearbeitenEventArgs wraps the form's Tag, then closes the form, so whoever sets Tag before
' showing it decides which row the event refers to. An action fires either on a mouse click or
' when Enter is released over the focused button. Escape closes the form without raising any
' event. The window message &H86 (WM_NCACTIVATE, sent when the window's activation changes) also
' closes it while it is visible and the cursor lies outside it.
Imports System.Windows.Forms

Public Class KatalogAktionForm
    Inherits BasisForm

    Public Event NeueZeileAngelegt(sender As Object, e As ZeileNeuAngelegtEventArgs)
    Public Event ZeileAusblendenEinblenden(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileBearbeiten(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileEinfuegenKatalog(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileEinfuegenKopiert(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileEinfuegenLeer(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileHochschieben(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileKopieren(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileLoeschen(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileRunterschieben(sender As Object, e As ZeileBearbeitenEventArgs)

    ''' <summary>
    ''' Guards AddHandlers so each button gets exactly one MouseClick and one KeyUp handler per
    ''' instance; a second attachment would raise every event twice.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False

    Public Sub New()
        InitializeComponent()

        ' The form receives KeyUp before the focused control, so
        ' RahmenlosesFensterSchliessenBeiEscape sees Escape whichever button has focus.
        Me.KeyPreview = True

        ' Keyboard focus starts on the empty-row button, so pressing and releasing Enter right
        ' away raises ZeileEinfuegenLeer.
        Me.BtnNeueZeileLeer.Select()

        If Not Me.IstInitialisiert Then
            AddHandlers()

            Me.IstInitialisiert = True
        End If
    End Sub

    ''' <summary>
    ''' Wires every button twice: MouseClick for the mouse and KeyUp filtered to Enter for the
    ''' keyboard. MouseClick is not raised when a button is activated with the Space key, so Space
    ''' triggers no action. Each handler reads Me.Tag at the moment of the action, not when it is
    ''' attached, and raises the event before Close, so subscribers run while the form is still
    ''' open.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler Me.BtnBearbeiten.MouseClick, Sub()
                                                    RaiseEvent ZeileBearbeiten(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                    Me.Close()
                                                End Sub
        AddHandler Me.BtnBearbeiten.KeyUp, Sub(sender, e)
                                               If e.KeyValue = Keys.Enter Then
                                                   RaiseEvent ZeileBearbeiten(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                   Me.Close()
                                               End If
                                           End Sub
        AddHandler Me.BtnLoeschen.MouseClick, Sub()
                                                  RaiseEvent ZeileLoeschen(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                  Me.Close()
                                              End Sub
        AddHandler Me.BtnLoeschen.KeyUp, Sub(sender, e)
                                             If e.KeyValue = Keys.Enter Then
                                                 RaiseEvent ZeileLoeschen(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                 Me.Close()
                                             End If
                                         End Sub
        AddHandler Me.BtnZeileKopieren.MouseClick, Sub()
                                                       RaiseEvent ZeileKopieren(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                       Me.Close()
                                                   End Sub
        AddHandler Me.BtnZeileKopieren.KeyUp, Sub(sender, e)
                                                  If e.KeyValue = Keys.Enter Then
                                                      RaiseEvent ZeileKopieren(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                      Me.Close()
                                                  End If
                                              End Sub
        AddHandler Me.BtnNeueZeileKopiert.MouseClick, Sub()
                                                          RaiseEvent ZeileEinfuegenKopiert(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                          Me.Close()
                                                      End Sub
        AddHandler Me.BtnNeueZeileKopiert.KeyUp, Sub(sender, e)
                                                     If e.KeyValue = Keys.Enter Then
                                                         RaiseEvent ZeileEinfuegenKopiert(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                         Me.Close()
                                                     End If
                                                 End Sub
        AddHandler Me.BtnNeueZeileLeer.MouseClick, Sub()
                                                       RaiseEvent ZeileEinfuegenLeer(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                       Me.Close()
                                                   End Sub
        AddHandler Me.BtnNeueZeileLeer.KeyUp, Sub(sender, e)
                                                  If e.KeyValue = Keys.Enter Then
                                                      RaiseEvent ZeileEinfuegenLeer(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                      Me.Close()
                                                  End If
                                              End Sub
        AddHandler Me.BtnNeueZeileKatalog.MouseClick, Sub()
                                                          RaiseEvent ZeileEinfuegenKatalog(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                          Me.Close()
                                                      End Sub
        AddHandler Me.BtnNeueZeileKatalog.KeyUp, Sub(sender, e)
                                                     If e.KeyValue = Keys.Enter Then
                                                         RaiseEvent ZeileEinfuegenKatalog(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                         Me.Close()
                                                     End If
                                                 End Sub
        AddHandler Me.BtnHoch.MouseClick, Sub()
                                              RaiseEvent ZeileHochschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                              Me.Close()
                                          End Sub
        AddHandler Me.BtnHoch.KeyUp, Sub(sender, e)
                                         If e.KeyValue = Keys.Enter Then
                                             RaiseEvent ZeileHochschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                             Me.Close()
                                         End If
                                     End Sub
        AddHandler Me.BtnRunter.MouseClick, Sub()
                                                RaiseEvent ZeileRunterschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                Me.Close()
                                            End Sub
        AddHandler Me.BtnRunter.KeyUp, Sub(sender, e)
                                           If e.KeyValue = Keys.Enter Then
                                               RaiseEvent ZeileRunterschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                               Me.Close()
                                           End If
                                       End Sub
    End Sub

    ''' <summary>
    ''' True only between Shown and Closed; WndProc reads it so activation messages before the first
    ''' show cannot close the form.
    ''' </summary>
    Public Property IstSichtbar As Boolean = False

    Private Sub FensterSichtbarmachen() Handles Me.Shown
        IstSichtbar = True
    End Sub

    Private Sub FensterUnsichtbarmachen() Handles Me.Closed
        IstSichtbar = False
    End Sub

    ''' <summary>
    ''' With KeyPreview set, Escape reaches this handler from any focused button; Enter is left to
    ''' the buttons' own handlers.
    ''' </summary>
    Private Sub RahmenlosesFensterSchliessenBeiEscape(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Closes the form when the cursor is outside the client area; any exception is logged instead
    ''' of propagating.
    ''' </summary>
    Private Sub RahmenlosesFensterSchliessenBeiMouseLeave()
        Try
            ' Cursor.Position is in screen coordinates, while ClientRectangle starts at 0,0. For
            ' example, a form with its client origin at screen 100,100 maps the cursor at 350,120
            ' to 250,20. That point lies outside a 200-pixel-wide client area, so the form closes.
            Dim mausPos As Point = PointToClient(Cursor.Position)
            If Not ClientRectangle.Contains(mausPos) Then
                Me.Close()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The base window procedure runs first, so the activation change is fully processed before
        ' the form may close.
        MyBase.WndProc(m)

        If m.Msg = &H86 AndAlso IstSichtbar Then
            ' DisplayRectangle is converted to screen coordinates to match Cursor.Position. For
            ' example, a display area at screen 100..300 horizontally with the cursor at 350
            ' closes the form. The message is handled the same way whether the window is being
            ' activated or deactivated.
            If Not RectangleToScreen(DisplayRectangle).Contains(Cursor.Position) Then Me.Close()
        End If
    End Sub

End Class
