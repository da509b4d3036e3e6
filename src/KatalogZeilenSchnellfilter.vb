''' <summary>
''' A user control that lets the user choose which row marking to filter by. A combo box is filled
''' with "(alle)" mapped to -1, plus one entry per Globales.Markierung value, shown by its
''' description. The current choice is preselected from
''' ConfigurationManager.ZeilenAnzeigenMarkierung. Each later selection change is passed on as
''' SchnellfilterGeaendert. BackColor and ForeColor push their colors down to the label and the
''' combo.
''' </summary>
Public Class KatalogZeilenSchnellfilter

    Public Event SchnellfilterGeaendert(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()
        InitializeComponent()
        ' Loading runs before AddHandlers, so the initial preselection does not raise
        ' SchnellfilterGeaendert.
        ZeilenmarkierungLaden()
        Dim tip As New System.Windows.Forms.ToolTip()
        tip.SetToolTip(Lbl_Header_Zeilenauswahl, "Auswahl Anzeigen")
        tip.SetToolTip(CboZeilenmarkierung, "Nur entsprechend markierte Zeilen anzeigen")
        AddHandlers()
    End Sub

    Private Sub ZeilenmarkierungLaden()
        NLogger.Log.Trace("")
        Dim eintraege As Dictionary(Of String, Integer)
        Try
            eintraege = New Dictionary(Of String, Integer) From {{"(alle)", -1}}
            For Each markierung As Globales.Markierung In System.Enum.GetValues(GetType(Globales.Markierung))
                ' Descriptions are the dictionary keys, so a duplicate description makes Add
                ' throw. The catch below then logs it, and the combo is never bound.
                eintraege.Add(Globales.ToDescription(markierung), markierung)
            Next
            CboZeilenmarkierung.DisplayMember = "Key"
            CboZeilenmarkierung.ValueMember = "Value"
            CboZeilenmarkierung.DataSource = New BindingSource(eintraege, Nothing)
            CboZeilenmarkierung.SelectedValue = ConfigurationManager.ZeilenAnzeigenMarkierung
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try
    End Sub

    Private Sub AddHandlers()
        AddHandler CboZeilenmarkierung.SelectedIndexChanged, Sub(sender As Object, e As System.EventArgs) RaiseEvent SchnellfilterGeaendert(sender, e)
    End Sub

    Public Shadows Property BackColor As Object
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Object)
            ' The value must be a boxed Color, or CType throws.
            MyBase.BackColor = CType(value, Color)
            Lbl_Header_Zeilenauswahl.BackColor = CType(value, Color)
            CboZeilenmarkierung.BackColor = CType(value, Color)
        End Set
    End Property

    Public Shadows Property ForeColor As Object
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As Object)
            MyBase.ForeColor = CType(value, Color)
            Lbl_Header_Zeilenauswahl.ForeColor = CType(value, Color)
            CboZeilenmarkierung.ForeColor = CType(value, Color)
        End Set
    End Property

    Public Property SelectedValue As Integer
        Get
            ' Returns -1 when "(alle)" is selected, otherwise the integer value of the chosen
            ' marking.
            Return CInt(CboZeilenmarkierung.SelectedValue)
        End Get
        Set(value As Integer)
            CboZeilenmarkierung.SelectedValue = value
        End Set
    End Property

    Public Property SelectedIndex As Integer
        Get
            Return CboZeilenmarkierung.SelectedIndex
        End Get
        Set(value As Integer)
            CboZeilenmarkierung.SelectedIndex = value
        End Set
    End Property

End Class
