' Shows a note box that sends its trimmed text, together with the externally set SuchText, through
' KiApi.SEARCH_GetUUIDs when the user saves. The constructor registers every event handler and
' then disables saving. Typing non-blank text enables Save. A successful send returns
' DialogResult.OK to the caller, while Cancel, Escape or a failed send leave the form without that
' result.
Imports System.ComponentModel
Public Class KiFeedback

#Region "Eigenschaften"
    ''' <summary>
    ''' Always equals BtnSpeichern.Enabled after any DatenAendern call, because that method sets
    ''' both together.
    ''' </summary>
    Public Property DatenGeaendert As Boolean = False
    Public Property SuchText As String = ""
    ''' <summary>
    ''' Set True after the first handler registration so that AddHandlers does not attach duplicate
    ''' handlers, which would fire twice per event.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False


#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Default Konstruktor
    ''' </summary>
    Public Sub New(Optional beschreibbar As Boolean = True)
        InitializeComponent()
        NLogger.Log.Trace("")
        Me.KeyPreview = True
        If Me.IstInitialisiert = False Then
            ' DatenAendern(False) below disables Save again right after this, so a writable form
            ' starts with Save off and only TxtNotiz enabled.
            Call AnzeigeUmstellen(beschreibbar)
            Call AddHandlers()
            Me.IstInitialisiert = True
        End If

        'Buttons / Checkboxen deaktivieren
        Call DatenAendern(False)

        'Farbschema anwenden
        Call FarbschemaAnwenden()
    End Sub

    Public Sub AnzeigeUmstellen(beschreibbar As Boolean)
        Me.BtnSpeichern.Enabled = beschreibbar
        Me.TxtNotiz.Enabled = beschreibbar
    End Sub

    ''' <summary>
    ''' Alle Handler hinzufügen
    ''' </summary>
    Private Sub AddHandlers()
        NLogger.Log.Trace("")
        AddHandler Me.FormClosing,
            Sub(sender As Object, e As CancelEventArgs)
                If DatenGeaendert = True Then
                End If
            End Sub

        'Handler für Buttons
        AddHandler Me.BtnSpeichern.Click,
            Sub()
                ' Success is nullable, so a Nothing result counts as failure and the form stays
                ' open.
                If DatensatzSpeichern().Success.GetValueOrDefault Then
                    Me.DialogResult = DialogResult.OK
                End If
            End Sub

        'Handler für Eingabeänderungen
        AddHandler Me.TxtNotiz.TextChanged,
            Sub()
                ' Whitespace-only input such as "   " trims to "" and keeps Save disabled.
                If Me.TxtNotiz.Text.Trim <> "" Then
                    Call DatenAendern(True)
                Else
                    Call DatenAendern(False)
                End If
            End Sub

        AddHandler Me.BtnAbbrechen.Click,
                Sub()
                    Me.DialogResult = DialogResult.Cancel
                End Sub

        ' KeyPreview, set in the constructor, lets Escape reach this handler even while TxtNotiz
        ' has focus.
        AddHandler Me.KeyUp, AddressOf Me.RahmenlosesFensterSchliessenBeiEscape

        AddHandler Me.Shown,
            Sub()
                ' Clears any result left over from an earlier showing, so only the Save or Cancel
                ' handlers decide the outcome.
                Me.DialogResult = DialogResult.None
            End Sub

    End Sub

    Private Sub FarbschemaAnwenden()
        NLogger.Log.Trace("")

        Me.BtnAbbrechen.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund
        Me.BtnSpeichern.BackColor = Globales.AngewendetesFarbschema.TabellenKopf.Hintergrund

        Me.BtnAbbrechen.ForeColor = Globales.AngewendetesFarbschema.TabellenKopf.Vordergrund
        Me.BtnSpeichern.ForeColor = Globales.AngewendetesFarbschema.TabellenKopf.Vordergrund
    End Sub

#End Region

#Region "Daten anzeigen"

    ''' <summary>
    ''' Aktiviert/Deaktiviert den Speicherbutton
    ''' </summary>
    ''' <param name="aendern"></param>
    Private Sub DatenAendern(aendern As Boolean)
        Me.BtnSpeichern.Enabled = aendern
        Me.DatenGeaendert = aendern
    End Sub

    ''' <summary>
    ''' Zeigt den Datensatz an. 
    ''' </summary>
    Public Sub DatensatzAnzeigen()
        NLogger.Log.Trace("")
        Try
            'Beim Anzeigen von Daten soll natürlich der Änderungsflag deaktiviert werden
            Call DatenAendern(False)

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

#End Region

#Region "Daten speichern"

    ''' <summary>
    ''' Aktuellen Datensatz speichern
    ''' </summary>
    Private Function DatensatzSpeichern() As ReturnValue
        NLogger.Log.Trace("")
        Dim ReVal As New ReturnValue(False, "")
        Try
            Dim RV As ReturnValue = New ReturnValue(False, "")
            Dim Notiz As String = Me.TxtNotiz.Text.Trim

            ' An empty note skips the API call and leaves Success False, which leads to the error
            ' message below with an empty detail text.
            If Notiz = "" Then

            Else
                Call KiApi.SEARCH_GetUUIDs(Me.SuchText, Notiz)
                ' Success is set once the call returns without throwing, and its result is not
                ' inspected. An exception skips this line and ends in the Catch, so the caller
                ' gets the initial failed ReVal.
                RV.Success = True
            End If

            If RV.Success.GetValueOrDefault Then
                ' Resetting here disables Save again, so a second click cannot resend the same
                ' note.
                Call DatenAendern(False)
            Else
                Call AuswahlDialog.SingleUse("Das Feedback konnte nicht gesendet werden! " & vbNewLine & RV.Message, MsgBoxStyle.Exclamation, "Fehler")
            End If
            ReVal = RV
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Call AuswahlDialog.SingleUse("Das Feedback konnte nicht gesendet werden! " & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Fehler")
        End Try

        Return ReVal
    End Function

#End Region

    Private Sub RahmenlosesFensterSchliessenBeiEscape(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

End Class
