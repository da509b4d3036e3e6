''' <summary>
''' Schnellfilter der Beurteilungszeilen: alle Zeilen oder nur die nicht ausgeblendeten (Auswahl) anzeigen.
''' </summary>
Public Class BeurteilungZeilenSchnellfilter

    Public Event SchnellfilterGeaendert(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()
        InitializeComponent()
        Dim tip As New System.Windows.Forms.ToolTip()
        tip.SetToolTip(RbAlle, "Alle Zeilen anzeigen, auch ausgeblendete")
        tip.SetToolTip(RbWahl, "Nur nicht ausgeblendete Zeilen anzeigen")
        ' Nur die angeklickte (eingeschaltete) Schaltfläche meldet die Änderung, so kommt sie einmal an.
        AddHandler RbAlle.CheckedChanged, Sub(sender As Object, e As EventArgs) If RbAlle.Checked Then RaiseEvent SchnellfilterGeaendert(Me, e)
        AddHandler RbWahl.CheckedChanged, Sub(sender As Object, e As EventArgs) If RbWahl.Checked Then RaiseEvent SchnellfilterGeaendert(Me, e)
    End Sub

    Public Property AnzeigenAlle As Boolean
        Get
            Return RbAlle.Checked
        End Get
        Set(value As Boolean)
            If value Then RbAlle.Checked = True Else RbWahl.Checked = True
        End Set
    End Property

    Public Property AnzeigenWahl As Boolean
        Get
            Return RbWahl.Checked
        End Get
        Set(value As Boolean)
            AnzeigenAlle = Not value
        End Set
    End Property

End Class
