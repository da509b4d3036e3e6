Imports System.ComponentModel
Public Class Basiselement

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If Not Me.DesignMode Then
            AddHandlers()
            ' FarbschemaAnwenden is overridable and runs here, before a derived class has built
            ' its own controls, so overrides must cope with those controls being Nothing.
            FarbschemaAnwenden()
        End If

    End Sub

    Public Sub Init()
        '' Aufruf für Steuerelemente mit Vererbung, die das Steuerelement initialisieren
    End Sub

    Private Sub AddHandlers()
#Region "Globale Events"
        ' Every instance re-applies its colours whenever Globales.FarbschemaGewechselt is raised.
        AddHandler Globales.FarbschemaGewechselt, AddressOf BeiFarbschemaWechsel
        AddHandler Me.Disposed, Sub(a, b) RemoveHandler Globales.FarbschemaGewechselt, AddressOf BeiFarbschemaWechsel
#End Region

    End Sub

    Private Sub BeiFarbschemaWechsel(sender As Object, e As EventArgs)
        Me.FarbschemaAnwenden()
    End Sub

    ''' <summary>
    ''' Methode und Ereignis zum Anwenden des Farbschemas
    ''' </summary>
    Protected Overridable Sub FarbschemaAnwenden()
#Region "Farbschema Anwenden"
        BackColor = Globales.AngewendetesFarbschema.Mengentexte.Hintergrund
        ForeColor = Globales.AngewendetesFarbschema.Mengentexte.Vordergrund

#End Region

    End Sub

    ''' <summary>
    ''' Färbt ein Untermenü nach dem Farbschema und hebt den gewählten Eintrag hervor (Nothing: keinen).
    ''' </summary>
    Protected Sub UntermenueHervorheben(menue As MenuStrip, menuItem As ToolStripMenuItem)
        ' Läuft schon im Konstruktor dieser Klasse, bevor abgeleitete Bereiche ihr Menü erzeugt haben.
        If menue Is Nothing Then Return
        menue.BackColor = Globales.AngewendetesFarbschema.UntermenueAktivierbar.Hintergrund
        For Each Menueelement As ToolStripMenuItem In menue.Items
            Dim farben = If(Menueelement.Enabled, Globales.AngewendetesFarbschema.UntermenueAktivierbar, Globales.AngewendetesFarbschema.UntermenueInaktiv)
            If Menueelement Is menuItem Then farben = Globales.AngewendetesFarbschema.UntermenueAusgewaehlt
            Menueelement.Font = New System.Drawing.Font(Menueelement.Font, farben.Schriftformat)
            Menueelement.BackColor = farben.Hintergrund
            Menueelement.ForeColor = farben.Vordergrund
        Next
    End Sub

    ''' <summary>
    ''' Liefert eine Liste aller Controls bis zur gewünschten Verschachtelungstiefe
    ''' </summary>
    ''' <param name="list">optional. Bereits erstellte Liste</param>
    ''' <param name="ctl">optional. Ausgangscontrol für Unterelemente. Standard: Me</param>
    ''' <returns></returns>
    Public Function GetAllControls(Optional ByRef list As List(Of Control) = Nothing, Optional ByRef ctl As Control = Nothing) As List(Of Control)
        ' A list that is passed in is appended to, not cleared.
        Dim nList As List(Of Control) = If(list Is Nothing, New List(Of Control), list)

        Dim enumCtl As IEnumerator

        ' The walk is depth-first, each parent before its children, through all nesting levels.
        ' With ctl Nothing it starts at Me. Panel P holding button B and label L, followed by text
        ' box T, gives [P, B, L, T].
        If Not ctl Is Nothing Then
            enumCtl = ctl.Controls.GetEnumerator

            While enumCtl.MoveNext = True
                Dim ch As Control = CType(enumCtl.Current, Control)
                nList.Add(ch)
                If ch.Controls.Count > 0 Then GetAllControls(nList, ch)
            End While
        Else
            For Each ch As Control In Me.Controls
                nList.Add(ch)
                If ch.Controls.Count > 0 Then GetAllControls(nList, ch)
            Next
        End If

        Return nList
    End Function

End Class
