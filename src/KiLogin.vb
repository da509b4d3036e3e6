' A login overlay for the AI chat or AI search that takes a user name and password, saves them to
' ConfigurationManager and then asks KiApi for an auth token. LoginAnzeigen brings the control to
' the front, filled with the saved credentials. LoginAusführen checks the input; on success it
' hides the control and raises Eingeloggt, and otherwise it shows a message dialog. The control is
' shown and hidden through z-order and Enabled, not Visible.
Option Strict On
Imports System.ComponentModel
Imports System.Configuration
Imports GefBU_ALLEVAN.KiApi.Abfrage

Public Class KiLogin
    Inherits Basiselement

    Private _IstFürSuche As Boolean = False
    ''' <summary>
    ''' The labels' current text is used as a format template, and the chat or search wording fills
    ''' its {0} placeholder. The designer text therefore needs that placeholder when this property
    ''' is set.
    ''' </summary>
    Public Property IstFürSuche As Boolean
        Get
            Return _IstFürSuche
        End Get
        Set(value As Boolean)
            _IstFürSuche = value
            If value Then
                LblUeberschrift.Text = String.Format(LblUeberschrift.Text, "an der KI-Suche")
                LblHinweis.Text = String.Format(LblHinweis.Text, "die KI-Suche")
            Else
                LblUeberschrift.Text = String.Format(LblUeberschrift.Text, "am KI-Chat")
                LblHinweis.Text = String.Format(LblHinweis.Text, "den KI-Chat")
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property LoginOfflineDummyVerwenden As Boolean = False

    ''' <summary>
    ''' Raised only after a successful login, so success is True whenever this control raises it.
    ''' </summary>
    Public Event Eingeloggt(sender As Object, success As Boolean)

    Private IstInitialisiert As Boolean = False

    Public Sub New()
        InitializeComponent()
        Initialisieren()
    End Sub

    Private Sub Initialisieren()
        NLogger.Log.Trace("")
        Try
            ' The flag keeps the handlers from being attached twice.
            If Not IstInitialisiert Then
                '----------------------------------------------DEBUG-------------------------------------------------------------------
                BtnLoginMitDefaultPW.Visible = Globales.JV_DEBUG_DEV
                BtnLoginMitOfflineDummy.Visible = Globales.JV_DEBUG_DEV
                '----------------------------------------------DEBUG-------------------------------------------------------------------
                AddHandlers()

                IstInitialisiert = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        AddHandler BtnLogin.Click, Sub() LoginAusführen()
        AddHandler BtnLoginMitDefaultPW.Click, Sub()
                                                   TxtBenutzername.Text = "BENUTZER_PLATZHALTER"
                                                   TxtPasswort.Text = "PASSWORT_PLATZHALTER"
                                                   ' A successful LoginAusführen has already called
                                                   ' LoginVerbergen, so these two lines repeat that
                                                   ' step.
                                                   If LoginAusführen().Success Then
                                                       Me.SendToBack()
                                                       Me.Enabled = False
                                                   End If
                                               End Sub
        AddHandler BtnLoginMitOfflineDummy.Click, Sub()
                                                      LoginOfflineDummyVerwenden = True
                                                      Me.SendToBack()
                                                      Me.Enabled = False
                                                  End Sub

        ' ChrW(0) shows the password as plain text while the button is held down, and MouseUp
        ' masks it again.
        AddHandler BtnPasswortShow.MouseDown, Sub(sender, e) Me.TxtPasswort.PasswordChar = ChrW(0)
        AddHandler BtnPasswortShow.MouseUp, Sub(sender, e) Me.TxtPasswort.PasswordChar = "*"c
    End Sub

    Public Sub LoginAnzeigen()
        Me.BringToFront()
        Me.Enabled = True

        ' These values are the last ones LoginAusführen wrote to the configuration.
        TxtBenutzername.Text = ConfigurationManager.KiChatAuthUser
        TxtPasswort.Text = ConfigurationManager.KiChatAuthPass
    End Sub

    Public Sub LoginVerbergen()
        Me.SendToBack()
        Me.Enabled = False
    End Sub

    Public Function LoginAusführen() As ReturnValue
        NLogger.Log.Trace("")
        Dim ret As New ReturnValue(False, "")
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The user name is checked first. For example, a name of "  " with any password gives
            ' the missing-name message.
            If TxtBenutzername.Text.Trim() <> "" Then
                If TxtPasswort.Text.Trim() <> "" Then
                    ConfigurationManager.KiChatAuthUser = TxtBenutzername.Text.Trim()
                    ' The password is saved as typed, not trimmed, although the blank check used a
                    ' trimmed copy. Both values are saved before SetAuthToken is called.
                    ConfigurationManager.KiChatAuthPass = TxtPasswort.Text

                    Dim loginAntwort = KiApi.SetAuthToken(KiApi.AuthToken)
                    If loginAntwort.Success Then
                        ' The API's ReturnValue, including its message, becomes the result.
                        ret = loginAntwort
                        LoginVerbergen()
                        RaiseEvent Eingeloggt(Me, ret.Success.Value)
                    Else
                        ret.SetValues(False, "Die Anmeldung ist fehlgeschlagen." & vbNewLine & loginAntwort.Message)
                    End If
                Else
                    ret.SetValues(False, "Bitte geben Sie Ihr Passwort an.")
                End If
            Else
                ret.SetValues(False, "Bitte geben Sie Ihren Benutzernamen an.")
            End If

            ' This covers all three failure branches, but an exception goes straight to Catch and
            ' shows no dialog.
            If Not ret.Success Then
                AuswahlDialog.SingleUse("Sie konnten nicht angemeldet werden." & vbNewLine & ret.Message, New List(Of String) From {"OK"}, "", "OK", "KI Login")
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ret.SetValues(False, "Fehler bei der Anmeldung." & vbNewLine & ex.Message)
        Finally
            ' Finally restores the cursor on every path, including after an exception.
            Me.Cursor = Cursors.Default
        End Try
        Return ret
    End Function
End Class
