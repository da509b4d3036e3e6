''' <summary>
''' A user control that shows a risk value in two linked views, a simple view and a matrix, with a
''' second pair of views for the risk rated with protective measures. Setting AngezeigtesRisiko or
''' AngezeigtesRisikoWirksamkeit stores the value and pushes it into both views of its pair. An edit
''' in one view updates the stored value and the other view of that pair, then is re-raised as
''' RisikoGeaendert. The constructor arranges the tabs from the configuration and the current
''' company's sector before it hooks tab selection, so only later user choices are saved. The
''' assessment method lives only in a checkbox of the simple view.
''' </summary>
Public Class BeurteilungszeileRisikoFestlegen
    Inherits Basiselement

    ''' <summary>
    ''' Starts as a new Risiko, so the getter does not return Nothing before the first assignment.
    ''' </summary>
    Private Property _AngezeigtesRisiko As New Risiko
    Public Property AngezeigtesRisiko As Risiko
        Get
            Return _AngezeigtesRisiko
        End Get
        Set(aTeilbeurteilung As Risiko)
            _AngezeigtesRisiko = aTeilbeurteilung
            RisikoFestlegenEinfach1.RisikoAnzeigen(_AngezeigtesRisiko)
            RisikoFestlegenMatrix1.RisikoAnzeigen(_AngezeigtesRisiko)
        End Set
    End Property

    Private Property _AngezeigtesRisikoWirksamkeit As New Risiko
    Public Property AngezeigtesRisikoWirksamkeit As Risiko
        Get
            Return _AngezeigtesRisikoWirksamkeit
        End Get
        Set(aTeilbeurteilung As Risiko)
            _AngezeigtesRisikoWirksamkeit = aTeilbeurteilung
            RisikoFestlegenEinfachWirksamkeit1.RisikoAnzeigen(_AngezeigtesRisikoWirksamkeit)
            RisikoFestlegenMatrixWirksamkeit1.RisikoAnzeigen(_AngezeigtesRisikoWirksamkeit)
        End Set
    End Property
    ''' <summary>
    ''' Raised by all four change handlers with the view's own event args, so a listener cannot tell
    ''' from the args which pair changed.
    ''' </summary>
    Public Event RisikoGeaendert(ByVal sender As Object, ByVal e As BeurteilungszeileRisikoFestlegenEinfach.RisikoGeaendertEventArgs)

    Public Property RisikoBewertungsmethode() As Globales.RisikoBewertungsmethode
        Get
            If RisikoFestlegenEinfach1.ChkRisikobeurteilungsverfahrenSpezifisch.Checked Then
                Return Globales.RisikoBewertungsmethode.Spezifisch
            Else
                Return Globales.RisikoBewertungsmethode.Normal
            End If
        End Get
        Set(value As Globales.RisikoBewertungsmethode)
            ' Any value above zero checks the box, and zero or below clears it; the getter then
            ' reports Normal.
            If value > 0 Then
                RisikoFestlegenEinfach1.ChkRisikobeurteilungsverfahrenSpezifisch.Checked = True
            Else
                RisikoFestlegenEinfach1.ChkRisikobeurteilungsverfahrenSpezifisch.Checked = False
            End If
        End Set
    End Property
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Initialisieren()
        AddHandlers()
    End Sub

    Sub Initialisieren()

        If ConfigurationManager.RisikoMatrixAnzeigen Then
            TabRisikoFestlegen.SelectedTab = TabRisikoFestlegenMatrix
        Else
            TabRisikoFestlegen.SelectedTab = TabRisikoFestlegenEinfach
        End If
        ' Both protective-measure tabs are hidden by default, and only the matrix one is shown
        ' again for the stage and studio sector. The simple protective-measure view still receives
        ' values through the property setter.
        TabRisikoFestlegen.TabPages.Remove(TabRisikoFestlegenEinfachWirksamkeit)
        TabRisikoFestlegen.TabPages.Remove(TabRisikoFestlegenMatrixWirksamkeit)
        If AktuellesUnternehmen IsNot Nothing AndAlso AktuellesUnternehmen.Branche = Branche.BuehnenUndStudios Then
            ' This sector gets no simple view, so the matrix tab is selected here whatever the
            ' saved setting says.
            TabRisikoFestlegen.TabPages.Remove(TabRisikoFestlegenEinfach)
            TabRisikoFestlegenMatrix.Text = "Risikobewertung"
            TabRisikoFestlegen.TabPages.Add(TabRisikoFestlegenMatrixWirksamkeit)
            TabRisikoFestlegenMatrixWirksamkeit.Text = "Risikobewertung mit Schutzmaßnahmen"
            TabRisikoFestlegen.SelectedTab = TabRisikoFestlegenMatrix
        End If
    End Sub

    Sub AddHandlers()
        ' Any tab other than the plain matrix, including the protective-measure matrix, stores
        ' False.
        AddHandler TabRisikoFestlegen.Selected, Sub(sender As Object, e As TabControlEventArgs)
                                                    If e.TabPage.Name = TabRisikoFestlegenMatrix.Name Then
                                                        ConfigurationManager.RisikoMatrixAnzeigen = True
                                                    Else
                                                        ConfigurationManager.RisikoMatrixAnzeigen = False
                                                    End If
                                                End Sub
    End Sub
    Private Sub RisikoEinfachGesetzt(sender As Object, e As BeurteilungszeileRisikoFestlegenEinfach.RisikoGeaendertEventArgs) Handles RisikoFestlegenEinfach1.RisikoGeaendert
        ' The backing field is set instead of the property, so the value is not pushed back into
        ' the view that raised the change. Only the other view of the pair is updated.
        _AngezeigtesRisiko = e.risikoWert
        RisikoFestlegenMatrix1.RisikoAnzeigen(e.risikoWert)
        RaiseEvent RisikoGeaendert(Me, e)
    End Sub
    Private Sub RisikoMatrixGesetzt(sender As Object, e As BeurteilungszeileRisikoFestlegenEinfach.RisikoGeaendertEventArgs) Handles RisikoFestlegenMatrix1.RisikoGeaendert
        _AngezeigtesRisiko = e.risikoWert
        RisikoFestlegenEinfach1.RisikoAnzeigen(e.risikoWert)
        RaiseEvent RisikoGeaendert(Me, e)
    End Sub
    Private Sub RisikoEinfachWirksamkeitGesetzt(sender As Object, e As BeurteilungszeileRisikoFestlegenEinfach.RisikoGeaendertEventArgs) Handles RisikoFestlegenEinfachWirksamkeit1.RisikoGeaendert
        ' Same pattern as the plain pair, but it writes the protective-measure value.
        _AngezeigtesRisikoWirksamkeit = e.risikoWert
        RisikoFestlegenMatrixWirksamkeit1.RisikoAnzeigen(e.risikoWert)
        RaiseEvent RisikoGeaendert(Me, e)
    End Sub
    Private Sub RisikoMatrixWirksamkeitGesetzt(sender As Object, e As BeurteilungszeileRisikoFestlegenEinfach.RisikoGeaendertEventArgs) Handles RisikoFestlegenMatrixWirksamkeit1.RisikoGeaendert
        _AngezeigtesRisikoWirksamkeit = e.risikoWert
        RisikoFestlegenEinfachWirksamkeit1.RisikoAnzeigen(e.risikoWert)
        RaiseEvent RisikoGeaendert(Me, e)
    End Sub

    Private Sub PbInfoSpezVerfahren_Click(sender As Object, e As EventArgs) Handles PbInfoSpezVerfahren.Click
        ' Opens the information page on specific assessment methods through the shell, which hands
        ' it to the system's default handler.
        System.Diagnostics.Process.Start("https://www.unfallkasse.example/gefbu-spezifische-verfahren")
    End Sub
End Class
