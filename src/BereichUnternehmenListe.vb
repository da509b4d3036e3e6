' Shows the companies from the database as a list of clickable links and raises UnternehmenOeffnen
' with the Id of the clicked company. Initialisieren runs the one-time setup on its first call,
' reloads the list and applies the current user's rights on every call, and only then attaches the
' handlers. After that, the list also reloads whenever the control becomes visible.
Option Explicit On

Imports System.Collections.Generic
Public Class BereichUnternehmenListe
    Inherits Basiselement

#Region "EIGENSCHAFTEN"
    Public Property DatenGeaendert As Boolean = False
    Public UnternehmensListe As New List(Of Organisationseinheit)
#End Region

#Region "EVENT HANDLING"
    ''' <summary>
    ''' The Id comes from the clicked link's target and is converted to Integer.
    ''' </summary>
    Public Event UnternehmenOeffnen(id As Integer)
#End Region

#Region "PRIVATE MEMBER"
    ''' <summary>
    ''' Set only at the end of the first run that gets through without error. If a call fails
    ''' earlier, the next call repeats Init and AddHandlers.
    ''' </summary>
    Private Property IstInitialisiert As Boolean = False
#End Region

#Region "KONSTRUKTOREN / DESTRUKTOREN"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Initialisierung nach dem InitializeComponent()-Aufruf hinzufügen.
        CtlExtender.SetOriginalAutoScrollMinSize(Me, AutoScrollMinSize)
    End Sub
#End Region

#Region "BEREICH INITIALISIEREN"
    Public Sub Initialisieren()
        NLogger.Log.Trace("")

        Try
            If IstInitialisiert = False Then
                Init()
            End If

            UnternehmenslisteLaden()
            AnzeigeUmschalten()

            If IstInitialisiert = False Then
                AddHandlers()
                IstInitialisiert = True
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        AddHandler Me.VisibleChanged, AddressOf ControlVisibleChanged

        AddHandler UnternehmensLinkListe.ElementGeklickt,
            Sub(ByVal sender As Object, ByVal e As LinkLabelList.ElementGeklicktEventArgs)
                ' The links are built with CStr(unternehmen.Id), so the target is converted back
                ' to Integer here.
                RaiseEvent UnternehmenOeffnen(CType(e.Element.Ziel, Integer))
            End Sub
    End Sub
#End Region

#Region "PUBLISH / SUBSCRIBE"
#End Region

#Region "REQUEST / RESPONSE"

    Public Sub UnternehmenslisteLaden()
        NLogger.Log.Trace("")

        Try
            If UnternehmensLinkListe.Elemente Is Nothing Then
                UnternehmensLinkListe.Elemente = New List(Of LLink)
            End If
            ' Clearing first keeps repeated loads, for example on every VisibleChanged, from
            ' adding the same links again.
            UnternehmensLinkListe.Elemente.Clear()

            UnternehmensListe = Organisationseinheit.ListeLadenAusDB(0, Globales.Organisationstyp.Unternehmen, False, False)

            For Each unternehmen In UnternehmensListe
                ' Companies whose text is blank get no link, so the link count can be lower than
                ' UnternehmensListe.Count.
                If unternehmen.ToString.Trim <> "" _
                Then
                    UnternehmensLinkListe.Elemente.Add(New LLink(unternehmen.ToString, CStr(unternehmen.Id)))
                End If
            Next

            UnternehmensLinkListe.LinkListErstellen()

            ' The label is hidden first, so it shows only when the current load produced zero
            ' links.
            LblUnternehmenslisteLeer.Visible = False
            If UnternehmensLinkListe.Elemente.Count = 0 Then
                LblUnternehmenslisteLeer.BringToFront()
                LblUnternehmenslisteLeer.Visible = True
            End If

        Catch ex As Exception
            NLogger.Log.Error(ex)
            UnternehmensLinkListe.Elemente.Clear()
            AuswahlDialog.SingleUse("Fehler beim Laden der Unternehmensliste: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Public Sub AnzeigeUmschalten()
        NLogger.Log.Trace("")

        Dim berechtigung As Globales.BenutzerBerechtigung = Globales.BenutzerBerechtigung.Keine
        If Globales.AktuellerBenutzer IsNot Nothing Then
            berechtigung = Globales.AktuellerBenutzer.Berechtigung
        End If

        ' Both start disabled, so any permission not named below, such as Case Else, leaves them
        ' off. Keine may still open companies but not create one.
        BtnNeuesUnternehmen.Enabled = False
        UnternehmensLinkListe.Enabled = False
        Select Case berechtigung
            Case Globales.BenutzerBerechtigung.SuperUser, Globales.BenutzerBerechtigung.Schreiben
                BtnNeuesUnternehmen.Enabled = True
                UnternehmensLinkListe.Enabled = True
            Case Globales.BenutzerBerechtigung.Keine
                BtnNeuesUnternehmen.Enabled = False
                UnternehmensLinkListe.Enabled = True
            Case Else
        End Select

    End Sub

#End Region

#Region "EVENT PROCESSING"
    ''' <summary>
    ''' Only becoming visible triggers a reload. Hiding the control does nothing.
    ''' </summary>
    Private Sub ControlVisibleChanged()
        If Me.Visible = True Then
            UnternehmenslisteLaden()
        End If
    End Sub
#End Region

End Class
