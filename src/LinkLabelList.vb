' Builds a vertical column of link labels from LLink entries sorted by label text, and reports
' clicks and each completed rebuild through events. The constructor and Add both run
' LinkListErstellen, which sorts Elemente, disposes the previous labels, lays out new ones and
' records the total height in HoeheTotal. A click reconstructs an LLink from the clicked label's
' text and tag.
Option Strict On
Option Explicit On

Public Class LinkLabelList
    Inherits Basiselement
    Public Event ElementGeklickt(sender As Object, e As ElementGeklicktEventArgs)
    Public Event LinkListErstellt(sender As Object, e As LinkListErstelltEventArgs)

    Public Class ElementGeklicktEventArgs
        Inherits EventArgs
        Public ReadOnly Property Element As LLink
        Public Sub New(geklicktesElement As LLink)
            _Element = geklicktesElement
        End Sub
    End Class
    Public Class LinkListErstelltEventArgs
        Inherits EventArgs
    End Class
    Public Property Elemente As New List(Of LLink)
    Public Property ElementAbstand As Integer = 4
    ''' <summary>
    ''' Set only by LinkListErstellen as the bottom of the last link plus ElementAbstand. With
    ''' Padding.Top 0, spacing 4 and two links 15 high, the tops are 4 and 23 and the total is 42;
    ''' an empty list gives Padding.Top + 4.
    ''' </summary>
    Public ReadOnly Property HoeheTotal As Integer

    Public Sub New()
        Me.New(New List(Of LLink))
    End Sub
    ''' <summary>
    ''' Sorting replaces Elemente with a new list, so the list passed in here is no longer the one
    ''' Add changes.
    ''' </summary>
    Public Sub New(elementListe As List(Of LLink))
        MyBase.New()
        ' Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        NLogger.Log.Trace("")
        Elemente = elementListe
        Init()
        LinkListErstellen()
    End Sub
    ''' <summary>
    ''' Every addition rebuilds all labels.
    ''' </summary>
    Public Sub Add(element As LLink)
        NLogger.Log.Trace("")
        Elemente.Add(element)
        LinkListErstellen()
    End Sub
    Public Sub LinkListErstellen()
        NLogger.Log.Trace("")
        Dim y As Integer = Padding.Top
        Dim x As Integer = Padding.Left
        Try
            LinkListSortieren()
            ' Old labels are collected before Controls.Clear, which removes them but does not
            ' dispose them, so each one can have its handler detached and be disposed.
            Dim alteLinks As LinkLabel() = Controls.OfType(Of LinkLabel)().ToArray()
            Controls.Clear()
            For Each alterLink As LinkLabel In alteLinks
                RemoveHandler alterLink.LinkClicked, AddressOf LinkLabel_Geklickt
                alterLink.Dispose()
            Next
            For Each eintrag As LLink In Elemente
                ' The target travels in Tag and is read back in LinkLabel_Geklickt.
                Dim Link As New LinkLabel With {
                    .Text = eintrag.Bezeichnung,
                    .Tag = eintrag.Ziel,
                    .Left = x,
                    .LinkColor = Farbschema.DGUVBlau,
                    .Top = y + ElementAbstand,
                    .AutoSize = True,
                    .Font = Font
                }
                AddHandler Link.LinkClicked, AddressOf LinkLabel_Geklickt
                Controls.Add(Link)
                y = Link.Top + Link.Height  'Höhe in Liste aufnehmen
            Next
            _HoeheTotal = y + ElementAbstand
            ' On an exception the error is logged, this event is not raised and HoeheTotal keeps
            ' its earlier value.
            RaiseEvent LinkListErstellt(Me, New LinkListErstelltEventArgs)
        Catch ex As Exception
            NLogger.Log.Error(ex.Message)
        End Try
    End Sub
    Private Sub LinkListSortieren()
        NLogger.Log.Trace("")
        Try
            Elemente = Elemente.OrderBy(Of String)(Function(e) e.Bezeichnung).ToList
        Catch ex As Exception
            NLogger.Log.Error(ex.Message)
        End Try
    End Sub
    Private Sub LinkLabel_Geklickt(sender As Object, e As LinkLabelLinkClickedEventArgs)
        NLogger.Log.Trace("")
        Try
            Dim Lnkl As LinkLabel = DirectCast(sender, LinkLabel)
            ' The event carries a new LLink built from the label, not the entry in Elemente, so it
            ' matches an entry by value only.
            RaiseEvent ElementGeklickt(sender, New LinkLabelList.ElementGeklicktEventArgs(New LLink(Lnkl.Text, CStr(Lnkl.Tag))))
        Catch ex As Exception
            NLogger.Log.Error(ex.Message)
        End Try
    End Sub

End Class
''' <summary>
''' Plain data holder with public fields, both of which default to an empty string when built with
''' the parameterless constructor.
''' </summary>
<Serializable>
Public Class LLink
    Public Bezeichnung As String = ""
    Public Ziel As String = ""

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(neueBezeichnung As String, neuesZiel As String)
        MyBase.New()
        Me.Bezeichnung = neueBezeichnung
        Me.Ziel = neuesZiel
    End Sub
End Class
