''' <summary>
''' A popup menu of buttons for acting on one table row. Each button raises its matching event with
''' the form's Tag wrapped in a ZeileBearbeitenEventArgs and then closes the form, so the caller
''' must set Tag and subscribe before showing it. The constructor sets which buttons are enabled,
''' wires the handlers and applies the colour scheme. The form also closes itself on Escape, and
''' after it has been shown, when window message 134 arrives while the cursor is outside its bounds;
''' IstSichtbar, set on Shown and cleared on Closed, gates that check.
''' </summary>
Public Class BeurteilungAktionForm
    Inherits BasisForm

#Region "Events"

    Public Event ZeileBearbeiten(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileAusblendenEinblenden(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileHochschieben(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileRunterschieben(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileLoeschen(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileKopieren(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileEinfuegenKopiert(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileEinfuegenLeer(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event ZeileEinfuegenKatalog(sender As Object, e As ZeileBearbeitenEventArgs)
    Public Event NeueZeileAngelegt(sender As Object, e As ZeileNeuAngelegtEventArgs)

#End Region

#Region "EigeneProperties"

    ''' <summary>
    ''' Per-instance flag, False on a new form, that gates the one-time setup in the constructor so
    ''' the button handlers are attached only once.
    ''' </summary>
    Private Property IstInitialisiert As Boolean

#End Region

#Region "Init"

    ''' <summary>
    ''' beschreibbar defaults to True; passing False leaves only the edit and copy buttons usable
    ''' (see AnzeigeUmstellen).
    ''' </summary>
    Public Sub New(Optional beschreibbar As Boolean = True)
        InitializeComponent()
        ' KeyPreview lets the form's own KeyUp handler see Escape even while one of the buttons
        ' has focus.
        Me.KeyPreview = True
        ' This initial focus is replaced by the Shown handler, which moves focus to
        ' BtnNeueZeileKatalog once the form is visible.
        Me.BtnNeueZeileLeer.Select()
        If IstInitialisiert = False Then
            AnzeigeUmstellen(beschreibbar)
            AddHandlers()
            Me.IstInitialisiert = True
        End If
        ' Runs outside the guarded block, so colours are applied on every construction.
        FarbschemaAnwenden()
    End Sub

    ''' <summary>
    ''' Public so a caller can switch modes after construction. For example, AnzeigeUmstellen(False)
    ''' keeps BtnBearbeiten and BtnZeileKopieren enabled and disables the other six buttons; True
    ''' enables all eight.
    ''' </summary>
    Public Sub AnzeigeUmstellen(beschreibbar As Boolean)
        BtnBearbeiten.Enabled = True
        BtnLoeschen.Enabled = beschreibbar
        BtnZeileKopieren.Enabled = True
        BtnNeueZeileKopiert.Enabled = beschreibbar
        BtnNeueZeileLeer.Enabled = beschreibbar
        BtnNeueZeileKatalog.Enabled = beschreibbar
        BtnHoch.Enabled = beschreibbar
        BtnRunter.Enabled = beschreibbar
    End Sub

    ''' <summary>
    ''' Every button gets the same pair of handlers: MouseClick, and KeyUp filtered to Enter. Both
    ''' raise the same event with Me.Tag and then close the form. The event is raised before Close,
    ''' so subscribers run while the form is still open and its Tag is still set.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler BtnBearbeiten.MouseClick, Sub()
                                                 RaiseEvent ZeileBearbeiten(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                 Me.Close()
                                             End Sub

        ' Keys other than Enter are ignored here; Escape reaches the form-level KeyUp handler
        ' through KeyPreview.
        AddHandler BtnBearbeiten.KeyUp, Sub(sender, e)
                                            If e.KeyValue = Keys.Enter Then
                                                RaiseEvent ZeileBearbeiten(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                Me.Close()
                                            End If
                                        End Sub
        AddHandler BtnLoeschen.MouseClick, Sub()
                                               RaiseEvent ZeileLoeschen(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                               Me.Close()
                                           End Sub
        AddHandler BtnLoeschen.KeyUp, Sub(sender, e)
                                          If e.KeyValue = Keys.Enter Then
                                              RaiseEvent ZeileLoeschen(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                              Me.Close()
                                          End If
                                      End Sub
        AddHandler BtnZeileKopieren.MouseClick, Sub()
                                                    RaiseEvent ZeileKopieren(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                    Me.Close()
                                                End Sub
        AddHandler BtnZeileKopieren.KeyUp, Sub(sender, e)
                                               If e.KeyValue = Keys.Enter Then
                                                   RaiseEvent ZeileKopieren(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                   Me.Close()
                                               End If
                                           End Sub
        AddHandler BtnNeueZeileKopiert.MouseClick, Sub()
                                                       RaiseEvent ZeileEinfuegenKopiert(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                       Me.Close()
                                                   End Sub
        AddHandler BtnNeueZeileKopiert.KeyUp, Sub(sender, e)
                                                  If e.KeyValue = Keys.Enter Then
                                                      RaiseEvent ZeileEinfuegenKopiert(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                      Me.Close()
                                                  End If
                                              End Sub
        AddHandler BtnNeueZeileLeer.MouseClick, Sub()
                                                    RaiseEvent ZeileEinfuegenLeer(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                    Me.Close()
                                                End Sub
        AddHandler BtnNeueZeileLeer.KeyUp, Sub(sender, e)
                                               If e.KeyValue = Keys.Enter Then
                                                   RaiseEvent ZeileEinfuegenLeer(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                   Me.Close()
                                               End If
                                           End Sub
        AddHandler BtnNeueZeileKatalog.MouseClick, Sub()
                                                       RaiseEvent ZeileEinfuegenKatalog(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                       Me.Close()
                                                   End Sub
        AddHandler BtnNeueZeileKatalog.KeyUp, Sub(sender, e)
                                                  If e.KeyValue = Keys.Enter Then
                                                      RaiseEvent ZeileEinfuegenKatalog(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                                      Me.Close()
                                                  End If
                                              End Sub
        AddHandler BtnHoch.MouseClick, Sub()
                                           RaiseEvent ZeileHochschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                           Me.Close()
                                       End Sub
        AddHandler BtnHoch.KeyUp, Sub(sender, e)
                                      If e.KeyValue = Keys.Enter Then
                                          RaiseEvent ZeileHochschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                          Me.Close()
                                      End If
                                  End Sub
        AddHandler BtnRunter.MouseClick, Sub()
                                             RaiseEvent ZeileRunterschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                             Me.Close()
                                         End Sub
        AddHandler BtnRunter.KeyUp, Sub(sender, e)
                                        If e.KeyValue = Keys.Enter Then
                                            RaiseEvent ZeileRunterschieben(Me, New ZeileBearbeitenEventArgs(Me.Tag))
                                            Me.Close()
                                        End If
                                    End Sub
        ' Once the form is visible, focus goes to the catalog button, so pressing Enter right away
        ' inserts from the catalog rather than an empty row.
        AddHandler Shown, Sub()
                              BtnNeueZeileKatalog.Select()
                              BtnNeueZeileKatalog.Select()
                          End Sub

        ' Closes the form on Escape without raising any row event, which acts as a cancel.
        AddHandler Me.KeyUp, AddressOf RahmenlosesFensterSchliessenBeiEscape
    End Sub

    ''' <summary>
    ''' Farbschema anwenden
    ''' </summary>
    Private Sub FarbschemaAnwenden()
        ' Trace entry with an empty message, used only to record that the method ran.
        NLogger.Log.Trace("")

        ' All eight buttons take the table-header background and foreground of the current scheme,
        ' so the menu matches the header of the table it acts on.
        Me.BtnBearbeiten.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.BtnHoch.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.BtnLoeschen.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.BtnNeueZeileKatalog.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.BtnNeueZeileKopiert.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.BtnNeueZeileLeer.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.BtnRunter.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.BtnZeileKopieren.BackColor = AngewendetesFarbschema.TabellenKopf.Hintergrund

        Me.BtnBearbeiten.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
        Me.BtnHoch.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
        Me.BtnLoeschen.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
        Me.BtnNeueZeileKatalog.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
        Me.BtnNeueZeileKopiert.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
        Me.BtnNeueZeileLeer.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
        Me.BtnRunter.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
        Me.BtnZeileKopieren.ForeColor = AngewendetesFarbschema.TabellenKopf.Vordergrund
    End Sub

#End Region

#Region "Form unsichtbar machen"
    ''' <summary>
    ''' Beinhaltet, ob das Fenster sichtbar ist.
    ''' </summary>
    ''' <returns></returns>
    Public Property IstSichtbar As Boolean

    ''' <summary>
    ''' Wired through Handles rather than AddHandler, so it applies to every instance regardless of
    ''' IstInitialisiert. Setting IstSichtbar here means the cursor check in WndProc only takes
    ''' effect after the form has first been shown.
    ''' </summary>
    Private Sub FensterSichtbarmachen() Handles Me.Shown
        Me.IstSichtbar = True
    End Sub

    ''' <summary>
    ''' Cleared on Closed so that window messages arriving during teardown do not trigger another
    ''' Close.
    ''' </summary>
    Private Sub FensterUnsichtbarmachen() Handles Me.Closed
        Me.IstSichtbar = False
    End Sub

    ''' <summary>
    ''' Beim Rahmenlosen Formular wird das Schließen gesteuert. 
    ''' Beim Betätigen der Esc-Taste wird das Formular geschlossen. 
    ''' </summary>
    ''' <param name="sender">Object (es wird kein Wert übergeben)</param>
    ''' <param name="e">KeyEventArgs (hier wird geschaut, ob die Esc-Taste gedrückt worden ist oder nicht)</param>
    Private Sub RahmenlosesFensterSchliessenBeiEscape(sender As Object, e As KeyEventArgs)
        ' Only Escape closes the form; every other key passes through unchanged.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Der Eventhandler schaut, ob der Mauszeiger aktuell noch im Formular ist.
    ''' Wenn er nicht mehr vorhanden ist, wird das Formular geschlossen.
    ''' </summary>
    Private Sub RahmenlosesFensterSchliessenBeiMouseLeave()
        ' Any exception from the coordinate conversion is logged and swallowed, so a failure
        ' leaves the form open instead of propagating.
        Try
            ' Cursor.Position is in screen coordinates; converting it to client coordinates makes
            ' it comparable with ClientRectangle, whose origin is (0,0).
            Dim position As Point = Me.PointToClient(Cursor.Position)
            If Not Me.ClientRectangle.Contains(position) Then
                Me.Close()
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Wird das sichtbare Fenster deaktiviert und befindet sich der Mauszeiger
    ''' außerhalb des Formulars, wird das Formular geschlossen.
    ''' </summary>
    ''' <param name="m">Message (Fensternachricht)</param>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The base handler runs first, so the message gets its normal processing before the form
        ' decides whether to close.
        MyBase.WndProc(m)

        ' Reacts only to message number 134, and only while IstSichtbar is True, so the check does
        ' not run before the form has been shown.
        If m.Msg = 134 AndAlso IstSichtbar Then
            ' DisplayRectangle is converted to screen coordinates to match Cursor.Position. For
            ' example, with the client area at screen (100,100) and size 200x150, a cursor at
            ' (350,120) lies outside and the form closes, while a cursor at (150,150) lies inside
            ' and the form stays open.
            If Not Me.RectangleToScreen(Me.DisplayRectangle).Contains(Cursor.Position) Then
                Me.Close()
            End If
        End If

    End Sub

#End Region

End Class
